Option Strict On
Option Explicit On

Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Datagridview1    kolom aanmaken 

    'eigen locals

    Private Sub ToonMailInfo(ByRef mM As EmailInfo)
        ' Two ids are built, each with its own prefix: heleId marks the section that wraps the
        ' whole page and bodyId marks the section that holds the message body.
        Dim heleId As String = "hele" + UniekNummer(False)
        Dim bodyId As String = "html" + UniekNummer(False)
        ' Both start empty, so a message whose HtmlAan is False adds nothing at the points where
        ' the head style and body HTML are appended later.
        Dim bodyHtml As String = "" : Dim kopStijl As String = ""
        ' HtmlUitpluizen runs only for HTML messages; kopStijl and bodyHtml are passed to it here
        ' and used later, kopStijl in the head and bodyHtml as the body in the HTML branch of the
        ' final assembly.
        If mM.HtmlAan Then HtmlUitpluizen(True, mM.HtmlStr, kopStijl, bodyHtml, bodyId, heleId, mM.HtmlAan, False)
        Dim bijlagen As List(Of EmailItem) = mM.Attachments
        Dim bericht As EmailItem = mM.MessageBody
        Dim alternatieven As List(Of EmailItem) = mM.AlternateViews

        ' htmlTxt is a form-level field, and this plain assignment discards whatever a previous
        ' call left in it; rtbTxt, by contrast, is only appended to in this method.
        htmlTxt = "<html>" + vbCrLf
        htmlTxt += Space(4) + "<head>" + vbCrLf
        htmlTxt += Space(8) + "<title>PaleMail print</title>" + vbCrLf
        htmlTxt += Space(8) + "<style type=""text/css"">" + vbCrLf
        htmlTxt += Space(12) + "a:link  {" + vbCrLf
        htmlTxt += Space(12) + "text-decoration: underline" + vbCrLf
        htmlTxt += Space(12) + "color: #00ccff  }" + vbCrLf
        htmlTxt += Space(12) + "a:visited  {" + vbCrLf
        htmlTxt += Space(12) + "text-decoration: underline" + vbCrLf
        htmlTxt += Space(12) + "color: #00ccff  }" + vbCrLf
        htmlTxt += Space(12) + "a:hover  {" + vbCrLf
        htmlTxt += Space(12) + "text-decoration: underline;" + vbCrLf
        htmlTxt += Space(12) + "color: #ff1dce  }" + vbCrLf
        htmlTxt += Space(12) + "a:active  {" + vbCrLf
        htmlTxt += Space(12) + "text-decoration: underline;" + vbCrLf
        htmlTxt += Space(12) + "color: #ff1dce  }" + vbCrLf
        ' An empty atMelding closes the style block straight away. Otherwise the extra
        ' attachment-link styles and the mouse-handler script are emitted before the head ends.
        If mM.GrRgl.atMelding = "" Then
            htmlTxt += Space(8) + "</style>" + vbCrLf
            htmlTxt += kopStijl + vbCrLf
        Else
            htmlTxt += Space(12) + "a.PaleAttachmentLink:link  {" + vbCrLf
            htmlTxt += Space(12) + "text-decoration: underline" + vbCrLf
            htmlTxt += Space(12) + "color: #1d90ff  }" + vbCrLf
            htmlTxt += Space(12) + "a.PaleAttachmentLink:visited  {" + vbCrLf
            htmlTxt += Space(12) + "text-decoration: underline" + vbCrLf
            htmlTxt += Space(12) + "color: #1d90ff  }" + vbCrLf
            htmlTxt += Space(12) + "a.PaleAttachmentLink:hover  {" + vbCrLf
            htmlTxt += Space(12) + "text-decoration: underline;" + vbCrLf
            htmlTxt += Space(12) + "color: #ff8c00  }" + vbCrLf
            htmlTxt += Space(12) + "a.PaleAttachmentLink:active  {" + vbCrLf
            htmlTxt += Space(12) + "text-decoration: underline;" + vbCrLf
            htmlTxt += Space(12) + "color: #ff8c00  }" + vbCrLf

            htmlTxt += Space(8) + "</style>" + vbCrLf
            htmlTxt += kopStijl
            ' Each script function builds an id from the element's id plus an action suffix
            ' (":over", ":down", ":upup" or ":ouut"); ontfocus looks up the element with that
            ' suffixed id and blurs it.
            htmlTxt += Space(8) + "<script type=""text/javascript"">" + vbCrLf
            htmlTxt += Space(12) + "function tonen()   {" + vbCrLf
            htmlTxt += Space(12) + "  varlAct = "":over""  ;" + vbCrLf
            htmlTxt += Space(12) + "  varid = event.target.id+varlAct  ;" + vbCrLf
            htmlTxt += Space(12) + "}" + vbCrLf
            htmlTxt += Space(12) + "function downen()   {" + vbCrLf
            htmlTxt += Space(12) + "  varlAct = "":down""  ;" + vbCrLf
            htmlTxt += Space(12) + "  varid = event.target.id+varlAct  ;" + vbCrLf
            htmlTxt += Space(12) + "}" + vbCrLf
            htmlTxt += Space(12) + "function uppen()   {" + vbCrLf
            htmlTxt += Space(12) + "  varlAct = "":upup""  ;" + vbCrLf
            htmlTxt += Space(12) + "  varid = event.target.id+varlAct  ;" + vbCrLf
            htmlTxt += Space(12) + "}" + vbCrLf
            htmlTxt += Space(12) + "function ontfocus()   {" + vbCrLf
            htmlTxt += Space(12) + "  varlAct = "":ouut""  ;" + vbCrLf
            htmlTxt += Space(12) + "  varid = document.activeElement.id+varlAct  ;" + vbCrLf
            htmlTxt += Space(16) + "  { document.getElementById(varid).blur();  }" + vbCrLf
            htmlTxt += Space(12) + "}" + vbCrLf
            htmlTxt += Space(8) + "</script>" + vbCrLf
        End If

        htmlTxt += Space(4) + "</head>" + vbCrLf
        htmlTxt += Space(4) + "<body>" + vbCrLf
        ' This section is opened here and closed by one of the "</section>" strings added during
        ' the final assembly.
        htmlTxt += Space(4) + "<section id=""" + heleId + """>"
        htmlTxt += Space(8) + "<div style=""text-align:left; font-family:tahoma; font-size:10pt; font-size-adjust:none; font-stretch:normal; font-color:black"">" + vbCrLf

        ' If the background worker has been asked to cancel, no header, diagnostics or final HTML
        ' is built, and mM keeps its earlier HtmlStrMetKop and PlainText.
        If Not BW.CancellationPending Then

            If Len(mM.GrRgl.FromData) <> 0 Then
                htmlTxt += Space(8) + "<b>From: </b>  " + System.Net.WebUtility.HtmlEncode(mM.GrRgl.FromData)
                ' NaarAdresBron receives the raw header text for From here, and for To and Cc
                ' below.
                NaarAdresBron(mM.GrRgl.FromData)
                ' OrgData is shown in parentheses on its own line under the sender.
                If Len(mM.OrgData) <> 0 Then htmlTxt += "<br />(" + System.Net.WebUtility.HtmlEncode(mM.OrgData) + ")"
                htmlTxt += "<br />" + vbCrLf
            End If

            If Len(mM.GrRgl.DateData) <> 0 Then
                Dim sent As String
                sent = "Sent: "
                ' A file name ending in "_paleconcept.eml" marks a concept, so the date is
                ' labelled "Concept:" instead of "Sent:". The same test removes attachment links
                ' further down.
                If mM.GrRgl.FileNmData.EndsWith("_paleconcept.eml") Then sent = "Concept: "
                ' If DateData cannot be converted by CDate, the exception is swallowed and the
                ' date line is left out, but the priority and notification parts below still
                ' follow.
                Try
                    htmlTxt += Space(8) + "<b>" + sent + "</b>  " + Format(CDate(mM.GrRgl.DateData), "dddd d MMMM yyyy  H:mm ")
                Catch ex As Exception
                End Try
                ' Priority is highlighted unless it contains "normal" in any letter case, so
                ' "Normal" or "3 (Normal)" show nothing.
                If Len(mM.GrRgl.PrioData) <> 0 AndAlso Not LCase(mM.GrRgl.PrioData).Contains("normal") Then
                    htmlTxt += " &nbsp; <font style=""background-color: #ffff00"">" + " (prio " + mM.GrRgl.PrioData + ")</font>"
                End If
                If Len(mM.GrRgl.NotifData) <> 0 Then
                    ' NotifData holds entries joined by "  -  ". Each entry is classified by its
                    ' first letters, and at most one entry per class is shown.
                    Dim notifRegels() As String = Split(mM.GrRgl.NotifData, "  -  ")
                    Dim befTekstSent As String = "notification of receipt"
                    Dim notifTekst As String = ""
                    Dim notifHtml As String = ""
                    Dim bKleurA As String
                    Dim sentFound As Boolean = False
                    Dim prepFound As Boolean = False
                    Dim defaultFound As Boolean = False

                    For i As Integer = notifRegels.Count - 1 To 0 Step -1  'NotifData stonken in een array
                        ' Padding with a space on each side lets the five-character prefix test
                        ' below match " sent" and " prep" at the start of the trimmed text.
                        notifTekst = " " + notifRegels(i).Trim + " "
                        Try
                            Dim notifBegin As String = ""
                            ' Text of four characters or fewer, such as the two-space result of an
                            ' empty entry, leaves notifBegin empty and falls to Case Else.
                            If Len(notifTekst) > 4 Then notifBegin = notifTekst.Substring(0, 5)
                            Select Case notifBegin
                                Case " sent"
                                    ' A later duplicate of a class already shown is skipped, and
                                    ' so is its HTML fragment.
                                    If sentFound Then Continue For
                                    bKleurA = "#00ff00" : sentFound = True
                                Case " prep"
                                    If prepFound Then Continue For
                                    bKleurA = "#cceeff" : prepFound = True
                                Case Else
                                    If defaultFound Then Continue For
                                    ' An empty entry, such as the one produced by a trailing "  -
                                    ' ", is reported as a receipt notification that was not
                                    ' requested.
                                    If notifRegels(i) = "" Then
                                        notifTekst = befTekstSent + " (was not requested) "
                                    Else
                                        notifTekst = befTekstSent + " requested " + notifTekst
                                    End If
                                    bKleurA = "#ffff00" : defaultFound = True
                            End Select
                            ' The non-breaking space goes before every fragment except the one for
                            ' the last array element, which is emitted first. Only the visible
                            ' text is HTML-encoded, not the colour.
                            notifHtml += "<font style="" background-color: " + bKleurA + """>" + If(i < notifRegels.Length - 1, "&nbsp;", "") + System.Net.WebUtility.HtmlEncode(notifTekst) + " </font> "
                        Catch ex As Exception
                        End Try
                    Next
                    htmlTxt += "<br />" + notifHtml
                End If
                htmlTxt += "<br />" + vbCrLf
            End If

            ' With no To and no Cc, the placeholder is written back into mM.GrRgl.ToData, so it
            ' also reaches NaarAdresBron and the caller.
            If mM.GrRgl.ToData = "" AndAlso mM.CcData = "" Then mM.GrRgl.ToData = "undisclosed recipient(s)"

            If Len(mM.GrRgl.ToData) <> 0 Then
                htmlTxt += Space(8) + "<b>To: </b>  " + System.Net.WebUtility.HtmlEncode(mM.GrRgl.ToData) + "<br />" + vbCrLf
                NaarAdresBron(mM.GrRgl.ToData)
            End If
            If Len(mM.CcData) <> 0 Then
                htmlTxt += Space(8) + "<b>Cc: </b>  " + System.Net.WebUtility.HtmlEncode(mM.CcData) + "<br />" + vbCrLf
                NaarAdresBron(mM.CcData)
            End If
            If Len(mM.GrRgl.SubjectData) <> 0 Then htmlTxt += Space(8) + "<b>Subject: </b>  " + System.Net.WebUtility.HtmlEncode(mM.GrRgl.SubjectData) + "<br />" + vbCrLf
            Dim mI As Integer = 0
            ' Only items whose ContentIsFile is True are numbered and listed. The list is opened
            ' at the first such item and closed after the loop only if mI is above zero, so zero
            ' file attachments produce no empty list.
            For Each bijlage As EmailItem In bijlagen
                If bijlage.ContentIsFile Then
                    mI += 1
                    If mI = 1 Then htmlTxt += Space(24) + "<ul style=""list-style-type:none;color:#ff8c00;padding:6;border:dotted;border-width:1"" >" + vbCrLf
                    Dim bijlageNaamHtml As String = System.Net.WebUtility.HtmlEncode(bijlage.ContentFileName)
                    ' For concepts each name is plain coloured text. Otherwise it is an anchor
                    ' whose id is "AttachmentLink:" plus the encoded file name, wired to the mouse
                    ' functions in the head script.
                    If mM.GrRgl.FileNmData.EndsWith("_paleconcept.eml") Then
                        htmlTxt += Space(28) + "<li> attachment " + CStr(mI) + " : &nbsp; <font color=""#1d90ff"">" + bijlageNaamHtml + " &nbsp; </font>" + vbCrLf + Space(28) + "</li>" + vbCrLf
                    Else
                        htmlTxt += Space(28) + "<li> attachment " + CStr(mI) + " : &nbsp; <a class=""PaleAttachmentLink""; " +
                           "id=""AttachmentLink:" + bijlageNaamHtml + """; href=""#"" draggable=""False""; " +
                           "onMouseOver=""tonen()""; onMouseDown=""downen()""; onMouseUp=""uppen()""; onMouseOut=""ontfocus()""; >" +
                           bijlageNaamHtml + " &nbsp; " + FileGrootte(bijlage.ContentBytes, False) + "</a>" + vbCrLf + Space(28) + "</li>" + vbCrLf
                    End If
                End If

            Next
            If mI > 0 Then htmlTxt += Space(24) + "</ul>" + vbCrLf
            htmlTxt += Space(8) + "<br />" + vbCrLf
            htmlTxt += Space(8) + "</div>" + vbCrLf
            If Len(htmlTxt) > -1 Then
                ' rtbTxt collects a plain-text report of the message's parts. After the body text
                ' is put in front of it, the whole report is stored in mM.PlainText.
                rtbTxt += vbCrLf + vbCrLf + vbCrLf
                rtbTxt += "==================================" & vbCrLf
                rtbTxt += vbTab + vbTab + "e-mail data" + vbCrLf
                rtbTxt += "==================================" + vbCrLf
                If Not IsNothing(bericht) Then
                    If bericht.ContentIsFile Then
                        rtbTxt += "content type: " + vbTab + vbTab + bericht.ContentType + vbCrLf
                        If bericht.ContentID <> "" Then rtbTxt += "content id:   " + vbTab + vbTab + bericht.ContentID + vbCrLf
                        rtbTxt += "file name: " + vbTab + vbTab + bericht.ContentFileName + vbCrLf
                        rtbTxt += "charset: " + vbTab + vbTab + bericht.ContentCharset + vbCrLf
                        rtbTxt += "content encoding: " + vbTab + bericht.ContentEncoding + vbCrLf
                        rtbTxt += "content bytes:       " + vbTab + bericht.ContentBytes.ToString + vbCrLf
                        rtbTxt += "... attachment (mI) ..." + vbCrLf
                    Else
                        rtbTxt += "content type: " + vbTab + vbTab + bericht.ContentType + vbCrLf
                        If bericht.ContentID <> "" Then rtbTxt += "content id:   " + vbTab + vbTab + bericht.ContentID + vbCrLf
                        rtbTxt += "charset: " + vbTab + vbTab + bericht.ContentCharset + vbCrLf
                        rtbTxt += "content encoding: " + vbTab + bericht.ContentEncoding + vbCrLf
                        rtbTxt += "content bytes:       " + vbTab + bericht.ContentBytes.ToString + vbCrLf
                        rtbTxt += "... basic text ..." + vbCrLf
                    End If
                End If
                rtbTxt += "------------------------------------------------------------" + vbCrLf
                rtbTxt += "alternative items:  " + CStr(alternatieven.Count) + vbCrLf
                rtbTxt += "attachments:  " + CStr(bijlagen.Count) + vbCrLf
                rtbTxt += "------------------------------------------------------------" + vbCrLf

                ' Cancelling at this point leaves the method with rtbTxt partly filled and htmlTxt
                ' not reset, and mM is not updated.
                If BW.CancellationPending Then Exit Sub

                ' The alternatives and attachments are reported, and the body text is gathered,
                ' only when a message body exists.
                If Not IsNothing(bericht) Then
                    For Each alternateItem As EmailItem In alternatieven
                        If alternateItem.ContentIsFile Then
                            rtbTxt += "content type: " + vbTab + vbTab + alternateItem.ContentType + vbCrLf
                            If alternateItem.ContentID <> "" Then rtbTxt += "content id:   " + vbTab + vbTab + alternateItem.ContentID + vbCrLf
                            rtbTxt += "file name: " + vbTab + vbTab + alternateItem.ContentFileName + vbCrLf
                            rtbTxt += "charset: " + vbTab + vbTab + alternateItem.ContentCharset + vbCrLf
                            rtbTxt += "content encoding: " + vbTab + alternateItem.ContentEncoding + vbCrLf
                            rtbTxt += "content bytes:       " + vbTab + alternateItem.ContentBytes.ToString + vbCrLf
                            rtbTxt += "... attachment (aV) ..." + vbCrLf
                            rtbTxt += "------------------------------------------------------------" + vbCrLf
                        Else
                            rtbTxt += "content type: " + vbTab + vbTab + alternateItem.ContentType + vbCrLf
                            If alternateItem.ContentID <> "" Then rtbTxt += "content id:   " + vbTab + vbTab + alternateItem.ContentID + vbCrLf
                            rtbTxt += "charset: " + vbTab + vbTab + alternateItem.ContentCharset + vbCrLf
                            rtbTxt += "content encoding: " + vbTab + alternateItem.ContentEncoding + vbCrLf
                            rtbTxt += "content bytes:       " + vbTab + alternateItem.ContentBytes.ToString + vbCrLf
                            rtbTxt += "... alternative ..." + vbCrLf
                            rtbTxt += "------------------------------------------------------------" + vbCrLf
                            ' Only alternative views without "html" in their content type feed
                            ' contentTxt, which becomes the plain text shown for a non-HTML
                            ' message.
                            If InStr(alternateItem.ContentType, "html") = 0 Then   'geen html en indien geen body=html:
                                contentTxt += alternateItem.ContentBody
                            End If
                        End If

                    Next
                    For Each item As EmailItem In bijlagen
                        rtbTxt += "content type: " + vbTab + vbTab + item.ContentType + vbCrLf
                        If item.ContentID <> "" Then rtbTxt += "content id:   " + vbTab + vbTab + item.ContentID + vbCrLf
                        rtbTxt += "file name: " + vbTab + vbTab + item.ContentFileName + vbCrLf
                        rtbTxt += "charset: " + vbTab + vbTab + item.ContentCharset + vbCrLf
                        rtbTxt += "content encoding: " + vbTab + item.ContentEncoding + vbCrLf
                        rtbTxt += "content bytes:       " + vbTab + FileGrootte(item.ContentBytes, True) + vbCrLf
                        rtbTxt += "... attachment ..." + vbCrLf
                        rtbTxt += "------------------------------------------------------------" + vbCrLf

                    Next
                    ' When no non-HTML alternative supplied text, the main body's content is used
                    ' instead.
                    If contentTxt = "" Then contentTxt = bericht.ContentBody
                End If
            End If

            If Not BW.CancellationPending Then
                Dim versleuteldHtml As String = ""
                ' A subject starting with "PaleEncrypted message!" replaces the shown body with a
                ' fixed notice that closes both sections and the document.
                If mM.GrRgl.SubjectData.StartsWith("PaleEncrypted message!") Then
                    versleuteldHtml = vbTab + "</style></head><body><p><font color=""#a31515""" +
                             "face=""Consolas"" size=""2""><font color=""#a31515""" +
                             " face=""Consolas"" size=""2""><font color=""#a31515""" +
                             " face=""Consolas"" size=""2"">This message is encrypted." +
                             " Reopen it in a new window to decrypt it there...</font></font>" +
                             "</font></p></section></section></body></html>"
                End If
                ' For a plain-text message the body is encoded and converted by TekstNaarHtml,
                ' then wrapped in the bodyId section. HtmlAan is then set so that later code sees
                ' mM as carrying HTML.
                If Not mM.HtmlAan Then
                    mM.HtmlStrMetKop = TekstNaarHtml(System.Net.WebUtility.HtmlEncode(contentTxt), "Microsoft sans serif", 10.0F, "00000")
                    If versleuteldHtml <> "" Then mM.HtmlStrMetKop = versleuteldHtml
                    mM.HtmlStrMetKop = htmlTxt + vbCrLf + "<section id=""" + bodyId + """>" + mM.HtmlStrMetKop + "</section></section>" + vbCrLf
                    mM.HtmlAan = True
                Else
                    If versleuteldHtml <> "" Then mM.HtmlStr = versleuteldHtml

                    ' For an HTML message the header is joined to the bodyHtml produced by
                    ' HtmlUitpluizen, and the wrapping section is closed.
                    mM.HtmlStrMetKop = htmlTxt + vbCrLf + bodyHtml + Space(8) + "</section>" + vbCrLf
                End If
                mM.HtmlStrMetKop += Space(4) + "</body>" + vbCrLf
                mM.HtmlStrMetKop += "</html>" + vbCrLf
                ' HtmlDecode is applied to the whole assembled page as the last step before
                ' storing it.
                mM.HtmlStrMetKop = HtmlDecode(mM.HtmlStrMetKop)
                ' The plain text puts the message text first, then a dashed separator, then the
                ' part report built above.
                rtbTxt = contentTxt + vbCrLf + "--------------------------------------------------------------------------------------" + vbCrLf + rtbTxt
                mM.PlainText = rtbTxt
                ' Clearing the shared builders and dropping the list references leaves the next
                ' call with nothing left over from this message.
                htmlTxt = ""
                rtbTxt = ""
                alternatieven = Nothing : bijlagen = Nothing : bericht = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' beNr picks the operation, and the input fields must be set before the worker starts. Any
    ''' value other than 1 or 2 leaves beStrUit as it was.
    ''' </summary>
    Private Sub BE_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BE.DoWork
        Select Case beNr
            Case 1
                beStrUit = PaleCodeer(beStrIN, beSL, beVerhoogCorr)
            Case 2
                beStrUit = CodeerVBstringTOstring(beStrIN, beSL)
        End Select
    End Sub

    Private Sub BE_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BE.RunWorkerCompleted
        ' The encoded result reaches eOutput only here, after DoWork has finished, so eOutput must
        ' not be read before completion.
        eOutput = beStrUit
    End Sub

    ''' <summary>
    ''' This mirrors BE_DoWork for decoding: bdNr chooses between PaleDecodeer, which also takes
    ''' bdPrmt and bdVerlaagCorr, and DecodeerVBstringTOstring, and the result is left in bdStrUit.
    ''' </summary>
    Private Sub BD_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BD.DoWork
        Select Case bdNr
            Case 1
                bdStrUit = PaleDecodeer(bdStrIn, bdSL, bdPrmt, bdVerlaagCorr)
            Case 2
                bdStrUit = DecodeerVBstringTOstring(bdStrIn, bdSL)
        End Select
    End Sub

End Class
