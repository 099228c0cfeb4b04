''' <summary>
''' The settings dialog (Dialog1) as the main window opens it, from the tree's menu
''' ("add an e-mail account", "edit accountproperties") and from the settings button.
''' </summary>
Public Class AccountTests

    ' Clicks an item of the tree's menu on node n, as the menu shows itself over the tree.
    Private Sub MenuKlik(ByVal f As Form1, ByVal n As TreeNode, ByVal itemTekst As String)
        ' The node is set before TreeContextMaken runs, so the menu made there belongs to node n,
        ' just as when the user right-clicks that node.
        Module1.activNode = n
        Roep(f, "TreeContextMaken")
        ' The menu is shown over the tree so its items are laid out and have real Bounds; the
        ' click point on the next lines is taken from those bounds.
        f.ContextMenuStrip1.Show(Module1.TREEsys, New Drawing.Point(5, 5))
        ' First throws InvalidOperationException when no visible item carries this text, so a
        ' missing or hidden menu item fails the test here and not in the handler.
        Dim r As Drawing.Rectangle = f.ContextMenuStrip1.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = itemTekst AndAlso i.Visible).Bounds
        ' The handler gets a left click 5 pixels inside the item's top-left corner, as a real
        ' click on it would give: an item with bounds at (2, 27) is clicked at (7, 32).
        Roep(f, "ContextMenuStrip1_MouseClick", f.ContextMenuStrip1, New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0))
    End Sub

    ' A typed text, and leaving the box, as the user does.
    Private Sub Typ(ByVal d As Dialog1, ByVal tb As TextBox, ByVal tekst As String)
        ' Setting Text alone raises no Leave event, so TextBoxen_Leave is raised next; whatever
        ' the dialog does on leaving a box, such as filling in the gmail servers, only runs
        ' through this helper.
        tb.Text = tekst
        Roep(d, "TextBoxen_Leave", tb, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' VB's GetSetting reads key veld of section "SysAccount" &amp; nr under the product's name,
    ''' and gives "" when either is absent. Opgeslagen(3, 2) thus reads "" once account 3 no longer
    ''' exists.
    ''' </summary>
    Private Function Opgeslagen(ByVal nr As Integer, ByVal veld As Integer) As String
        Return GetSetting(Application.ProductName, "SysAccount" & nr, veld.ToString, "")
    End Function

    <Fact>
    Public Sub AddAccountGivesFolderTreeNodeAndEveryFieldAtTheNextStart()
        Apart(Sub()
                  Dim f As Form1 = StartHoofdvenster()
                  Dim serverVelden As String = ""
                  ' The dialog's actions are handed over before the click that opens it, and
                  ' serverVelden is read only after that click has returned.
                  BijVenster(Of Dialog1)(Sub(d)
                                             ' the address fills in what the dialog knows for gmail.com
                                             Typ(d, d.TextBox1, "jan@gmail.com")
                                             serverVelden = String.Join("|", d.RemoveButton.Visible, d.TextBox1.Text, d.TextBox5.Text, d.TextBox8.Text, d.CheckBox1.Checked, d.TextBox9.Text, d.TextBox12.Text, d.CheckBox3.Checked, d.CheckBox4.Checked)
                                             Typ(d, d.TextBox2, "Werk")
                                             d.TextBox3.Text = "Jan Jansen"
                                             d.TextBox4.Text = "Firma"
                                             ' The filled-in servers are then overwritten, so the
                                             ' stored account must hold what was typed, not what
                                             ' the address suggested.
                                             d.TextBox5.Text = "127.0.0.1"
                                             d.TextBox6.Text = "tester"
                                             d.TextBox7.Text = "geheim"
                                             d.CheckBox1.Checked = False
                                             d.TextBox8.Text = PopPoort
                                             d.CheckBox2.Checked = True
                                             d.TextBox9.Text = "smtp.example.org"
                                             d.TextBox10.Text = "jan"
                                             d.TextBox11.Text = "smtpgeheim"
                                             d.TextBox12.Text = "2525"
                                             d.CheckBox9.Checked = True
                                             d.TextBox14.Text = "5"
                                             d.OK_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts"), "add an e-mail account")
                  Assert.Equal("False|jan@gmail.com|pop.gmail.com|995|True|smtp.gmail.com|587|True|True", serverVelden)
                  ' The test goes on only once the node of the new account's sent folder is in the
                  ' tree; the read folder on disk is checked after that.
                  Wacht(Function() Knoop("My e-mail\E-mail accounts\Werk\OUT new\sent") IsNot Nothing)
                  Assert.True(Directory.Exists(Map("E-mail accounts", "Werk", "IN new", "read")))
                  ' read back as a start reads it
                  LeesAccountSettings()
                  ' accUB is the highest account column, so one account gives 0; the remove test
                  ' below shows three accounts less one giving 1.
                  Assert.Equal(0, Module1.accUB)
                  ' Check boxes are stored as "-1" when checked and "0" when not: CheckBox1,
                  ' cleared, reads "0" at index 9, and CheckBox2, set, reads "-1" at index 10.
                  ' Index 0 holds the account's number.
                  Dim verwacht = {"1", "jan@gmail.com", "Werk", "Jan Jansen", "Firma", "127.0.0.1", "tester", "geheim", PopPoort, "0", "-1",
                                  "smtp.example.org", "jan", "smtpgeheim", "2525", "-1", "-1"}
                  For k As Integer = 0 To verwacht.Length - 1
                      Assert.Equal(verwacht(k), Module1.accSett(k, 0))
                  Next
                  ' Of the indices past 16, only these four are checked; the "5" at index 23
                  ' matches what was typed in TextBox14.
                  Assert.Equal({"-1", "-1", "5", "1"}, {Module1.accSett(21, 0), Module1.accSett(22, 0), Module1.accSett(23, 0), Module1.accSett(28, 0)})
              End Sub)
    End Sub

    <Fact>
    Public Sub RenameMovesTheFolderWithItsMail()
        Apart(Sub()
                  ' A message file is put in the account's folder before the start, so the rename
                  ' has existing mail to carry along.
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml"), "Subject: a" & vbCrLf & vbCrLf & "a" & vbCrLf)
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  BijVenster(Of Dialog1)(Sub(d)
                                             Typ(d, d.TextBox2, "Prive")
                                             d.OK_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Werk"), "edit accountproperties")
                  Wacht(Function() Knoop("My e-mail\E-mail accounts\Prive\IN new") IsNot Nothing)
                  ' The old node and folder are both gone, and field 2 of SysAccount1 holds the
                  ' new name, so the account keeps its number 1.
                  Assert.Null(Knoop("My e-mail\E-mail accounts\Werk"))
                  Assert.True(File.Exists(Map("E-mail accounts", "Prive", "IN new", "a.eml")))
                  Assert.False(Directory.Exists(Map("E-mail accounts", "Werk")))
                  Assert.Equal("Prive", Opgeslagen(1, 2))
              End Sub)
    End Sub

    <Fact>
    Public Sub RemoveAccountAfterConfirmingOnly()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  TestAccountZetten(2, "Prive")
                  TestAccountZetten(3, "Club")
                  Dim f As Form1 = StartHoofdvenster()
                  Dim vraag As Func(Of String) = Nothing, nogOpen As Boolean
                  ' Cancel keeps it
                  BijVenster(Of Dialog1)(Sub(d)
                                             vraag = BijMsgBox("Cancel")
                                             d.RemoveButton.PerformClick()
                                             ' Read right after the refused removal: the dialog
                                             ' must still be open after Cancel, and the test then
                                             ' closes it itself.
                                             nogOpen = d.Visible
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Prive"), "edit accountproperties")
                  Assert.EndsWith("-  accountsettings", vraag())
                  Assert.True(nogOpen)
                  ' Account 3 still under its own number shows that nothing was shifted.
                  Assert.Equal("Club", Opgeslagen(3, 2))
                  ' OK removes it; the next ones move up
                  BijVenster(Of Dialog1)(Sub(d)
                                             BijMsgBox("OK")
                                             d.RemoveButton.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Prive"), "edit accountproperties")
                  Wacht(Function() Knoop("My e-mail\E-mail accounts\Prive") Is Nothing)
                  Assert.Equal({"Werk", "Club"}, Knoop("My e-mail\E-mail accounts").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
                  ' After OK, Club moves from number 3 to number 2, field 0 of number 2 becomes
                  ' "2", number 3 reads "", and accUB drops from 2 to 1.
                  Assert.Equal({"Werk", "Club", ""}, {Opgeslagen(1, 2), Opgeslagen(2, 2), Opgeslagen(3, 2)})
                  Assert.Equal("2", Opgeslagen(2, 0))
                  Assert.Equal(1, Module1.accUB)
              End Sub)
    End Sub

    <Fact>
    Public Sub CancelSavesNothing()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  ' Taken before the dialog opens, so any write made on Cancel shows up as a
                  ' difference.
                  Dim voor As String = Module1.leesBevTekst
                  BijVenster(Of Dialog1)(Sub(d)
                                             Typ(d, d.TextBox2, "Prive")
                                             d.TextBox3.Text = "Ander"
                                             ' Changes are made on both tabs, account fields and
                                             ' the settings on TabPage2, so Cancel is checked to
                                             ' drop both.
                                             d.TabControl1.SelectedTab = d.TabPage2
                                             d.CheckBox12.Checked = Not d.CheckBox12.Checked
                                             d.TextBox16.Text = "anders"
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Werk"), "edit accountproperties")
                  ' "Tester" is the field 3 value TestAccountZetten stored; it must be the same
                  ' both in memory and in the registry.
                  Assert.Equal({"Werk", "Tester"}, {Module1.accSett(2, 0), Module1.accSett(3, 0)})
                  Assert.Equal({"Werk", "Tester"}, {Opgeslagen(1, 2), Opgeslagen(1, 3)})
                  Assert.False(Module1.autoOpenNwMail)
                  Assert.Equal(voor, Module1.leesBevTekst)
                  Assert.True(Directory.Exists(Map("E-mail accounts", "Werk")))
                  Assert.False(Directory.Exists(Map("E-mail accounts", "Prive")))
              End Sub)
    End Sub

    <Fact>
    Public Sub SwitchingAccountsAsksToSaveTheChanges()
        Apart(Sub()
                  TestAccountZetten(1, "Werk") : TestAccountZetten(2, "Prive")
                  Dim f As Form1 = StartHoofdvenster()
                  Dim vraag As Func(Of String) = Nothing, lijst As String = ""
                  BijVenster(Of Dialog1)(Sub(d)
                                             d.TextBox3.Text = "Nieuwe naam"
                                             Typ(d, d.TextBox2, "Thuis")
                                             vraag = BijMsgBox("OK")
                                             ' The switch is made while TextBox3 and TextBox2 hold
                                             ' unsaved changes; the message box it brings up is
                                             ' answered OK, which saves both for account 1.
                                             d.AccBox.SelectedIndex = 1
                                             Wacht(Function() vraag() IsNot Nothing)
                                             ' the renamed account keeps its place in the list
                                             lijst = String.Join("|", d.AccBox.Items.Cast(Of Object)) & "|" & d.AccBox.SelectedIndex & d.TextBox2.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Werk"), "edit accountproperties")
                  Assert.NotNull(vraag())
                  ' The renamed account keeps index 0 under its new name, a "new e-mail account"
                  ' entry follows the two stored ones, and account 2 is selected and shown.
                  Assert.Equal("account 001:    « Thuis »|account 002:    « Prive »|account 003:    « new e-mail account »|1Prive", lijst)
                  Assert.Equal("Thuis", Opgeslagen(1, 2))
                  Assert.Equal("Nieuwe naam", Opgeslagen(1, 3))
                  Assert.Equal("Tester", Opgeslagen(2, 3))
              End Sub)
    End Sub

    <Fact>
    Public Sub MalformedAddressIsRefused()
        Apart(Sub()
                  Dim f As Form1 = StartHoofdvenster()
                  Dim melding As Func(Of String) = Nothing
                  Dim servers As String = Nothing
                  BijVenster(Of Dialog1)(Sub(d)
                                             melding = BijMsgBox("OK")
                                             ' A doubled @ and a doubled dot: a message titled
                                             ' with "-  accountproperties" appears, TextBox5 and
                                             ' TextBox9 stay empty, and account 1 is never stored.
                                             Typ(d, d.TextBox1, "jan@@example..org")
                                             servers = d.TextBox5.Text & d.TextBox9.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts"), "add an e-mail account")
                  Assert.EndsWith("-  accountproperties", melding())
                  Assert.Equal("", servers)
                  Assert.Equal("", Opgeslagen(1, 0))
              End Sub)
    End Sub

    ' Dropping files on the signature and background boxes, as the mouse does: a file is taken,
    ' dragged text is refused.
    <Fact>
    Public Sub SignatureAndBackgroundBoxesTakeADroppedFileOnly()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  Dim sig = Path.Combine(Thuis, "handtekening.html")
                  File.WriteAllText(sig, "<p>Jan</p>")
                  Dim uit As String = ""
                  BijVenster(Of Dialog1)(Sub(d)
                                             ' Each result is the drag effect and then the box's
                                             ' text. The expected "Copy|path|None||None|" means a
                                             ' dropped file puts its path in TextBox13, and
                                             ' dragged text gives None and leaves TextBox13 and
                                             ' TextBox15 empty.
                                             uit = Slepen(d.TextBox13, New DataObject(DataFormats.FileDrop, {sig})) & "|" & d.TextBox13.Text
                                             ' Emptied between the drops, so the text drop is seen
                                             ' to add nothing.
                                             d.TextBox13.Text = ""
                                             uit &= "|" & Slepen(d.TextBox13, New DataObject(DataFormats.StringFormat, "Jan")) & "|" & d.TextBox13.Text
                                             uit &= "|" & Slepen(d.TextBox15, New DataObject(DataFormats.StringFormat, "Jan")) & "|" & d.TextBox15.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  MenuKlik(f, Knoop("My e-mail\E-mail accounts\Werk"), "edit accountproperties")
                  Assert.Equal("Copy|" & sig & "|None||None|", uit)
              End Sub)
    End Sub

    ' A drag over the box and a drop in it, as the mouse does; gives the effect, or the error.
    Private Shared Function Slepen(ByVal tb As TextBox, ByVal data As DataObject) As String
        ' Key state 0 at (10, 10), Copy or Move allowed, effect starting at None; the same args
        ' pass through all three steps, so an Effect set while entering carries on to the result.
        Dim e As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Try
            Roep(tb, "OnDragEnter", e) : Roep(tb, "OnDragOver", e) : Roep(tb, "OnDragDrop", e)
        Catch ex As Exception
            ' The inner exception's type is given when there is one, so a wrapped error is
            ' reported by the type thrown in the handler.
            Return If(ex.InnerException, ex).GetType.Name
        End Try
        Return e.Effect.ToString
    End Function

    <Fact>
    Public Sub GeneralSettingsAreKeptAndShownAtTheNextStart()
        Apart(Sub()
                  Dim f As Form1 = StartHoofdvenster()
                  Dim tab2 As Boolean
                  BijVenster(Of Dialog1)(Sub(d)
                                             ' Records whether the settings button opens the
                                             ' dialog on TabPage2.
                                             tab2 = d.TabControl1.SelectedTab Is d.TabPage2
                                             d.CheckBox10.Checked = True
                                             d.CheckBox12.Checked = True
                                             d.CheckBox15.Checked = True
                                             d.CheckBox20.Checked = False
                                             d.TextBox16.Text = "Ontvangen."
                                             d.ComboBox3.Text = "14"
                                             ' a server whose name begins with the next one's name stays
                                             d.ComboBox4.Text = "Ziggo West"
                                             d.TextBox20.Text = "smtp.west.nl"
                                             d.Button5.PerformClick()
                                             d.ComboBox4.Text = "Ziggo"
                                             d.TextBox20.Text = "smtp.ziggo.nl"
                                             d.TextBox17.Text = "587"
                                             d.Button5.PerformClick()
                                             d.OK_Button.PerformClick()
                                         End Sub)
                  f.SettingsButton.PerformClick()
                  Assert.True(tab2)
                  ' ingestSmtp holds the server added last: its name, host and port, with the
                  ' other fields as shown.
                  Assert.Equal({"Ziggo", "smtp.ziggo.nl", "", "", "587", "0", ""}, Module1.ingestSmtp)
                  ' Each entry in gewoneSmtpServer holds its fields joined by ChrW(27), the first
                  ' being the server's name.
                  Assert.Equal({"Ziggo West", "Ziggo"}, Module1.gewoneSmtpServer.Select(Function(s) Split(s, ChrW(27))(0)))
                  f.Close()
                  ' the next start: Module1 as a start finds it
                  Module1.emailDataAlleenMetControl = False : Module1.autoOpenNwMail = False : Module1.mailGeluid = True
                  Module1.laagNaarHoog = True : Module1.leesBevTekst = "" : Module1.defaultFontGrootte = "12"
                  Module1.ingestGewSmtpServer = "" : Module1.gewoneSmtpServer.Clear()
                  f = StartHoofdvenster()
                  Dim getoond As String = ""
                  BijVenster(Of Dialog1)(Sub(d)
                                             getoond = String.Join("|", d.CheckBox10.Checked, d.CheckBox12.Checked, d.CheckBox15.Checked, d.CheckBox20.Checked,
                                                                   d.TextBox16.Text, d.ComboBox3.Text, d.ComboBox4.Text)
                                             ' choosing the server whose name begins another's shows its own
                                             d.ComboBox4.SelectedItem = "Ziggo West" : d.ComboBox4.SelectedItem = "Ziggo"
                                             getoond &= "|" & d.TextBox20.Text
                                             d.Cancel_Button.PerformClick()
                                         End Sub)
                  f.SettingsButton.PerformClick()
                  ' The four check boxes, the text, the size 14 and the default server Ziggo all
                  ' come back as they were set before the restart.
                  Assert.Equal("True|True|True|False|Ontvangen.|14|Ziggo|smtp.ziggo.nl", getoond)
                  Assert.Equal("smtp.ziggo.nl", Module1.ingestSmtp(1))
              End Sub)
    End Sub
End Class
