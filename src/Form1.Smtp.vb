' Composes and sends an e-mail over SMTP, writes raw bytes to a network stream, and runs a guarded
' periodic listen from a timer. VerzendenAsync fills the form's shared mijnMail message and clienT
' client fields, sends asynchronously, disposes both and reports the outcome as a string rather
' than throwing, except when an attachment file cannot be opened. The timer handler uses the
' atchbeziG flag so that only one LuisterenAsync call runs at a time.
Imports System.Net.Mail
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security        'Voor encryptie en certificaten
Imports System.Net
Imports System.Threading
Imports System.Net.Sockets
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form





#Region " VerZENDEN "

    ''' <summary>
    ''' Returns "OK" on success, otherwise the message of the send exception, so a caller must
    ''' compare against that exact string. Address lists are ";"-separated and attachments
    ''' "|"-separated; Nothing for an optional string counts as empty because Len(Nothing) is 0.
    ''' </summary>
    Private Async Function VerzendenAsync(ByVal strFrom As System.Net.Mail.MailAddress, _
                     ByVal strTo As String, _
                     ByVal strSubject As String, _
                     ByVal strBody As String, _
                     ByVal smtpHost As String, _
                     ByVal needsAuthentic As Boolean, _
                     Optional ByVal orG As String = "", _
                     Optional ByVal AltView As System.Net.Mail.AlternateView = Nothing, _
                     Optional ByVal strCC As String = Nothing, _
                     Optional ByVal strBcc As String = Nothing, _
                     Optional ByVal strAttachments As String = Nothing, _
                     Optional ByVal priO As Boolean = False, _
                     Optional ByVal notiF As Boolean = False, _
                     Optional ByVal smtpPort As Integer = 25, _
                     Optional ByVal usesSSL As Boolean = False, _
                     Optional ByVal SSLUsername As String = Nothing, _
                     Optional ByVal SSLPassword As String = Nothing, _
                     Optional ByVal SSLDomain As String = Nothing) _
                     As Task(Of String)

        paleMsgId = "<" & UniekNummer(True) & Int(9 * Rnd() + 0) & _
                         ".pm@" & strFrom.Host & ">"

        mijnMail = New System.Net.Mail.MailMessage()

        With mijnMail
            .From = strFrom

        Dim mijnTos As String() = Split(strTo, ";")
        For i As Integer = 0 To UBound(mijnTos)
            If Len(Trim(mijnTos(i))) <> 0 Then
                Dim mijnAdres As Net.Mail.MailAddress
                mijnAdres = RijpAdres(mijnTos(i))
                If mijnAdres IsNot Nothing Then
                    .To.Add(mijnAdres)
                End If
            End If
        Next


            .Subject = strSubject
            .Body = strBody
            .IsBodyHtml = True
            ' Subjects starting with this marker send the body as plain text, so its content is
            ' not rendered as HTML.
            If strSubject.StartsWith("PaleEncrypted message!") Then .IsBodyHtml = False

            If AltView IsNot Nothing Then
                .AlternateViews.Add(AltView)
            End If

            If Len(strCC) <> 0 Then
                Dim mijnCCs As String() = Split(strCC, ";")
                For i As Integer = 0 To UBound(mijnCCs)
                    If Len(Trim(mijnCCs(i))) <> 0 Then
                        Dim mijnAdres As Net.Mail.MailAddress
                        mijnAdres = RijpAdres(mijnCCs(i))
                        If mijnAdres IsNot Nothing Then
                            .CC.Add(mijnAdres)
                        End If
                    End If
                Next
            End If

            If Len(strBcc) <> 0 Then
                Dim mijnBccs As String() = Split(strBcc, ";")
                For i As Integer = 0 To UBound(mijnBccs)
                    If Len(Trim(mijnBccs(i))) <> 0 Then
                        Dim mijnAdres As Net.Mail.MailAddress
                        mijnAdres = RijpAdres(mijnBccs(i))
                        If mijnAdres IsNot Nothing Then
                            .Bcc.Add(mijnAdres)
                        End If
                    End If
                Next
            End If
            ' zet de attachments
            If Len(strAttachments) <> 0 Then
                ' Each entry is a file path, optionally followed by ESC and a content id for
                ' inline reference.
                Dim mijnatts = Split(strAttachments, "|")
                For Each Att In mijnatts
                    If Len(Att) <> 0 Then
                        Dim mijnatt = Split(Att, Chr(27), 2) ' splitst op de eerste 'ESC' ASCII-27
                        ' The extension is taken after the last dot of the whole path and
                        ' lower-cased: "C:\r\Report.v2.PDF" gives "pdf", while "C:\my.dir\file"
                        ' gives "dir\file" and falls to the generic type.
                        Dim mijnExts As String() = Split(mijnatt(0), ".")
                        Dim ext As String = ""
                        If mijnExts.Count > 1 Then ext = LCase(mijnExts(mijnExts.Count - 1))
                        ' A path with no dot gives an empty extension and the generic type below;
                        ' only an empty path is left out.
                        If Len(mijnatt(0).Trim) <> 0 Then
                            Dim _type As String = "application/octet-stream"
                            Select Case ext
                                Case "jpg", "png", "jpeg", "ico", "cur", "bmp", "gif", "tiff", "tif", _
                                    "pdf", "rtf", "zip", "bz2", _
                                    "ods", "odb", "odp", "odt", "odf", _
                                    "doc", "docx", "xls", "xlsx", "exe"
                                    ' MimeKit is given a dummy file name with this extension, so
                                    ' the type is looked up by extension alone.
                                    _type = MimeKit.MimeTypes.GetMimeType("x." & ext)
                                Case "html", "htm", "xml", "plain"
                                    ' "htm" is mapped to "text/html"; "plain" gives "text/plain".
                                    _type = "text/" & If(ext = "htm", "html", ext)
                                Case "eml", "e-mail"
                                    _type = "message/rfc822"
                                Case Else
                                    _type = "application/octet-stream"
                            End Select

                            Dim att2 As Net.Mail.Attachment
                            Try
                                ' A missing or unreadable file throws here; the exception is
                                ' rethrown, so the task faults instead of returning an error
                                ' string.
                                att2 = New Net.Mail.Attachment(mijnatt(0).Trim, _type)
                            Catch
                                ' The attachments opened so far are closed with the message.
                                mijnMail.Dispose()
                                Throw
                            End Try
                            If mijnatt.Count > 1 Then
                                If Len(mijnatt(1).Trim) <> 0 Then
                                    ' A content id lets an HTML body or alternate view refer to
                                    ' this attachment by cid.
                                    att2.ContentId = mijnatt(1).Trim
                                End If
                            End If
                            ' Base64 keeps binary attachment content intact in transfer.
                            att2.TransferEncoding = Net.Mime.TransferEncoding.Base64
                            .Attachments.Add(att2)
                        End If
                    End If
                Next
            End If


            If notiF = True Then
                ' Request for a leveringsbericht
                .Headers.Add("Return-receipt-to", strFrom.ToString)
            End If

            If orG <> "" Then
                ' werkgever
                .Headers.Add("Organisation", orG)
            End If
            If priO = True Then
                .Priority = MailPriority.High
            End If

            ' UTF-8 for body, headers and subject lets non-ASCII text through.
            .BodyEncoding = System.Text.Encoding.UTF8
            .HeadersEncoding = System.Text.Encoding.UTF8
            .SubjectEncoding = System.Text.Encoding.UTF8


            ' Added last as a custom header, carrying the id built at the start of the call.
            .Headers.Add("Message-ID", paleMsgId)
        End With

        clienT = New Net.Mail.SmtpClient(smtpHost, smtpPort)
        '' 2 min time-out
        clienT.Timeout = 120000
        clienT.EnableSsl = usesSSL

        ' Credentials are set only when SSL or authentication is requested; otherwise the client
        ' sends without logging in.
        If usesSSL OrElse needsAuthentic Then
            If Len(SSLUsername) = 0 And Len(SSLPassword) = 0 Then
                clienT.UseDefaultCredentials = True
                '' als ik hier werkelijk lege username en ww geef dan propt hij de credentials van mezelf
                '' in de login procedure, terwijl hij het ook met "true" al gebruikt.
                '' maar hij doet het alleen als de username en het ww een andere zijn.
            Else
                ' With a password but no user name, the sender's address serves as the login name.
                If Len(SSLUsername) = 0 Then
                    clienT.Credentials = New System.Net.NetworkCredential(strFrom.Address, _
                            SSLPassword, SSLDomain)
                Else
                    clienT.Credentials = New System.Net.NetworkCredential(SSLUsername, _
                              SSLPassword, _
                              SSLDomain)
                End If
            End If
        End If

        Try
            ' However the send ends, the client, attachments and message are disposed, so the
            ' shared fields then hold disposed objects and the next call builds new ones.
            Await clienT.SendMailAsync(mijnMail)
            clienT.Dispose()
            mijnMail.Attachments.Dispose()
            mijnMail.Dispose()
            Return "OK"
        Catch ex As Exception
            clienT.Dispose()
            mijnMail.Attachments.Dispose()
            mijnMail.Dispose()
            Return ex.Message
        End Try
    End Function


#End Region

    Public Async Function WriteStringAsync(ByVal text As String, _
                                          ByVal stream As System.Net.Sockets.NetworkStream) _
                                          As Task
        ' ASCII encoding turns each non-ASCII character into "?".
        Dim mijnstring As Byte() = System.Text.Encoding.ASCII.GetBytes(text)
        Await stream.WriteAsync(mijnstring, 0, mijnstring.Length)
    End Function

    Public Async Function WriteWontAsync(ByVal stream As System.Net.Sockets.NetworkStream) _
                                          As Task
        ' These two fixed bytes are written as they are, with no text encoding.
        Dim mijnstring As Byte() = {255, 252}
        Await stream.WriteAsync(mijnstring, 0, mijnstring.Length)
    End Function


    Private Async Sub MuisEventLuisterTimer_Tick(sender As Object, e As EventArgs) Handles MuisEventLuisterTimer.Tick
        If inTro Then Exit Sub
        If inFO1.GrRgl Is Nothing Then Exit Sub ' moeten eerst wat activiteiten laten spliosen voordat luisteren starten
        If atchbeziG Then Exit Sub                 ' uitstellen als de boel nog bezig is
        ' The tick handler is an Async Sub, so the timer can fire again while LuisterenAsync is
        ' awaited; the flag makes those ticks return early until it finishes.
        atchbeziG = True

        Await LuisterenAsync()
        atchbeziG = False
    End Sub

End Class
