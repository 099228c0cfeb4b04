' The tests share one Maildir and one Xvfb display: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The mail servers that servers.sh starts: POP3 on port 11110 for user "tester", SMTP on port
''' 2525, both on the Maildir under $VBNETEMAIL_MAIL.
''' </summary>
Public Module TestMail
    Public ReadOnly PopPoort As String = If(Environment.GetEnvironmentVariable("VBNETEMAIL_POP"), "11110")
    Public ReadOnly SmtpPoort As Integer = CInt(If(Environment.GetEnvironmentVariable("VBNETEMAIL_SMTP"), "2525"))
    Public Const Gebruiker As String = "tester", Wachtwoord As String = "geheim"
    Public ReadOnly Maildir As String = Path.Combine(If(Environment.GetEnvironmentVariable("VBNETEMAIL_MAIL"), "/tmp/vbnetemail-mail"), "Maildir")

    Public Sub MaildirLegen()
        For Each f As String In MailFiles() : File.Delete(f) : Next
    End Sub

    ' Delivers a message the way a mail server does: a file in new/.
    Public Sub MailZetten(ByVal naam As String, ByVal tekst As String)
        File.WriteAllText(Path.Combine(Maildir, "new", naam), tekst)
    End Sub

    Public Function MailFiles() As String()
        Return Directory.GetFiles(Path.Combine(Maildir, "new")).Concat(Directory.GetFiles(Path.Combine(Maildir, "cur"))).ToArray
    End Function
End Module
