' Builds an encryption or decryption key from text that is typed, pasted or dropped into Tb1, or
' from the content of a file or HTML fragment supplied that way. Each input route sets keySrt to a
' route letter (t, d or p) followed by a kind digit (0 none, 1 text, 2 file, 3 HTML). It also
' fills keyInh, keyLen and keyFilePdNm, and FileIngevuld reads any file. Ingevuld turns that state
' into the Label7 description, either as a preview or as committed. Label8Invullen stores the
' committed key text in Label8.Tag and its length in Label2.Tag, and Label8's TextChanged reports
' that length in Label2. On OK the dialog's Tag becomes poG followed by that key text, and a Tag
' ending in decrypt at load switches the wording to decryption.
Imports System.IO
Imports VBNetEmail.Module1
Imports System.Drawing.Drawing2D

Partial Public Class WwDialog
    ''' <summary>
    ''' While True, Label8_TextChanged leaves Label2 alone; TekstPlakken sets it only around
    ''' clearing Label8 and Label2.
    ''' </summary>
    Dim beZig As Boolean = False
    ''' <summary>
    ''' Starts as a single space, which TextChanged turns into t1 on the first typed character; its
    ''' last character decides in TextChanged whether Ingevuld commits.
    ''' </summary>
    Dim keySrt As String = " "          'tXxxxxx   t0 * t1            (typed dropped pasted text in some way)
    'dXxxxxx   d0  d1  d2  d3  (dropped text in some way)       |          |          |          |         |          |
    'pXxxxxx   p0  p1  p2   (pasted text in some way)           no           text     filename      website   filename
    '                           key   key     as key     source    as key
    Dim keyFilePdNm As String           'volpad van het keybestand, als het gevuld is
    Dim keyInh As String                'de key-inhoud
    ''' <summary>
    ''' Counted in decoded characters, not file bytes; Ingevuld shows the larger of this and the
    ''' length of the string it was given.
    ''' </summary>
    Dim keyLen As Long                  'de lengte van de key, die min of meer dezelfde is als keyInh, maar geeft bij webinkleddir meer informatie
    Dim poG As Integer = 0
    Dim wwVerv As Boolean
    Dim cancelSluiten As Boolean        'zorgt dat de ww-dialoog niet kan sluiten
    Dim invTxt As String
    ''' <summary>
    ''' Colours passed to Gradient by Label7_en_8_Paint, nwKl1 first and nwKl2 second.
    ''' </summary>
    Dim nwKl2 As Color = Color.GreenYellow
    Dim nwKl1 As Color = Color.PeachPuff
    Dim bZig As Boolean = False
    ''' <summary>
    ''' Created in code and placed on Panel1 by the Load handler; its TekstPlakken and TekstGeplakt
    ''' events drive the paste path.
    ''' </summary>
    Private WithEvents Tb1 As New PlakTb

    Private Sub WwDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CapsLockMelding()
        ' Tb1 is added to Panel1, so the coordinates below are relative to that panel.
        Panel1.Controls.Add(Tb1)
        With Tb1
            .BorderStyle = BorderStyle.Fixed3D
            .Left = 27
            .Top = 72
            .Width = 381
            .Height = 40
            .BackColor = SystemColors.Window
            .ForeColor = SystemColors.WindowText
            .AllowDrop = True
            ' Masked by default; holding Ctrl shows the text through the KeyDown and KeyUp
            ' handlers.
            .PasswordChar = "*"
            .TabIndex = 0
        End With
        With Label9
            ' As a child of Tb1, Label9 overlays the Caps Lock hint on the box; TextChanged shows
            ' it only while the box is empty.
            .Parent = Tb1
        End With
        With RTBWW
            .TabIndex = 2
            .Text = "Every character is allowed in an encryption-key and the key-length is free. Of course the longer your key, the smaller the chance that third parties will find it by trying out. " &
    "You can choose from several options to make your key. The first option is to simply type it into the box below. The second option is to paste the portion of text that you want to use as " &
    " key into the box below. The third option is to drag and drop that portion of text into the box below. Another approach is to use the contents of a file as key. So the next option is to p" &
    "aste a file into the box below. Of course you can also drag and drop a file into the box. Its contents will then serve as encryption-key. It may be a file of any kind. You can for instan" &
    "ce choose an image-file (.jpg) or a sound-file (.wav, .mp3). E-mail files (.eml) are a bit risky because they may contain minor differences although their mail looks exactly the same whe" &
    "n opened. In any case, an email that has arrived at both the sender and the recipient is not a good choice. The recipient's e-mail file will be different from that of the sender even thoug" &
    "h both have the same e-mail after opening the file. An attachment from such a preceeding e-mail is however a good choise. Attachments extracted from the same mail are always identical." &
    " The chosen file may come from your harddisk or from a usb-stick or even from a website (copy/paste or drag/drop). From a website, opened in your webbrowser, you can also drag whatever l" &
    "ink-object and drop that into the box below. In that case the html-sourcecode of the object will serve as encryption-key. You can also drag another object, such as an image, from the web" &
    "site. In any case when a webbrowser is the source of a key, the exact effect depends on what webbrowser is used. If you use Internet Explorer you'll see that the contents of a drag/dropp" &
    "ed image-file will serve as key. In another webbrowser you'll probably see the name of the image or a part of the html-code of the website being extracted to serve as key. Anyway if an en" &
    "cryption-key is extracted out of a webbrowser it is essential that the same webbrowser is used to create a matching decryption-key. The method of using a file or a link-object makes it ve" &
    "ry  easy to create complicated encryption-keys of significant length. In case of using a website as source the recepient(s) of the message can obtain the key by dragging the same object f" &
    "rom the same website, but they have to use the same webbrowser. Naturally, in any case it is essential that you can precisely remember what the key is and also that you can easily instruc" &
    "t the recepient(s) of your message about the key (and where to find it). The encryption process may take several minutes. Be aware that encrypted messages tend to grow larger then we lik" &
    "e, especially when they contain attachments!"
        End With
        Instellen()
        ' A Tag ending in decrypt switches the title, the rest of Label1 and the help text to
        ' decryption wording.
        If Me.Tag.ToString.EndsWith("decrypt") Then
            Me.Text = "PaleMail  -  decryption"
            Label1.Text = Label1.Text.Replace("encryption", "decryption")
            RTBWW.Text = "Every character is allowed in an encryption-key and the key-length is free. Of course, for your decryption you need exactly the same key that the sender used to encrypt the message. As recepient you'll have to know how the sender made his key. " &
    "There are several options for making a key. The first option is to simply type it into the box below. The second option is to paste the portion of text that you want to use as  key into the box below. The third option is to drag and drop that portion of text into the box below. Another approach is to use the contents of a file as key. So the next option is to paste a file into the box below. Of course you can also drag and drop a file into the box. Its contents will then serve as encryption-key. It may be a file of any kind. You can for instance choose an image-file (.jpg) or a sound-file (.wav, .mp3). " &
    "E-mail files (.eml) are a bit risky because they may contain minor differences although their mail looks exactly the same when opened. In any case, an email that has arrived at both the sender and the recipient is not a good choice. The recipient's e-mail file will be different from that of the sender even though both have the same e-mail after opening the file. An attachment from such a preceeding e-mail is however a good choise. Attachments that are extracted from the same mail are always identical. " &
    "The chosen file may come from your harddisk or from a usb-stick or even from a website (copy/paste or drag/drop). From a website, opened in your webbrowser, you can also drag whatever link-object and drop that into the box below. In that case the html-sourcecode of the object will serve as encryption-key. You can also drag another object, such as an image, from the website. In any case when a webbrowser is the source of a key, the exact effect depends on what webbrowser is used. If you use Internet Explorer you'll see that the contents of a drag/dropped image-file will serve as key. In another webbrowser you'll probably see the name of the image or a part of the html-code of the website being extracted to serve as key. Anyway if an encryption-key is extracted out of a webbrowser it is essential that the same webbrowser is used to create a matching decryption-key. Do make sure to use the right key in accordance with the instructions of the sender! The decryption process may take several minutes."
        End If
        RTBWW.Refresh()
    End Sub

    Private Sub RTBWW_GotFocus(sender As Object, e As EventArgs) Handles RTBWW.GotFocus
        ' Focus given to the help box is sent straight back, so keystrokes keep going into the key
        ' box.
        Tb1.Focus()
    End Sub
    ''' <summary>
    ''' Prepends a Make encryption-key or Make decryption-key heading and a blank line to Label1;
    ''' with no Tag the heading says encryption.
    ''' </summary>
    Private Sub Instellen()
        Dim dtypeF As Boolean
        If Not IsNothing(Me.Tag) Then
            dtypeF = Me.Tag.ToString.EndsWith("decrypt")
        End If
        Label1.Text = "Make " & IIf(dtypeF, "decryption", "encryption").ToString & "-key" & vbCrLf & vbCrLf & Label1.Text
    End Sub

    ''' <summary>
    ''' Hides Panel2 and shrinks the form by its height unless p is 3; the Visible test stops a
    ''' second call from shrinking the form again.
    ''' </summary>
    Private Sub VerbergPanel(Optional ByVal p As Integer = 2)
        If p <> 3 Then
            If Panel2.Visible Then
                Panel2.Hide()
                Me.Height -= Panel2.Height
            End If
        End If
    End Sub
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' An empty box closes the dialog without marking the result OK.
        If Tb1.Text = "" Then
            Me.Close()
            Exit Sub
        End If
        ' The result is OK from here on, even if building the Tag below throws.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Try
            ' The Tag becomes poG's text followed by the key text, e.g. 0 and secret give 0secret.
            ' If Label8.Tag is Nothing, ToString throws, and the Tag keeps its previous value.
            Me.Tag = poG.ToString & Label8.Tag.ToString       'de key-tekst wordt als tag van het label8 meegegeven en hier in the tag van de dialoog verwerkt
        Catch ex As Exception
        End Try
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Clearing the flag before Close means the FormClosing handler never vetoes a Cancel.
        cancelSluiten = False
        Me.Close()
    End Sub
    Private Sub WwDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' A True cancelSluiten vetoes one close attempt; it is cleared at once so the next attempt
        ' goes through.
        e.Cancel = cancelSluiten
        cancelSluiten = False
        Tb1.Focus()
    End Sub

    Private Sub Tb1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tb1.KeyDown
        If e.KeyCode = Keys.Capital Then CapsLockMelding()           'caps-lock toetsenbsit is ingedrukt
        ' Ctrl with text in the box removes the mask and hides the hint; the PasswordChar test
        ' keeps repeated KeyDown events from redoing it.
        If Tb1.Text <> "" AndAlso e.KeyCode = Keys.ControlKey AndAlso Tb1.PasswordChar <> "" Then    'bekijk tekst tijdelijk
            Label9.Hide()
            Tb1.PasswordChar = ""
        End If
    End Sub
    Private Sub CapsLockMelding()
        ' Reads the live Caps Lock state, so it is called on load and on each Caps Lock press; ON
        ' is shown larger and bold.
        If My.Computer.Keyboard.CapsLock Then
            Label9.Text = "«   Caps. Lock is ON !   »"
            Label9.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic)
        Else
            Label9.Text = "«   Caps. Lock is off...   »"
            Label9.Font = New Drawing.Font("Microsoft Sans Serif", 8.25, Drawing.FontStyle.Italic)
        End If
        Label9.Show()
    End Sub
    Private Sub Tb1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tb1.KeyUp
        With Tb1
            ' Releasing Ctrl restores the mask; with an empty box the mask is left as it is.
            If Not .Text = "" Then
                If e.KeyCode = Keys.ControlKey Then                          'tijdelijk ingelezen tekst weergeven
                    If Not .PasswordChar = "*" Then .PasswordChar = "*"
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Passes nwKl1, nwKl2 and vertical mode to Gradient, then draws the label text at (0,0) in its
    ''' ForeColor on top; an empty label is left untouched.
    ''' </summary>
    Private Sub Label7_en_8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label7.Paint, Label8.Paint    'tekstlijn en label1
        Dim aLb As Label = sender
        If Not aLb.Text = "" Then
            Gradient(aLb, e.Graphics, LinearGradientMode.Vertical, 0, nwKl1, nwKl2, aLb.DisplayRectangle, 0, 0, 0, 0)     'blauwtint
            Dim b As New System.Drawing.SolidBrush(aLb.ForeColor)
            Try
                e.Graphics.DrawString(aLb.Text, aLb.Font, b, New Point(0, 0))
            Catch ex As Exception           'geen melding weergeven, wat je ook doet
            End Try
            b.Dispose()
        End If
    End Sub
    '          GEBRUIK TAGS VAN TB1 voor het verzamelen van bestanden die gedragdropd werden en gepaste bestanden

    '          het drag en drop iets
    Private Sub Tb1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Tb1.DragEnter
        ' Classifies the data as soon as it enters, trying a file list, then HTML, then plain
        ' text, and shows a preview. DragDrop later commits only what is stored in Tb1.Tag.
        keySrt = "d"
        Dim drgFls() As String = e.Data.GetData(DataFormats.FileDrop, True)
        If drgFls Is Nothing Then               'er werd geen file gedropt, maar html
            ReDim drgFls(0)
            drgFls(0) = CType(e.Data.GetData(DataFormats.Html, True), String)
            ' NUL characters are stripped from the HTML before it serves as key text.
            If drgFls(0) IsNot Nothing Then drgFls(0) = drgFls(0).Replace(vbNullChar, "")
            If drgFls(0) Is Nothing Then               'er werd ook geen html-code gedropt, maar wel text
                drgFls(0) = e.Data.GetData(DataFormats.StringFormat, True)
                If drgFls(0) Is Nothing Then
                    keySrt = "d0"
                    keyInh = ""
                    keyFilePdNm = ""
                    keyLen = 0
                Else
                    keySrt = "d1"
                    keyInh = drgFls(0)
                    keyFilePdNm = ""
                    keyLen = Len(drgFls(0))
                End If
            Else
                keySrt = "d3"
                keyInh = drgFls(0)
                keyFilePdNm = ""
                keyLen = Len(drgFls(0))
            End If
        Else
            keySrt = "d2"
            ' More than one file is refused with a message, and the key fields and Tb1.Tag are
            ' reset.
            If drgFls.Count > 1 Then
                MsgBox("The drag contains now multiple files. PaleMail will ignore them because using more than one file gives a high risk of confusion. You can enter new input into the box now...",
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "PaleMail  -  encryptionkey")
                keySrt = "d0"
                Call ResetHierAlles()
            Else
                ' A readable file becomes a file key (d2); a dropped name that is not a readable
                ' file is used as plain text (d1).
                If Not FileIngevuld(drgFls(0)) Then
                    keySrt = "d1"                       'geen file gevonden op de opgegeven plaats dus volledig tekst
                    keyInh = drgFls(0)
                    keyFilePdNm = ""
                    keyLen = Len(drgFls(0))
                End If
            End If
        End If
        ' Nothing usable (d0) or more than one file refuses the drop and empties the box; otherwise
        ' the data stays in Tb1.Tag for DragOver and DragDrop.
        If drgFls(0) Is Nothing OrElse drgFls.Count > 1 Then '
            e.Effect = DragDropEffects.None
            keySrt = "d0"
            ' Emptying a box that held text raises TextChanged, which replaces the d0 just set
            ' with 0 and shows No key.
            Tb1.Text = ""
        Else                                        'er werd net 1 bestand gesleept dat een file is
            e.Effect = DragDropEffects.Copy
            Tb1.Tag = drgFls
            ' Text and HTML drops leave keyFilePdNm empty and preview the data itself. For one
            ' readable file C:\k.txt, the route is d2, FileIngevuld loads the content, and Label7
            ' shows drag/drop-PREVIEW, the full path and the content length.
            If keyFilePdNm = "" Then Call Ingevuld(drgFls(0), False) Else Call Ingevuld(keyFilePdNm, False)
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the path exists and the file was read into keyInh and keyLen. A file that
    ''' exists but cannot be read (locked, no access) gives False, like a path that does not exist.
    ''' </summary>
    Private Function FileIngevuld(ByVal kStr As String) As Boolean
        If My.Computer.FileSystem.FileExists(kStr) Then
            Try
                ' With True, StreamReader detects the encoding from a byte-order mark, so keyLen
                ' counts decoded characters rather than bytes.
                Using sR As New StreamReader(kStr, True)
                    Dim keyGrootte As Long = My.Computer.FileSystem.GetFileInfo(kStr).Length
                    keyFilePdNm = kStr
                    keyInh = sR.ReadToEnd()
                    keyLen = Len(keyInh)
                End Using
            Catch ex As Exception
                Return False
            End Try
            ' Appends 2 at most once: p becomes p2, t1 becomes t12 and d2 stays d2.
            If Not keySrt.EndsWith("2") Then keySrt &= "2"
            FileIngevuld = True
        Else
            FileIngevuld = False
        End If
    End Function
    ''' <summary>
    ''' Describes the current key in Label7, choosing the branch from keySrt's last character and
    ''' from whether kStr is a readable file. With definitieF True it commits through
    ''' Label8Invullen; otherwise the description is marked as a preview.
    ''' </summary>
    Private Sub Ingevuld(ByVal kStr As String, Optional ByVal definitieF As Boolean = False)      'met een bestand of een stuk tekst
        Dim sLn As Long = Len(kStr)
        ' The first character of keySrt gives the route word: t, d and p become typed, dropped and
        ' pasted, and anything else, such as 0, gives no word.
        Dim sLr As String = IIf(keySrt = "", "", keySrt.Substring(0, 1)).ToString
        Select Case sLr
            Case "t"
                sLr = "typed "
            Case "d"
                sLr = "dropped "
            Case "p"
                sLr = "pasted "
            Case Else
                sLr = ""
        End Select
        ' Empty input resets the key fields and Label8.Tag, shows No key in both labels and sets
        ' keySrt to 0.
        If sLn = 0 Then
            keySrt = "0"
            Label2.Tag = "0"
            Label8.Tag = ""
            keyFilePdNm = ""
            keyInh = ""
            keyLen = 0
            Label7.Text = "  -  No key!  -"
            Label8.Text = "  -  No key!  -"
        Else
            ' OrElse matters: a keySrt already ending in 2 skips reading the file again; otherwise
            ' FileIngevuld tries kStr as a path and, if it can be read, loads it and appends "2".
            If keySrt.EndsWith("2") OrElse FileIngevuld(kStr) Then              'er werd een file gevonden op de aangegeven plaats en we noemen de lengte van dat bestand
                ' Shows the larger length: an 8-character path to a 5000-character file shows
                ' 5000, while a 3-character file shows 8.
                If keyLen > sLn Then sLn = keyLen
                If keyFilePdNm <> "" AndAlso kStr <> keyFilePdNm Then kStr = keyFilePdNm    'zorg dat volpad correct meegegeven wordt
                Label7.Text = sLr & "file:  «" & kStr & " »  as key, " & vbCrLf & "length: " & sLn.ToString & " character"
                ' Only a committed call whose kStr is the loaded file's path makes the file
                ' content the key.
                If definitieF AndAlso keyInh <> "" AndAlso kStr.Equals(keyFilePdNm) Then
                    Call Label8Invullen(keyInh)
                    sLn = keyLen
                End If
            ElseIf keySrt.EndsWith("3") Then                'drop van een website --> <html>-code als key gebruiken
                Label7.Text = sLr & "weblink source code as key, " & vbCrLf & "length: " & sLn.ToString & " character"
                If definitieF AndAlso keyInh <> "" AndAlso kStr.Equals(keyFilePdNm) Then
                    Call Label8Invullen(keyInh)
                    sLn = keyLen
                End If
            Else                                            'tekst, op om het even wat manier ingegeven
                ' Text gets a final 1 if it lacks one: p becomes p1, and t1 stays t1.
                If Not keySrt.EndsWith("1") Then keySrt &= "1"
                Label7.Text = sLr & "text as key, " & vbCrLf & "length: " & sLn.ToString & " character"
                If definitieF Then
                    ' Committed text clears any file state and becomes the key itself.
                    keyInh = kStr
                    keyLen = Len(kStr)
                    keyFilePdNm = ""
                    If keyInh <> "" AndAlso kStr.Equals(keyInh) Then
                        Call Label8Invullen(keyInh)
                        sLn = keyLen
                    End If
                End If
            End If
            ' Plural s for any length except 1, zero included.
            If sLn <> 1 Then If Label7.Text.EndsWith("character") Then Label7.Text &= "s"
            If Not definitieF Then          'het is nog niet definitief
                ' Uncommitted calls get a drag/drop-PREVIEW or copy/paste-PREVIEW heading by
                ' route, or plain PREVIEW otherwise, followed by a blank line.
                Dim keySrtPrv As String = IIf(keySrt.Substring(0, 1) = "d", "drag/drop-", IIf(keySrt.Substring(0, 1) = "p", "copy/paste-", "")) & "PREVIEW" & vbCrLf & vbCrLf
                Label7.Text = keySrtPrv & Label7.Text
            End If
        End If
        ' Colours by the length shown, which for committed file keys is keyLen.
        Call LabelKleuren(Label7, sLn)
        Label8.Refresh()
    End Sub
    ''' <summary>
    ''' Colours by key length: under 10 orange-red, over 30 forest-green, and 10 to 30 black; e.g. 9
    ''' is orange-red, 30 black and 31 green.
    ''' </summary>
    Private Sub LabelKleuren(ByVal lbL As Label, ByVal ll As Long)
        If ll < 10 Then
            lbL.ForeColor = Color.OrangeRed
        ElseIf ll > 30 Then
            lbL.ForeColor = Color.ForestGreen
        Else
            lbL.ForeColor = Color.Black
        End If
        lbL.Refresh()
    End Sub
    ''' <summary>
    ''' Allows Copy only while Tb1.Tag is a non-empty string array. The plain string that
    ''' ResetHierAlles stores is refused, and with no Tag at all the effect from DragEnter stays.
    ''' </summary>
    Private Sub Tb1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Tb1.DragOver
        With Tb1
            If Not .Tag Is Nothing Then
                If TypeOf .Tag Is String() AndAlso CType(.Tag, String()).Count > 0 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Commits an accepted drop: the first stored entry becomes the box text, which raises
    ''' TextChanged if the text changed. Ingevuld then makes file content the key when the entry is
    ''' the loaded path. For HTML drops, the key stays the text stored by TextChanged.
    ''' </summary>
    Private Sub Tb1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Tb1.DragDrop
        With Tb1
            If e.Effect = DragDropEffects.Copy Then
                .Text = CType(.Tag, String())(0)
                Call Label8Invullen(Label8.Tag.ToString)            'zet de comprssed-text in de tag van Label8
                Call Ingevuld(.Text, True)
            End If
        End With
    End Sub
    Private Sub Tb1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tb1.TextChanged
        Label9.Visible = Tb1.Text = ""
        If Tb1.Text = "" Then
            keySrt = "0"
        Else
            ' The initial space, or a digit-led value such as 0 after emptying, means typing has
            ' started, so the route becomes t1; d and p routes keep their value.
            If keySrt = " " OrElse IsNumeric(keySrt.Substring(0, 1)) Then keySrt = "t1"         '(laatste cijfer wordt automatisch aangevuld)
            Call Label8Invullen(Tb1.Text)
        End If
        Dim txtAry(0) As String
        txtAry(0) = Tb1.Text
        ' Storing the text as a one-element array lets DragOver allow Copy afterwards.
        Tb1.Tag = txtAry
        Try
            ' Commits only while keySrt ends in 0, 1 or a non-digit: t1 and p commit, while d2, p2
            ' and d3 do not. Once a file or HTML key is set, edits still update Label8 but not
            ' Label7. A letter makes the cast throw, and the Catch commits instead.
            If CType(Strings.Right(keySrt, 1), Integer) < 2 Then Call Ingevuld(Tb1.Text, True)
        Catch ex As Exception
            If Not IsNumeric(Strings.Right(keySrt, 1)) Then Call Ingevuld(Tb1.Text, True)
        End Try
    End Sub

    ''' <summary>
    ''' After a paste, the route gets a p prefix if it lacks one, and the box text is committed.
    ''' </summary>
    Private Sub Tb1_TekstGeplakt(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tb1.TekstGeplakt
        If Tb1.Text = "" Then
            keySrt = "0"
        End If
        Dim txtAry(0) As String
        txtAry(0) = Tb1.Text
        Tb1.Tag = txtAry
        If Not keySrt.StartsWith("p") Then keySrt = "p" & keySrt
        Call Ingevuld(Tb1.Text, True)
        ' keyInh overrides what Ingevuld or TextChanged stored; it is the file content when the
        ' pasted text named a readable file.
        Call Label8Invullen(keyInh)
    End Sub
    ''' <summary>
    ''' Stores the key in Label8.Tag, which OK reads, and its length as text in Label2.Tag, which
    ''' Label8_TextChanged reads when Label8's text changes. Keys under 60 characters show as
    ''' asterisks counted without NULs (secret shows ******), and longer keys show in full.
    ''' </summary>
    Private Sub Label8Invullen(ByVal s As String)
        Label8.Tag = s
        Label2.Tag = Len(s).ToString
        If Len(s) < 60 Then
            Label8.Text = Space(Len(s.Replace(vbNullChar, ""))).Replace(" ", "*")
        Else
            Label8.Text = s.Replace(vbNullChar, "")
        End If
    End Sub
    Private Sub Label8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.TextChanged
        ' Converts the string in Label2.Tag to a number: 0 shows - no key -, and 1 drops the
        ' plural s.
        If Not beZig Then
            Dim sL As Long = 0
            If Not IsNothing(Label2.Tag) Then sL = Label2.Tag
            Dim smin As String = ""
            If sL <> 1 Then smin = "s"
            If sL = 0 Then
                Label2.Text = "- no key -"
            Else
                Label2.Text = "key was made, keylength = " & sL & " character" & smin
            End If
            LabelKleuren(Label2, sL)
            Call WachtCursorUit(Me)
        End If
    End Sub
    ''' <summary>
    ''' Clears the box and labels, then classifies the clipboard. With no file list, text gives p1
    ''' and nothing gives p0. One file appends p2, and several files are refused with a reset. Any
    ''' exception from the clipboard or file steps is ignored.
    ''' </summary>
    Private Sub Tb1_TekstPlakken(ByVal sender As Object, ByVal e As EventArgs) Handles Tb1.TekstPlakken     'KeyDown & mouseklik: plakactie (copy/paste)
        keySrt = "p"
        ' Emptying a box that held text raises TextChanged, which replaces the p just set with 0.
        Tb1.Text = ""
        beZig = True                 'verhindert de werking van Label8_TextChanged tijdens het legen van alle invullingsvelden
        Label8.Text = ""
        Label2.Text = ""
        beZig = False
        Dim plktStr As String = ""
        Try                                                         'het gaat over een plak vanuit het klembord
            If Clipboard.GetFileDropList.Count = 0 Then
                plktStr = Clipboard.GetText
                If Len(plktStr) = 0 Then
                    keySrt = "p0"                                   'er werd niets gedropt
                Else
                    keySrt = "p1"                               '"pasted text as key
                End If
            Else
                If Clipboard.GetFileDropList.Count > 1 Then
                    MsgBox("The clipboaard contains now multiple files. PaleMail will ignore them because using more than one file gives a high risk of confusion. You can enter new input into the box now...",
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "PaleMail  -  encryptionkey")
                    keySrt = "p0"
                    Call ResetHierAlles()
                Else
                    plktStr = Clipboard.GetFileDropList(0)
                    keySrt &= "p2"                               '"pasted file as key
                End If
            End If
            ' Text is also tried as a path, so pasting the path of a readable file makes its
            ' content the key and appends 2.
            FileIngevuld(plktStr)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Empties the key fields and Label8.Tag and sets Label2.Tag to 0; Tb1.Tag becomes a plain
    ''' string, which DragOver refuses, while keySrt and the label texts are left to the caller.
    ''' </summary>
    Private Sub ResetHierAlles()                'iedereen wrassen
        keyInh = ""
        keyFilePdNm = ""
        keyLen = 0
        Tb1.Tag = ""
        Label8.Tag = ""
        Label2.Tag = "0"
    End Sub
    Private Sub Tb1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Tb1.MouseDown
        ' A right click previews the clipboard without committing it. Several files are refused,
        ' one file is previewed as a file key, and text is previewed with 0 or 1 appended to
        ' keySrt.
        If e.Button = MouseButtons.Right Then
            If Clipboard.GetFileDropList.Count > 1 Then
                MsgBox("The clipboaard contains now multiple files. PaleMail will ignore them because using more than one file gives a high risk of confusion. You can enter new input into the box now...",
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "PaleMail  -  encryptionkey")
                keySrt = "p0"
                Call ResetHierAlles()
                Exit Sub
            ElseIf Clipboard.GetFileDropList.Count = 1 Then
                keySrt = "p"
                keyFilePdNm = Clipboard.GetFileDropList(0)
                Call Ingevuld(keyFilePdNm, False)
                ' SetText replaces the file list on the clipboard, so a later paste delivers the
                ' path as text.
                Clipboard.SetText(keyFilePdNm)
            Else
                keyInh = Clipboard.GetText
                keyLen = Len(keyInh)
                keyFilePdNm = ""
                ' Appends to whatever keySrt holds, e.g. p1 becomes p11; Ingevuld reads only its
                ' first and last characters.
                keySrt &= IIf(keyInh = "", 0, 1).ToString
                Call Ingevuld(keyInh, False)
            End If
        End If
    End Sub                                             '0 drops, 1 text, 2 file...,

End Class
