' Builds and sends an HTML mail message over SMTP, and declares plain data classes for POP3 and
' IMAP4 messages, their exceptions and the parts of a composed mail. SendEMail fills a MailMessage
' from semicolon-separated address lists and a pipe-separated attachment list. It then adds
' optional headers and UTF-8 encodings, and sends through an SmtpClient whose credentials depend
' on the SSL flag and the given user name and password. The message and client are disposed after
' the attempt, and the outcome is reported as True or False. The other classes only hold public
' fields, plus ToString overrides and exception constructors.
Imports System.Net
Imports System.Net.Mail
Imports System.IO.Directory
Imports System.IO.File
Imports System.Text
Imports System
Imports System.Collections.Generic


Public Class SMTP

    ''' <summary>
    ''' Returns True only when Send completes; an exception raised inside the Try, during client
    ''' setup or sending, is caught and yields False, so the cause is not passed on. Any address
    ''' entry for which RijpAdres returns Nothing is dropped without notice, so a message can go out
    ''' with fewer recipients than were listed.
    ''' </summary>
    Public Function SendEMail(ByVal strFrom As MailAddress,
                              ByVal strTo As String,
                              ByVal strSubject As String,
                              ByVal strBody As String,
                              ByVal smtpHost As String,
                              ByVal paleMsgId As String,
                              Optional ByVal orG As String = "",
                              Optional ByVal AltView As System.Net.Mail.AlternateView = Nothing,
                              Optional ByVal strCC As String = Nothing,
                              Optional ByVal strBcc As String = Nothing,
                              Optional ByVal strAttachments As String = Nothing,
                              Optional ByVal smtpPort As Integer = 25,
                              Optional ByVal highPriority As Boolean = False,
                              Optional ByVal delivNotif As Boolean = False,
                              Optional ByVal usesSSL As Boolean = False,
                              Optional ByVal SSLUsername As String = Nothing,
                              Optional ByVal SSLPassword As String = Nothing,
                              Optional ByVal SSLDomain As String = Nothing
                              ) _
                        As Boolean

        'Function to send mail via SMTP

        Dim msg As New MailMessage()
        'from address
        With msg
            .From = strFrom
            Dim larrTo() As String 'array met :-gescheiden adressen
            ' For example "A; ;B" splits into three pieces; the blank middle one fails the Trim
            ' length check and is skipped.
            larrTo = Split(strTo, ";")
            Dim i As Integer

            'to address(es)
            For i = 0 To UBound(larrTo)
                If Len(Trim(larrTo(i))) <> 0 Then
                    Dim ma As MailAddress = RijpAdres(larrTo(i))
                    If ma IsNot Nothing Then .To.Add(ma)
                End If
            Next i

            .Subject = strSubject
            .Body = strBody
            .IsBodyHtml = True

            'as the text body only contains the text that a user doesn't want to see, we MUST add the HTML body as well, which is the only thing
            'that someone sees with an HTML capable mail client :
            If AltView IsNot Nothing Then
                .AlternateViews.Add(AltView)
            End If

            'cc address(es)
            If Len(strCC) <> 0 Then
                larrTo = Split(strCC, ";")
                For i = 0 To UBound(larrTo)
                    If Len(Trim(larrTo(i))) <> 0 Then
                        Dim ma As MailAddress = RijpAdres(larrTo(i))
                        If ma IsNot Nothing Then .CC.Add(ma)
                    End If
                Next i
            End If
            'bcc address(es)
            If Len(strBcc) <> 0 Then
                larrTo = Split(strBcc, ";")
                For i = 0 To UBound(larrTo)
                    If Len(Trim(larrTo(i))) <> 0 Then
                        Dim ma As MailAddress = RijpAdres(larrTo(i))
                        If ma IsNot Nothing Then .Bcc.Add(ma)
                    End If
                Next i
            End If
            'attachments
            If Len(strAttachments) <> 0 Then
                ' Each entry is "path" or "path,contentId", for example
                ' "logo.png,logo1|report.pdf" gives two attachments, the first with content ID
                ' logo1.
                larrTo = Split(strAttachments, "|")
                For Each s As String In larrTo
                    If Len(s) <> 0 Then
                        ' The limit of 2 means only the first comma separates the path from the
                        ' content ID; everything after it stays in the ID.
                        Dim str() As String = Split(s, ",", 2)
                        Dim naamDelen() As String = Split(str(0), ".")
                        Dim extensie As String = ""
                        If naamDelen.Count > 1 Then
                            ' The extension is the text after the last dot, lowercased:
                            ' "Report.Final.PDF" gives "pdf".
                            extensie = LCase(naamDelen(naamDelen.Count - 1))
                        End If
                        ' A file whose name has no dot gets an empty extension and the generic
                        ' type below.
                        If Len(str(0).Trim) Then
                            Dim MIMEtype As String = "application/octet-stream" 'onbekend MIME type
                            Select Case extensie
                                Case "jpg", "png", "jpeg", "ico", "cur", "bmp", "gif", "tiff", "tif",
                                     "pdf", "rtf", "zip", "bz2", "ods", "odb", "odp", "odt", "odf", "doc", "docx", "xls", "xlsx", "exe"
                                    ' GetMimeType works from a file name, so a dummy name made of
                                    ' "x." plus the extension is passed in.
                                    MimeType = MimeKit.MimeTypes.GetMimeType("x." & extensie)
                                Case "html", "htm", "xml", "plain"
                                    ' "htm" is mapped to "text/html", while "html", "xml" and
                                    ' "plain" become "text/" followed by the extension itself,
                                    ' e.g. "text/plain".
                                    MimeType = "text/" & If(extensie = "htm", "html", extensie)
                                Case "eml", "e-mail"
                                    MimeType = "message/rfc822"
                                Case Else
                                    MimeType = "application/octet-stream"
                            End Select
                            Dim at As New Attachment(str(0).Trim, MIMEtype)
                            If str.Count > 1 Then
                                If Len(str(1).Trim) Then
                                    ' A content ID lets the HTML body refer to this attachment
                                    ' with a cid: reference, as done for inline images.
                                    at.ContentId = str(1).Trim
                                End If
                            End If
                            .Attachments.Add(at)
                        End If
                    End If
                Next
            End If

            'potential extra headers
            If DelivNotif Then .Headers.Add("Return-receipt-to", strFrom.ToString)
            If orG <> "" Then
                .Headers.Add("Organisation", orG)
            End If
            If highPriority Then .Priority = MailPriority.High

            ' UTF-8 for body, headers and subject keeps non-ASCII characters in names and text
            ' intact.
            .BodyEncoding = System.Text.Encoding.UTF8
            .HeadersEncoding = System.Text.Encoding.UTF8
            .SubjectEncoding = System.Text.Encoding.UTF8

            ' The Message-ID comes from the caller, so the caller can match later replies or
            ' bounces to this send.
            .Headers.Add("Message-ID", paleMsgId)

        End With

        Dim client As SmtpClient = Nothing
        Try
            'Send the msg
            client = New SmtpClient(smtpHost, smtpPort) With {.EnableSsl = usesSSL}
            If usesSSL Then
                ' Both empty uses the process's default credentials; an empty user name with a
                ' password logs in as the sender's address; otherwise the given user name is used.
                ' Domain is passed through in both explicit cases.
                If Len(SSLUsername) = 0 AndAlso Len(SSLPassword) = 0 Then
                    client.UseDefaultCredentials = True
                ElseIf Len(SSLUsername) = 0 Then
                    client.Credentials = _
                                New System.Net.NetworkCredential(strFrom.Address, SSLPassword, SSLDomain)
                Else
                    client.Credentials = _
                                New System.Net.NetworkCredential(SSLUsername, SSLPassword, SSLDomain)
                End If
            End If

            ' SmtpClient.Timeout is in milliseconds, so this allows five minutes for large
            ' attachments.
            client.Timeout = 300000
            client.Send(msg)
            ' Disposing the message also releases the attachment files opened for the send.
            msg.Dispose()
            client.Dispose()
            Return True
        Catch ex As Exception
            ' A failed send frees the message (and its attachment files) and the client as well.
            msg.Dispose()
            If client IsNot Nothing Then client.Dispose()
            Return False
        End Try
    End Function

