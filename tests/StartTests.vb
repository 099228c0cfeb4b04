''' <summary>
''' Starts the program three ways and checks what it shows or how it ends: the main window with one
''' account's folder in its tree, the program as its own mono process on a loose .eml file ended by
''' a click that xdotool drives, and a main window whose closing first closes two mail windows
''' opened by double-clicks.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowShowsTheAccountAndItsFolder()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml"), "From: a@example.org" & vbCrLf & "Subject: Hallo" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                  TestAccountZetten(1, "Werk")
                  StartHoofdvenster()
                  ' The folder written above must appear in the tree under its full path from My
                  ' e-mail.
                  Assert.NotNull(Knoop("My e-mail\E-mail accounts\Werk\IN new"))
              End Sub)
    End Sub

    ' Runs xdotool; True when it found its window within a minute.
    Private Shared Function Xdotool(ByVal args As String) As Boolean
        Using x As Process = Process.Start("xdotool", args)
            ' A run that ends in time counts only with exit code 0; one still running after 60000
            ' ms is killed and counts as failure.
            If x.WaitForExit(60000) Then Return x.ExitCode = 0
            x.Kill()
            Return False
        End Using
    End Function

    <Fact>
    Public Sub ExitWithAMailShownEndsTheProgram()
        ' The program's own start with an .eml file's path as its argument, in a fresh HOME.
        Dim home As String = Path.Combine(Path.GetTempPath(), "vbnetemail-test", "ExitWithAMailShownEndsTheProgram")
        ' Deleted and made again, so nothing from an earlier run is left in this HOME.
        If Directory.Exists(home) Then Directory.Delete(home, True)
        Directory.CreateDirectory(home)
        Dim eml As String = Path.Combine(home, "los.eml")
        File.WriteAllText(eml, "From: a@example.org" & vbCrLf & "Subject: Hallo" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
        ' Quotes keep a path with spaces as one argument; CodeBase is a URI, so LocalPath turns it
        ' into a file path.
        Dim psi As New ProcessStartInfo("mono", """" & New Uri(GetType(Form1).Assembly.CodeBase).LocalPath & """ """ & eml & """") With {.UseShellExecute = False, .WorkingDirectory = home}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Try
                ' Once the mail shows (its reply button is there), the mouse clicks the title bar's exit label.
                Assert.True(Xdotool("search --sync --onlyvisible --name ""^reply sender$"""), "the mail did not show")
                ' %1 is the first window the search found, the one named exactly X; the click
                ' lands 5 pixels in from its corner.
                Assert.True(Xdotool("search --onlyvisible --name ""^X$"" mousemove --window %1 5 5 click 1"))
                Assert.True(p.WaitForExit(10000), "the program did not end")
            Finally
                ' Killed on a failed assertion too, so no instance stays running on the shared
                ' display.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowFirstClosesTwoMailWindows()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  For Each n As String In {"a", "b"}
                      File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", n & ".eml"), "From: a@example.org" & vbCrLf & "Subject: Brief " & n & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                  Next
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
                  ' Each mail opened in a window of its own by a double-click on its row.
                  For Each i As Integer In {0, 1}
                      ' The windows expected after this double-click, 1 then 2.
                      Dim aantal As Integer = i + 1
                      f.GRID.CurrentCell = f.GRID.Rows(i).Cells("afz")
                      Wacht(Function() Not f.BW.IsBusy)
                      Even()
                      ' The move 3 pixels inside column 3's cell goes through the grid's own mouse
                      ' handling before the double-click.
                      Dim cel As Drawing.Rectangle = f.GRID.GetCellDisplayRectangle(3, i, False)
                      Roep(f.GRID, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, cel.X + 3, cel.Y + 3, 0))
                      Roep(f.GRID, "OnDoubleClick", EventArgs.Empty)
                      Wacht(Function() Application.OpenForms.OfType(Of Form1).Count(Function(x) x.Name = "MailForm" AndAlso x.Visible) = aantal)
                      Even(1000)
                  Next
                  ' Once the main window's closing has run (its files checked), no other window is open.
                  Dim nogOpen As Integer = -1
                  ' Counted inside FormClosing, before f is disposed; -1 stays if the handler
                  ' never runs.
                  AddHandler f.FormClosing, Sub() nogOpen = Application.OpenForms.OfType(Of Form1).Count(Function(x) x IsNot f AndAlso Not x.IsDisposed)
                  f.Close()
                  Wacht(Function() f.IsDisposed)
                  Assert.Equal(0, nogOpen)
              End Sub)
    End Sub
End Class
