Public Class Pop3Tests
    ' The lone "." and ".punt" lines come over the wire as ".." and "..punt".
    Private Const Brief1 As String = "From: a@example.org" & vbCrLf & "Subject: Een" & vbCrLf & vbCrLf &
        "Regel een" & vbCrLf & ".punt" & vbCrLf & "." & vbCrLf & "Slot" & vbCrLf
    Private Const Brief2 As String = "From: b@example.org" & vbCrLf & "Subject: Twee" & vbCrLf & vbCrLf & "Tekst" & vbCrLf

    Private Function Verbonden() As POP3
        Dim pop As New POP3
        pop.Connect("127.0.0.1", Gebruiker, Wachtwoord, PopPoort, "0")
        Return pop
    End Function

    <Fact>
    Public Sub ListTopRetrieveDelete()
        MaildirLegen() : MailZetten("een", Brief1) : MailZetten("twee", Brief2)
        Dim pop As POP3 = Verbonden()
        Dim lijst As List(Of POP3Message) = pop.List
        Assert.Equal(2, pop.Statistics()(0))
        Assert.Equal(Brief1.Length + Brief2.Length, pop.Statistics()(1))
        ' Zero extra lines returns only the header, which is used to pick the message.
        Dim msg As POP3Message = lijst.Single(Function(m) pop.GetHeader(m, 0).Contains(vbCrLf & "Subject: Een" & vbCrLf))
        Dim kop As String = pop.GetHeader(msg, 1)
        Assert.DoesNotContain("Slot", kop)
        Assert.EndsWith(vbCrLf & vbCrLf & "Regel een" & vbCrLf, kop)
        Assert.Equal(Brief1.Length, msg.ByteCount)
        ' Dot-stuffed lines come back unstuffed, so the text equals Brief1 exactly.
        Assert.Equal(Brief1, pop.Retrieve(msg))
        Assert.True(msg.Retrieved)
        Assert.Equal(Brief1, msg.Message)
        ' The deleted message is gone next session; a second Close must not throw.
        pop.Delete(msg) : pop.Disconnect() : pop.Close() : pop.Close()

        pop = Verbonden()
        Assert.Equal(Brief2, pop.Retrieve(pop.List.Single))
        pop.Disconnect() : pop.Close()
    End Sub

    <Fact>
    Public Sub WrongPasswordRaisesPop3Exception()
        Dim pop As New POP3
        Dim ex = Assert.Throws(Of POP3Exception)(Sub() pop.Connect("127.0.0.1", Gebruiker, "fout", PopPoort, "0"))
        Assert.StartsWith("-ERR", ex.Message)
        pop.Close()
    End Sub
End Class