End Class
''' <summary>
''' Holds one mailbox message: its number, name, size in bytes, whether its text has been fetched,
''' and the raw text, which ToString returns.
''' </summary>
Public Class POP3Message
    Public MailID As Integer = 0
    Public MailName As String = Nothing
    Public ByteCount As Integer = 0
    Public Retrieved As Boolean = False
    Public Message As String = Nothing

    Public Overrides Function ToString() As String
        Return Message
    End Function
End Class

''' <summary>
''' Carries a POP3 error text through ApplicationException.
''' </summary>
Public Class POP3Exception
    Inherits ApplicationException
    Public Sub New(ByVal str As String)
        MyBase.New(str)
    End Sub
End Class

''' <summary>
''' Same shape as POP3Message, kept as a separate type for IMAP4 mailboxes.
''' </summary>
Public Class IMAP4Message

    Public MailID As Integer = 0
    Public MailName As String = Nothing
    Public ByteCount As Integer = 0
    Public Retrieved As Boolean = False
    Public Message As String = Nothing

    Public Overrides Function ToString() As String
        Return Message
    End Function

End Class

Public Class IMAP4Exception

    Inherits ApplicationException

    Public Sub New(ByVal str As String)
        MyBase.New(str)
    End Sub

End Class
''' <summary>
''' Describes one MIME part: its type, ID, charset, file name if it is a file, size, transfer
''' encoding and body text.
''' </summary>
Public Class EmailItem
    Public ContentType As String = ""
    Public ContentID As String = ""
    Public ContentCharset As String = ""
    Public ContentFileName As String = ""
    Public ContentIsFile As Boolean = False
    Public ContentBytes As Long = 0
    Public ContentEncoding As String = ""
    Public ContentBody As String = ""
    Public ContentIsHtml As Boolean = False
End Class
''' <summary>
''' The alternate view and attachment lists are created with each instance, so they can be added to
''' without a Nothing check.
''' </summary>
Public Class EmailInfo
    Public GrRgl As GridRegel
    Public CcData As String = ""
    Public OrgData As String = ""
    Public MessageBody As EmailItem
    Public AlternateViews As New List(Of EmailItem)
    Public Attachments As New List(Of EmailItem)
    Public HtmlAan As Boolean = False
    Public HtmlStr As String = ""
    Public HtmlStrMetKop As String = ""
    Public PaleInfo As String = ""
    Public MsgID As String = ""
    Public PlainText As String = ""
End Class
