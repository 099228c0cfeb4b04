' Runs an account-and-preferences dialog. The shown account's 1-based number is kept in indeX and
' maps to column indeX - 1 of accSett. Edits set one of three flags: geWijz for the account (saved
' through Vastleggen), algGewijz for general options and smtpGewijz for the SMTP list.
' OK_Button_Click reads those flags to decide what to write back. Signature and background edits
' are previewed in WBdialog through PreviewRefresh and AchtergrConfig. The SMTP list lives in
' gewoneSmtpServer as records whose fields are separated by ChrW(27), with ComboBox4 holding one
' name per record.
Imports System.ComponentModel, System.Windows.Forms, System.IO, System.Drawing.Drawing2D

Partial Public Class Dialog1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True only while Dialog1_Load fills the tabs, so the change handlers can tell loading apart
    ''' from user edits.
    ''' </summary>
    Private inTro As Boolean
    ''' <summary>
    ''' 1-based account number. Numbers 1 to accUB + 1 are existing accounts, and accUB + 2 is the
    ''' slot NewButton_Click uses for a new account.
    ''' </summary>
    Private indeX As Integer
    ''' <summary>
    ''' Set when the shown account's fields change. It triggers the save prompts and Vastleggen.
    ''' </summary>
    Private geWijz As Boolean
    ''' <summary>
    ''' Set by edits on the general-settings controls. OK_Button_Click then copies those controls
    ''' into the shared settings.
    ''' </summary>
    Private algGewijz As Boolean
    ''' <summary>
    ''' Set whenever gewoneSmtpServer is changed, so OK_Button_Click persists the list.
    ''' </summary>
    Private smtpGewijz As Boolean
    ''' <summary>
    ''' True when the signature path in TextBox13 could be read by PreviewRefresh, or was cleared.
    ''' SaveHandtekening copies only while it is True.
    ''' </summary>
    Private handtekKlopt As Boolean
    ''' <summary>
    ''' drawFont, drawBrush, drawY and drawFormat are created once in Dialog1_Load and reused by
    ''' every OvaalBox_Paint call.
    ''' </summary>
    Private drawFont As Font
    Private drawBrush As SolidBrush
    Private drawY As Single
    Private drawFormat As StringFormat
    Private beziG, nW As Boolean, sslPort As String = "465", achtergrParams As String = ""

    Friend WithEvents Button5 As Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RemoveButton As System.Windows.Forms.Button

