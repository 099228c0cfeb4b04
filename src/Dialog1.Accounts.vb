' Edits e-mail accounts held in the shared two-dimensional array accSett, with one column per
' account (column indeX - 1) and one row per setting. Tab1Instellen copies a column into the
' account controls, or loads defaults for the extra column just past accUB. Vastleggen writes the
' controls back, moves the account folder when its name changes, and passes the column to
' SchrijfAccountWegAsync. The change handlers set geWijz for account edits and algGewijz for
' general preferences, while inTro and beziG suppress flags or confirmation prompts when code
' fills controls itself. Leaving the address box derives default server settings from the mail
' host.
Imports System.Net.Mail
Imports System.Text
Partial Public Class Dialog1
    Inherits System.Windows.Forms.Form

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub Vastleggen()
        ' indeX is one-based and may point at the new-account column accUB + 1, so saving there
        ' first grows the array. ReDim Preserve can resize only the last dimension, which is why
        ' accounts are columns. Example: accUB = 1 and indeX = 3 give accUB = 2 and a third
        ' column.
        If indeX > accUB + 1 Then
            accUB = indeX - 1
            ReDim Preserve accSett(UBound(accSett), accUB)
        End If
        SaveAchtergrond()
        ' achtergrParams packs 19 values joined by Chr(28): the TextBox15 text, two check boxes,
        ' RadioButton1 to RadioButton13 and three up-down values. Tab1Instellen reads them back by
        ' position 0 to 18, so both lists must keep the same order. CInt(True) is -1, so flags are
        ' stored as "-1" or "0", which CBool reads back.
        achtergrParams = TextBox15.Text
        achtergrParams &= Chr(28) & (CInt(CheckBox16.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(CheckBox17.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton1.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton2.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton3.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton4.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton5.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton6.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton7.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton8.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton9.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton10.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton11.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton12.Checked)).ToString
        achtergrParams &= Chr(28) & (CInt(RadioButton13.Checked)).ToString
        ' CInt rounds the Decimal up-down values to whole numbers before they are stored.
        achtergrParams &= Chr(28) & (CInt(NumericUpDown1.Value)).ToString
        achtergrParams &= Chr(28) & (CInt(NumericUpDown2.Value)).ToString
        achtergrParams &= Chr(28) & (CInt(NumericUpDown3.Value)).ToString
        ' Row 0 holds the one-based account number as text, so column 2 stores "3".
        accSett(0, indeX - 1) = indeX.ToString
        accSett(1, indeX - 1) = TextBox1.Text
        Dim dirNaam As String = TextBox2.Text
        ' The folder work runs only when the name box differs from the stored name. A save without
        ' a rename leaves the folder alone.
        If Not dirNaam.Equals(accSett(2, indeX - 1)) Then
            ' The corrected name is written back to the box, so the user sees the name that is
            ' actually used.
            dirNaam = CorrecteDirNaam(TextBox2.Text)
            TextBox2.Text = dirNaam
            accNmGewijz = True
            Dim destDir As String = dataPath & "My e-mail\E-mail accounts\" & dirNaam
            ' When the stored name is empty, as for a new account, nothing is moved or created.
            ' The new name is only recorded in row 2.
            If Not accSett(2, indeX - 1) = "" Then
                Dim sourceDir As String = dataPath & "My e-mail\E-mail accounts\" & accSett(2, indeX - 1)
                With My.Computer.FileSystem
                    If .DirectoryExists(sourceDir) Then
                        Try
                            ' AllDialogs shows the Windows progress and conflict dialogs.
                            ' Cancelling throws like any failed move; the account then keeps its
                            ' stored folder name below.
                            .MoveDirectory(sourceDir, destDir, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
                        Catch ex As Exception
                            ' If the move fails, the old name goes back into both the variable and
                            ' the box, so row 2 keeps pointing at the folder that still exists.
                            dirNaam = accSett(2, indeX - 1) : TextBox2.Text = dirNaam
                        End Try
                    Else
                        ' When the old folder is missing, the new one is created instead. A
                        ' failure here is ignored and the new name is still stored.
                        Try
                            .CreateDirectory(destDir)
                        Catch ex As Exception
                        End Try
                    End If
                End With
            End If
            accSett(2, indeX - 1) = dirNaam
        End If
        accSett(3, indeX - 1) = TextBox3.Text
        accSett(4, indeX - 1) = TextBox4.Text
        accSett(5, indeX - 1) = TextBox5.Text
        accSett(6, indeX - 1) = TextBox6.Text
        accSett(7, indeX - 1) = TextBox7.Text
        accSett(8, indeX - 1) = TextBox8.Text
        accSett(9, indeX - 1) = (CInt(CheckBox1.Checked)).ToString
        accSett(10, indeX - 1) = (CInt(CheckBox2.Checked)).ToString
        accSett(11, indeX - 1) = TextBox9.Text
        accSett(12, indeX - 1) = TextBox10.Text
        accSett(13, indeX - 1) = TextBox11.Text
        accSett(14, indeX - 1) = TextBox12.Text
        accSett(15, indeX - 1) = (CInt(CheckBox3.Checked)).ToString
        accSett(16, indeX - 1) = (CInt(CheckBox4.Checked)).ToString
        If Button1.Enabled Then SaveHandtekening()
        accSett(17, indeX - 1) = TextBox13.Text
        accSett(18, indeX - 1) = (CInt(CheckBox5.Checked)).ToString
        accSett(19, indeX - 1) = (CInt(CheckBox6.Checked)).ToString
        accSett(20, indeX - 1) = (CInt(CheckBox7.Checked)).ToString
        accSett(21, indeX - 1) = (CInt(CheckBox8.Checked)).ToString
        accSett(22, indeX - 1) = (CInt(CheckBox9.Checked)).ToString
        accSett(23, indeX - 1) = TextBox14.Text
        ' Row 24 is not written, so it keeps the value the column already had. CheckBox16 is
        ' stored both here and inside achtergrParams.
        accSett(25, indeX - 1) = (CInt(CheckBox16.Checked)).ToString
        accSett(26, indeX - 1) = achtergrParams
        accSett(27, indeX - 1) = AchtergrConfig()
        ' Row 28 records the choice between RadioButton14 and RadioButton15 as "1" or "2".
        ' Tab1Instellen leaves both radios unchanged for any other value.
        accSett(28, indeX - 1) = IIf(RadioButton14.Checked, "1", "2").ToString
        accSett(29, indeX - 1) = (CInt(CheckBox19.Checked)).ToString
        ' The column is handed on only after every row is filled. Clearing geWijz afterwards marks
        ' the controls as matching accSett.
        SchrijfAccountWegAsync(indeX, -1)
        geWijz = False
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub Tab1Instellen()
        OvaalBox.Refresh()
        ' AccBoxInstellen rebuilds the list and selects entry indeX - 1 before the controls are
        ' filled.
        AccBoxInstellen()
        Dim u As Integer = indeX - 1
        ' Any line that throws is skipped. An unreadable row, such as CBool of non-numeric text or
        ' an up-down value outside its range, leaves that control as it was, and loading
        ' continues.
        On Error Resume Next
        ' indeX < accUB + 2 means column indeX - 1 exists. indeX = accUB + 2 is the new-account
        ' entry that AccBoxInstellen lists last.
        If indeX < accUB + 2 Then
            ' With nW false, the port check boxes ask before replacing a port.
            nW = False
            TextBox1.Text = accSett(1, u)
            TextBox2.Text = accSett(2, u)
            TextBox3.Text = accSett(3, u)
            TextBox4.Text = accSett(4, u)
            TextBox5.Text = accSett(5, u)
            TextBox6.Text = accSett(6, u)
            TextBox7.Text = accSett(7, u)
            TextBox8.Text = accSett(8, u)
            CheckBox1.Checked = CBool(accSett(9, u))
            CheckBox2.Checked = CBool(accSett(10, u))
            TextBox9.Text = accSett(11, u)
            TextBox10.Text = accSett(12, u)
            TextBox11.Text = accSett(13, u)
            TextBox12.Text = accSett(14, u)
            CheckBox3.Checked = CBool(accSett(15, u))
            CheckBox4.Checked = CBool(accSett(16, u))
            TextBox13.Text = accSett(17, u)
            CheckBox5.Checked = CBool(accSett(18, u))
            CheckBox6.Checked = CBool(accSett(19, u))
            CheckBox7.Checked = CBool(accSett(20, u))
            CheckBox8.Checked = CBool(accSett(21, u))
            CheckBox9.Checked = CBool(accSett(22, u))
            TextBox14.Text = accSett(23, u)
            ' A value without Chr(28) splits into one element, so the Count > 1 test leaves the
            ' background controls untouched. For a shorter packed value, each line whose index is
            ' missing throws and is skipped.
            Dim params As String() = Split(accSett(26, u), Chr(28))
            If params.Count > 1 Then
                TextBox15.Text = params(0)
                CheckBox16.Checked = CBool(params(1))
                CheckBox17.Checked = CBool(params(2))
                RadioButton1.Checked = CBool(params(3))
                RadioButton2.Checked = CBool(params(4))
                RadioButton3.Checked = CBool(params(5))
                RadioButton4.Checked = CBool(params(6))
                RadioButton5.Checked = CBool(params(7))
                RadioButton6.Checked = CBool(params(8))
                RadioButton7.Checked = CBool(params(9))
                RadioButton8.Checked = CBool(params(10))
                RadioButton9.Checked = CBool(params(11))
                RadioButton10.Checked = CBool(params(12))
                RadioButton11.Checked = CBool(params(13))
                RadioButton12.Checked = CBool(params(14))
                RadioButton13.Checked = CBool(params(15))
                ' The stored text converts implicitly to the Decimal Value.
                NumericUpDown1.Value = params(16)
                NumericUpDown2.Value = params(17)
                NumericUpDown3.Value = params(18)
            End If
            CheckBox19.Checked = CBool(accSett(29, u))
            If accSett(28, u) = "1" Then
                RadioButton14.Checked = True
            ElseIf accSett(28, u) = "2" Then
                RadioButton15.Checked = True
            End If
        Else
            'nieuwe account
            nW = True
            ' The default ports 110 and 25 match the ports of the generic host case in
            ' TextBoxen_Leave.
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox8.Text = "110"
            CheckBox1.Checked = False
            CheckBox2.Checked = False
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox12.Text = "25"
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            TextBox13.Text = ""
            CheckBox5.Checked = False
            CheckBox6.Checked = False
            CheckBox7.Checked = False
            CheckBox8.Checked = True
            CheckBox9.Checked = False
            TextBox14.Text = "10"
            TextBox15.Text = ""
            CheckBox16.Checked = False
            CheckBox17.Checked = False
            NumericUpDown1.Value = 30
            CheckBox19.Checked = False
            RadioButton14.Checked = True
        End If
        ' Filling the boxes raised TextChanged and CheckedChanged, which set geWijz. Clearing it
        ' here makes a freshly loaded account count as unchanged.
        geWijz = False
        If inTro Then
            GroupBox1.BackColor = Color.Transparent
            GroupBox2.BackColor = Color.Transparent
            GroupBox3.BackColor = Color.Transparent
            GroupBox4.BackColor = Color.Transparent
        End If
        TextBox1.Focus()
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub Tab2Instellen()
        ' General preferences are copied from shared fields. CheckBox14 and CheckBox15 show the
        ' inverse of pinGeluid and mailGeluid.
        CheckBox10.Checked = emailDataAlleenMetControl
        CheckBox11.Checked = leesBevAan
        ' An empty text gets an English default, which is stored back into the shared field as
        ' well as shown in the box.
        If leesBevTekst = "" Then leesBevTekst = "Your message below was received in good order."
        TextBox16.Text = leesBevTekst
        If leesBevOdwTekst = "" Then leesBevOdwTekst = "notification of receipt"
        TextBox21.Text = leesBevOdwTekst
        CheckBox12.Checked = autoOpenNwMail
        CheckBox13.Checked = comPactDefault
        CheckBox14.Checked = Not pinGeluid
        CheckBox15.Checked = Not mailGeluid
        CheckBox20.Checked = laagNaarHoog
        ' Every installed font family with a non-blank name is added, trimmed and
        ' Unicode-normalized.
        Dim FontFamilies As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection
        Dim collectFF As System.Drawing.FontFamily() = FontFamilies.Families
        For x As Integer = 0 To collectFF.Length - 1 Step 1
            Dim FF As System.Drawing.FontFamily = collectFF(x)
            If Not FF.Name.Trim = "" Then ComboBox2.Items.Add(FF.Name.Trim.Normalize)
        Next
        ' TextBox16 was filled above, and its TextChanged handler sets algGewijz outside inTro.
        ' The flag is therefore cleared here and again at the end.
        algGewijz = False
        ComboBox2.Text = defaultFontNaam
        ComboBox3.Text = defaultFontGrootte
        Button6Instellen()
        Button5Instellen()

        If gewoneSmtpServer IsNot Nothing Then
            For Each s As String In gewoneSmtpServer
                If Not s = "" Then
                    ' Each stored entry is a server followed by Chr(27) and the rest. Splitting
                    ' into at most two parts keeps only the server for the list, and Contains
                    ' stops a server being listed twice. Two entries with the same server give one
                    ' item.
                    Dim servZone As String() = Split(s, Chr(27), 2)
                    If Not ComboBox4.Items.Contains(servZone(0)) Then
                        ComboBox4.Items.Add(servZone(0))
                    End If
                End If
            Next
            ComboBox4.Text = ingestGewSmtpServer
        End If

        geWijz = False
        algGewijz = False
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub AccBoxInstellen()
        Dim rstring As String = ""
        ' The loop runs one column past accUB. accSett(2, accUB + 1) then throws, and the Catch
        ' turns that into the new-account entry. With accUB = 1 the list is "account 001",
        ' "account 002" and "account 003:    « new e-mail account »".
        ' An entry already listed at a position is replaced, so a created or renamed account keeps
        ' its list position equal to its column. Windows raises SelectedIndexChanged when the
        ' selected entry is replaced, so the handler is detached meanwhile.
        RemoveHandler AccBox.SelectedIndexChanged, AddressOf AccBox_SelectedIndexChanged
        For c As Integer = 0 To accUB + 1 Step 1
            ' Format pads the one-based number to three digits, so column 0 reads "account 001".
            rstring = "account " + Format(c + 1, "000") & ":    « "
            Try
                rstring &= accSett(2, c) & " »"
            Catch ex As Exception
                rstring &= "new e-mail account »"
            End Try
            If c < AccBox.Items.Count Then
                If Not AccBox.Items(c).Equals(rstring) Then AccBox.Items(c) = rstring
            Else
                AccBox.Items.Add(rstring)
            End If
        Next
        AddHandler AccBox.SelectedIndexChanged, AddressOf AccBox_SelectedIndexChanged
        ' The selection is set after the handler is reattached, so selecting a different entry
        ' here raises AccBox_SelectedIndexChanged.
        AccBox.SelectedIndex = indeX - 1
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub TextBoxen_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus, _
        TextBox2.GotFocus, TextBox3.GotFocus, TextBox4.GotFocus, TextBox5.GotFocus, _
        TextBox6.GotFocus, TextBox7.GotFocus, TextBox9.GotFocus, _
        TextBox10.GotFocus, TextBox11.GotFocus, TextBox13.GotFocus, _
        TextBox15.GotFocus, TextBox16.GotFocus, TextBox20.GotFocus

        ' For a box without a Tag, Tag.ToString throws and is skipped. vbTekst stays Nothing, Len
        ' gives 0, and no hint is shown.
        On Error Resume Next
        vbLbl.Visible = False
        Dim txtBox As TextBox = sender
        ' Len used as a condition is true for any non-empty text. The whole text is selected so
        ' that typing replaces it.
        If Len(txtBox.Text) Then
            txtBox.SelectionStart = 0
            txtBox.SelectionLength = Len(txtBox.Text)
            txtBox.Refresh()
        Else
            Dim vbTekst As String = txtBox.Tag.ToString
            If Len(vbTekst) Then
                vbLbl.Text = vbTekst
                ' vbLbl is one shared hint label. It is moved into whichever empty box has focus
                ' and shows that box's Tag text.
                vbLbl.Parent = txtBox
                vbLbl.Visible = True
            End If
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub TextBoxen_Leave(sender As Object, e As EventArgs) Handles _
        TextBox1.Leave, TextBox2.Leave, TextBox3.Leave, TextBox5.Leave, _
        TextBox6.Leave, TextBox7.Leave, TextBox8.Leave, TextBox9.Leave

        ' Only TextBox1 is handled; leaving the other listed boxes does nothing.
        If sender Is TextBox1 Then
            Dim e_mailbox As TextBox = TextBox1
            Dim testMlAdres As MailAddress
            ' Any exception from here on, mainly the MailAddress constructor rejecting the text,
            ' jumps to L0.
            On Error GoTo L0
            ' An empty box is allowed and skips validation.
            If e_mailbox.Text = "" Then Exit Sub
            testMlAdres = New MailAddress(GoedMailAdres(e_mailbox.Text), "", Encoding.UTF8)
            ' The constructor either returns an object or throws, so a normal run always reaches
            ' L1.
            If testMlAdres IsNot Nothing Then GoTo L1
L0:
            MsgBox("E-mail address not valid...", MsgBoxStyle.Critical, "PaleMail  -  accountproperties")
            e_mailbox.Focus()
            Exit Sub
L1:
            ' The box is normalized to the parsed address.
            e_mailbox.Text = testMlAdres.Address
            Dim mailHost As String = LCase(testMlAdres.Host)
            ' sslPort starts at 465 and becomes 587 only for the hosts below that set it.
            ' ControlsTab1_Changed uses it as the default port for CheckBox3.
            Dim servSettings As String = "" : sslPort = "465"
            Select Case mailHost
                Case "live.com", "outlook.com", "hotmail.com"
                    servSettings = "pop3." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "995" & Chr(27) & _
                        "-1" & Chr(27) & "0" & Chr(27) & "0" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "587" & Chr(27) & _
                        "-1" & Chr(27) & "-1"
                    sslPort = "587"
                Case "gmail.com", "aol.com"
                    servSettings = "pop." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "995" & Chr(27) & _
                        "-1" & Chr(27) & "0" & Chr(27) & "0" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "587" & Chr(27) & _
                        "-1" & Chr(27) & "-1"
                    sslPort = "587"
                Case "office365.com"  'volgens mij fout
                    servSettings = "outlook." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "995" & Chr(27) & _
                        "-1" & Chr(27) & "0" & Chr(27) & "0" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "587" & Chr(27) & _
                        "-1" & Chr(27) & "-1"
                    sslPort = "587"
                Case "yahoo.com", "yahoo.co.uk", "yahoo.com.au"
                    servSettings = "mail." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "995" & Chr(27) & _
                        "-1" & Chr(27) & "0" & Chr(27) & "0" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "465" & Chr(27) & _
                        "-1" & Chr(27) & "-1"
                Case "o2.ie", "o2.co.uk"
                    servSettings = "pop3." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "110" & Chr(27) & _
                        "0" & Chr(27) & "0" & Chr(27) & "0" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.ToString & Chr(27) & "25" & Chr(27) & _
                        "0" & Chr(27) & "0"
                ' These hosts use User, the part before the @, as the login name instead of the
                ' full address.
                Case "versatel.nl", "zonnet.nl", "tele2.nl"
                    servSettings = "pop3." & mailHost & Chr(27) & _
                        testMlAdres.User & Chr(27) & "110" & Chr(27) & _
                        "0" & Chr(27) & "0" & Chr(27) & "-1" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.User & Chr(27) & "25" & Chr(27) & _
                        "0" & Chr(27) & "0"
                Case "ziggo.nl"
                    servSettings = "pop." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "110" & Chr(27) & _
                        "0" & Chr(27) & "0" & Chr(27) & "-1" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "25" & Chr(27) & _
                        "0" & Chr(27) & "0"
                Case "xs4all.nl"
                    servSettings = "pop." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "995" & Chr(27) & _
                        "-1" & Chr(27) & "-1" & Chr(27) & "-1" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "465" & Chr(27) & _
                        "-1" & Chr(27) & "-1"
                ' Unlisted hosts get "pop." and "smtp." put before the host, with ports 110 and
                ' 25.
                Case Else
                    servSettings = "pop." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "110" & Chr(27) & _
                        "0" & Chr(27) & "0" & Chr(27) & "-1" & Chr(27) & _
                        "smtp." & mailHost & Chr(27) & _
                        testMlAdres.Address & Chr(27) & "25" & Chr(27) & _
                        "0" & Chr(27) & "0"
            End Select
            ' Server settings are prefilled only while TextBox2 is empty, so an account that
            ' already has a folder name keeps its settings. sslPort is updated in either case.
            If TextBox2.Text = "" Then VulServerInstellingenIn(servSettings)
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub VulServerInstellingenIn(ByVal sI As String)
        ' beziG makes ControlsTab1_Changed apply default ports without asking while this method
        ' sets the check boxes.
        beziG = True
        ' At least 11 fields are needed. With fewer, an index below throws, and this method does
        ' not catch it.
        Dim serverSettings As String() = Split(sI, Chr(27))

        ' Server and user boxes are filled only when empty, while ports and flags are always
        ' overwritten.
        If TextBox5.Text = "" Then TextBox5.Text = serverSettings(0)
        If TextBox6.Text = "" Then TextBox6.Text = serverSettings(1)
        ' The port is set before CheckBox1, so its handler finds TextBox8 already equal to its
        ' default. For example, outlook.com sets 995 and a checked box, whose default is 995.
        TextBox8.Text = serverSettings(2)
        CheckBox1.Checked = CBool(serverSettings(3))
        CheckBox2.Checked = CBool(serverSettings(4))
        CheckBox19.Checked = CBool(serverSettings(5))
        If TextBox9.Text = "" Then TextBox9.Text = serverSettings(6)
        If TextBox10.Text = "" Then TextBox10.Text = serverSettings(7)
        TextBox12.Text = serverSettings(8)
        ' CheckBox3's handler defaults to sslPort, which TextBoxen_Leave set to the port just
        ' written to TextBox12, for example 587 for gmail.com.
        CheckBox3.Checked = CBool(serverSettings(9))
        CheckBox4.Checked = CBool(serverSettings(10))
        ' beziG must be cleared, or later manual check box changes would overwrite ports without
        ' asking.
        beziG = False
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub TextBoxen_TextChanged(sender As Object, e As EventArgs) _
        Handles TextBox1.TextChanged, TextBox2.TextChanged, _
        TextBox3.TextChanged, TextBox4.TextChanged, _
        TextBox5.TextChanged, TextBox6.TextChanged, _
        TextBox7.TextChanged, TextBox8.TextChanged, _
        TextBox9.TextChanged, TextBox10.TextChanged, TextBox11.TextChanged, _
        TextBox12.TextChanged, TextBox13.TextChanged, TextBox14.TextChanged, _
        TextBox15.TextChanged, TextBox16.TextChanged, TextBox20.TextChanged

        Dim txtBox As TextBox = sender
        ' The shared hint label hides as soon as the changed box has text and reappears when it is
        ' emptied.
        vbLbl.Visible = Len(txtBox.Text) = 0
        ' During inTro no change flag is set.
        If Not inTro Then
            ' These general-preference boxes set algGewijz instead of the account flag geWijz.
            If sender Is TextBox16 OrElse sender Is TextBox20 Then
                algGewijz = True
                Exit Sub
            End If
            ' accSett(2) keeps the stored name until Vastleggen, which moves the folder from it.
            geWijz = True
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub PreviewControls_Changed(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged, _
        NumericUpDown2.ValueChanged, NumericUpDown3.ValueChanged, CheckBox5.CheckedChanged, _
        CheckBox16.CheckedChanged, CheckBox17.CheckedChanged, _
        RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, _
        RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, _
        RadioButton7.CheckedChanged, RadioButton8.CheckedChanged, RadioButton9.CheckedChanged, _
        RadioButton10.CheckedChanged, RadioButton11.CheckedChanged, RadioButton12.CheckedChanged, _
        RadioButton13.CheckedChanged

        ' geWijz is set even during inTro, unlike in TextBoxen_TextChanged.
        geWijz = True
        If sender Is NumericUpDown1 Then
            ' The value is padded to three digits and stored in Tag as a d.dd string. For example,
            ' 30 gives "030" and Tag "0.30", and 100 gives "1.00".
            Dim opaciteit As String = Format(NumericUpDown1.Value, "000")
            NumericUpDown1.Tag = opaciteit.Substring(0, 1) & "." & opaciteit.Substring(1, 2)
        End If
        PreviewRefresh()
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub ControlsTab1_Changed(sender As Object, e As EventArgs) _
        Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, _
        CheckBox4.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, _
        CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox19.CheckedChanged
        geWijz = True

        ' A checked CheckBox19 disables TextBox9, TextBox12 and CheckBox3, the controls
        ' VulServerInstellingenIn fills from fields 6, 8 and 9.
        If sender Is CheckBox19 Then
            TextBox9.Enabled = Not CheckBox19.Checked
            TextBox12.Enabled = Not CheckBox19.Checked
            CheckBox3.Enabled = Not CheckBox19.Checked
        End If

        ' Port defaults are not applied during inTro.
        If Not inTro Then
            If sender Is CheckBox1 Then
                ' IIf returns Object, which is converted to String on assignment.
                Dim f As String = IIf(CheckBox1.Checked, "995", "110")
                If Not TextBox8.Text = f Then
                    ' For a new account (nW) or during VulServerInstellingenIn (beziG), the port
                    ' is replaced silently. Otherwise it changes only if AanpasVraagOK approves.
                    ' OrElse asks the question only when both flags are false.
                    If nW OrElse beziG OrElse AanpasVraagOK("Default portsettings?") Then TextBox8.Text = f
                End If
            End If
            If sender Is CheckBox3 Then
                ' The SSL default comes from sslPort, so it follows the host last validated in
                ' TextBox1.
                Dim f As String = IIf(CheckBox3.Checked, sslPort, "25")
                If Not TextBox12.Text = f Then
                    If nW OrElse beziG OrElse AanpasVraagOK("Default portsettings?") Then TextBox12.Text = f
                End If
            End If
        End If
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////

    Private Sub ControlTab2_Changed(sender As Object, e As EventArgs) Handles CheckBox22.CheckedChanged
        ' The same port-default rule applies to the general TextBox17, with fixed ports 465 and
        ' 25, and it sets algGewijz rather than geWijz. nW and beziG still come from the account
        ' tab.
        If Not inTro Then
            algGewijz = True
            Dim f As String = IIf(CheckBox22.Checked, "465", "25")
            If Not TextBox17.Text = f Then
                If nW OrElse beziG OrElse AanpasVraagOK("Default portsettings?") Then TextBox17.Text = f
            End If
        End If
    End Sub

End Class
