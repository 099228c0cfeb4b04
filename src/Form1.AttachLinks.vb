' Turns polled mouse state and a script value read from the WB web view into hover, press and
' release handling for attachment links, then asks whether to open the attachment. LuisterenAsync
' runs one poll and reads the script through ExecuteMuisevt. It calls the WB_Mouse handlers and,
' on release, WB_MouseUpAsync and AttOpenenAsync. It depends on form fields that persist between
' polls (vorLAct, vorFlNm, vorMuisevt, muisDown), so each call compares against the previous one.
' The file also defines a paste-aware TextBox and two double-buffered TreeViews, one of which
' reports scrolling.
Imports System.Windows


Partial Public Class Form1
    Inherits Form


    Private Async Function LuisterenAsync() As Task
        Dim mouseDwn As Boolean
        Dim linkUpup As Boolean = False

        mouseDwn = Control.MouseButtons = MouseButtons.Left OrElse Control.MouseButtons = MouseButtons.Right
        Dim vorMuisBinnen = muisBinnenWB
        muisUp = Not mouseDwn
        ' The rectangle is built from WB's Left/Top in parent coordinates, and RectangleToScreen
        ' converts it to screen coordinates for the hit test.
        muisBinnenWB = MuisBinnen(WB.RectangleToScreen(New Rectangle(WB.Left, WB.Top, WB.Width, WB.Height)), True)

        ' Leaving the control counts as a mouse-out only on the poll where the state flips from
        ' inside to outside, not on every poll while outside.
        If vorMuisBinnen = True AndAlso muisBinnenWB = False Then
            muisOpAttLink = False
            WB_MouseOut(WB, Nothing)
        ElseIf muisBinnenWB Then
            If Activeerbaar(True) Then
                Activate()
            End If
        End If

        muisevt = Await ExecuteMuisevt()

        ' lAct holds the last four characters of the script value. "ouut" directly after "down" is
        ' left to the release check below rather than treated as leaving the link.
        If lAct = "ouut" Then
            If vorLAct <> "down" Then
                muisOpAttLink = False
                WB_MouseOut(WB, Nothing)
            End If
        ElseIf lAct = "over" Then
            muisOpAttLink = True
            WB_MouseOver(WB, Nothing)
        End If

        If muisevt = "" OrElse muisevt.Contains("null") Then
            nwMuisevt = ""
            muisOpAttLink = False
            flNm = ""
            atchPdNm = ""
        ElseIf Len(muisevt) > 4 Then
            muisOpAttLink = True
            nwMuisevt = muisevt
            If muisBinnenWB Then
                flNm = FileNaam(nwMuisevt)
                ' The same file ending in "ouut" right after "down", or ending in "upup", counts
                ' as a release on the link. It forces lAct to "upup" and sets linkUpup.
                'niet bij een nieuwe link zonder (ouut, down, menukeys) => moet altijd na een "upup"
                If Not ((flNm <> vorFlNm OrElse lAct <> "ouut" OrElse vorLAct <> "down") AndAlso (flNm <> vorFlNm OrElse lAct <> "upup")) Then
                    lAct = "upup"
                    attLinkMouseDown = True
                    linkUpup = True
                End If
            Else
                muisOpAttLink = False
            End If
        Else
            muisOpAttLink = False
            flNm = ""
        End If
        ' A press is reported only on the poll where the button goes from up (muisDown from the
        ' previous poll) to down, and only over a link.
        If Not linkUpup Then
            If mouseDwn = True Then
                If muisDown = False Then
                    If muisOpAttLink = True Then
                        ' Stores the link string at press time, so a release later counts only if
                        ' it happens on the same link.
                        vorMuisevt = nwMuisevt
                        ' Clears the open-prompt flag at press time, so a press by itself never
                        ' arms the prompt.
                        attLinkMouseDown = False
                        If flNm <> "" Then
                            WB_MouseDown(WB, Nothing)
                        End If
                    End If
                End If
            End If
        End If

        ' A release is taken from the script ("upup"), from the button going up after being down
        ' with any script state, or from the forced case set above.
        If lAct = "upup" OrElse (muisDown AndAlso Not mouseDwn AndAlso lAct <> "") OrElse linkUpup Then
            If nwMuisevt = vorMuisevt OrElse linkUpup Then
                If flNm <> "" Then
                    ' If the link's path matches dropNm, the flag is cleared so WB_MouseUpAsync
                    ' skips the prompt.
                    If dropNm = atchPdNm Then attLinkMouseDown = False
                    dropNm = ""
                    Await WB_MouseUpAsync(WB, Nothing)
                End If

            End If
        End If


        ' These values become the previous state for the next poll's edge checks; without them,
        ' presses and releases could not be detected.
        vorLAct = lAct
        vorFlNm = flNm
        muisDown = mouseDwn
    End Function


    Private Async Function ExecuteMuisevt() As Task(Of String)
        muisevt = ""
        Dim i = 0
        ' Rereads up to five times while the result is empty or contains "null". After that, it
        ' returns whatever the last read gave.
        Do While muisevt = "" AndAlso i < 5 OrElse muisevt.Contains("null") AndAlso i < 5
            ' ExecuteScriptAsync returns a JSON-encoded value, so escapes are undone and the
            ' surrounding quotes are trimmed.
            muisevt = System.Text.RegularExpressions.Regex.Unescape(Await WB.ExecuteScriptAsync("varid")).Trim(""""c)
            i += 1
        Loop
        Await Task.Delay(1)

        Try
            lAct = Strings.Right(muisevt, 4)
        Catch
        End Try

        Return muisevt
    End Function


    Private Async Function WB_MouseUpAsync(sender As Object, e As EventArgs) As Task
        Await Task.Delay(1)
        ' The flag is cleared before the modal prompt, so one press leads to at most one prompt.
        If attLinkMouseDown AndAlso muisOpAttLink Then
            attLinkMouseDown = False
            Select Case MsgBox("Attachment:" + vbNewLine + vbNewLine + flNm + vbNewLine + vbNewLine + vbNewLine + "Do you want to open this file?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Palemail  -  attachment")
                Case MsgBoxResult.Ok
                    Await AttOpenenAsync()
            End Select
            dropNm = ""
        End If
    End Function


    Private Async Function AttOpenenAsync() As Task
        ' The check is case-sensitive, so ".EML" goes to the shell branch. Errors from opening the
        ' new window are swallowed.
        If flNm.EndsWith(".eml") Then
            BwVrijmaken(BW)
            Dim ei = HaalEmailInfo(BW, atchPdNm, False, "")
            Try
                Await GaNieuwVensterOpenenAsync(ei)
            Catch
            End Try

        Else
            ' The path is quoted so names with spaces reach the shell as one argument.
            ShellExecute(Handle.ToInt32(), "open", """" & atchPdNm & """", Nothing, Nothing, ShowWindowCommands.Normal)
            Await Task.Delay(1)
        End If
    End Function

End Class


''' <summary>
''' Raises TekstPlakken before the base control processes WM_PASTE and TekstGeplakt after it, so
''' handlers can act on the text before and after the paste.
''' </summary>
Public Class PlakTb
    Inherits TextBox

    Private Const WM_PASTE = &H302

    Public Event TekstPlakken As EventHandler
    Public Event TekstGeplakt As EventHandler

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_PASTE Then RaiseEvent TekstPlakken(Me, New EventArgs())
        MyBase.WndProc(m)
        If m.Msg = WM_PASTE Then RaiseEvent TekstGeplakt(Me, New EventArgs())
    End Sub


    Public Sub New()
        Me.BackColor = Color.PaleTurquoise
        Me.ForeColor = Color.DodgerBlue
        Me.BorderStyle = BorderStyle.None
        Multiline = True
        ' A maximum size of 0,0 means no limit; only the height has a minimum of 13.
        Me.MaximumSize = New System.Drawing.Size(0, 0)
        Me.MinimumSize = New System.Drawing.Size(0, 13)
        Me.AllowDrop = True
        Me.AcceptsReturn = False
        Me.AcceptsTab = False
        Me.WordWrap = True
    End Sub
End Class


Public Class DoubleBufferedTreeView
    Inherits TreeView

    Protected Shared WM_PRINTCLIENT As Integer = &H318
    Private Shared PRF_CLIENT As IntPtr = New IntPtr(&H4)


    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()
    End Sub

    ''' <summary>
    ''' With UserPaint set, the native control draws its client area into the buffered Graphics
    ''' through WM_PRINTCLIENT. The HDC must be released before the base painting uses that
    ''' Graphics.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        If GetStyle(ControlStyles.UserPaint) Then
            Dim m = New Message()
            m.HWnd = Handle
            m.Msg = WM_PRINTCLIENT
            m.WParam = e.Graphics.GetHdc()
            m.LParam = PRF_CLIENT
            DefWndProc(m)
            e.Graphics.ReleaseHdc(m.WParam)
        End If
        MyBase.OnPaint(e)
    End Sub

End Class


Public Class DoubleBufferedTreeViewMetScrollEvent
    Inherits TreeView

    Const WM_VSCROLL As Integer = &H115
    Const WM_HSCROLL As Integer = &H114
    Public Event HorizontalScroll(ByVal sender As System.Windows.Forms.TreeView)
    Public Event VerticalScroll(ByVal sender As System.Windows.Forms.TreeView)

    Private sourceTV As TreeView


    Public ReadOnly Property TreeView() As TreeView
        Get
            Return sourceTV
        End Get
    End Property

    Protected Shared WM_PRINTCLIENT As Integer = &H318
    Private Shared PRF_CLIENT As IntPtr = New IntPtr(&H4)


    Public Sub New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        sourceTV = Me
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Me.GetStyle(ControlStyles.UserPaint) Then
            Dim m As Message = New Message
            m.HWnd = Me.Handle
            m.Msg = WM_PRINTCLIENT
            m.WParam = e.Graphics.GetHdc()
            m.LParam = PRF_CLIENT
            Me.DefWndProc(m)
            e.Graphics.ReleaseHdc(m.WParam)
        End If

        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' The scroll events are raised before the base procedure handles the message, so handlers run
    ''' before the scroll is applied.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_HSCROLL
                RaiseEvent HorizontalScroll(TreeView)
            Case WM_VSCROLL
                RaiseEvent VerticalScroll(TreeView)
        End Select

        MyBase.WndProc(m)
    End Sub

End Class