#Region "algemene methoden"
    ''' <summary>
    ''' raadplegen of voortzetten toestaan, wanneer er een fout in het gekozen account werd gevonden
    ''' </summary>
    Private Function AanpasVraagOK(ByVal vraaG As String) As Boolean
        ' An empty question means there is nothing to confirm, so it counts as agreement without
        ' showing a box.
        If vraaG = "" Then
            Return True
        Else
            Return MsgBox(vraaG, MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "PaleMail  -  accountsettings") = MsgBoxResult.Ok
        End If
    End Function
    Private Sub AccBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AccBox.SelectedIndexChanged
        ' account selecteren; eventuele veranderingen aan het vorige account eerst opslaan
        If geWijz AndAlso AccBox.SelectedIndex + 1 <> indeX AndAlso AanpasVraagOK("Save the changes?") Then Vastleggen()
        ' The list is 0-based, so list position 0 becomes account number 1.
        indeX = AccBox.SelectedIndex + 1
        ' Remove is offered only for existing accounts (indeX up to accUB + 1), not for the empty
        ' new-account slot.
        RemoveButton.Visible = indeX < accUB + 2
        Me.Text = "PaleMail  -  settings"
        Tab1Instellen()
        Try
            ' A failing preview must not block switching accounts, so its errors are dropped.
            PreviewRefresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GroupBoxen_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter,
            GroupBox10.Enter, GroupBox11.Enter, GroupBox12.Enter, GroupBox2.Enter, GroupBox3.Enter,
            GroupBox4.Enter, GroupBox5.Enter, GroupBox6.Enter, GroupBox7.Enter, GroupBox8.Enter,
            GroupBox9.Enter
        ' The boxes GroupBox2 to GroupBox5 get a lighter highlight than the others while focus is
        ' inside them.
        If sender Is GroupBox2 OrElse sender Is GroupBox3 OrElse sender Is GroupBox4 OrElse sender Is GroupBox5 Then
            DirectCast(sender, GroupBox).BackColor = Color.Ivory
            Return
        End If
        DirectCast(sender, GroupBox).BackColor = Color.LightYellow
    End Sub
    Private Sub GroupBoxen_Leave(sender As Object, e As EventArgs) Handles GroupBox1.Leave,
            GroupBox2.Leave, GroupBox3.Leave, GroupBox4.Leave, GroupBox5.Leave, GroupBox6.Leave,
            GroupBox7.Leave, GroupBox8.Leave, GroupBox9.Leave, GroupBox10.Leave, GroupBox11.Leave,
            GroupBox12.Leave
        DirectCast(sender, GroupBox).BackColor = Color.Transparent
    End Sub
    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click
        ' Nieuw account instellen
        If geWijz Then
            'eventuele veranderingen eerst opslaan
            Select Case MsgBox("Save the changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "PaleMail  -  accountproperties")
                ' Yes saves first and No discards the edits. Both then go on to the new-account
                ' slot, while Cancel stays on the current account.
                Case MsgBoxResult.Yes
                    Vastleggen()
                Case MsgBoxResult.Cancel
                    Return
            End Select
        End If
        ' One past the last existing account number, which also hides the Remove button on the
        ' next line.
        indeX = accUB + 2
        RemoveButton.Visible = indeX < accUB + 2
        Tab1Instellen()
    End Sub
    Private Sub OvaalBox_Paint(sender As Object, e As PaintEventArgs) Handles OvaalBox.Paint
        '   gradient effect
        Dim drawPath = New GraphicsPath()
        ' The path gradient fades from DodgerBlue at the centre to the box's own BackColor at the
        ' ellipse edge.
        drawPath.AddEllipse(OvaalBox.ClientRectangle)

        Dim drawPathBrush As New PathGradientBrush(drawPath) With {.CenterColor = Color.DodgerBlue,
           .SurroundColors = {OvaalBox.BackColor}
        }
        e.Graphics.FillEllipse(drawPathBrush, OvaalBox.ClientRectangle)
        drawPathBrush.Dispose() : drawPath.Dispose()
        '   numbering
        Dim correctioN = e.Graphics.MeasureString(indeX.ToString, drawFont).Width / 2
        Dim offset = 42 - correctioN
        e.Graphics.DrawString(indeX.ToString, drawFont, drawBrush, offset, drawY, drawFormat)
    End Sub
#End Region

#Region "handmatige wijzigingen"
    Private Sub Tab2CheckBoxen_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged,
        CheckBox11.CheckedChanged, CheckBox12.CheckedChanged, CheckBox13.CheckedChanged, CheckBox14.CheckedChanged,
        CheckBox15.CheckedChanged, CheckBox22.CheckedChanged
        ' Any of these boxes toggling counts as a general-settings change. It does not affect the
        ' account flag.
        algGewijz = True
    End Sub
    Private Sub TextBox20_TextChanged(sender As Object, e As EventArgs) Handles TextBox20.TextChanged
        algGewijz = True
        Button5Instellen()
    End Sub
    Private Sub ComboBoxen_TextChanged(sender As Object, e As EventArgs) Handles ComboBox2.TextChanged,
        ComboBox3.TextChanged, ComboBox4.TextChanged
        algGewijz = True
        If sender Is ComboBox4 Then
            Button6Instellen()
            Button5Instellen()
        End If
    End Sub
    Private Sub Button5Instellen()
        ' An SMTP entry can be added only when both a name and a server text are present.
        Button5.Enabled = ComboBox4.Text <> "" AndAlso TextBox20.Text <> ""
    End Sub
    Private Sub Button6Instellen()
        Button6.Enabled = ComboBox4.Text <> ""
    End Sub
    Private Sub Textbox_DragEnter(sender As Object, e As DragEventArgs) Handles TextBox13.DragEnter,
            TextBox15.DragEnter
        Dim tX As TextBox = DirectCast(sender, TextBox)
        ' With autoconvert True, GetData returns the dropped paths as a string array, or Nothing
        ' when no file list is in the data.
        Dim filen() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop, True), String())
        ' Dragged text or anything else without a file list is refused.
        If filen IsNot Nothing AndAlso filen.Count > 0 Then
            e.Effect = DragDropEffects.Copy
            ' The file list is parked in Tag so DragOver and DragDrop on the same box can check it
            ' and use it.
            tX.Tag = filen
        Else
            e.Effect = DragDropEffects.None
        End If
        tX = Nothing
    End Sub
    Private Sub Textbox_DragOver(sender As Object, e As DragEventArgs) Handles TextBox13.DragOver,
            TextBox15.DragOver
        ' Relies on the Tag set in DragEnter for the same TextBox; until a file was dragged it holds
        ' the hint text, and after one it holds that file list, so a drag without files is refused.
        Dim tX As String() = TryCast(DirectCast(sender, TextBox).Tag, String())
        If tX IsNot Nothing AndAlso tX.Count > 0 AndAlso e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub Textbox_DragDrop(sender As Object, e As DragEventArgs) Handles TextBox13.DragDrop,
        TextBox15.DragDrop
        Dim txt As TextBox = DirectCast(sender, TextBox)
        If e.Effect = DragDropEffects.Copy Then
            ' When several files are dropped, only the first path is used.
            txt.Text = DirectCast(txt.Tag, String())(0)
        End If
        txt = Nothing
    End Sub
    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs) Handles TextBox13.TextChanged,
            TextBox15.TextChanged, TextBox16.TextChanged
        ' TextBox16 belongs to the general settings. TextBox13 and TextBox15 are per-account
        ' fields.
        If sender Is TextBox16 Then ' enkel bij html-tekst achtergrond
            algGewijz = True
        Else
            Dim tX As TextBox = DirectCast(sender, TextBox)
            Try
                tX.Focus()
            Catch ex As Exception
            End Try
            ' A non-empty path is an account edit. Execution falls through to the end, where
            ' Button1 is enabled only outside loading.
            If tX.Text <> "" Then
                geWijz = True
            Else
                ' tekstveld is leeg gemaakt enkel wijzigingen hier rechtzetten
                WBdialog.DocumentText = ""
                If sender Is TextBox13 Then
                    ' An empty signature path counts as valid, so nothing blocks saving.
                    handtekKlopt = True
                    ' Clearing counts as a change only when the account's stored entry (row 17) is
                    ' not already empty.
                    If accSett(17, indeX - 1) = "" Then
                        ' opnieuw invullen, om 'geWijz = False' te bewaren
                        PreviewRefresh()
                        Return
                    Else
                        geWijz = True
                        PreviewRefresh()
                        Return
                    End If
                Else ' TextBox15
                    ' Same rule for the background field, compared against row 24 of the account.
                    If accSett(24, indeX - 1) = "" Then
                        ' opnieuw invullen, om 'geWijz = False' te bewaren
                        PreviewRefresh()
                        Return
                    Else
                        PreviewRefresh()
                        geWijz = True
                        PreviewRefresh()
                        Return
                    End If
                End If
            End If
        End If
        ' bij laden
        geWijz = True
        Button1.Enabled = Not inTro
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SaveHandtekening()
    End Sub
    Private Sub SaveHandtekening()
        ' Copies only a readable, existing file. A missing file leaves Button1 enabled, while a
        ' wrong extension disables it after the warning.
        If handtekKlopt AndAlso TextBox13.Text <> "" Then
            If My.Computer.FileSystem.FileExists(TextBox13.Text) Then
                ' wijziging (naar html) en opeenvolgende wijzigingen (haar naar account)
                If Not TextBox13.Text.EndsWith("html") AndAlso Not TextBox13.Text.EndsWith("htm") Then
                    MsgBox("Select an html-file...", MsgBoxStyle.Critical, "PaleMail  -  mailsignature")
                Else
                    ' The account folder name comes from row 2 of the account's accSett column,
                    ' under dataPath.
                    FilesOverzettenNaarAccountDirectory(TextBox13.Text,
                        dataPath + "My e-mail\E-mail accounts\" + accSett(2, indeX - 1), True)
                End If
                Button1.Enabled = False
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' browsen naar handtekeningbestand
        Dim tX As String = ""
        Dim fileStream As Stream = Nothing
        Dim openFileDialog As New OpenFileDialog() With {
                    .InitialDirectory = "c:\",
                    .Filter = "html files (*.html)|*.html|All files (*.*)|*.*",
                    .Multiselect = False,
                    .FilterIndex = 1,
                    .RestoreDirectory = False
                        }

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                ' The file is opened and closed at once only to prove it is readable. After that,
                ' only its name is kept.
                fileStream = openFileDialog.OpenFile()
                If fileStream IsNot Nothing Then
                    tX = openFileDialog.FileName
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                If fileStream IsNot Nothing Then
                    fileStream.Close()
                End If
            End Try
        End If
        ' Assigning the path raises TextBox_TextChanged, which marks the account as changed and
        ' refreshes the preview.
        If tX <> "" Then TextBox13.Text = tX
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' browsen naar achtergrond
        Dim tX As String = ""
        Dim fileStream As Stream = Nothing
        Dim openFileDialog As New OpenFileDialog() With {
           .InitialDirectory = "c:\",
           .Filter = "image files|*.png; *.jpg; *.jpeg; *.tif; *.bmp; *.ani|All files (*.*)|*.*",
           .Multiselect = False,
           .FilterIndex = 1,
           .RestoreDirectory = False
                       }
        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                fileStream = openFileDialog.OpenFile()
                If fileStream IsNot Nothing Then
                    tX = openFileDialog.FileName
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                If fileStream IsNot Nothing Then
                    fileStream.Close()
                End If
            End Try
        End If
        ' As with the signature, setting the text triggers the change handling and the preview.
        If tX <> "" Then TextBox15.Text = tX
    End Sub
    Private Sub SaveAchtergrond()
        ' Web addresses are used as they are, so only local paths are checked and copied.
        If TextBox15.Text <> "" AndAlso Not TextBox15.Text.StartsWith("http://") AndAlso Not TextBox15.Text.StartsWith("https://") Then
            If My.Computer.FileSystem.FileExists(TextBox15.Text) Then
                ' wijziging en opeenvolgende wijzigingen
                If Not IsImage(TextBox15.Text, "") Then
                    MsgBox("Background-file is not suitable. Select an image-file...", MsgBoxStyle.Critical, "PaleMail  -  background image")
                Else
                    FilesOverzettenNaarAccountDirectory(TextBox15.Text,
                                dataPath + "My e-mail\E-mail accounts\" + accSett(2, indeX - 1), True)
                End If
            Else
                MsgBox("Background-file doesn't exist...", MsgBoxStyle.Critical, "PaleMail  -  background image")
            End If
        End If
    End Sub

    Private Sub ComboBoxen_DrawItem(sender As Object, e As DrawItemEventArgs) Handles ComboBox2.DrawItem,
            ComboBox3.DrawItem, ComboBox4.DrawItem, AccBox.DrawItem
        ' Without a selection (e.g. a default font that is not installed) the box asks for item -1.
        If e.Index < 0 Then Return
        Dim cbX As ComboBox = DirectCast(sender, ComboBox)
        Dim itemText As String = cbX.Items(e.Index).ToString()
        Dim itemBrush As New SolidBrush(e.ForeColor)
        ' By default each item is drawn in a regular copy of the form font. Only an open list
        ' switches to the preview fonts below.
        Dim itemFont As Font = New Font(Font, FontStyle.Regular)
        If cbX.DroppedDown Then
            If sender Is ComboBox2 Then
                ' Each font name is drawn in its own font at 12 points, giving a font preview.
                itemFont.Dispose() : itemFont = New Font(itemText, 12)
            ElseIf sender Is ComboBox3 Then
                ''   fontString instellen
                itemFont.Dispose() : itemFont = New Font(Font.FontFamily, CInt(itemText) - 2)
            End If
        End If
        Try
            e.DrawBackground()
            e.DrawFocusRectangle()
            e.Graphics.DrawString(itemText, itemFont, itemBrush, New Point(e.Bounds.X, e.Bounds.Y))
        Catch ex As Exception
        End Try
        ' Brush and font are created per item and must be disposed each time to avoid leaking GDI
        ' handles.
        itemBrush.Dispose() : itemFont.Dispose()
    End Sub
    Private Sub ComboBox2_MeasureItem(sender As Object, e As MeasureItemEventArgs) Handles ComboBox2.MeasureItem
        Try
            e.ItemHeight = 20
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ComboBox3_MeasureItem(sender As Object, e As MeasureItemEventArgs) Handles ComboBox3.MeasureItem
        Try
            ' Row height grows with the size value, for example "10" gives 10 * 1.6 = 16.
            e.ItemHeight = (CInt(DirectCast(sender, ComboBox).Items(e.Index).ToString()) * 1.6)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CheckBoxen_Paint(sender As Object, e As PaintEventArgs) Handles CheckBox1.Paint,
            CheckBox10.Paint, CheckBox11.Paint, CheckBox12.Paint, CheckBox13.Paint, CheckBox14.Paint,
            CheckBox15.Paint, CheckBox16.Paint, CheckBox17.Paint, CheckBox19.Paint, CheckBox2.Paint,
            CheckBox22.Paint, CheckBox3.Paint, CheckBox4.Paint, CheckBox5.Paint, CheckBox6.Paint,
            CheckBox7.Paint, CheckBox8.Paint, CheckBox9.Paint
        Dim bX = DirectCast(sender, CheckBox)
        If bX.Checked Then
            ' A Webdings glyph in the highlight colour is drawn over the box of each checked
            ' CheckBox. The offset (-6, -3) places it on the check mark.
            Using bB As New SolidBrush(SystemColors.MenuHighlight), wdFont As New Font("webdings", 15)
                e.Graphics.DrawString(ChrW(&HF061),
                                      wdFont,
                                      bB,
                                      New PointF(-6, -3)
                )
            End Using
        End If
    End Sub
    Private Sub RadioButtons_Paint(sender As Object, e As PaintEventArgs) Handles RadioButton1.Paint,
            RadioButton10.Paint, RadioButton11.Paint, RadioButton12.Paint, RadioButton13.Paint,
            RadioButton2.Paint, RadioButton3.Paint, RadioButton4.Paint, RadioButton5.Paint,
            RadioButton6.Paint, RadioButton7.Paint, RadioButton8.Paint, RadioButton9.Paint
        Dim bX = DirectCast(sender, RadioButton)
        If bX.Checked Then
            Dim offn As Integer = 2
            ' Radio buttons inside GroupBox13 get their glyph two pixels higher than the others.
            If bX.Parent Is GroupBox13 Then offn = 0
            Using bB As New SolidBrush(SystemColors.MenuHighlight), wdFont As New Font("webdings", 8)
                e.Graphics.DrawString(ChrW(&HF03D),
                                      wdFont,
                                      bB,
                                      New PointF(-2, offn)
                )
            End Using
        End If
    End Sub
    Private Sub PreviewRefresh()
        ' preview aanpassen
        Dim handteK As String = ""
        Dim HEAD As String = vbNewLine + "<html>" + vbNewLine +
            "    <head>"
        Dim BODY As String = vbNewLine + "    </head>" + vbNewLine +
            "    <body>"
        Dim EINDE As String = vbNewLine + "    </body>" + vbNewLine +
            "</html>"
        Dim vanSUB As String = ""
        Dim naarSUB As String = ""
        Dim achterg As String = ""
        ' html uitpluizen
        Try
            ' The reader detects the encoding from a byte-order mark. An empty or missing path
            ' lands in Catch, which marks the signature invalid.
            Dim readR = New StreamReader(TextBox13.Text, True)
            handteK = readR.ReadToEnd()
            readR.Close()
            ' voorbeeldvenster
            WBdialog.DocumentText = handteK
            handtekKlopt = True
        Catch
            handtekKlopt = False
            handteK = ""
        End Try
        ' One unique id ties the background style rule to the section element built below.
        Dim UN As String = "hele" + UniekNummer(False)
        If handteK <> "" AndAlso CheckBox5.Checked Then
            ' When CheckBox5 is checked, the signature is split. vanSUB is then placed in the head
            ' and naarSUB in the body.
            HtmlUitpluizen(True, handteK, vanSUB, naarSUB, UN, UN, True, False)
        End If
        If TextBox15.Text <> "" AndAlso CheckBox16.Checked Then
            ' The background sits on a :before layer of the section. AchtergrConfig supplies the
            ' rule's opening brace and declarations, and the closing brace is added here.
            achterg = "<style type=text/css> #" + UN + "   { position: relative; z-index: 0;}   " + vbNewLine +
                      "   #" + UN + ":before " + AchtergrConfig() + " }  </style>"
        End If
        naarSUB = "<section id=""" + UN + """>some text... <br /><br />" +
                IIf(naarSUB = "", "some text... <br /><br />some text... <br /><br />", "").ToString + naarSUB + "</section>"
        WBdialog.DocumentText = HEAD + vanSUB + achterg + BODY + naarSUB + EINDE
    End Sub
    Private Function AchtergrConfig() As String
        ' herhalen
        Dim hErh As String = IIf(CheckBox17.Checked, "", "background-repeat: no-repeat;   ").ToString
        ' formaat
        Dim formaaT As String = "background-size: "
        ' If no size radio button is checked, the declaration stays incomplete as
        ' "background-size: ".
        If RadioButton1.Checked Then
            formaaT += "contain;  "
        ElseIf RadioButton13.Checked Then
            formaaT += "cover;  "
        ElseIf RadioButton2.Checked Then
            ' For example, NumericUpDown2 at 50 gives "background-size: 50%;".
            formaaT += NumericUpDown2.Value.ToString + "%;  "
        ElseIf RadioButton3.Checked Then
            formaaT += CInt(NumericUpDown3.Value).ToString + "px;  "
        End If
        ' positievelden
        Dim posiT As String = "background-position: "
        ' The radio buttons form a 3 by 3 grid. 4, 9 and 12 are left, 5, 8 and 11 centre, and the
        ' rest right. Rows 4, 5 and 6 are top, 9, 8 and 7 centre, and the rest bottom. For
        ' example, RadioButton8 gives "center center".
        If RadioButton4.Checked OrElse RadioButton9.Checked OrElse RadioButton12.Checked Then
            posiT += "left "
        ElseIf RadioButton5.Checked OrElse RadioButton8.Checked OrElse RadioButton11.Checked Then
            posiT += "center "
        Else : posiT += "right "
        End If
        If RadioButton4.Checked OrElse RadioButton5.Checked OrElse RadioButton6.Checked Then
            posiT += "top;  "
        ElseIf RadioButton9.Checked OrElse RadioButton8.Checked OrElse RadioButton7.Checked Then
            posiT += "center;  "
        Else : posiT += "bottom;  "
        End If
        ' image
        Dim imG As String = IIf(TextBox15.Text.StartsWith("http"), "", "file:///").ToString
        ' geheel
        Return "{ content: """"; position: absolute; top: 0; left: 0; width: 100%; height: 100%; opacity: " +
                NumericUpDown1.Tag.ToString + "; z-index: -1;  background-image:url(""" +
                    imG + TextBox15.Text.Replace("\", "/").Replace(" ", "%20") + """); " +
                        posiT + hErh + formaaT
    End Function

#Region "algemene instellingen"
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' toevoegen in smtplist
        Dim naam As String = ComboBox4.Text
        ' Record layout is name, server, two empty fields, TextBox17, and the checkbox as CInt,
        ' which gives -1 or 0. ComboBox4_SelectedIndexChanged reads fields 1, 4 and 5 back.
        Dim nwSmtp As String = naam + ChrW(27) +
                TextBox20.Text + ChrW(27) + ChrW(27) + ChrW(27) +
                TextBox17.Text + ChrW(27) + CInt(CheckBox22.Checked).ToString + ChrW(27)
        ' eventuele overeenkomsten eerst verwijderen
        VerwijderSmtpItem(naam)
        gewoneSmtpServer.Add(nwSmtp)
        ComboBox4.Items.Add(naam)
        ' Selecting the new name raises SelectedIndexChanged, which reloads the fields from the
        ' new record.
        ComboBox4.SelectedItem = naam
        smtpGewijz = True
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        VerwijderSmtpItem(ComboBox4.Text)
        ComboBox4.Text = ""
        TextBox20.Text = ""
        ' These are the same defaults ComboBox4_Leave fills in for a new name.
        TextBox17.Text = "25"
        CheckBox22.Checked = False
        smtpGewijz = True
    End Sub
    Private Sub VerwijderSmtpItem(ByVal nM As String)
        For Each bU As String In gewoneSmtpServer
            ' The record whose name field is nM is matched, name and its ChrW(27) together. Only
            ' the first match is removed, and the loop is left straight after Remove so
            ' enumeration does not continue over the changed collection.
            If bU.StartsWith(nM & ChrW(27)) Then
                gewoneSmtpServer.Remove(bU)
                Exit For
            End If
        Next ' het juiste item uit ComboBox4 verwijderen
        ' Only the first equal name in ComboBox4 is removed, matching the single record removed
        ' above.
        For Each tX As String In ComboBox4.Items
            If tX.Equals(nM) Then
                ComboBox4.Items.Remove(tX)
                Return
            End If
        Next
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        For Each tX As String In gewoneSmtpServer
            ' Uses the same match as VerwijderSmtpItem, so the record named as the selection fills
            ' the fields.
            If tX.StartsWith(ComboBox4.Text & ChrW(27)) Then
                Dim uC As String() = Split(tX, ChrW(27))
                TextBox20.Text = uC(1)
                TextBox17.Text = uC(4)
                ' CBool turns the stored "-1" back into True and "0" into False.
                CheckBox22.Checked = CBool(uC(5))
                Return
            End If
        Next
    End Sub
    Private Sub ComboBox4_Leave(sender As Object, e As EventArgs) Handles ComboBox4.Leave
        ' A typed name that is not in the list gets suggested defaults. For example, "example.org"
        ' gives the server "smtp.example.org".
        If ComboBox4.Text <> "" AndAlso ComboBox4.SelectedIndex = -1 Then
            TextBox20.Text = "smtp." + ComboBox4.Text
            TextBox17.Text = "25"
            CheckBox22.Checked = False
        End If
    End Sub
#End Region

#Region "tabcontrol"
    Private Sub Dialog1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        inTro = True
        ' Tag is the 1-based account number the caller chose; without one the first account shows.
        indeX = If(Tag Is Nothing, 1, CInt(Tag))
        drawFont = New Font("Arial", 18, FontStyle.Bold)
        drawBrush = New SolidBrush(Color.White)
        drawFormat = New StringFormat()
        ' Vertically centres the account number. For example, a box 80 high and a font 30 high
        ' gives drawY = 25.
        drawY = (OvaalBox.Height - drawFont.Height) / 2
        ' Both tabs are filled while inTro is True, so their change events do not enable Button1.
        Tab1Instellen()
        Tab2Instellen()
        inTro = False
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' het getoonde account opnieuw instellen, zolang er niets gewijzigd is
        If Not inTro AndAlso Not geWijz AndAlso TabControl1.SelectedTab Is TabPage1 Then Tab1Instellen()
    End Sub
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If geWijz Then Vastleggen()
        ' A change to the SMTP list alone also writes every general setting back, not just the
        ' default server name.
        If algGewijz OrElse smtpGewijz Then
            ' algemene instellingen; Register(2) van het hoofdvenster schrijft ze weg
            emailDataAlleenMetControl = CheckBox10.Checked
            leesBevAan = CheckBox11.Checked
            leesBevTekst = TextBox16.Text
            leesBevOdwTekst = TextBox21.Text
            autoOpenNwMail = CheckBox12.Checked
            comPactDefault = CheckBox13.Checked
            ' These two boxes mean "off", so their values are inverted.
            pinGeluid = Not CheckBox14.Checked
            mailGeluid = Not CheckBox15.Checked
            laagNaarHoog = CheckBox20.Checked
            defaultFontNaam = ComboBox2.Text
            defaultFontGrootte = ComboBox3.Text
            ingestGewSmtpServer = ComboBox4.Text
        End If
        ' de lijst met gewone smtp-servers, zoals Register(1) van het hoofdvenster ze inleest
        If smtpGewijz Then SaveSetting(Application.ProductName, "SysServers", "SysForm", Join(gewoneSmtpServer.ToArray, Chr(28)))
        ' Called on every OK, whether or not anything changed.
        KlaarzettenDefaultSmtp()
        DialogResult = DialogResult.OK
        Close()
    End Sub
    Private Sub RemoveButton_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click
        If Not AanpasVraagOK("Remove account « " & accSett(2, indeX - 1) & " » from the settings?") Then Return
        ' de volgende accounts schuiven een plaats op, de laatste plaats vervalt
        For i As Integer = indeX To accUB
            SchrijfAccountWegAsync(i + 1, i)
        Next
        SchrijfAccountWegAsync(accUB + 2, accUB + 1)
        DialogResult = DialogResult.OK
        Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' On tabs 3 and 4 neither OK nor Remove is offered. Leaving them brings OK back, and
    ''' TabPage1_Enter restores Remove by its usual rule.
    ''' </summary>
    Private Sub TabPage34_Enter(sender As Object, e As EventArgs) Handles TabPage3.Enter, TabPage4.Enter
        OK_Button.Hide()
        RemoveButton.Hide()
    End Sub
    Private Sub TabPage3of4_Leave(sender As Object, e As EventArgs) Handles TabPage3.Leave, TabPage4.Leave
        OK_Button.Show()
    End Sub
    Private Sub TabPage234_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter,
        TabPage3.Enter, TabPage4.Enter
        RemoveButton.Hide()
    End Sub
    Private Sub TabPage1_Enter(sender As Object, e As EventArgs) Handles TabPage1.Enter
        OK_Button.Show()
        ' Same rule as after an account selection: Remove appears only for an existing account.
        RemoveButton.Visible = indeX < accUB + 2
    End Sub
    Private Sub TabPage2_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter
        OK_Button.Show()
    End Sub
#End Region

#Region "listindex en remover"
    ' listindex
    Private Sub Label23_MouseMove(sender As Object, e As EventArgs) Handles Label23.MouseMove
        ' GroupBox13 pops up while the mouse is over Label23. Moving over GroupBox2 or the listed
        ' controls inside it hides it again.
        GroupBox13.Show()
    End Sub
    Private Sub GroupBox2_MouseMove(sender As Object, e As EventArgs) Handles GroupBox2.MouseMove,
        CheckBox16.MouseMove, CheckBox17.MouseMove, Label25.MouseMove, NumericUpDown1.MouseMove
        GroupBox13.Hide()
    End Sub
    ' remover
    Private Sub RemoveButton_MouseHover(sender As Object, e As EventArgs) Handles RemoveButton.MouseHover
        ' Red warns while hovering over Remove, and yellow is its resting colour.
        RemoveButton.ForeColor = Color.Red
    End Sub
    Private Sub RemoveButton_MouseLeave(sender As Object, e As EventArgs) Handles RemoveButton.MouseLeave
        RemoveButton.ForeColor = Color.Yellow
    End Sub
#End Region
#End Region

    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        ' A selected RadioButton15 is moved back to RadioButton14, and the message explains why.
        If RadioButton15.Checked Then RadioButton14.Checked = True
        MsgBox("The IMAP4 protocol is in PaleMail not available. Check if the POP3 protocol " +
               "is applicable.", MsgBoxStyle.Exclamation, "PaleMail   -   mailprotocol setting")
    End Sub

End Class
