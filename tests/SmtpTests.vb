''' <summary>
''' Sends one mail with a Cc address and a file attachment through SMTP to the local test server,
''' then reads the single message file the server left in the Maildir and checks its recipients, Cc
''' line, subject, message id and base64 attachment.
''' </summary>
Public Class SmtpTests
    <Fact>
    Public Sub SendEMailWithCcAndAttachment()
        ' Emptied first, so Assert.Single below finds only the message this test sends.
        MaildirLegen()
        Dim bijlage As String = Path.Combine(Path.GetTempPath(), "bijlage-proef.txt")
        File.WriteAllText(bijlage, "Inhoud van de bijlage")
        Assert.True(New SMTP().SendEMail(New MailAddress("afzender@example.org"), "ontvanger@example.org", "Proef",
            "<p>Hallo</p>", "127.0.0.1", "<proef.1@example.org>", strCC:="kopie@example.org", strAttachments:=bijlage, smtpPort:=SmtpPoort))

        Dim brief As String = File.ReadAllText(Assert.Single(MailFiles()))
        Dim rcptTo As String = brief.Split({vbLf}, StringSplitOptions.None).Single(Function(r) r.StartsWith("X-RcptTo: "))
        Assert.Contains("ontvanger@example.org", rcptTo)
        Assert.Contains("kopie@example.org", rcptTo)
        Assert.Contains(vbLf & "Cc: kopie@example.org" & vbLf, brief)
        Assert.Contains("Subject: Proef", brief)
        Assert.Contains("<proef.1@example.org>", brief)
        Assert.Contains("bijlage-proef.txt", brief)
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Inhoud van de bijlage")), brief)
    End Sub
End Class
