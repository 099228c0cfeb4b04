''' <summary>
''' A UI test runs as the program runs: in a process of its own (Tests.exe), with a fresh HOME (its
''' "My documents" and its settings), Module1 as at a start, and the windows on the main thread.
''' In the xunit process Apart starts that process for the calling test and fails with its output;
''' in that process it runs the test's body.
''' </summary>
Public Module Programma
    Private Const KindVar As String = "VBNETEMAIL_TEST"
    ' Printed when the body has passed: Mono now and then crashes in its own finalizers as the process ends.
    Private Const Geslaagd As String = "== test body passed =="

    Public ReadOnly Property Thuis As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Get
    End Property

    <STAThread>
    Public Function Main(ByVal args() As String) As Integer
        Dim code As Integer = 0
        Try
            Dim t As Type = GetType(Programma).Assembly.GetType(args(0))
            t.GetMethod(args(1)).Invoke(Activator.CreateInstance(t), Nothing)
            Console.WriteLine(Geslaagd)
        Catch ex As Exception
            Console.Error.WriteLine(If(ex.InnerException, ex).ToString)
            code = 1
        End Try
        Console.Out.Flush() : Console.Error.Flush()
        Environment.Exit(code)
        Return code
    End Function

    Public Sub Apart(ByVal body As Action)
        If Environment.GetEnvironmentVariable(KindVar) = "1" Then
            body()
            Return
        End If
        Dim m As MethodBase = New StackFrame(1).GetMethod()
        Dim home As String = Path.Combine(Path.GetTempPath(), "vbnetemail-test", m.Name)
        ' A second try in a new process: Mono's WinForms now and then crashes or hangs a run by itself.
        Dim melding As String = ""
        For poging As Integer = 1 To 2
            If Directory.Exists(home) Then Directory.Delete(home, True)
            Directory.CreateDirectory(home)
            Dim psi As New ProcessStartInfo("mono", """" & New Uri(GetType(Programma).Assembly.CodeBase).LocalPath & """ " & m.DeclaringType.FullName & " " & m.Name) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = home}
            psi.EnvironmentVariables("HOME") = home
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            psi.EnvironmentVariables(KindVar) = "1"
            Using p As Process = Process.Start(psi)
                Dim uit = p.StandardOutput.ReadToEndAsync(), fout = p.StandardError.ReadToEndAsync()
                If Not p.WaitForExit(120000) Then p.Kill()
                p.WaitForExit()
                If uit.Result.Contains(Geslaagd) Then Return
                melding &= vbLf & "try " & poging & ":" & vbLf & fout.Result & uit.Result
            End Using
        Next
        Assert.True(False, m.Name & " failed:" & melding)
    End Sub

    ''' <summary>Lets the windows work until cond holds; fails after sec seconds.</summary>
    Public Sub Wacht(ByVal cond As Func(Of Boolean), Optional ByVal sec As Integer = 20)
        Dim tot As Date = Now.AddSeconds(sec)
        Do Until cond()
            If Now > tot Then Throw New TimeoutException("the program did not get there in " & sec & " s")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Even(Optional ByVal ms As Integer = 300)
        Dim tot As Date = Now.AddMilliseconds(ms)
        Do While Now < tot
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>The main window, opened as My.Application opens it, once its tree stands.</summary>
    Public Function StartHoofdvenster() As Form1
        Dim f As New Form1
        f.Show()
        Wacht(Function() f.Name = "SysForm" AndAlso Module1.TREEsys IsNot Nothing AndAlso Module1.TREEsys.Nodes.Count > 0 AndAlso
                  Application.OpenForms.OfType(Of Form1).Count = 1 AndAlso f.Visible)
        Even()
        Return f
    End Function

    ''' <summary>Runs actie on the first open form of type T once it shows (a modal dialog, say).</summary>
    Public Sub BijVenster(Of T As Form)(ByVal actie As Action(Of T), Optional ByVal welk As Func(Of T, Boolean) = Nothing)
        Dim klok As New Timer With {.Interval = 100}
        AddHandler klok.Tick, Sub()
                                  Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (welk Is Nothing OrElse welk(x)))
                                  If f Is Nothing Then Return
                                  klok.Stop()
                                  actie(f)
                              End Sub
        klok.Start()
    End Sub

    ''' <summary>Answers the next message box with the button that has this text; gives its text back.</summary>
    Public Function BijMsgBox(ByVal knop As String) As Func(Of String)
        Dim tekst As String = Nothing
        BijVenster(Of Form)(Sub(f)
                                tekst = f.Controls.OfType(Of Control).Where(Function(c) TypeOf c IsNot Button).Select(Function(c) c.Text).FirstOrDefault
                                If tekst = "" Then tekst = f.Text
                                f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = knop).PerformClick()
                            End Sub, Function(f) f.GetType.Name = "MessageBoxForm")
        Return Function() tekst
    End Function

    ''' <summary>Calls a private member of the form as its event would.</summary>
    Public Function Roep(ByVal o As Object, ByVal naam As String, ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(naam, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, args)
    End Function

    Public Function Veld(ByVal o As Object, ByVal naam As String) As Object
        Return o.GetType.GetField(naam, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(o)
    End Function

    ''' <summary>An account as Dialog1 stores it: fields 1..29 by number, the rest empty.</summary>
    Public Sub AccountZetten(ByVal nr As Integer, ByVal velden As Dictionary(Of Integer, String))
        For k As Integer = 1 To 29
            Dim w As String = ""
            velden.TryGetValue(k, w)
            SaveSetting(Application.ProductName, "SysAccount" & nr, k.ToString, If(w, ""))
        Next
        SaveSetting(Application.ProductName, "SysAccount" & nr, "0", nr.ToString)
    End Sub

    ''' <summary>An account whose servers are the test servers on 127.0.0.1.</summary>
    Public Sub TestAccountZetten(ByVal nr As Integer, ByVal naam As String)
        AccountZetten(nr, New Dictionary(Of Integer, String) From {
            {1, "tester@example.org"}, {2, naam}, {3, "Tester"}, {5, "127.0.0.1"}, {6, Gebruiker}, {7, Wachtwoord},
            {8, PopPoort}, {9, "0"}, {10, "0"}, {11, "127.0.0.1"}, {14, SmtpPoort.ToString}, {15, "0"}, {16, "0"},
            {18, "0"}, {19, "0"}, {20, "0"}, {21, "-1"}, {22, "0"}, {23, "10"}, {25, "0"}, {28, "1"}, {29, "0"}})
    End Sub

    Public Function Map(ParamArray delen() As String) As String
        Return Path.Combine({Thuis, "My e-mail"}.Concat(delen).ToArray)
    End Function

    ''' <summary>A click on a folder in the tree as the mouse gives it: the move makes it the hovered node, the click opens it.</summary>
    Public Sub KlikMap(ByVal f As Form1, ByVal pad As String)
        Dim n As TreeNode = Knoop(pad)
        n.EnsureVisible()
        Dim x As Integer = n.Bounds.Left + 5, y As Integer = n.Bounds.Top + n.Bounds.Height \ 2
        Roep(f, "TREE_MouseMove", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Roep(f, "TREE_MouseClick", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Wacht(Function() Not f.BW.IsBusy)
        Even()
    End Sub

    Public Function Knoop(ByVal pad As String) As TreeNode
        Dim n As TreeNode = Nothing
        For Each deel As String In pad.Split("\"c)
            Dim nodes As TreeNodeCollection = If(n Is Nothing, Module1.TREEsys.Nodes, n.Nodes)
            n = nodes.Cast(Of TreeNode).FirstOrDefault(Function(x) x.Text = deel)
            If n Is Nothing Then Return Nothing
        Next
        Return n
    End Function
End Module
