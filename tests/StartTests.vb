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

    ' Runs xdotool; True when it found its window within a minute.
    Private Shared Function Xdotool(ByVal args As String) As Boolean
        Using x As Process = Process.Start("xdotool", args)
            If x.WaitForExit(60000) Then Return x.ExitCode = 0
            x.Kill()
            Return False
        End Using
    End Function

    <Fact>
    Public Sub ExitWithAMailShownEndsTheProgram()
        ' The program's own start with an .eml file's path as its argument, in a fresh HOME.
        Dim home As String = Path.Combine(Path.GetTempPath(), "vbnetemail-test", "ExitWithAMailShownEndsTheProgram")
        If Directory.Exists(home) Then Directory.Delete(home, True)
        Directory.CreateDirectory(home)
        Dim eml As String = Path.Combine(home, "los.eml")
        File.WriteAllText(eml, "From: a@example.org" & vbCrLf & "Subject: Hallo" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
        Dim psi As New ProcessStartInfo("mono", """" & New Uri(GetType(Form1).Assembly.CodeBase).LocalPath & """ """ & eml & """") With {.UseShellExecute = False, .WorkingDirectory = home}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Try
                ' Once the mail shows (its reply button is there), the mouse clicks the title bar's exit label.
                Assert.True(Xdotool("search --sync --onlyvisible --name ""^reply sender$"""), "the mail did not show")
                Assert.True(Xdotool("search --onlyvisible --name ""^X$"" mousemove --window %1 5 5 click 1"))
                Assert.True(p.WaitForExit(10000), "the program did not end")
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub
End Class
