' Plain stand-in for the WebView2 control, which needs a Windows-only runtime (Microsoft Edge WebView2).
' It renders nothing: it shows the page it is given as text in an editable box. A page holding a
' <textarea> (the compose editor) shows that textarea's content, any other page its text without tags.

Namespace Microsoft.Web.WebView2.WinForms

    Public Class WebView2
        Inherits UserControl

        Public Event CoreWebView2InitializationCompleted As EventHandler(Of CoreWebView2InitializationCompletedEventArgs)
        Public Event NavigationStarting As EventHandler(Of CoreWebView2NavigationStartingEventArgs)
        Public Event ContentLoading As EventHandler(Of CoreWebView2ContentLoadingEventArgs)
        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)

        Private Const opties As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Private ReadOnly vak As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical,
                                                  .MaxLength = Integer.MaxValue, .Dock = DockStyle.Fill}
        ' The pages loaded, oldest first, each as {html, address}; the last one is shown.
        Private ReadOnly geschiedenis As New List(Of String())
        Private navId As ULong
        Private editorNamen As String() = {}
        Friend titel As String = "", bron As String = "about:blank"

        Public Sub New()
            Controls.Add(vak)
        End Sub

        ''' <summary>Nothing until EnsureCoreWebView2Async has made it.</summary>
        Public ReadOnly Property CoreWebView2 As CoreWebView2

        ''' <summary>The text in the box, as the user may have edited it.</summary>
        Friend ReadOnly Property Tekst As String
            Get
                Return vak.Text
            End Get
        End Property

        Public Function EnsureCoreWebView2Async(Optional environment As CoreWebView2Environment = Nothing) As Task
            If _CoreWebView2 Is Nothing Then
                _CoreWebView2 = New CoreWebView2(Me)
                RaiseEvent CoreWebView2InitializationCompleted(Me, New CoreWebView2InitializationCompletedEventArgs(True))
            End If
            Return Task.CompletedTask
        End Function

        Public Sub NavigateToString(htmlContent As String)
            If _CoreWebView2 Is Nothing Then Throw New InvalidOperationException("CoreWebView2 is not made yet: call EnsureCoreWebView2Async first.")
            Laden(htmlContent, "data:text/html," & htmlContent, True)
        End Sub

        Friend Sub Navigeer(uri As String)
            Dim pagina As String = Nothing
            Try
                pagina = File.ReadAllText(If(uri.StartsWith("file:", StringComparison.OrdinalIgnoreCase), New Uri(uri).LocalPath, uri))
            Catch ex As Exception
                ' Not readable (missing, no file address): the navigation fails and the page shown stays.
            End Try
            Laden(pagina, If(uri.Contains("://"), uri, New Uri("file:///" & uri.Replace("\"c, "/"c).TrimStart("/"c)).AbsoluteUri), True)
        End Sub

        Public ReadOnly Property CanGoBack As Boolean
            Get
                Return geschiedenis.Count > 1
            End Get
        End Property

        Public Sub GoBack()
            If Not CanGoBack Then Return
            geschiedenis.RemoveAt(geschiedenis.Count - 1)
            Laden(geschiedenis.Last()(0), geschiedenis.Last()(1), False)
        End Sub

        ' Shows the page (Nothing: it could not be read) and raises the navigation events in order.
        Private Sub Laden(pagina As String, adres As String, nieuw As Boolean)
            If InvokeRequired Then Invoke(New MethodInvoker(Sub() Laden(pagina, adres, nieuw))) : Return
            navId += 1UL
            RaiseEvent NavigationStarting(Me, New CoreWebView2NavigationStartingEventArgs(navId))
            If pagina IsNot Nothing Then
                RaiseEvent ContentLoading(Me, New CoreWebView2ContentLoadingEventArgs(navId))
                If nieuw Then geschiedenis.Add({pagina, adres})
                bron = adres
                titel = WebUtility.HtmlDecode(Regex.Match(pagina, "<title\b[^>]*>(.*?)</title", opties).Groups(1).Value).Trim()
                Dim ta = Regex.Match(pagina, "<textarea\b([^>]*)>(.*?)</textarea", opties)
                editorNamen = Regex.Matches(ta.Groups(1).Value, "\b(?:name|id)\s*=\s*[""']?([^""'\s>]+)", RegexOptions.IgnoreCase).Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
                ' A textarea drops one newline right after its start tag, as in HTML.
                Dim t = If(ta.Success, WebUtility.HtmlDecode(Regex.Replace(ta.Groups(2).Value, "^\r?\n", "")), PaginaTekst(pagina))
                vak.Text = Regex.Replace(t, "\r?\n", vbCrLf)
            End If
            RaiseEvent NavigationCompleted(Me, New CoreWebView2NavigationCompletedEventArgs(navId, pagina IsNot Nothing))
        End Sub

        ' The page's text: comments, head, script and style dropped; line breaks for <br> and block tags.
        Private Shared Function PaginaTekst(pagina As String) As String
            Dim t = Regex.Replace(pagina, "<!--.*?-->|<(head|script|style)\b.*?</\1\s*>", "", opties)
            t = Regex.Replace(t, "\s+", " ")
            t = Regex.Replace(t, "<br\b[^>]*>|</?(p|div|tr|li|h\d|table|blockquote|pre)\b[^>]*>", vbLf, RegexOptions.IgnoreCase)
            t = WebUtility.HtmlDecode(Regex.Replace(t, "<[^>]*>", ""))
            t = String.Join(vbLf, t.Split(ControlChars.Lf).Select(Function(r) r.Trim()))
            Return Regex.Replace(t, "\n{3,}", vbLf & vbLf).Trim()
        End Function

        ''' <summary>Runs no script: answers "null", except for CKEDITOR.instances.NAME.getData() (the box's text
        ''' when the page's textarea is NAME, JSON-quoted) and window.print() (opens a print preview).</summary>
        Public Function ExecuteScriptAsync(script As String) As Task(Of String)
            Dim m = Regex.Match(If(script, ""), "CKEDITOR\.instances\.([\w$]+)\.getData\(\)")
            If m.Success AndAlso editorNamen.Contains(m.Groups(1).Value) Then Return Task.FromResult(Json(vak.Text.Replace(vbCrLf, vbLf)))
            If If(script, "").Contains("window.print()") Then AfdrukVoorbeeld()
            Return Task.FromResult("null")
        End Function

        ' A string quoted as JavaScript's JSON.stringify does.
        Private Shared Function Json(s As String) As String
            Dim b As New StringBuilder("""")
            For Each c In s
                Select Case c
                    Case """"c, "\"c : b.Append("\"c).Append(c)
                    Case ControlChars.Lf : b.Append("\n")
                    Case ControlChars.Cr : b.Append("\r")
                    Case ControlChars.Tab : b.Append("\t")
                    Case ControlChars.Back : b.Append("\b")
                    Case ControlChars.FormFeed : b.Append("\f")
                    Case Is < " "c : b.Append("\u").Append(AscW(c).ToString("x4"))
                    Case Else : b.Append(c)
                End Select
            Next
            Return b.Append(""""c).ToString()
        End Function

        ' WinForms' print preview of the box's text, page after page.
        Private Sub AfdrukVoorbeeld()
            Dim rest = vak.Text
            Dim pagina As Printing.PrintPageEventHandler =
                Sub(s, e)
                    Dim tekens, regels As Integer
                    e.Graphics.MeasureString(rest, vak.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, tekens, regels)
                    e.Graphics.DrawString(rest.Substring(0, tekens), vak.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
                    rest = rest.Substring(tekens)
                    e.HasMorePages = tekens > 0 AndAlso rest.Length > 0
                End Sub
            Using doc As New Printing.PrintDocument With {.DocumentName = titel}
                If doc.PrinterSettings.IsValid Then
                    AddHandler doc.BeginPrint, Sub() rest = vak.Text
                    AddHandler doc.PrintPage, pagina
                    Using dlg As New PrintPreviewDialog With {.Document = doc}
                        dlg.ShowDialog(FindForm())
                    End Using
                    Return
                End If
            End Using
            ' No printer installed, so WinForms' preview makes no pages: the same pages, A4 at 100 dpi, in a window.
            Using vw As New Form With {.Text = "Print preview - " & titel, .AutoScroll = True, .Size = New Size(880, 900)}
                Dim e As Printing.PrintPageEventArgs
                Do
                    Dim bmp As New Bitmap(827, 1169)
                    Using g = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        e = New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
                        pagina(Me, e)
                    End Using
                    vw.Controls.Add(New PictureBox With {.Image = bmp, .Size = bmp.Size, .Top = vw.Controls.Count * 1180})
                Loop While e.HasMorePages
                vw.ShowDialog(FindForm())
            End Using
        End Sub

        ' WinAnsiEncoding's characters 128 to 159 ("?" where it has none).
        Private Const winAnsi80 As String = "€?‚ƒ„…†‡ˆ‰Š‹Œ?Ž??‘’" & ChrW(8220) & ChrW(8221) & "•–—˜™š›œ?žŸ"

        ' A PDF 1.4 file of the text on A4 pages: Helvetica 9 pt, lines wrapped at 90 characters, 69 lines a page.
        Friend Shared Function PdfBytes(tekst As String) As Byte()
            Dim regels As New List(Of String)
            For Each r In tekst.Replace(vbCrLf, vbLf).Replace(vbTab, "    ").Split(ControlChars.Lf)
                Do While r.Length > 90
                    Dim k = r.LastIndexOf(" "c, 90)
                    If k <= 0 Then k = 90
                    regels.Add(r.Substring(0, k)) : r = r.Substring(k).TrimStart()
                Loop
                regels.Add(r)
            Next
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            Dim kids As New List(Of String)
            For p = 0 To (regels.Count - 1) \ 69
                Dim s As New StringBuilder("BT /F1 9 Tf 11 TL 40 802 Td" & vbLf)
                For Each r In regels.Skip(p * 69).Take(69)
                    s.Append("(")
                    For Each c In r
                        Dim i = winAnsi80.IndexOf(c)
                        If c = "("c OrElse c = ")"c OrElse c = "\"c Then
                            s.Append("\"c).Append(c)
                        ElseIf (c >= " "c AndAlso c < ChrW(127)) OrElse c >= ChrW(160) AndAlso c <= ChrW(255) Then
                            s.Append(c)
                        ElseIf c >= ChrW(256) Then
                            s.Append(If(i >= 0, ChrW(128 + i), "?"c))
                        End If
                    Next
                    s.Append(") Tj T*").Append(vbLf)
                Next
                s.Append("ET")
                objs.Add("<< /Length " & s.Length & " >>" & vbLf & "stream" & vbLf & s.ToString() & vbLf & "endstream")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objs.Count & " 0 R >>")
                kids.Add(objs.Count & " 0 R")
            Next
            objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf & "%" & ChrW(226) & ChrW(227) & ChrW(207) & ChrW(211) & vbLf)
            Dim plekken As New List(Of Integer)
            For n = 1 To objs.Count
                plekken.Add(pdf.Length)
                pdf.Append(n & " 0 obj" & vbLf & objs(n - 1) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & objs.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each p In plekken
                pdf.Append(p.ToString("D10") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size " & objs.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            ' Every character is below 256 here, so Latin-1 writes each as the one byte it stands for.
            Return Encoding.GetEncoding(28591).GetBytes(pdf.ToString())
        End Function

    End Class

End Namespace
