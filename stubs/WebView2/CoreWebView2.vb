' Plain stand-in for the WebView2 control, which needs a Windows-only runtime (Microsoft Edge WebView2).
' The core object of the stand-in: it hands its calls to the WebView2 control that shows the page as text.

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2
        Private ReadOnly venster As WinForms.WebView2

        Friend Sub New(venster As WinForms.WebView2)
            Me.venster = venster
        End Sub

        Public ReadOnly Property Settings As New CoreWebView2Settings

        ''' <summary>The &lt;title&gt; of the page shown.</summary>
        Public ReadOnly Property DocumentTitle As String
            Get
                Return venster.titel
            End Get
        End Property

        ''' <summary>The address of the page shown: a file:/// address, or data:text/html,... for NavigateToString.</summary>
        Public ReadOnly Property Source As String
            Get
                Return venster.bron
            End Get
        End Property

        ''' <summary>Loads the page in a file, given as a path or a file:/// address.</summary>
        Public Sub Navigate(uri As String)
            ' As the control itself, the page loads after the call has returned.
            If venster.IsHandleCreated Then venster.BeginInvoke(New MethodInvoker(Sub() venster.Navigeer(uri))) Else venster.Navigeer(uri)
        End Sub

        Public Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            Return venster.ExecuteScriptAsync(javaScript)
        End Function

        ''' <summary>Writes the page's text to a PDF file; answers False when the file cannot be written.
        ''' printSettings is not read: the PDF always has A4 pages.</summary>
        Public Function PrintToPdfAsync(resultFilePath As String, Optional printSettings As Object = Nothing) As Task(Of Boolean)
            Try
                File.WriteAllBytes(resultFilePath, WinForms.WebView2.PdfBytes(venster.Tekst))
                Return Task.FromResult(True)
            Catch ex As Exception
                Return Task.FromResult(False)
            End Try
        End Function
    End Class

    Public Class CoreWebView2Environment
        ''' <summary>The stand-in keeps no browser profile, so the folders and options are not used.</summary>
        Public Shared Function CreateAsync(Optional browserExecutableFolder As String = Nothing, Optional userDataFolder As String = Nothing, Optional options As Object = Nothing) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment)
        End Function
    End Class

    ''' <summary>Plain properties; the stand-in runs no script, so they change nothing it shows.</summary>
    Public Class CoreWebView2Settings
        Public Property IsPasswordAutosaveEnabled As Boolean
        Public Property AreBrowserAcceleratorKeysEnabled As Boolean = True
        Public Property AreDefaultContextMenusEnabled As Boolean = True
        Public Property AreDefaultScriptDialogsEnabled As Boolean = True
        Public Property AreDevToolsEnabled As Boolean = True
        Public Property AreHostObjectsAllowed As Boolean = True
        Public Property IsBuiltInErrorPageEnabled As Boolean = True
        Public Property IsGeneralAutofillEnabled As Boolean = True
        Public Property IsPinchZoomEnabled As Boolean = True
        Public Property IsScriptEnabled As Boolean = True
        Public Property IsStatusBarEnabled As Boolean = True
        Public Property IsSwipeNavigationEnabled As Boolean = True
        Public Property IsWebMessageEnabled As Boolean = True
        Public Property IsZoomControlEnabled As Boolean = True
    End Class

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly Property IsSuccess As Boolean
        Friend Sub New(isSuccess As Boolean)
            Me.IsSuccess = isSuccess
        End Sub
    End Class

    Public Class CoreWebView2NavigationStartingEventArgs
        Inherits EventArgs
        Public ReadOnly Property NavigationId As ULong
        ''' <summary>True: every navigation here comes from the program (Navigate, NavigateToString, GoBack), never from page script.</summary>
        Public ReadOnly Property IsUserInitiated As Boolean = True
        Friend Sub New(navigationId As ULong)
            Me.NavigationId = navigationId
        End Sub
    End Class

    Public Class CoreWebView2ContentLoadingEventArgs
        Inherits EventArgs
        Public ReadOnly Property NavigationId As ULong
        Friend Sub New(navigationId As ULong)
            Me.NavigationId = navigationId
        End Sub
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly Property NavigationId As ULong
        ''' <summary>False when the file to load could not be read; the page shown then stays.</summary>
        Public ReadOnly Property IsSuccess As Boolean
        Friend Sub New(navigationId As ULong, isSuccess As Boolean)
            Me.NavigationId = navigationId
            Me.IsSuccess = isSuccess
        End Sub
    End Class

End Namespace
