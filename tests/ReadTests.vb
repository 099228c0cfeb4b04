''' <summary>
''' Reading mail in the main window: a folder's mails in the grid, a mail shown, read mail moved
''' to "read", search, a mail in its own window, and .eml files from outside.
''' </summary>
Public Class ReadTests
    Private Const Plat As String = "From: Anna <anna@example.org>" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Platte brief" & vbCrLf & "Date: Mon, 1 Jan 2024 10:00:00 +0000" & vbCrLf & "X-Priority: 1" & vbCrLf & vbCrLf & "Een appel per dag." & vbCrLf
    Private Const Html As String = "From: bob@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Html brief" & vbCrLf & "Date: Tue, 2 Jan 2024 10:00:00 +0000" & vbCrLf & "MIME-Version: 1.0" & vbCrLf &
        "Content-Type: text/html; charset=utf-8" & vbCrLf & vbCrLf & "<html><body><p>Een <b>peer</b> in html.</p></body></html>" & vbCrLf
    Private Const Bijlage As String = "From: carla@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Met bijlage" & vbCrLf & "Date: Wed, 3 Jan 2024 10:00:00 +0000" & vbCrLf & "MIME-Version: 1.0" & vbCrLf &
        "Content-Type: multipart/mixed; boundary=""GRENS""" & vbCrLf & vbCrLf & "--GRENS" & vbCrLf &
        "Content-Type: text/plain; charset=utf-8" & vbCrLf & vbCrLf & "Zie de pruim in de bijlage." & vbCrLf & "--GRENS" & vbCrLf &
        "Content-Type: text/plain; name=""notes.txt""" & vbCrLf & "Content-Disposition: attachment; filename=""notes.txt""" & vbCrLf &
        "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "a2l3aSBraXdpIGtpd2k=" & vbCrLf & "--GRENS--" & vbCrLf
    Private Const Gecodeerd As String = "From: dirk@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: =?ISO-8859-1?Q?Groeten_uit_Z=FCrich?=" & vbCrLf & "Date: Thu, 4 Jan 2024 10:00:00 +0000" & vbCrLf & vbCrLf & "Tot ziens." & vbCrLf
    ' A forwarded mail: the mail inside has no file name, so it is attached under its subject.
    Private Const Doorgestuurd As String = "From: eva@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Doorgestuurd" & vbCrLf & "Date: Fri, 5 Jan 2024 10:00:00 +0000" & vbCrLf & "MIME-Version: 1.0" & vbCrLf &
        "Content-Type: multipart/mixed; boundary=""B""" & vbCrLf & vbCrLf & "--B" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf &
        "Zie bijgevoegd." & vbCrLf & "--B" & vbCrLf & "Content-Type: message/rfc822" & vbCrLf & vbCrLf &
        "From: frits@example.org" & vbCrLf & "Subject: Binnenste brief" & vbCrLf & vbCrLf & "Een druif." & vbCrLf & "--B--" & vbCrLf

    ' A subject and a text body that hold markup characters, as plain text.
    Private Const Opmaak As String = "From: gerda@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Re: <b>x</b>" & vbCrLf & "Date: Sat, 6 Jan 2024 10:00:00 +0000" & vbCrLf & vbCrLf & "Een <i>kers</i>." & vbCrLf

    Private Const InNew As String = "My e-mail\E-mail accounts\Werk\IN new"

    ' Writes the mails as m0.eml, m1.eml, ... into "IN new" and starts the program with that folder open.
    Private Shared Function Starten(ParamArray mails() As String) As Form1
        Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
        For i As Integer = 0 To mails.Length - 1
            File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "m" & i & ".eml"), mails(i))
        Next
        TestAccountZetten(1, "Werk")
        Dim f As Form1 = StartHoofdvenster()
        If mails.Length > 0 Then KlikMap(f, InNew)
        Return f
    End Function

    ' A click on the grid row of this mail file.
    Private Shared Sub KlikRij(ByVal f As Form1, ByVal naam As String)
        f.GRID.CurrentCell = Rij(f, naam).Cells("afz")
        Wacht(Function() Not f.BW.IsBusy)
        Even()
    End Sub

    Private Shared Function Rij(ByVal f As Form1, ByVal naam As String) As DataGridViewRow
        Return f.GRID.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("file").Value) = naam)
    End Function

    Private Shared Function Namen(ByVal f As Form1) As IEnumerable(Of String)
        Return f.GRID.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("file").Value))
    End Function

    ' The text the web view shows, each run of spaces as one.
    Private Shared Function Pagina(ByVal f As Form1) As String
        Return Text.RegularExpressions.Regex.Replace(DirectCast(Veld(f, "_WB"), Control).Controls(0).Text, "[ \u00A0]+", " ")
    End Function

    Private Shared Function MailVenster() As Form1
        Wacht(Function() Application.OpenForms.OfType(Of Form1).Any(Function(x) x.Name = "MailForm" AndAlso x.Visible))
        Even(1000)
        Return Application.OpenForms.OfType(Of Form1).Single(Function(x) x.Name = "MailForm")
    End Function

    ' Answers the next message box with its first button; gives its message.
    Private Shared Function BijMelding() As Func(Of String)
        Dim tekst As String = Nothing
        BijVenster(Of Form)(Sub(m)
                                tekst = CStr(Veld(m, "msgbox_text"))
                                m.Controls.OfType(Of Button).First().PerformClick()
                            End Sub, Function(m) m.GetType.Name = "MessageBoxForm")
        Return Function() tekst
    End Function

    ' Closes the windows while the display is still there: left to the end of the process, Mono's
    ' finalizer of a control's double buffer fails and the process ends with an error.
    Private Shared Sub Opruimen()
        For Each v As Form In Application.OpenForms.Cast(Of Form).ToList
            v.Dispose()
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    <Fact>
    Public Sub FolderListsItsMails()
        Apart(Sub()
                  Dim f As Form1 = Starten(Plat, Html, Bijlage, Gecodeerd)
                  ' Sorted by date, the newest last.
                  Assert.Equal({"m0.eml", "m1.eml", "m2.eml", "m3.eml"}, Namen(f))
                  Dim r0 As DataGridViewRow = Rij(f, "m0.eml")
                  Assert.Equal("Anna <anna@example.org>", r0.Cells("afz").Value)
                  Assert.Equal("tester@example.org", r0.Cells("aan").Value)
                  Assert.Equal("Platte brief", r0.Cells("odw").Value)
                  Assert.Equal(New DateTimeOffset(2024, 1, 1, 10, 0, 0, TimeSpan.Zero).LocalDateTime, r0.Cells("dt").Value)
                  Assert.Equal("high", r0.Cells("prio").Value)
                  Assert.Equal("", r0.Cells("bijl").Value)
                  Assert.Equal(1, Rij(f, "m2.eml").Cells("bijl").Value)
                  Assert.Equal("Groeten uit Zürich", Rij(f, "m3.eml").Cells("odw").Value)
                  Assert.Equal("  files:  4", f.StatusLbl1.Text)
                  ' The grid list file holds twelve lines a mail, and each mail its PaleInfo line.
                  Dim lijst() As String = File.ReadAllLines(Map("E-mail accounts", "Werk", "IN new", "PaleInfo.lst"))
                  Assert.Equal(48, lijst.Length)
                  Assert.StartsWith("PaleInfo:" & Chr(29), File.ReadAllText(Map("E-mail accounts", "Werk", "IN new", "m3.eml")))

                  ' Opened again, the folder is listed from its grid list file.
                  File.WriteAllLines(Map("E-mail accounts", "Werk", "IN new", "PaleInfo.lst"), lijst.Select(Function(s) If(s = "Platte brief", "Uit de lijst", s)))
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\OUT new")
                  Assert.Equal(0, f.GRID.RowCount)
                  KlikMap(f, InNew)
                  Assert.Equal("Uit de lijst", Rij(f, "m0.eml").Cells("odw").Value)

                  ' The first mail of a folder gone: the rows after it still come from the grid list file (o1, the
                  ' newest, is shown and so read from its file).
                  Dim uit As String = Map("E-mail accounts", "Werk", "OUT new")
                  For i As Integer = 0 To 2
                      File.WriteAllText(Path.Combine(uit, "o" & i & ".eml"), {Plat, Bijlage, Html}(i))
                  Next
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\OUT new")
                  lijst = File.ReadAllLines(Path.Combine(uit, "PaleInfo.lst"))
                  File.WriteAllLines(Path.Combine(uit, "PaleInfo.lst"), lijst.Select(Function(s) If(s = "Html brief", "Uit de lijst", s)))
                  File.Delete(Path.Combine(uit, "o0.eml"))
                  KlikMap(f, InNew)
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\OUT new")
                  Assert.Equal("Uit de lijst", Rij(f, "o2.eml").Cells("odw").Value)
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub SelectingAMailShowsIt()
        Apart(Sub()
                  Dim f As Form1 = Starten(Plat, Html, Bijlage, Opmaak)
                  KlikRij(f, "m0.eml")
                  Assert.StartsWith("Een appel per dag.", f.RTB.Text)
                  Assert.Contains("Subject: Platte brief", Pagina(f))
                  Assert.Contains("Een appel per dag.", Pagina(f))

                  KlikRij(f, "m2.eml")
                  Assert.StartsWith("Zie de pruim in de bijlage.", f.RTB.Text)
                  Assert.Contains("From: carla@example.org", Pagina(f))
                  Assert.Contains("notes.txt (14 bytes)", Pagina(f))
                  Assert.Equal("kiwi kiwi kiwi", File.ReadAllText(Map("E-mail attachments", "m2", "notes.txt")))

                  KlikRij(f, "m1.eml")
                  Assert.Contains("Een peer in html.", Pagina(f))
                  ' The text of the headers and of a text body is shown as text, markup characters too.
                  KlikRij(f, "m3.eml")
                  Assert.Contains("Subject: Re: <b>x</b>", Pagina(f))
                  Assert.Contains("Een <i>kers</i>.", Pagina(f))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub EmptyEmlIsListedAsEmptyMail()
        Apart(Sub()
                  ' An empty file (a save cut off) still gets its row and shows as an empty mail.
                  Dim f As Form1 = Starten(Plat, "")
                  Assert.Equal({"m0.eml", "m1.eml"}, Namen(f))
                  Assert.Equal("", Rij(f, "m1.eml").Cells("afz").Value)
                  KlikRij(f, "m0.eml")
                  KlikRij(f, "m1.eml")
                  Assert.Contains("To: undisclosed recipient(s)", Pagina(f))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub ReadMailMovesToRead()
        Apart(Sub()
                  ' The newest mail shows with the folder, the oldest is clicked: both are read, the middle one not.
                  Dim f As Form1 = Starten(Plat, Html, Bijlage)
                  KlikRij(f, "m0.eml")
                  Assert.Equal(Drawing.FontStyle.Regular, Rij(f, "m0.eml").DefaultCellStyle.Font.Style)
                  Assert.Equal(Drawing.FontStyle.Bold, Rij(f, "m1.eml").DefaultCellStyle.Font.Style)
                  KlikMap(f, InNew & "\read")
                  Assert.Equal({"m0.eml", "m2.eml"}, Namen(f))
                  Assert.Equal({"m1.eml"}, Directory.GetFiles(Map("E-mail accounts", "Werk", "IN new"), "*.eml").Select(Function(p) Path.GetFileName(p)))
                  Assert.Equal("1", Knoop(InNew).Tag)
                  Assert.Equal("2", Knoop(InNew & "\read").Tag)
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub SearchFindsAWordInOneMail()
        Apart(Sub()
                  Dim f As Form1 = Starten(Plat, Html, Gecodeerd)
                  Dim melding = BijMelding()
                  f.ZoekTb.Text = "zürich"
                  Roep(f, "TextBox1_PreviewKeyDown", f.ZoekTb, New PreviewKeyDownEventArgs(Keys.Enter))
                  Dim geel = Function(naam As String) Rij(f, naam).Cells("odw").Style.BackColor = Drawing.Color.Yellow
                  Assert.True(geel("m2.eml"))
                  Assert.False(geel("m0.eml") OrElse geel("m1.eml"))
                  ' Enter again finds no more and says so.
                  Roep(f, "TextBox1_PreviewKeyDown", f.ZoekTb, New PreviewKeyDownEventArgs(Keys.Enter))
                  Wacht(Function() melding() IsNot Nothing)
                  Assert.StartsWith("One location is pointed out", melding())
                  f.ZoekTb.Text = ""
                  Assert.False(geel("m2.eml"))
                  ' Found again, then searched on in a folder with fewer rows (the mail read is in "read" now).
                  f.ZoekTb.Text = "zürich"
                  Roep(f, "TextBox1_PreviewKeyDown", f.ZoekTb, New PreviewKeyDownEventArgs(Keys.Enter))
                  Assert.True(geel("m2.eml"))
                  KlikMap(f, InNew & "\read")
                  Roep(f, "TextBox1_PreviewKeyDown", f.ZoekTb, New PreviewKeyDownEventArgs(Keys.Enter))
                  Assert.True(geel("m2.eml"))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub EmlAsArgumentOpens()
        Apart(Sub()
                  File.WriteAllText(Path.Combine(Thuis, "los.eml"), Bijlage)
                  Dim f As Form1 = Starten()
                  ' As Form1_Loadasync does with the program's first argument.
                  f.OpenVanBuitenAf(Path.Combine(Thuis, "los.eml"))
                  Wacht(Function() Not f.BW.IsBusy AndAlso f.GRID.RowCount = 1)
                  Even()
                  Assert.Equal("Met bijlage", f.GRID.Rows(0).Cells("odw").Value)
                  Assert.StartsWith("Zie de pruim in de bijlage.", f.RTB.Text)
                  Assert.Contains("notes.txt (14 bytes)", Pagina(f))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOpensMailWindow()
        Apart(Sub()
                  Dim f As Form1 = Starten(Plat, Bijlage)
                  KlikRij(f, "m0.eml")
                  ' Through the grid's own mouse handling, which sets its cursor after the form's handler.
                  Dim cel As Drawing.Rectangle = f.GRID.GetCellDisplayRectangle(3, Rij(f, "m0.eml").Index, False)
                  Roep(f.GRID, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, cel.X + 3, cel.Y + 3, 0))
                  Roep(f.GRID, "OnDoubleClick", EventArgs.Empty)
                  Dim w As Form1 = MailVenster()
                  Assert.StartsWith("Een appel per dag.", w.RTB.Text)
                  Assert.Contains("Subject: Platte brief", Pagina(w))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub AttachedMailOpensInItsOwnWindow()
        Apart(Sub()
                  Dim f As Form1 = Starten(Doorgestuurd)
                  Assert.Contains("Binnenste brief.eml", Pagina(f))
                  Assert.Equal("", Roep(f, "FileNaam", "AttachmentLink"))
                  ' The page script names the link it is released on; LuisterenAsync takes the name so.
                  f.GetType.GetField("flNm", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, Roep(f, "FileNaam", "AttachmentLink:Binnenste brief.eml:upup"))
                  Roep(f, "AttOpenenAsync")
                  Dim w As Form1 = MailVenster()
                  Assert.StartsWith("Een druif.", w.RTB.Text)
                  Assert.Contains("From: frits@example.org", Pagina(w))
                  Opruimen()
              End Sub)
    End Sub

    <Fact>
    Public Sub DroppedEmlJoinsTheOpenFolder()
        Apart(Sub()
                  Dim f As Form1 = Starten(Plat)
                  Dim los As String = Path.Combine(Thuis, "los.eml")
                  File.WriteAllText(los, Gecodeerd)
                  Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {los}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                  Roep(f, "GRID_DragEnter", f.GRID, e)
                  Assert.Equal(DragDropEffects.Move, e.Effect)
                  Roep(f, "GRID_DragDrop", f.GRID, e)
                  Assert.True(File.Exists(Map("E-mail accounts", "Werk", "IN new", "los.eml")))
                  Assert.False(File.Exists(los))
                  Assert.Equal("Groeten uit Zürich", Rij(f, "los.eml").Cells("odw").Value)
                  Assert.Equal("2", Knoop(InNew).Tag)
                  Opruimen()
              End Sub)
    End Sub
End Class
