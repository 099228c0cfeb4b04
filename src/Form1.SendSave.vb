' Handles the Save, Send and Encrypt buttons of the compose form in one handler, branching on
' which button raised the click. It reads the HTML from the CKEditor instance hosted in the
' WebView2 control, checks subject, body, From and recipients, and works out a draft folder and
' file name from SaveButton.Tag or from the selected account's tree node. Save copies attachments
' into the draft folder and writes a header block plus the body to the draft file. Encrypt first
' turns subject, body and files into one encrypted block and shows it in the editor. Send builds
' inline and attachment entries, picks SMTP settings, sends through VerzendenAsync, notes the
' result on the originating mail's grid row, then coordinates with the fetch code through
' voorrangsMailIndex, bezigeMailIndex and binnenGehaald until the sent copy is retrieved.
Imports System.IO
Imports System.Net.Mail
Imports System.Text
Imports System.ComponentModel
Imports System.Threading
Imports System.Text.RegularExpressions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Being an Async Sub, each Await hands control back to the message loop, while every
    ''' Thread.Sleep in here blocks the UI thread outright.
    ''' </summary>
    Private Async Sub SendOfSaveButton_ClickAsync(sender As Object, e As EventArgs) Handles SaveButton.Click, SendButton.Click, CryptButton.Click

        Dim strDisc As String
        Dim strBody As String
        Dim conceptNaam As String
        Dim strInlines As String
        Dim prio As Boolean
        Dim lees As Boolean
        ' Set by the first failing check below; it sends the handler into the flash-and-exit path.
        Dim nietGeklaard As Boolean = False
        Dim msg As String = ""
        Dim tagDelen As String()
        Dim cryptoBlok As StringBuilder
        Dim pass As String
        Dim cryptoStr As String
        Dim i As Integer
        Dim conceptNode As Integer

        Dim folderCandidate As String
        Dim conceptMap As String
        Dim absFrom As MailAddress
        Dim bccEigenAdres As String
        Dim smtpServer As String
        Dim smtpGebruiker As String

        Dim strWriter As StreamWriter
        Dim vanAccIdx As Integer
        Dim verzonden As Boolean = False

        Dim authNodig As Boolean
        Dim smtpPoort As Integer
        Dim gebruiktSsl As Boolean

        Dim sleutel As String
        Dim bijlageBase64 As String

        StatusLbl1.Text = ""
        WachtCursorAan(Me)

        ' Send is disabled while the awaits yield, and is enabled again only on a failed check or
        ' a failed transmission.
        If sender Is SendButton Then
            SendButton.Enabled = False
            StatusLblExtra.Text = " ...message is being sent... "
        ElseIf sender Is SaveButton Then
            StatusLblExtra.Text = " ...concept is being saved... "
        ElseIf sender Is CryptButton Then
            StatusLblExtra.Text = " ...concept is being encrypted and saved... "
        End If

        htmlTxt = ""
        rtbTxt = ""

        htmlTxt = Regex.Unescape(Await WB.CoreWebView2.ExecuteScriptAsync("CKEDITOR.instances.editor1.getData()"))

        While htmlTxt = ""
            Thread.Sleep(20)
            Application.DoEvents()
        End While

        ' Strips the JSON quotes that Regex.Unescape leaves (htmlTxt keeps them), wrapper tags and
        ' non-breaking spaces so a body of markup only counts as empty.
        ' For example, "<body><span>&nbsp;</span></body>" with its quotes becomes "" and yields "leeg".
        rtbTxt = htmlTxt.Trim(""""c).Replace(vbCrLf, "").Replace("<html>", "").Replace("</html>", "").Replace("<head>", "").Replace("</head>", "").Replace("<title>", "").Replace("</title>", "").Replace("<body>", "").Replace("</body>", "").Replace("<span>", "").Replace("</span>", "").Replace("&nbsp;", "").Trim()
        If rtbTxt = "" Then
            rtbTxt = "leeg"
        Else
            rtbTxt = "vol"
        End If

        ' Only the first failing check is reported, in this order: empty subject with empty body,
        ' empty From, then empty To and Cc. A Bcc-only mail passes with a placeholder To.
        If SubjTb.Text = "" AndAlso rtbTxt = "leeg" Then
            StatusLbl1.Text = "message is empty (no text, no subject)...   "
            SubjTb.Focus()
            nietGeklaard = True
        ElseIf FromList.Text = "" Then  'geen From adres
            StatusLbl1.Text = """from"" is empty...   "
            FromList.Focus()
            nietGeklaard = True
        ElseIf ToTb.Text = "" AndAlso CcTb.Text = "" Then
            ToTb.Focus()
            If BccTb.Text = "" Then
                StatusLbl1.Text = """to"" and ""cc"" and ""bcc"" are all empty...   "
                nietGeklaard = True
            Else
                StatusLbl1.BackColor = Color.Yellow
                StatusLbl1.Text = """to"" and ""cc"" are both empty... The message will be handled as intended for undisclosed recipients...  "
                ' The placeholder text becomes the To header of a saved draft and the to argument
                ' of VerzendenAsync.
                ToTb.Text = "undisclosed recipient(s)"
                StatusStrip1.Refresh()
                Thread.Sleep(700)
                StatusLbl1.BackColor = StatusLbl2.BackColor
                StatusStrip1.Refresh()
                Thread.Sleep(400)
            End If
        End If

        ' Six flashes of 1.1 s each, so about 6.6 s during which the form does not respond.
        If nietGeklaard Then
            StatusLblExtra.Text = ""
            For i = 0 To 5
                StatusLbl1.BackColor = Color.Yellow
                StatusStrip1.Refresh()
                Thread.Sleep(700)
                StatusLbl1.BackColor = StatusLbl2.BackColor
                StatusStrip1.Refresh()
                Thread.Sleep(400)
            Next
            StatusLbl1.Text = "Compose mail..."

            ' Send was switched off above; the mail stays to be completed and sent again.
            SendButton.Enabled = True
            WachtCursorUit(Me)
            Exit Sub
        End If

        vanAccIdx = -1
        Try
            vanAccIdx = FromList.SelectedIndex
        Catch ex As Exception
        End Try

        ' strBody is the editor HTML as returned, and it is what gets sent, saved or encrypted.
        strBody = htmlTxt
        strDisc = ""
        ' FromList.Text must parse as a mail address, otherwise MailAddress throws
        ' FormatException. Host feeds the content ids and Address feeds the Bcc copy further down.
        absFrom = New MailAddress(FromList.Text)

        folderCandidate = ""
        conceptMap = ""
        If vanAccIdx > -1 Then
            ' The drafts folder is dataPath plus the FullPath of the account node's second child,
            ' ending in a backslash. With no selected account it stays empty.
            conceptMap = dataPath & accNode.Nodes(vanAccIdx).Nodes(1).FullPath & "\"
        End If

        conceptNaam = ""
        ' The Tag holds "accountIndex ESC folder ESC fileName" as written after a save, so later
        ' saves overwrite the same draft. If it does not split into exactly three parts, folder
        ' and name stay empty.
        If SaveButton.Tag IsNot Nothing Then
            Try
                tagDelen = Split(SaveButton.Tag, Chr(27))
                If tagDelen.Count = 3 Then
                    conceptNode = CInt(tagDelen(0))
                    folderCandidate = tagDelen(1)
                    conceptNaam = tagDelen(2)
                End If
            Catch ex As Exception
                folderCandidate = conceptMap
                ' The name is 8 date digits, a space, 6 time digits, a space, 3 millisecond
                ' digits, a space and "_paleconcept.eml", so two drafts made in the same
                ' millisecond would collide.
                conceptNaam = Format(Now, "yyyyMMdd HHmmss fff ") & "_paleconcept.eml"
                ' Each new draft gets its own subfolder, named like the file, and the file sits
                ' inside it as folder\name\name.
                folderCandidate &= conceptNaam & "\"
            End Try
        ElseIf conceptMap <> "" Then
            ' With no Tag and no account, folder and name stay empty. Directory creation then
            ' fails silently and opening the StreamWriter fails below.
            folderCandidate = conceptMap
            conceptNaam = Format(Now, "yyyyMMdd HHmmss fff ") & "_paleconcept.eml"
            folderCandidate &= conceptNaam & "\"
        End If

        strInlines = ""
        Dim strBijlagen As String
        Dim bijlageNaam As String
        strBijlagen = ""

        If sender Is SaveButton OrElse sender Is CryptButton Then

            Try
                ' Errors are swallowed here; a path that cannot be used only shows up when the
                ' draft file is opened for writing.
                My.Computer.FileSystem.CreateDirectory(folderCandidate)
            Catch ex As Exception
            End Try

            If sender Is CryptButton Then
                strInlines = Plaatjes(strBody, absFrom.Host)

                For Each alink As ListViewItem In AttachList.Items

                    If Not strInlines.Contains(alink.Text) Then
                        ' Each attachment not already listed gets an entry "path ESC
                        ' PALEid.<UniekNummer>@host|", the same layout as the entries from
                        ' Plaatjes. For host example.org this gives "C:\a.pdf", ESC,
                        ' "PALEid.<n>@example.org|".
                        strInlines &= (alink.Text) & Chr(27) & "PALEid." & UniekNummer() & "@" & absFrom.Host & "|"
                    End If

                    ' Stops after the item at index Count-3+1. With 5 items, indices 0–3 are
                    ' handled and index 4, the total row that AttachOptellingBijwerken puts under
                    ' two or more files, never is; with 1 item, index 0 is handled.
                    If alink.Index > AttachList.Items.Count - 3 Then
                        Exit For
                    End If
                Next

            Else
                ' Plaatjes is called with an empty host and the draft folder as third argument.
                ' Attachments are then copied into that folder and the list items are repointed at
                ' the copies.
                strInlines = Plaatjes(strBody, "", folderCandidate)
                For Each alink As ListViewItem In AttachList.Items

                    If Not strBijlagen.Contains(alink.Text) Then

                        bijlageNaam = My.Computer.FileSystem.GetName(alink.Text)

                        ' The copy is skipped when the item already points into the draft folder,
                        ' as happens when a draft is saved again. The copy overwrites an existing
                        ' file of the same name.
                        If Not alink.Text.Equals(folderCandidate & bijlageNaam) Then
                            Try
                                My.Computer.FileSystem.CopyFile(alink.Text, folderCandidate & bijlageNaam, True)
                                alink.Text = folderCandidate & bijlageNaam
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "PaleMail  -  copy attachment")
                            End Try
                        End If

                        ' strBijlagen collects the draft-folder paths, "|"-separated, for the
                        ' Attachments header.
                        strBijlagen &= (alink.Text) & "|"

                        ' Here the cut-off sits inside the duplicate check, so an item whose path
                        ' is already collected never ends the loop.
                        If alink.Index > AttachList.Items.Count - 3 Then
                            Exit For
                        End If
                    End If
                Next
                AttachList.Refresh()
            End If

            If sender Is CryptButton Then
                ' LeesCryptoPass is tried once. If cryptoPass is still false, CryptoPassAanvragen
                ' is called with the From text and the form closes without saving anything.
                If Not cryptoPass Then

                    LeesCryptoPass()
                End If

                If Not cryptoPass Then

                    CryptoPassAanvragen(FromList.Text)
                    WachtCursorUit(Me)

                    StatusLblExtra.Text = ""

                    Me.Close()
                    Exit Sub
                End If

                If SleutelDialoog(sleutel, "Pale Mail  -  encryption", "1") = DialogResult.OK Then

                    WachtCursorAan(Me)
                    Me.PBar.Style = ProgressBarStyle.Marquee
                    Me.PBar.Visible = True

                    ' The first character of the dialog's key is dropped and the rest is the
                    ' passphrase, e.g. "Xabc" gives "abc".
                    pass = sleutel.Substring(1)

                    ' Only the subject and the first 29 characters of the body go through
                    ' EncryptAsync here; the rest is appended unchanged and the whole block is
                    ' encrypted again below. A body shorter than 29 characters goes in whole,
                    ' with an empty rest.
                    cryptoStr = Await EncryptAsync(SubjTb.Text & Chr(28) & Mid(strBody, 1, 29), pass, 1, 70)

                    ' Layout of the block: encrypted(subject FS body head) FS body rest, then for
                    ' each file GS encrypted(name ESC content id FS Base64 head) FS Base64 rest.
                    ' FS, GS and ESC are Chr 28, 29 and 27.
                    cryptoBlok = New StringBuilder(cryptoStr & Chr(28) & Mid(strBody, 30))

                    SubjTb.Text = "PaleEncrypted message! "
                    SubjTb.Refresh()

                    ' In this path strBijlagen is still empty, so every entry comes from
                    ' strInlines and carries a content id after ESC, which minibijlageArray(1)
                    ' relies on.
                    Dim minibijlagen = Split(strInlines & "|" & strBijlagen, "|")

                    For Each minibijlage In minibijlagen

                        If minibijlage = "" Then Continue For

                        Dim minibijlageArray = Split(minibijlage, Chr(27))
                        ' Each file is read in full. Base64 turns every 3 bytes into 4 characters,
                        ' e.g. 100 bytes become 136 characters.
                        bijlageBase64 = Convert.ToBase64String(My.Computer.FileSystem.ReadAllBytes(minibijlageArray(0)))

                        ' Same 29-character split on the Base64 text. A file of 21 bytes or less
                        ' encodes to 28 characters or fewer and goes in whole, with an empty rest.
                        cryptoBlok.Append(Chr(29) & Await EncryptAsync(My.Computer.FileSystem.GetName(minibijlageArray(0)) & Chr(27) & minibijlageArray(1) & Chr(28) & Mid(bijlageBase64, 1, 29), pass, 1, 70) & Chr(28) & Mid(bijlageBase64, 30))

                    Next

                    ' The whole block, behind a marker prefix, goes through EncryptAsync again
                    ' with the arguments 2 and 0. The result becomes the text that is saved.
                    strDisc = Await EncryptAsync("PaleMailEncryptedBlok: " & cryptoBlok.ToString, pass, 2, 0)

                    ' The editor page is rewritten with the encrypted text and reloaded, and
                    ' CryptButton is disabled so the same draft cannot be encrypted a second time.
                    Module1.TekstNaarFile(MaakEditor(strDisc))

                    Application.DoEvents()
                    CryptButton.Enabled = False
                    Navigeerwb(Application.CommonAppDataPath & "\Editor.html")
                    ' The attachments now travel inside the encrypted block.
                    AttachList.Clear()
                End If

                ' A cancelled dialog leaves strDisc empty, so the plain body is saved instead; the
                ' attachment list stays for a later save or send.
                If strDisc = "" Then strDisc = strBody

                ' The saved draft gets an empty Attachments header, whether or not the dialog was
                ' confirmed.
                strBijlagen = ""

                WachtCursorUit(Me)

                Me.PBar.Style = ProgressBarStyle.Blocks
                Me.PBar.Visible = False
            End If
        Else
            strInlines = Plaatjes(strBody, absFrom.Host)

            For Each alink As ListViewItem In AttachList.Items
                If Not strInlines.Contains(alink.Text) Then
                    strInlines &= (alink.Text) & Chr(27) & "PALEid." & UniekNummer() & "@" & absFrom.Host & "|"
                End If

                If alink.Index > AttachList.Items.Count - 3 Then
                    Exit For
                End If
            Next
        End If

        ' Both checkboxes are read once, for the draft headers and for VerzendenAsync.
        prio = KruisjePrio.Checked
        lees = KruisjeLeesbevestiging.Checked

        Cursor.Hide()
        Me.UseWaitCursor = True
        Cursor.Show()

        If sender Is SaveButton OrElse sender Is CryptButton Then
            strWriter = Nothing
            Try
                strWriter = New StreamWriter(folderCandidate & conceptNaam, False, Encoding.UTF8)
            Catch ex As Exception
                ' No draft file (e.g. no account chosen, so no path): nothing is saved.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "PaleMail  -  save concept")
                StatusLblExtra.Text = ""
                Me.UseWaitCursor = False
                WachtCursorUit(Me)
                Exit Sub
            End Try

            ' For Save strDisc is still empty here, so the plain HTML body is written. For Encrypt
            ' it already holds the encrypted text.
            If strDisc = "" Then strDisc = strBody

            ' Mail-style headers, then an empty line, then the body. Priority is "high" or empty,
            ' Return-receipt-to is the From address or empty, and Date uses the current culture's
            ' format.
            Await strWriter.WriteLineAsync("From: " & absFrom.ToString())
            Await strWriter.WriteLineAsync("To: " & ToTb.Text)
            Await strWriter.WriteLineAsync("Cc: " & CcTb.Text)
            Await strWriter.WriteLineAsync("Bcc: " & BccTb.Text)
            Await strWriter.WriteLineAsync("Subject: " & SubjTb.Text)
            Await strWriter.WriteLineAsync("Date: " & Now.ToString())
            Await strWriter.WriteLineAsync("Priority: " & IIf(prio, "high", "").ToString())
            Await strWriter.WriteLineAsync("Return-receipt-to: " & IIf(lees, absFrom.ToString(), "").ToString())
            Await strWriter.WriteLineAsync("Attachments: " & strBijlagen)
            Await strWriter.WriteLineAsync("Content-Type: text/html; charset=utf-8")
            Await strWriter.WriteLineAsync("Content-Transfer-Encoding: 7-bit")
            Await strWriter.WriteLineAsync("")

            Await strWriter.WriteAsync(strDisc)

            strWriter.Close()
            strWriter.Dispose()

            ' Writing the Tag back makes the next Save overwrite this same file.
            SaveButton.Tag = vanAccIdx.ToString & Chr(27) & folderCandidate & Chr(27) & conceptNaam
            StatusLblExtra.Text = ""

            StatusLbl1.Text = "concept saved"

            ' updateNodeEnKill gets the Tag's ESC layout with empty folder and name parts, which
            ' KillConceptEnOfUpdateNode reads.
            Me.updateNodeEnKill = vanAccIdx.ToString & Chr(27) & Chr(27)
            KillConceptEnOfUpdateNode()

            Cursor.Hide()
            Me.UseWaitCursor = False
            Cursor.Show()

        Else

            ' Encodes the account as -index-2, e.g. account 0 gives -2 and account 3 gives -5, so
            ' the value stays at or below -2 during a send. It goes back to -1 when the send ends.
            voorrangsMailIndex = -vanAccIdx - 2

            ' If this account is busy, the handler waits up to 25 × 200 ms = 5 s for
            ' bezigeMailIndex to change, then one more second.
            If bezigeMailIndex = vanAccIdx Then
                Dim q As Integer = 0
                While bezigeMailIndex = vanAccIdx AndAlso q < 25
                    q += 1
                    Thread.Sleep(200)
                    Application.DoEvents()
                End While

                Thread.Sleep(1000)
            End If

            ' The sender's full address is added to Bcc after a
            ' ";" so a copy reaches the sender's mailbox for the fetch below, unless Bcc already
            ' contains it.
            bccEigenAdres = absFrom.Address
            If BccTb.Text.Contains(bccEigenAdres) Then
                bccEigenAdres = ""
            Else
                bccEigenAdres = ";" & bccEigenAdres
            End If

            ' accSett row 11 holds the server, 12 the user, 14 the port, 15 the SSL flag and 16
            ' the authentication flag. Rows 4 and 13 are passed through to VerzendenAsync.
            smtpServer = accSett(11, vanAccIdx)
            authNodig = CBool(accSett(16, vanAccIdx))
            smtpPoort = CInt(accSett(14, vanAccIdx))
            gebruiktSsl = CBool(accSett(15, vanAccIdx))
            smtpGebruiker = accSett(12, vanAccIdx)

            ' An empty row 29 becomes "0" because CBool("") would throw InvalidCastException.
            If accSett(29, vanAccIdx) = "" Then
                accSett(29, vanAccIdx) = "0"
            End If

            ' When row 29 is true and ingestSmtp is set, server, port and SSL come from
            ' ingestSmtp(1), (4) and (5), with port 25 and no SSL when those are empty.
            ' Authentication and the user still come from the account.
            If CBool(accSett(29, vanAccIdx)) AndAlso ingestSmtp IsNot Nothing Then
                If ingestSmtp(4) = "" Then ingestSmtp(4) = "25"
                If ingestSmtp(5) = "" Then ingestSmtp(5) = "0"
                If ingestSmtp(6) = "" Then ingestSmtp(6) = "0"

                smtpServer = ingestSmtp(1)
                smtpPoort = CInt(ingestSmtp(4))
                gebruiktSsl = CBool(ingestSmtp(5))
            End If

            ' An empty SMTP user falls back to the From address and is stored back into the
            ' account settings.
            If smtpGebruiker = "" Then
                smtpGebruiker = absFrom.Address
                accSett(12, vanAccIdx) = smtpGebruiker
            End If

            Try
                ' "OK" means the message went out. An empty string or any other text means
                ' failure. An exception is shown and its message takes the place of the result.
                msg = Await VerzendenAsync(absFrom, ToTb.Text, SubjTb.Text, strBody, smtpServer, authNodig, accSett(4, vanAccIdx), Nothing, CcTb.Text, BccTb.Text & bccEigenAdres, strInlines, prio, lees, smtpPoort, gebruiktSsl, smtpGebruiker, accSett(13, vanAccIdx), "")

            Catch ex As Exception
                msg = ex.Message
                MsgBox(msg)
            End Try

            StatusLblExtra.Text = ""
            If msg = "OK" Then  'transmissie succesvol
                verzonden = True
                StatusLbl1.Text = "message was sent successfully..."

                ' The form's Name selects which note is put in front of the originating mail's
                ' grid row. PaleInfo is then cleared, stored again and the row redrawn. The Reply
                ' branch redraws from nwGridList and does not refresh the mail view.
                If Me.Name = "Leesbevestiging" AndAlso Not IsNothing(inFO1) AndAlso Not IsNothing(inFO1.GrRgl) Then
                    Dim gridRgl = inFO1.GrRgl
                    gridRgl.NotifData = "sent notif " & Now.ToString & "  -  " & gridRgl.NotifData

                    inFO1.PaleInfo = ""
                    PaleInfoVastleggen(inFO1, False)
                    GridPerRegel(inFO1.GrRgl, geopRow.Index)
                    ToonMailInfo(inFO1)
                    HetUiteindelijkeTonenVanDeMail()
                    gridRgl = Nothing

                ElseIf Me.Name = "CryptoAntwoord" AndAlso Not IsNothing(inFO1) AndAlso Not IsNothing(inFO1.GrRgl) AndAlso inFO1.GrRgl.SubjectData.StartsWith("request") Then
                    inFO1.GrRgl.ReadData = "verzonden crypto activatiecode " & Now & "  -  " & inFO1.GrRgl.ReadData

                    inFO1.PaleInfo = ""
                    PaleInfoVastleggen(inFO1, False)
                    GridPerRegel(inFO1.GrRgl, geopRow.Index)
                    ToonMailInfo(inFO1)
                    HetUiteindelijkeTonenVanDeMail()

                ElseIf Me.Name = "Reply" AndAlso Not IsNothing(inFO1) AndAlso Not IsNothing(inFO1.GrRgl) Then
                    Dim gridRgl = inFO1.GrRgl
                    gridRgl.AntwData = "sent reply " & Now.ToString & "  -  " & gridRgl.AntwData

                    inFO1.PaleInfo = ""
                    PaleInfoVastleggen(inFO1, False)

                    GridPerRegel(nwGridList(geopRow.Index), geopRow.Index)
                    gridRgl = Nothing
                End If

            ElseIf msg = "" Then
                StatusLbl1.Text = "transmission failed, message not sent"
                StatusLbl1.BackColor = Color.OrangeRed
            Else
                StatusLbl1.Text = "transmission failed, message not sent:  (" & msg & ")"
                StatusLbl1.BackColor = Color.OrangeRed
            End If

            ' The status colour holds for 1 s before bKl is restored, then a further 2 s pass
            ' before the outcome is handled.
            StatusStrip1.Refresh()
            Thread.Sleep(1000)
            StatusLbl1.BackColor = bKl
            StatusStrip1.Refresh()

            Thread.Sleep(2000)
            If verzonden Then
                Cursor.Hide()
                Me.UseWaitCursor = False
                Cursor.Show()

                ' The form is hidden rather than closed, so the fetch below can run. binnenGehaald
                ' is set to the account, and the poll loop waits for it to change.
                Me.Hide()

                binnenGehaald = vanAccIdx

                Dim nni As Integer = 0
                Dim nmi As Integer = 0

                ' Waits for bezigeMailIndex to become -1 and forces it after 101 polls of 30 ms,
                ' about 3 s.
                While bezigeMailIndex > -1
                    Thread.Sleep(30)
                    nmi += 1
                    If nmi > 100 Then bezigeMailIndex = -1
                    Application.DoEvents()
                End While

                ' Polls at most 5 times. After polls 1–4 it sleeps 3 s, about 12 s in total. The
                ' loop ends as soon as binnenGehaald differs from vanAccIdx, and -1 is treated as
                ' the sent copy having arrived.
                Do
                    mailTel = 0
                    ' Row 28 "1" triggers a fetch. "2" is switched to "1" so the next pass
                    ' fetches. Any other value fetches nothing, and the loop runs its 5 passes
                    ' unless binnenGehaald changes elsewhere.
                    If accSett(28, vanAccIdx) = "1" Then
                        HaalBerichtenOpPop3(vanAccIdx, True)
                    ElseIf accSett(28, vanAccIdx) = "2" Then
                        accSett(28, vanAccIdx) = "1"
                    End If

                    If binnenGehaald = vanAccIdx Then
                        nni += 1
                        If nni >= 5 Then Exit Do

                        Thread.Sleep(3000)
                    Else
                        Exit Do
                    End If

                Loop

                ' Once the sent copy has arrived, the draft named in the Tag is handed to
                ' KillConceptEnOfUpdateNode. Without a Tag there is no draft to remove.
                If binnenGehaald = -1 Then
                    If SaveButton.Tag IsNot Nothing Then   'resetten van conceptknop
                        Me.updateNodeEnKill = SaveButton.Tag
                        KillConceptEnOfUpdateNode()
                    End If
                Else
                    MsgBox("Retrieving the just sent message failed. It will probably show up later in the OUT-sent mailbox, unless it was removed from the server by another e-mailclient...", MsgBoxStyle.Critical, "PaleMail  -  retrieving sent message")
                End If

                Me.Close()

            Else
                ' After a failed send the form stays open with Send enabled, so the user can retry
                ' without losing the text.
                SendButton.Enabled = True

                Cursor.Hide()
                Me.UseWaitCursor = False
                Cursor.Show()
            End If

            ' Clears the priority marker for the sending account in every Send outcome.
            voorrangsMailIndex = -1

        End If

        WachtCursorUit(Me)

    End Sub
#End Region
End Class
