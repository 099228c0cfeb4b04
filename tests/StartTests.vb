Public Class StartTests
    <Fact>
    Public Sub MainWindowShowsTheAccountAndItsFolder()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml"), "From: a@example.org" & vbCrLf & "Subject: Hallo" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                  TestAccountZetten(1, "Werk")
                  StartHoofdvenster()
                  Assert.NotNull(Knoop("My e-mail\E-mail accounts\Werk\IN new"))
              End Sub)
    End Sub
End Class
