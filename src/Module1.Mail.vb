Partial Module Module1

    '############ E-mail lezen: bericht, headers, bijlagen ############

    ''' <summary>
    ''' Reads a stored message (pdNm; a concept is a folder holding its file) or, when tekst is
    ''' given, that raw text, into an EmailInfo. A leading "PaleInfo:" line (PaleInfoString) fills
    ''' the grid row; otherwise the headers do, and PaleInfo stays "" so PaleInfoVastleggen writes
    ''' it. With alleenKop only the row is wanted: a message with a PaleInfo line is not parsed,
    ''' and no attachment is written. Otherwise attachments and inline images are written to
    ''' AttachPad. Nothing when the worker is cancelled or the file cannot be read.
    ''' </summary>
    Friend Function HaalEmailInfo(ByVal bW As ComponentModel.BackgroundWorker, ByVal pdNm As String,
                                  ByVal alleenKop As Boolean, ByVal tekst As String) As EmailInfo
        If bW IsNot Nothing AndAlso bW.CancellationPending Then Return Nothing
        Dim maP As String = "", naaM As String = "", leesFile As String = ""
        EchteFilePdNm(pdNm, False, maP, False, naaM, False, leesFile, False, "")
        Dim inFO As New EmailInfo With {.GrRgl = New GridRegel With {.FileNmData = naaM, .FilePdData = maP}, .MessageBody = New EmailItem}
        Dim byteS As Byte(), sTart As Integer = 0
        Try
            byteS = If(tekst <> "", Text.Encoding.UTF8.GetBytes(tekst), IO.File.ReadAllBytes(leesFile))
        Catch
            Return Nothing
        End Try
        ' UTF-8 (BOM) as Form1 writes it; UTF-16 only from PaleInfoVastleggen's fallback.
        If byteS.Length > 1 AndAlso byteS(0) = &HFF AndAlso byteS(1) = &HFE Then byteS = Text.Encoding.UTF8.GetBytes(Text.Encoding.Unicode.GetString(byteS, 2, byteS.Length - 2))
        If byteS.Length > 2 AndAlso byteS(0) = &HEF AndAlso byteS(1) = &HBB AndAlso byteS(2) = &HBF Then sTart = 3
        Dim kopL As String = "PaleInfo:" & Chr(&H1D)
        If byteS.Length - sTart > 10 AndAlso Text.Encoding.UTF8.GetString(byteS, sTart, 10) = kopL Then
            Dim eInd As Integer = Array.IndexOf(byteS, CByte(10), sTart)
            If eInd < 0 Then eInd = byteS.Length
            inFO.PaleInfo = Text.Encoding.UTF8.GetString(byteS, sTart, eInd - sTart).TrimEnd(ControlChars.Cr)
            Dim v() As String = Split(inFO.PaleInfo, Chr(&H1D))
            ReDim Preserve v(11)
            With inFO.GrRgl
                .PrioData = v(1) : .atMelding = v(2) : .FromData = v(3) : .ToData = v(4) : .SubjectData = v(5) : .DateData = v(6)
                .NotifData = v(7) : .AntwData = v(8) : .ReadData = v(9) : .EigenData = v(10) : .TknSet = v(11)
            End With
            sTart = Math.Min(eInd + 1, byteS.Length)
            If alleenKop Then Return inFO
        End If

        Dim msG As MimeKit.MimeMessage
        Try
            msG = MimeKit.MimeMessage.Load(New IO.MemoryStream(byteS, sTart, byteS.Length - sTart))
        Catch
            ' An empty or broken file is an empty mail (dated now): GridData gives every file a row.
            msG = New MimeKit.MimeMessage
        End Try
        If bW IsNot Nothing AndAlso bW.CancellationPending Then Return Nothing
        Dim kopWaarde = Function(nm As String) As String
                            Return Replace(Replace(Trim(msG.Headers(nm) & ""), vbCr, ""), vbLf, " ")
                        End Function
        inFO.CcData = AdresTekst(msG.Cc)
        inFO.OrgData = If(kopWaarde("Organization") = "", kopWaarde("Organisation"), kopWaarde("Organization"))
        inFO.MsgID = msG.MessageId & ""

        ' De tekstdelen: de eerste is MessageBody, de andere (html naast tekst) AlternateViews; de rest zijn bijlagen.
        Dim pAd As String = AttachPad(inFO.GrRgl), namen As New List(Of String)
        For Each deeL As MimeKit.MimeEntity In msG.BodyParts
            Dim item As New EmailItem With {.ContentType = deeL.ContentType.MimeType, .ContentCharset = deeL.ContentType.Charset & "",
                                            .ContentID = deeL.ContentId & ""}
            Dim inhouD As New IO.MemoryStream
            If TypeOf deeL Is MimeKit.MessagePart Then
                DirectCast(deeL, MimeKit.MessagePart).Message.WriteTo(inhouD)
            Else
                Dim mP = DirectCast(deeL, MimeKit.MimePart)
                item.ContentEncoding = LCase(mP.ContentTransferEncoding.ToString)
                If mP.Content IsNot Nothing Then mP.Content.DecodeTo(inhouD)
            End If
            item.ContentBytes = inhouD.Length
            If TypeOf deeL Is MimeKit.TextPart AndAlso Not deeL.IsAttachment AndAlso deeL.ContentDisposition?.FileName Is Nothing AndAlso deeL.ContentType.Name Is Nothing Then
                item.ContentBody = DirectCast(deeL, MimeKit.TextPart).Text
                item.ContentIsHtml = DirectCast(deeL, MimeKit.TextPart).IsHtml
                If inFO.MessageBody.ContentType = "" Then
                    inFO.MessageBody = item
                ElseIf Not item.ContentIsHtml AndAlso Not inFO.MessageBody.ContentIsHtml Then
                    ' Nog een tekstdeel naast de tekst (bv. een voetregel in multipart/mixed) hoort bij de tekst.
                    inFO.MessageBody.ContentBody &= vbCrLf & item.ContentBody : inFO.MessageBody.ContentBytes += item.ContentBytes
                Else
                    inFO.AlternateViews.Add(item)
                End If
            Else
                Dim fN As String = If(deeL.ContentDisposition?.FileName, deeL.ContentType.Name)
                Dim berichT As Boolean = TypeOf deeL Is MimeKit.MessagePart
                If fN = "" AndAlso berichT Then fN = DirectCast(deeL, MimeKit.MessagePart).Message.Subject & ""
                If fN = "" Then fN = "attachment" & (inFO.Attachments.Count + 1) & If(IsImage(item.ContentType.Replace("/", "."), ""), "." & item.ContentType.Substring(6), "")
                If berichT AndAlso Not LCase(fN).EndsWith(".eml") Then fN &= ".eml"
                fN = Text.RegularExpressions.Regex.Replace(fN, "[\\/:*?""<>|\x00-\x1F]", "_").Trim(" "c, "."c)
                Dim staM As String = IO.Path.GetFileNameWithoutExtension(fN), exT As String = IO.Path.GetExtension(fN), n As Integer = 1
                While namen.Contains(LCase(fN)) : n += 1 : fN = staM & " (" & n & ")" & exT : End While
                namen.Add(LCase(fN))
                item.ContentFileName = fN : item.ContentIsFile = True
                If Not alleenKop AndAlso pAd <> "" Then
                    Try
                        IO.Directory.CreateDirectory(pAd) : IO.File.WriteAllBytes(pAd & fN, inhouD.ToArray)
                    Catch
                    End Try
                End If
                inFO.Attachments.Add(item)
            End If
        Next
        ' Een concept noemt zijn bijlagen (kopieën in zijn eigen map) in "Attachments: a|b|".
        For Each bijL As String In Split(kopWaarde("Attachments"), "|")
            If Trim(bijL) = "" Then Continue For
            Dim fN As String = Mid(bijL, Math.Max(InStrRev(bijL, "\"), InStrRev(bijL, "/")) + 1), mT As String = ""
            inFO.Attachments.Add(New EmailItem With {.ContentFileName = fN, .ContentIsFile = True,
                                 .ContentType = If(IsImage(fN, mT), mT, "application/octet-stream"),
                                 .ContentBytes = If(IO.File.Exists(pAd & fN), New IO.FileInfo(pAd & fN).Length, 0)})
        Next
        inFO.HtmlStr = msG.HtmlBody & ""
        inFO.HtmlAan = inFO.HtmlStr <> ""
        ' cid:-verwijzingen wijzen naar de geschreven plaatjes; die tellen niet als bijlage.
        If inFO.HtmlAan Then Plaatjes(inFO.HtmlStr, "", pAd, inFO, False)

        If inFO.PaleInfo = "" Then
            With inFO.GrRgl
                .FromData = AdresTekst(msG.From)
                .ToData = AdresTekst(msG.To)
                .SubjectData = Replace(Replace(msG.Subject & "", vbCr, ""), vbLf, " ")
                Dim daT As String = kopWaarde("Date")
                If daT = "" Then daT = Mid(kopWaarde("Received"), InStrRev(kopWaarde("Received"), ";") + 1)
                If DTnaarLocal(daT, True) <> Nothing Then .DateData = daT
                .PrioData = LCase(kopWaarde("Importance"))
                If .PrioData = "" Then .PrioData = LCase(kopWaarde("Priority"))
                If .PrioData = "" AndAlso kopWaarde("X-Priority") <> "" Then .PrioData = Choose(Math.Min(5, Math.Max(1, Val(kopWaarde("X-Priority")))), "high", "high", "normal", "low", "low")
                .NotifData = kopWaarde("Disposition-Notification-To")
                If .NotifData = "" Then .NotifData = kopWaarde("Return-Receipt-To")
                Dim aanT As Integer = inFO.Attachments.Where(Function(a) a.ContentIsFile).Count
                .atMelding = If(aanT = 0, "", CStr(aanT))
            End With
        End If
        Return inFO
    End Function

    ''' <summary>
    ''' The addresses as the grid and the To box show them: "Name &lt;adres&gt;" or "adres",
    ''' separated by "; ".
    ''' </summary>
    Private Function AdresTekst(ByVal lijsT As MimeKit.InternetAddressList) As String
        Return String.Join("; ", lijsT.Mailboxes.Select(Function(m) If(m.Name = "", m.Address, m.Name.Replace(vbCr, "").Replace(vbLf, " ") & " <" & m.Address & ">")))
    End Function

    ''' <summary>
    ''' Decodes the encoded-words (=?charset?B?...?= or ?Q?) of a header text. Adjacent words of
    ''' one charset are joined before decoding, and the white space between encoded-words is
    ''' dropped unless tussenruimteHouden. ontvouwen removes folding line breaks. The ByRef
    ''' arguments receive the encoding, the count, the charset name, the bytes and "B"/"Q" of the
    ''' (last) encoded-word; an unknown charset decodes as standaardEnc, or else ISO-8859-1.
    ''' </summary>
    Friend Function EvtHeaderDecode(ByVal koP As String, Optional ByRef enC As Text.Encoding = Nothing, Optional ByRef aantaL As Integer = 0,
                                    Optional ByVal standaardEnc As Text.Encoding = Nothing, Optional ByRef charseT As String = "",
                                    Optional ByRef byteS As Byte() = Nothing, Optional ByRef codeeR As String = "",
                                    Optional ByVal tussenruimteHouden As Boolean = False, Optional ByVal ontvouwen As Boolean = True) As String
        Dim s As String = koP & ""
        If ontvouwen Then s = Replace(Replace(s, vbCr, ""), vbLf, "")
        If Not tussenruimteHouden Then s = Text.RegularExpressions.Regex.Replace(s, "(\?=)\s+(?==\?[^?\s]+\?[bBqQ]\?)", "$1")
        Dim sB As New Text.StringBuilder, pos As Integer = 0, buF As New List(Of Byte), bufEnc As Text.Encoding = Nothing
        aantaL = 0
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(s, "=\?([^?\s]+)\?([bBqQ])\?([^?\s]*)\?=")
            Dim e As Text.Encoding
            Try
                e = Text.Encoding.GetEncoding(m.Groups(1).Value.Split("*"c)(0))
            Catch
                e = If(standaardEnc, Text.Encoding.GetEncoding(28591))
            End Try
            Dim b As New List(Of Byte), daTa As String = m.Groups(3).Value
            If UCase(m.Groups(2).Value) = "B" Then
                Try : b.AddRange(Convert.FromBase64String(daTa.PadRight((Len(daTa) + 3) \ 4 * 4, "="c))) : Catch : End Try
            Else
                Dim i As Integer = 0
                While i < Len(daTa)
                    Dim c As Char = daTa(i)
                    If c = "_"c Then
                        b.Add(32)
                    ElseIf c = "="c AndAlso i + 2 < Len(daTa) AndAlso Uri.IsHexDigit(daTa(i + 1)) AndAlso Uri.IsHexDigit(daTa(i + 2)) Then
                        b.Add(Convert.ToByte(daTa.Substring(i + 1, 2), 16)) : i += 2
                    Else
                        b.Add(CByte(AscW(c) And 255))
                    End If
                    i += 1
                End While
            End If
            If m.Index > pos OrElse bufEnc Is Nothing OrElse e.CodePage <> bufEnc.CodePage Then
                If buF.Count > 0 Then sB.Append(bufEnc.GetString(buF.ToArray)) : buF.Clear()
                sB.Append(s, pos, m.Index - pos)
            End If
            buF.AddRange(b) : bufEnc = e : pos = m.Index + m.Length
            aantaL += 1 : enC = e : charseT = m.Groups(1).Value : byteS = b.ToArray : codeeR = UCase(m.Groups(2).Value)
        Next
        If buF.Count > 0 Then sB.Append(bufEnc.GetString(buF.ToArray))
        sB.Append(s.Substring(pos))
        Return sB.ToString.Trim
    End Function

    ''' <summary>
    ''' The text after the first match of the regular expression begiN (case-insensitive) up to
    ''' the next eindE, trimmed; with metBegin the matched begin (without leading line breaks)
    ''' goes in front. Without alleenTussen the whole block, begin and end included, is returned
    ''' untrimmed. ontvouwen follows folded header lines (an eindE followed by a space or tab) and
    ''' joins them; totEinde takes the rest of the text when eindE is missing. standaarD is
    ''' returned when nothing is found.
    ''' </summary>
    Friend Function BlokUitStr(ByVal str As String, ByVal begiN As String, ByVal eindE As String, ByVal alleenTussen As Boolean,
                               ByVal totEinde As Boolean, ByVal standaarD As String, ByVal ontvouwen As Boolean, ByVal metBegin As Boolean) As String
        str &= ""
        Dim m = Text.RegularExpressions.Regex.Match(str, begiN, Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return standaarD
        Dim vaN As Integer = m.Index + m.Length, toT As Integer = str.IndexOf(eindE, vaN, StringComparison.OrdinalIgnoreCase)
        While ontvouwen AndAlso toT > -1 AndAlso toT + Len(eindE) < Len(str) AndAlso (str(toT + Len(eindE)) = " "c OrElse str(toT + Len(eindE)) = vbTab)
            toT = str.IndexOf(eindE, toT + Len(eindE), StringComparison.OrdinalIgnoreCase)
        End While
        If toT < 0 Then
            If Not totEinde Then Return standaarD
            toT = Len(str)
        End If
        If Not alleenTussen Then Return str.Substring(m.Index, Math.Min(Len(str), toT + Len(eindE)) - m.Index)
        Dim r As String = str.Substring(vaN, toT - vaN)
        If ontvouwen Then r = Replace(Replace(r, eindE & " ", " "), eindE & vbTab, " ")
        If metBegin Then r = m.Value.TrimStart(ControlChars.Cr, ControlChars.Lf) & r
        Return r.Trim
    End Function

    ''' <summary>
    ''' The first &lt;taG ...&gt;...&lt;/taG&gt; block of htmL (an unclosed one runs to the end): its
    ''' content when alleenInhoud, else the whole block; standaarD when there is none. attribs
    ''' receives the attributes of the opening tag; with metRest, resT receives htmL without the
    ''' block.
    ''' </summary>
    Friend Function BlokUitHtml(ByVal htmL As String, ByVal taG As String, ByVal standaarD As String, ByVal alleenInhoud As Boolean,
                                Optional ByVal metRest As Boolean = False, Optional ByRef attribs As String = "", Optional ByRef resT As String = "") As String
        htmL &= ""
        Dim m = Text.RegularExpressions.Regex.Match(htmL, "<" & taG & "\b([^>]*)>([\s\S]*?)(</" & taG & "\s*>|$)", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If metRest Then resT = If(m.Success, htmL.Remove(m.Index, m.Length), htmL)
        If Not m.Success Then attribs = "" : Return standaarD
        attribs = m.Groups(1).Value
        Return If(alleenInhoud, m.Groups(2).Value, m.Value)
    End Function

    ''' <summary>
    ''' Turns the attributes of a body tag (style, bgcolor, text, background, *margin) into CSS
    ''' declarations, e.g. bgcolor="#fff" style="margin:0" gives "background-color:#fff; margin:0;".
    ''' </summary>
    Friend Function PreStrOmgezet(ByVal attribs As String) As String
        Dim csS As String = ""
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(attribs & "", "([\w-]+)\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))")
            Dim w As String = Trim(m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value)
            Select Case LCase(m.Groups(1).Value)
                Case "style" : csS &= w.TrimEnd(";"c) & "; "
                Case "bgcolor" : csS &= "background-color:" & w & "; "
                Case "text" : csS &= "color:" & w & "; "
                Case "background" : csS &= "background-image:url('" & w & "'); "
                Case "leftmargin", "rightmargin", "topmargin", "bottommargin"
                    csS &= "margin-" & LCase(m.Groups(1).Value).Replace("margin", "") & ":" & w & If(IsNumeric(w), "px", "") & "; "
            End Select
        Next
        Return csS.Trim
    End Function

    ''' <summary>
    ''' Splits an HTML text into what goes in a head (koP) and the body's content (bodY). With
    ''' metIds the head's style blocks are kept with their body and html rules bound to the
    ''' sections bodyId and heleId, the body tag's attributes become a #bodyId rule, and the
    ''' content is wrapped in &lt;section id=bodyId&gt;; without, koP is the head's content and bodY the
    ''' body's. isHtml False takes htmL as plain text; alleenTekst makes bodY plain text.
    ''' </summary>
    Friend Sub HtmlUitpluizen(ByVal metIds As Boolean, ByVal htmL As String, ByRef koP As String, ByRef bodY As String,
                              ByVal bodyId As String, ByVal heleId As String, ByVal isHtml As Boolean, ByVal alleenTekst As Boolean)
        If Not isHtml Then htmL = "<body>" & Replace(Net.WebUtility.HtmlEncode(htmL), vbLf, "<br />" & vbLf) & "</body>"
        Dim attribs As String = "", resT As String = ""
        Dim binnen As String = BlokUitHtml(htmL, "body", htmL, True, True, attribs, resT)
        Dim hooFd As String = BlokUitHtml(resT, "head", "", True)
        If alleenTekst Then
            binnen = Text.RegularExpressions.Regex.Replace(binnen, "<(script|style)\b[\s\S]*?</\1\s*>", "", Text.RegularExpressions.RegexOptions.IgnoreCase)
            binnen = Text.RegularExpressions.Regex.Replace(binnen, "<br\s*/?>|</p\s*>|</div\s*>|</tr\s*>", vbCrLf, Text.RegularExpressions.RegexOptions.IgnoreCase)
            binnen = Net.WebUtility.HtmlDecode(Text.RegularExpressions.Regex.Replace(binnen, "<[^>]*>", "")).Trim
        End If
        If Not metIds Then koP = hooFd : bodY = binnen : Return
        Dim stijL As String = ""
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(hooFd, "<style\b[\s\S]*?</style\s*>", Text.RegularExpressions.RegexOptions.IgnoreCase)
            stijL &= Text.RegularExpressions.Regex.Replace(m.Value, "(^|[\s},>])(body|html)(?=[\s{,.:#\[>])",
                       Function(s) s.Groups(1).Value & "#" & If(LCase(s.Groups(2).Value) = "body", bodyId, heleId),
                       Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline) & vbCrLf
        Next
        Dim csS As String = PreStrOmgezet(attribs)
        If csS <> "" Then stijL &= "<style type=""text/css""> #" & bodyId & " { " & csS & " } </style>" & vbCrLf
        koP = stijL
        bodY = "<section id=""" & bodyId & """>" & binnen & "</section>"
    End Sub

    ''' <summary>
    ''' Makes a text safe inside HTML while leaving its HTML alone: tags, comments and entities
    ''' stay, a stray &lt;, &gt; or &amp; (as in "Jan &lt;jan@x.nl&gt;") becomes an entity, and so does every
    ''' character outside ASCII (&amp;#233;). For HTML only: plain text (a header, a text/plain
    ''' body) takes WebUtility.HtmlEncode, as tags in it would stay markup here.
    ''' </summary>
    Friend Function SpecTekensNaarHtml(ByVal tekst As String) As String
        Dim sB As New Text.StringBuilder, i As Integer = 0
        Dim delen() As String = Text.RegularExpressions.Regex.Split(tekst & "", "(<!--[\s\S]*?-->|<![^<>]*>|</?[a-zA-Z][a-zA-Z0-9]*(?:\s[^<>]*)?/?>|&(?:#[0-9]+|#[xX][0-9a-fA-F]+|[a-zA-Z][a-zA-Z0-9]*);)")
        For d As Integer = 0 To delen.Length - 1
            If d Mod 2 = 1 Then sB.Append(delen(d)) : Continue For
            Dim s As String = delen(d)
            i = 0
            While i < s.Length
                Dim c As Char = s(i)
                If c = "&"c Then
                    sB.Append("&amp;")
                ElseIf c = "<"c Then
                    sB.Append("&lt;")
                ElseIf c = ">"c Then
                    sB.Append("&gt;")
                ElseIf AscW(c) > 127 Then
                    If Char.IsSurrogatePair(s, i) Then
                        sB.Append("&#" & Char.ConvertToUtf32(s, i) & ";") : i += 1
                    Else
                        sB.Append("&#" & AscW(c) & ";")
                    End If
                Else
                    sB.Append(c)
                End If
                i += 1
            End While
        Next
        Return sB.ToString
    End Function

    ''' <summary>
    ''' Plain text (already made HTML-safe) as an HTML block in the given font, size (pt) and
    ''' colour (hex, without #); line breaks become &lt;br /&gt;.
    ''' </summary>
    Friend Function TekstNaarHtml(ByVal tekst As String, ByVal fontNaam As String, ByVal fontGrootte As Single, ByVal kleuR As String) As String
        Return "<div style=""font-family:" & fontNaam & "; font-size:" & fontGrootte.ToString(Globalization.CultureInfo.InvariantCulture) &
               "pt; color:#" & (kleuR & "").PadLeft(6, "0"c) & """>" & vbCrLf &
               Replace(Replace(tekst & "", vbCrLf, vbLf), vbLf, "<br />" & vbCrLf) & vbCrLf & "</div>"
    End Function

    ''' <summary>
    ''' Turns character entities (&amp;#233;, &amp;eacute;) into the characters themselves, so the
    ''' page is readable and searchable as text; the ones that keep the markup intact (&amp;lt;
    ''' &amp;gt; &amp;amp; &amp;quot; &amp;apos; &amp;nbsp; and control characters) stay.
    ''' </summary>
    Friend Function HtmlDecode(ByVal htmL As String) As String
        Return Text.RegularExpressions.Regex.Replace(htmL & "", "&(?:#[0-9]+|#[xX][0-9a-fA-F]+|[a-zA-Z][a-zA-Z0-9]*);",
            Function(m)
                Dim t As String = Net.WebUtility.HtmlDecode(m.Value)
                If t.Length = 1 AndAlso (AscW(t) < 32 OrElse AscW(t) = 160 OrElse "<>&""'".Contains(t)) Then Return m.Value
                Return t
            End Function)
    End Function

    ''' <summary>
    ''' The date of a header (RFC 5322, e.g. "Mon, 1 Jan 2024 10:00:00 +0100 (CET)") or a local date
    ''' text, as local time. With tekstAanpassen, datuM becomes that local time as text (CDate
    ''' reads it back). Nothing (and datuM unchanged) when it is no date.
    ''' </summary>
    Friend Function DTnaarLocal(ByRef datuM As String, Optional ByVal tekstAanpassen As Boolean = True) As Date
        Dim s As String = Text.RegularExpressions.Regex.Replace(datuM & "", "\([^)]*\)", "").Trim, dto As DateTimeOffset, d As Date
        Dim metZone As Boolean = Text.RegularExpressions.Regex.IsMatch(s, "[+-]\d{4}\b|\b(GMT|UTC?|[ECMP][SD]T|Z)\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If metZone AndAlso MimeKit.Utils.DateUtils.TryParse(s, dto) Then
            d = dto.LocalDateTime
        ElseIf Not Date.TryParse(s, d) Then
            If Not MimeKit.Utils.DateUtils.TryParse(s, dto) Then Return Nothing
            d = dto.DateTime
        End If
        If tekstAanpassen Then datuM = d.ToString
        Return d
    End Function

    ''' <summary>
    ''' An address as typed or stored ("Name &lt;adres&gt;", "adres", also with quotes or a comma in
    ''' the name) as a MailAddress with a UTF-8 name; Nothing when it is no valid address.
    ''' </summary>
    Friend Function RijpAdres(ByVal adreS As String) As Net.Mail.MailAddress
        Dim s As String = Trim(adreS & "").Trim(";"c, ","c).Trim
        If s = "" Then Return Nothing
        Try
            Dim m = Text.RegularExpressions.Regex.Match(s, "^(.*?)<([^<>]+)>\s*$")
            If m.Success Then Return New Net.Mail.MailAddress(m.Groups(2).Value.Trim, m.Groups(1).Value.Trim.Trim(""""c).Trim, Text.Encoding.UTF8)
            Return New Net.Mail.MailAddress(s)
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The address in its normal form ("Name" &lt;adres&gt; or adres), or "" when it is not valid.
    ''' </summary>
    Friend Function GoedMailAdres(ByVal adreS As String) As String
        Dim mA As Net.Mail.MailAddress = RijpAdres(adreS)
        Return If(mA Is Nothing, "", mA.ToString)
    End Function

    Private uniekTeller As Integer

    ''' <summary>
    ''' A number as text that is not handed out twice: with metDatum it starts with the date and
    ''' time to the millisecond (for message ids and references), else it is short (for ids
    ''' within a page or message).
    ''' </summary>
    Friend Function UniekNummer(Optional ByVal metDatum As Boolean = False) As String
        Dim n As Integer = Threading.Interlocked.Increment(uniekTeller)
        If metDatum Then Return Format(Now, "yyyyMMddHHmmssfff") & Format(n Mod 1000, "000")
        Return CStr(Environment.TickCount And &HFFFFF) & CStr(n)
    End Function

    ''' <summary>
    ''' Writes tekst to paD, or when paD is "" to the page of soorT in CommonAppDataPath (0: the
    ''' shown mail, inFO1HtmlStrMetKop.html; 1: the editor, Editor.html): UTF-8, or UTF-16 with
    ''' unicode; toevoegen appends.
    ''' </summary>
    Friend Sub TekstNaarFile(ByVal tekst As String, Optional ByVal toevoegen As Boolean = False, Optional ByVal unicode As Boolean = False,
                             Optional ByVal soorT As Integer = 1, Optional ByVal paD As String = "")
        If paD = "" Then paD = IO.Path.Combine(Application.CommonAppDataPath, If(soorT = 0, "inFO1HtmlStrMetKop.html", "Editor.html"))
        Using w As New IO.StreamWriter(paD, toevoegen, If(unicode, Text.Encoding.Unicode, Text.Encoding.UTF8))
            w.Write(tekst)
        End Using
    End Sub

    ''' <summary>
    ''' Inline images of an HTML body. With inFO: every cid: of one of its attachments points to
    ''' that file in mapPd, and unless alsBijlage that attachment no longer counts as a file.
    ''' Without: each local image (file: or a path) is copied into mapPd when given and then
    ''' pointed to there, and with a hosT it gets the content id "PALEid.n@hosT" and src "cid:..".
    ''' Returns the images as "path Chr(27) id|" (the id only when there is one).
    ''' </summary>
    Friend Function Plaatjes(ByRef htmL As String, ByVal hosT As String, Optional ByVal mapPd As String = "",
                             Optional ByVal inFO As EmailInfo = Nothing, Optional ByVal alsBijlage As Boolean = True) As String
        Dim lijsT As String = ""
        If inFO IsNot Nothing Then
            For Each a As EmailItem In inFO.Attachments
                If a.ContentID <> "" AndAlso InStr(htmL, "cid:" & a.ContentID, CompareMethod.Text) > 0 Then
                    htmL = Replace(htmL, "cid:" & a.ContentID, New Uri(IO.Path.GetFullPath(mapPd & a.ContentFileName)).AbsoluteUri, , , CompareMethod.Text)
                    If Not alsBijlage Then a.ContentIsFile = False
                    lijsT &= mapPd & a.ContentFileName & Chr(27) & a.ContentID & "|"
                End If
            Next
            Return lijsT
        End If
        Dim gedaan As New Dictionary(Of String, String)
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(htmL & "", "(<img\b[^>]*?\bsrc\s*=\s*)([""'])(.*?)\2", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim src As String = m.Groups(3).Value
            If gedaan.ContainsKey(src) Then Continue For
            Dim p As String = ""
            Try
                p = If(src.StartsWith("file:", StringComparison.OrdinalIgnoreCase), New Uri(src).LocalPath, If(IO.Path.IsPathRooted(src), src, ""))
            Catch
            End Try
            If p = "" OrElse Not IO.File.Exists(p) Then Continue For
            Dim nieuW As String = src, iD As String = ""
            If mapPd <> "" Then
                Dim doeL As String = mapPd & IO.Path.GetFileName(p)
                Try
                    If Not String.Equals(IO.Path.GetFullPath(p), IO.Path.GetFullPath(doeL), StringComparison.OrdinalIgnoreCase) Then IO.File.Copy(p, doeL, True)
                    p = doeL : nieuW = New Uri(IO.Path.GetFullPath(doeL)).AbsoluteUri
                Catch
                End Try
            End If
            If hosT <> "" Then iD = "PALEid." & UniekNummer() & "@" & hosT : nieuW = "cid:" & iD
            gedaan(src) = nieuW
            lijsT &= p & If(iD = "", "", Chr(27) & iD) & "|"
        Next
        For Each kv In gedaan
            htmL = Text.RegularExpressions.Regex.Replace(htmL, "(<img\b[^>]*?\bsrc\s*=\s*[""'])" & Text.RegularExpressions.Regex.Escape(kv.Key) & "(?=[""'])",
                                                         "${1}" & kv.Value.Replace("$", "$$"), Text.RegularExpressions.RegexOptions.IgnoreCase)
        Next
        Return lijsT
    End Function

    ''' <summary>
    ''' A byte count as the UI shows it: "512 bytes", "12.3 kB", "4.0 mB", "1.2 gB"; without kort
    ''' in brackets after two spaces, to follow a file name.
    ''' </summary>
    Friend Function FileGrootte(ByVal grootte As Long, ByVal kort As Boolean) As String
        Dim s As String = grootte & " bytes", g As Double = grootte, eenheid As Integer = 0
        While g >= 1024 AndAlso eenheid < 3 : g /= 1024 : eenheid += 1 : End While
        If eenheid > 0 Then s = Format(g, "0.0") & " " & Choose(eenheid, "kB", "mB", "gB")
        Return If(kort, s, "  (" & s & ")")
    End Function

    ''' <summary>
    ''' Whether the file is an image by its extension; mimeType receives its type (image/...).
    ''' </summary>
    Friend Function IsImage(ByVal pdNm As String, ByRef mimeType As String) As Boolean
        Dim exT As String = LCase(Mid(pdNm & "", InStrRev(pdNm & "", ".") + 1))
        If InStrRev(pdNm & "", ".") = 0 OrElse Not {"bmp", "gif", "ico", "jpe", "jpeg", "jpg", "png", "svg", "tif", "tiff", "webp"}.Contains(exT) Then Return False
        mimeType = "image/" & If(exT.StartsWith("jp"), "jpeg", If(exT = "svg", "svg+xml", If(exT = "tif", "tiff", exT)))
        Return True
    End Function

    ''' <summary>
    ''' The real item behind a path as the grid gives it (anything from Chr(29) on is dropped):
    ''' returns that path, or with mapTerug its folder (maP, ending in its separator), with
    ''' naamTerug its name (naaM), with leesTerug the file that holds the message (leesFile: a
    ''' concept "*_paleconcept.eml" is a folder holding a file of its own name) or with
    ''' stamTerug the name without extension (staM).
    ''' </summary>
    Friend Function EchteFilePdNm(ByVal pdNm As String, ByVal mapTerug As Boolean, ByRef maP As String, ByVal naamTerug As Boolean,
                                  ByRef naaM As String, ByVal leesTerug As Boolean, ByRef leesFile As String,
                                  ByVal stamTerug As Boolean, ByRef staM As String) As String
        Dim p As String = pdNm & ""
        If p.Contains(Chr(&H1D)) Then p = p.Substring(0, p.IndexOf(Chr(&H1D)))
        Dim i As Integer = Math.Max(p.LastIndexOf("\"c), p.LastIndexOf("/"c))
        maP = p.Substring(0, i + 1) : naaM = p.Substring(i + 1) : staM = IO.Path.GetFileNameWithoutExtension(naaM)
        leesFile = If(IO.Directory.Exists(p), p & If(i < 0, "\", p(i)) & naaM, p)
        Return If(mapTerug, maP, If(naamTerug, naaM, If(leesTerug, leesFile, If(stamTerug, staM, p))))
    End Function

    ''' <summary>
    ''' The folder (with its separator at the end) where the attachments of this mail are written
    ''' and opened: a concept keeps them in its own folder, other mail under CommonAppDataPath in
    ''' Attachments\name of the mail file. "" without a file.
    ''' </summary>
    Friend Function AttachPad(ByVal grRgl As GridRegel) As String
        If grRgl Is Nothing OrElse grRgl.FileNmData = "" Then Return ""
        If grRgl.FileNmData.EndsWith("_paleconcept.eml") Then Return grRgl.FilePdData & grRgl.FileNmData & If(grRgl.FilePdData = "", "\", Right(grRgl.FilePdData, 1))
        ' de tijdelijke bijlagen; het hoofdvenster ruimt "E-mail attachments" op bij het sluiten
        Return dataPath & "My e-mail\E-mail attachments\" & IO.Path.GetFileNameWithoutExtension(grRgl.FileNmData) & "\"
    End Function

End Module
