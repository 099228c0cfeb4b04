''' <summary>
''' The address book in the main window: the white, gray and black lists read at start, addresses
''' gathered from a mail shown, editing an entry, moving one to the black list, and the lists
''' written back when the main window closes.
''' </summary>
Public Class AddressTests
    Private Const Boek As String = "My e-mail\E-mail addressbook"

    ' The list files in "My e-mail\E-mail addressbook", each written with one address a line.
    Private Shared Sub Lijsten(ByVal wit As String, Optional ByVal grijs As String = "", Optional ByVal zwart As String = "")
        Directory.CreateDirectory(Map("E-mail addressbook"))
        File.WriteAllText(Map("E-mail addressbook", "WhiteList.lst"), wit)
        File.WriteAllText(Map("E-mail addressbook", "GrayList.lst"), grijs)
        File.WriteAllText(Map("E-mail addressbook", "BlackList.lst"), zwart)
    End Sub

    Private Shared Function Lijst(ByVal naam As String) As String()
        Return File.ReadAllLines(Map("E-mail addressbook", naam)).Where(Function(r) r <> "").ToArray
    End Function


    Private Shared Function Grid(ByVal f As Form1) As DataGridView
        Return DirectCast(Veld(f, "_ADRESgrid"), DataGridView)
    End Function

    ' The entries of one column of the open book (0 white, 1 gray, 2 black).
    Private Shared Function Kolom(ByVal f As Form1, ByVal k As Integer) As String()
        Return Grid(f).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(k).Value)).Where(Function(s) s <> "").ToArray
    End Function

    ' The mouse over the cell that holds adres, as the grid's MouseMove sees it.
    Private Shared Sub Boven(ByVal f As Form1, ByVal adres As String)
        Dim c As DataGridViewCell = Grid(f).Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).First(Function(x) CStr(x.Value) = adres)
        Dim rt As Drawing.Rectangle = Grid(f).GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False)
        Roep(f, "ADRESgrid_MouseMove", Grid(f), New MouseEventArgs(MouseButtons.None, 0, rt.X + 3, rt.Y + 3, 0))
    End Sub

    ' A double-click on the entry opens MijnInputBox; it gets nieuw typed and the button knop clicked.
    Private Shared Sub Bewerken(ByVal f As Form1, ByVal adres As String, ByVal nieuw As String, ByVal knop As String)
        Boven(f, adres)
        Dim getoond As String = Nothing
        BijVenster(Of MijnInputBox)(Sub(b)
                                        getoond = b.TextBox1.Text
                                        b.TextBox1.Text = nieuw
                                        If knop = "OK" Then b.OK_Button.PerformClick() Else b.Cancel_Button.PerformClick()
                                    End Sub)
        Roep(f, "ADRESgrid_DoubleClick", Grid(f), EventArgs.Empty)
        Assert.Equal(adres, getoond)
    End Sub

    ' Answers the message boxes that come one after the other with these buttons; gives their texts.
    Private Shared Function Antwoorden(ByVal knoppen As Queue(Of String), Optional ByVal teksten As List(Of String) = Nothing) As List(Of String)
        If teksten Is Nothing Then teksten = New List(Of String)
        If knoppen.Count = 0 Then Return teksten
        Dim knop As String = knoppen.Dequeue()
        BijVenster(Of Form)(Sub(m)
                                teksten.Add(CStr(Veld(m, "msgbox_text")))
                                m.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = knop).PerformClick()
                                Antwoorden(knoppen, teksten)
                            End Sub, Function(m) m.GetType.Name = "MessageBoxForm" AndAlso Not teksten.Contains(CStr(Veld(m, "msgbox_text"))))
        Return teksten
    End Function

    ' Drags the entry adres with the mouse and drops it on the cell of column kol in the first row.
    Private Shared Sub Slepen(ByVal f As Form1, ByVal adres As String, ByVal kol As Integer)
        Boven(f, adres)
        Dim p As Drawing.Point = Grid(f).PointToScreen(Grid(f).GetCellDisplayRectangle(kol, 0, False).Location + New Drawing.Size(3, 3))
        Dim e As New DragEventArgs(New DataObject(adres), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.None)
        Roep(f, "ADRESgrid_DragOver", Grid(f), e)
        Assert.Equal(DragDropEffects.Move, e.Effect)
        Roep(f, "ADRESgrid_DragDrop", Grid(f), e)
    End Sub

    <Fact>
    Public Sub BookListsTheWhiteListAndAddressesFromAMailShown()
        Apart(Sub()
                  Lijsten("wit@example.org" & vbCrLf & "geen adres" & vbCrLf & "kapot@@example.org" & vbCrLf, "grijs@example.net", "spam@bad.example")
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "m0.eml"), "From: Anna <anna@example.org>" & vbCrLf &
                                    "To: tester@example.org" & vbCrLf & "Subject: Hallo" & vbCrLf & "Date: Mon, 1 Jan 2024 10:00:00 +0000" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
                  f.GRID.CurrentCell = f.GRID.Rows(0).Cells("afz")
                  Wacht(Function() Not f.BW.IsBusy)
                  Even()
                  KlikMap(f, Boek)
                  Assert.True(Grid(f).Visible)
                  Assert.Equal({"Anna <anna@example.org>", "tester@example.org", "wit@example.org"}, Kolom(f, 0))
                  Assert.Equal({"grijs@example.net"}, Kolom(f, 1))
                  Assert.Equal({"spam@bad.example"}, Kolom(f, 2))
                  ' The gathered addresses are kept in WhiteList.lst when the main window closes.
                  f.Close()
                  Wacht(Function() f.IsDisposed)
                  Assert.Equal({"Anna <anna@example.org>", "tester@example.org", "wit@example.org"}, Lijst("WhiteList.lst").OrderBy(Function(a) a))
              End Sub)
    End Sub

    <Fact>
    Public Sub AnEditIsKeptAfterReopeningTheBookAndACancelledOneIsNot()
        Apart(Sub()
                  Lijsten("jan@example.org" & vbCrLf & "piet@example.org" & vbCrLf)
                  Dim f As Form1 = StartHoofdvenster()
                  KlikMap(f, Boek)
                  Bewerken(f, "jan@example.org", "Jan Jansen <jan@example.com>", "OK")
                  Bewerken(f, "piet@example.org", "weg@example.org", "Cancel")
                  Assert.Equal({"Jan Jansen <jan@example.com>", "piet@example.org"}, Kolom(f, 0))
                  KlikMap(f, "My e-mail\E-mail attachments")
                  Assert.True(Grid(f).IsDisposed)
                  KlikMap(f, Boek)
                  Assert.Equal({"Jan Jansen <jan@example.com>", "piet@example.org"}, Kolom(f, 0))
                  Bewerken(f, "piet@example.org", "weg@example.org", "Cancel")
                  KlikMap(f, "My e-mail\E-mail attachments")
                  KlikMap(f, Boek)
                  Assert.Equal({"Jan Jansen <jan@example.com>", "piet@example.org"}, Kolom(f, 0))
                  ' The main window writes the lists back when it closes.
                  f.Close()
                  Wacht(Function() f.IsDisposed)
                  Assert.Equal({"Jan Jansen <jan@example.com>", "piet@example.org"}, Lijst("WhiteList.lst"))
              End Sub)
    End Sub

    <Fact>
    Public Sub TheBlackListBlocksItsAddressesAndAHostMovedOntoIt()
        Apart(Sub()
                  Lijsten("wit@example.org" & vbCrLf & "nieuws@mail.example.com" & vbCrLf, "", "Spam <spam@bad.example>" & vbCrLf)
                  Dim f As Form1 = StartHoofdvenster()
                  Assert.True(StaatOpZwarteLijst("Spammer <SPAM@bad.example>"))
                  Assert.False(StaatOpZwarteLijst("wit@example.org", True))
                  Assert.False(StaatOpZwarteLijst("ander@bad.example", True))
                  ' Into the black column: the host rather than the address, not its first part "@mail", but its final part.
                  KlikMap(f, Boek)
                  Dim teksten As List(Of String) = Antwoorden(New Queue(Of String)({"Yes", "No", "Yes", "OK"}))
                  Slepen(f, "nieuws@mail.example.com", 2)
                  Assert.Equal(4, teksten.Count)
                  Assert.Contains("« @mail.example.com »", teksten(0))
                  Assert.Contains("« @mail »", teksten(1))
                  Assert.Contains("« example.com »", teksten(2))
                  Assert.Equal({"wit@example.org"}, Kolom(f, 0))
                  Assert.Equal({"Spam <spam@bad.example>", "example.com"}, Kolom(f, 2))
                  Assert.Equal(2, Grid(f).RowCount)
                  ' An entry opened and left as it was after the drop: the drop is still applied on leaving.
                  Bewerken(f, "wit@example.org", "wit@example.org", "OK")
                  KlikMap(f, "My e-mail\E-mail attachments")
                  Assert.True(StaatOpZwarteLijst("Iemand <iemand@shop.example.com>", True))
                  Assert.False(StaatOpZwarteLijst("iemand@shop.example.com"))
                  Assert.False(StaatOpZwarteLijst("iemand@example.community", True))
                  Assert.False(StaatOpZwarteLijst("wit@example.org", True))
                  f.Close()
                  Wacht(Function() f.IsDisposed)
                  Assert.Equal({"wit@example.org"}, Lijst("WhiteList.lst"))
                  Assert.Equal({"example.com", "Spam <spam@bad.example>"}, Lijst("BlackList.lst"))
              End Sub)
    End Sub
    <Fact>
    Public Sub AnAddressDroppedOnToOfTheComposeWindowGoesThere()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
                  Wacht(Function() f.NewButton.Visible)
                  f.NewButton.PerformClick()
                  Dim c As Form1 = Nothing
                  Wacht(Function()
                            c = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(x) x.Name.StartsWith("ComposeForm") AndAlso x.Visible)
                            Return c IsNot Nothing
                        End Function)
                  Even()
                  Dim naar As Control = DirectCast(Veld(c, "_ToTb"), Control)
                  ' the text ADRESgrid drags, as a Move
                  Dim sleep As New DragEventArgs(New DataObject("jan@example.org"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
                  Roep(c, "Tb_DragEnter", naar, sleep)
                  Assert.Equal(DragDropEffects.Move, sleep.Effect)
                  Roep(c, "Tb_DragDrop", naar, sleep)
                  Assert.Equal("jan@example.org;", naar.Text)
              End Sub)
    End Sub
End Class
