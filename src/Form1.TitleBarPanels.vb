' Runs the custom title bar, the window frame and the auto-hiding split panels of a form class
' that serves several roles, told apart by Me.Name ("SysForm", "MailForm", "splash"). The inTro
' flag makes most handlers return early. Resizing goes from Form1_Resize to TreeTop to
' CheckTreeWidth, which sets the tree splitter and widths. Form1_Move uses HoofdScherm to fit
' MaximizedBounds to the screen the form mostly covers. PinTimer_Tick polls the mouse and calls
' OpenOfTogglePanel to collapse or reopen panels whose pin picture box has no image. MuisBinnen,
' MuisBuiten and BuForm decide whether the cursor counts as being over this form.
#Region "Imports"
Imports System.Drawing.Printing
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on TREE.ClientSizeChanged and is also called by Form1_Resize, which uses its return
    ''' value as TREE.Top. It fits Label3 to the splitter width less the scrollbar, then sizes the
    ''' tree to fill the rest. The -14 appears in both the height and the top, so the tree's bottom
    ''' always equals SplitTREE.Height. For example, with split 500, panel 40 and label 30: Height =
    ''' 444 and Top = 56, and 56 + 444 = 500. During intro it returns 0.
    ''' </summary>
    Private Function TreeTop(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer Handles TREE.ClientSizeChanged
        If inTro Then Exit Function

        ' Runs first because the label width below depends on the SplitterDistance and nScrBr that
        ' it sets.
        CheckTreeWidth()
        ' Giving the same width as both maximum and minimum pins Label3 to that exact width, while
        ' a height of 0 leaves its height unconstrained.
        Label3.MaximumSize = New Size(SplitTREE.SplitterDistance - nScrBr - 1, 0)
        Label3.MinimumSize = New Size(SplitTREE.SplitterDistance - nScrBr - 1, 0)

        Label3.Refresh()
        TREE.Height = SplitTREE.Height - HulpPanelVoorLbl2en3.Height - Label3.Height + 14
        Return HulpPanelVoorLbl2en3.Height + Label3.Height - 14

    End Function
    ''' <summary>
    ''' Only acts on the "SysForm" role outside intro. The splitter becomes the larger of two
    ''' widths: the minimum name width plus scrollbar plus 3, and the width for the shown tree level
    ''' plus nAantW plus scrollbar plus 10. For example, with nTreeNmW 120, nScrBr 17, nTreeW(level)
    ''' 100 and nAantW 30, the results are 140 and 157, so 157 is used.
    ''' </summary>
    Private Sub CheckTreeWidth(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        If Me.Name = "SysForm" AndAlso Not inTro Then

            'controleer of zichtbaar en zet met code value nScrBr
            ' WS_VSCROLL in the window style tells whether the tree shows a vertical scrollbar, so
            ' its width is added only then.
            If (GetWindowLong(TREE.Handle, GWL_STYLE) And WS_VSCROLL) <> 0 Then
                nScrBr = SystemInformation.VerticalScrollBarWidth
            Else
                nScrBr = 0
            End If


            ' Clamps the shown level to the last index of nTreeW, so levels deeper than the table
            ' reuse its last width instead of indexing past the array.
            Dim levelIdx = Math.Min(getoondLevel, UBound(nTreeW))
            'begin op minimum breedte veren controleer of widening nodig is

            SplitTREE.SplitterDistance = Math.Max(nTreeNmW + nScrBr + 3, nTreeW(levelIdx) + nAantW + nScrBr + 10)


            ' Keeps the tree one pixel narrower than the splitter's first panel.
            TREE.Width = SplitTREE.SplitterDistance - 1

        End If
    End Sub

#Region "TitelBalk Buttons"

    'niet ingetrokken:*titelbalk controls

    Private Sub MinLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinLbl.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Also handles double-clicks on the icon, the title label and the filler labels, so
    ''' double-clicking the title bar toggles maximize. The title label's cursor doubles as the
    ''' state marker: Default means maximized and SizeAll means normal. Changing it fires
    ''' NormOfMaxCursor, which updates the MaxLbl glyph.
    ''' </summary>
    Private Sub MaxLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IcoonPbox.DoubleClick, MaxLbl.Click, TitelLbl.DoubleClick, OpvulLabelBack.DoubleClick, OpvulLabelPrint.DoubleClick, OpvulLabelPrintPreview.DoubleClick, OpvulLabelReplyAll.DoubleClick, OpvulLabelReplySender.DoubleClick, OpvulLabelForwardMail.DoubleClick, OpvulLabelNewMail.DoubleClick, OpvulLabelSaveConcept.DoubleClick, OpvulLabelCrypt.DoubleClick, OpvulLabelSkin.DoubleClick, VulLabelVariabel.DoubleClick
        If Me.WindowState = FormWindowState.Normal Then
            WindowState = FormWindowState.Maximized
            Me.TitelLbl.Cursor = Cursors.Default
        Else
            WindowState = FormWindowState.Normal
            Me.TitelLbl.Cursor = Cursors.SizeAll
        End If
    End Sub
    ''' <summary>
    ''' Copies the title cursor to every control in the button panel except those showing the hand
    ''' cursor, so those keep their clickable look. It then picks one of two MaxLbl glyphs depending
    ''' on whether the cursor is the default one.
    ''' </summary>
    Private Sub NormOfMaxCursor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitelLbl.CursorChanged
        If Not inTro Then
            For Each cntrL As Control In PanelMetAlleKnoppen.Controls
                If Not cntrL.Cursor Is Cursors.Hand Then
                    cntrL.Cursor = TitelLbl.Cursor

                End If
            Next
            MaxLbl.Text = CStr(IIf(TitelLbl.Cursor Is DefaultCursor, ChrW(&HF032), ChrW(&HF031)))
        End If
    End Sub

    ''' <summary>
    ''' Recomputes MaximizedBounds on every move so that maximizing fills the working area of the
    ''' screen holding most of the form. The rectangle starts at -6,-6 and is 12 wider, pushing 6
    ''' pixels past each side. Extra height is 5, or 12 when the screen bounds are more than 4
    ''' pixels taller than the working area. For example, a 1920x1040 working area on a 1080 screen
    ''' gives (-6,-6,1932,1052). Nothing happens when HoofdScherm returns Nothing, which it does
    ''' during intro.
    ''' </summary>
    Private Sub Form1_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        Dim scR As Screen
        Dim tB As Integer
        scR = HoofdScherm(Me)
        If Not IsNothing(scR) Then
            Dim taakBalkOnder As Boolean = scR.Bounds.Height - scR.WorkingArea.Height > 4
            tB = 5
            If taakBalkOnder Then tB = 12
            MaximizedBounds = New Rectangle(-6, -6, scR.WorkingArea.Width + 12, scR.WorkingArea.Height + tB)
            ' Counts how many times the maximized bounds have been reset.
            maxBoundsAangepast += 1
        End If
    End Sub

    ''' <summary>
    ''' Skipped for the splash role. The status strip is made 20 pixels wider than the form and
    ''' placed 20 pixels above its bottom edge. In the "SysForm" role the search box is laid out
    ''' again and the tree is repositioned through TreeTop.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not inTro AndAlso Me.Name <> "splash" Then
            If Me.Name = "SysForm" Then SearchBoxInstellen()
            With StatusStrip1
                .Width = Me.Width + 20
                .Top = Me.Height - 20
            End With
            If Me.Name = "SysForm" AndAlso Not IsNothing(TREE) Then
                TREE.Top = TreeTop(TREE, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Brings the title cursor back in line with the window state when the state changes by means
    ''' other than MaxLbl_Click and the glyph no longer matches. Setting the cursor then fires
    ''' NormOfMaxCursor, which corrects the glyph.
    ''' </summary>
    Private Sub Form1_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        If Not inTro Then
            If WindowState = FormWindowState.Maximized AndAlso MaxLbl.Text = ChrW(&HF031) Then
                TitelLbl.Cursor = Cursors.Default
            ElseIf WindowState = FormWindowState.Normal AndAlso MaxLbl.Text = ChrW(&HF032) Then
                TitelLbl.Cursor = Cursors.SizeAll
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each screen, intersects its working area with the form's on-screen display rectangle and
    ''' keeps the screen with the largest overlap. oL gets the fraction of the form inside that
    ''' screen; for example, an 800x600 form with 600x600 on one screen gives 0.75. The result is
    ''' also stored in hfdScherm. It returns Nothing during intro or when no working area overlaps
    ''' the form, and oL is then left unchanged.
    ''' </summary>
    Public Function HoofdScherm(ByVal f As Form, Optional ByRef oL As Double = 0) As Screen
        If Not inTro Then
            Dim scR As Screen = Nothing
            Dim maxOpp As Long = 0
            Dim frmRect As Rectangle = f.RectangleToScreen(f.DisplayRectangle)
            For Each sC As Screen In Screen.AllScreens
                If sC.WorkingArea.IntersectsWith(frmRect) Then
                    Dim ovL As Rectangle = sC.WorkingArea
                    ovL.Intersect(frmRect)
                    Dim opP As Long = ovL.Width * ovL.Height
                    If opP > maxOpp Then
                        maxOpp = opP
                        scR = sC
                        oL = opP / (frmRect.Width * frmRect.Height)
                    End If
                End If
            Next
            hfdScherm = scR
            HoofdScherm = scR
        End If
    End Function

#Region "titelbalk kleuren"

    ''' <summary>
    ''' Any status label text change repaints the whole strip, and exceptions from the repaint are
    ''' ignored.
    ''' </summary>
    Private Sub StatusLabels_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusLbl1.TextChanged, StatusLbl2.TextChanged, StatusLbl3.TextChanged, StatusLblExtra.TextChanged
        Try
            StatusStrip1.Refresh()
        Catch

        End Try
    End Sub
#End Region

    Private Sub ExitLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBgLbl.Click, ExitLbl.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The skin number is the last character of the clicked label's name, so SkinLbl4 gives 4; this
    ''' only works while there are at most nine skins. The previous skin's send colour is kept so
    ''' the grid rows are recoloured only when the new skin's send colour differs. SkinInstellen
    ''' runs before TitelBalkKleuren and before SkinLbl1 is recoloured.
    ''' </summary>
    Private Sub Skin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkinLbl2.Click, SkinLbl3.Click, SkinLbl4.Click, SkinLbl5.Click, SkinLbl6.Click, SkinLbl1.Click
        Dim vorigVerzKl = verzKlSkin(skiN)
        skiN = CInt(Microsoft.VisualBasic.Strings.Right(CType(sender, Label).Name, 1))
        SkinInstellen(Me, bKl, fKl, skiN)
        TitelBalkKleuren(True)
        SkinLbl1.ForeColor = fKlSkin(1)
        If Not verzKlSkin(skiN).Equals(vorigVerzKl) Then
            For Each rw As DataGridViewRow In GRID.Rows
                GridRegelVerzendKleur(rw)
            Next
        End If

    End Sub

    Public Sub ExitLbl_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBgLbl.MouseHover, MinLbl.MouseHover, MaxLbl.MouseHover, ExitLbl.MouseHover, SkinLbl2.MouseHover, SkinLbl3.MouseHover, SkinLbl4.MouseHover, SkinLbl5.MouseHover, SkinLbl6.MouseHover, SkinLbl1.MouseHover
        ExitLblMouseHover(sender, ExitBgLbl, skiN)
    End Sub

    Private Sub ExitLbl_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBgLbl.MouseLeave, MinLbl.MouseLeave, MaxLbl.MouseLeave, ExitLbl.MouseLeave, SkinLbl2.MouseLeave, SkinLbl3.MouseLeave, SkinLbl4.MouseLeave, SkinLbl5.MouseLeave, SkinLbl6.MouseLeave, SkinLbl1.MouseLeave
        ExitLblMouseLeave(sender, ExitBgLbl, fKl)
    End Sub
    ''' <summary>
    ''' Swaps SkinButton for the six skin labels, or back again, then refocuses the grid and
    ''' rearranges the buttons, because the number of visible labels changes the layout.
    ''' </summary>
    Public Sub ToggleSkinLabels(ByVal zB As Boolean)
        SkinButton.Visible = Not zB : SkinLbl1.Visible = zB : SkinLbl2.Visible = zB : SkinLbl3.Visible = zB : SkinLbl4.Visible = zB : SkinLbl5.Visible = zB : SkinLbl6.Visible = zB
        ZoMogelijkFocus(GRID)
        KnoppenVerdelen()
    End Sub
    Private Sub SkinButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SkinButton.MouseUp
        ' A value of 5 keeps the labels open. PinTimer_Tick only counts slZb down while it is
        ' below 5, and it hides the labels when the count falls below 1.
        slZb = 5
        ToggleSkinLabels(True)
    End Sub

    ''' <summary>
    ''' A right-click on any title bar area, or any click on the icon, sends WM_GETSYSMENU with the
    ''' cursor's screen position packed by DWord. Any other press calls MeMouseDown and starts
    ''' SizeTimer, which then calls Module1.SizeTimerTick on each tick until Me_MouseUp stops it.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, IcoonPbox.MouseDown, TitelLbl.MouseDown, OpvulLabelBack.MouseDown, OpvulLabelPrint.MouseDown, OpvulLabelPrintPreview.MouseDown, OpvulLabelReplyAll.MouseDown, OpvulLabelReplySender.MouseDown, OpvulLabelForwardMail.MouseDown, OpvulLabelNewMail.MouseDown, OpvulLabelSaveConcept.MouseDown, OpvulLabelCrypt.MouseDown, OpvulLabelSkin.MouseDown, VulLabelVariabel.MouseDown
        If MouseButtons = Windows.Forms.MouseButtons.Right OrElse sender Is IcoonPbox Then
            SendMessage(Me.Handle, WM_GETSYSMENU, 0, DWord(MousePosition.X, MousePosition.Y))
        Else
            MeMouseDown(Me)
            SizeTimer.Enabled = True
        End If
    End Sub
    Private Sub Me_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, IcoonPbox.MouseUp, TitelLbl.MouseUp, OpvulLabelBack.MouseUp, OpvulLabelPrint.MouseUp, OpvulLabelPrintPreview.MouseUp, OpvulLabelReplyAll.MouseUp, OpvulLabelReplySender.MouseUp, OpvulLabelForwardMail.MouseUp, OpvulLabelNewMail.MouseUp, OpvulLabelSaveConcept.MouseUp, OpvulLabelCrypt.MouseUp, OpvulLabelSkin.MouseUp, VulLabelVariabel.MouseUp
        SizeTimer.Enabled = False
    End Sub
#End Region 'titelbalkbuttons

    Private Sub SizeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeTimer.Tick
        Module1.SizeTimerTick(Me, moveMode, MousePosition)
    End Sub

#Region "knoppen met toolbuttontekst"

    ''' <summary>
    ''' Stores the hovered button in knopHover and gives it focus, so that Ctrl key events reach it
    ''' and ForwardEnReplyButtons_KeyUpEnDown can rebuild this tooltip. The attachment wording is
    ''' only used when the current mail has a non-empty atMelding.
    ''' </summary>
    Private Sub ForwardButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForwardButton.MouseEnter
        knopHover = sender
        CType(sender, Button).Focus()
        If Not IsNothing(inFO1) AndAlso inFO1.GrRgl.atMelding <> "" Then
            If ModifierKeys = Keys.Control Then
                ToolTip1.SetToolTip(ForwardButton, "forward without attachments...")
            Else
                ToolTip1.SetToolTip(ForwardButton, "forward With attachments..." & vbLf & vbLf & "Ctrl-click = without attachments...")
            End If
        Else
            ToolTip1.SetToolTip(ForwardButton, "forward mail...")
        End If

    End Sub

    Private Sub ForwardButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForwardButton.MouseLeave
        knopHover = Nothing
        ToolTip1.SetToolTip(ForwardButton, "")
    End Sub

    ''' <summary>
    ''' The base text depends on whether the button caption starts with "followup" and on which of
    ''' the two buttons was entered. In followup mode, Ctrl means "without attachments", but only
    ''' when the mail has an attachment notice. In reply mode, Shift means notification of receipt.
    ''' A followup without an attachment notice sets no tooltip here.
    ''' </summary>
    Private Sub ReplyButtons_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplyAllButton.MouseEnter, ReplySenderButton.MouseEnter
        knopHover = sender
        Dim rpY As Button = CType(sender, Button)
        rpY.Focus()
        Dim tT As String = ""
        If rpY.Text.StartsWith("followup") Then
            tT = "To first adressee (To-recipient) only..."
            If sender Is ReplyAllButton Then tT = "To both first adressee (To-recipient) And CC-recipients..."
        Else
            tT = "To sender only..."
            If sender Is ReplyAllButton Then tT = "To both sender And other recipients (CC-recipients included)..."

        End If
        ' Texts meant for one recipient belong to ReplySenderButton; every other text goes to
        ' ReplyAllButton's tooltip.
        If tT.StartsWith("To sender") OrElse tT.StartsWith("To first") Then
            If Not IsNothing(inFO1) AndAlso inFO1.GrRgl.atMelding <> "" AndAlso rpY.Text.StartsWith("followup") Then
                If ModifierKeys = Keys.Control Then

                    ToolTip1.SetToolTip(ReplySenderButton, "followup without attachments " & tT)
                Else
                    ToolTip1.SetToolTip(ReplySenderButton, "followup With attachments " & tT & vbLf & vbLf & "Ctrl-click = without attachments...")
                End If
            ElseIf Not rpY.Text.StartsWith("followup") Then
                If ModifierKeys = Keys.Shift Then
                    ToolTip1.SetToolTip(ReplySenderButton, "notification Of receipt " & vbLf & tT)
                Else
                    ToolTip1.SetToolTip(ReplySenderButton, "reply " & tT & vbLf & vbLf & "Shift-click = notification Of receipt...")
                End If
            End If
        Else
            If Not IsNothing(inFO1) AndAlso inFO1.GrRgl.atMelding <> "" AndAlso rpY.Text.StartsWith("followup") Then
                If ModifierKeys = Keys.Control Then

                    ToolTip1.SetToolTip(ReplyAllButton, "followup without attachments " & tT)
                Else
                    ToolTip1.SetToolTip(ReplyAllButton, "followup With attachments " & tT & vbLf & vbLf & "Ctrl-click = without attachments...")
                End If
            ElseIf Not rpY.Text.StartsWith("followup") Then
                If ModifierKeys = Keys.Shift Then
                    ToolTip1.SetToolTip(ReplyAllButton, "notification Of receipt " & vbLf & tT)
                Else
                    ToolTip1.SetToolTip(ReplyAllButton, "reply " & tT & vbLf & vbLf & "Shift-click = notification Of receipt...")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears both tooltips, because either button's text may have been set.
    ''' </summary>
    Private Sub ReplyButtons_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplyAllButton.MouseLeave, ReplySenderButton.MouseLeave
        knopHover = Nothing
        ToolTip1.SetToolTip(ReplySenderButton, "")
        ToolTip1.SetToolTip(ReplyAllButton, "")

    End Sub
    ''' <summary>
    ''' While the mouse is still over the same button, pressing or releasing Ctrl or Shift re-runs
    ''' its MouseEnter handler. This makes the tooltip follow the current modifier keys without
    ''' moving the mouse.
    ''' </summary>
    Private Sub ForwardEnReplyButtons_KeyUpEnDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ReplyAllButton.KeyUp, ReplyAllButton.KeyDown, ReplySenderButton.KeyUp, ReplySenderButton.KeyDown, ForwardButton.KeyUp, ForwardButton.KeyDown
        Dim kN = CType(sender, Button)
        kN.Focus()

        If Not IsNothing(knopHover) Then
            If e.KeyCode = Keys.ControlKey OrElse e.KeyCode = Keys.ShiftKey Then
                If knopHover Is sender Then
                    Select Case kN.Name
                        Case "ForwardButton"
                            ForwardButton_MouseEnter(sender, Nothing)
                        Case Else
                            ReplyButtons_MouseEnter(sender, Nothing)
                    End Select
                End If
            End If
        End If

    End Sub
#End Region 'knoppen met toolbuttontekst

#Region "rtb-wb en SplitberichtEnLinkerGrid splitter enz"

    ''' <summary>
    ''' Polling loop for the mail form roles. It handles a pending back-navigation, counts down the
    ''' skin labels, shows or hides the plus labels, and then collapses or reopens the tree, message
    ''' and grid splitters depending on where the mouse is. A panel whose pin picture box has an
    ''' Image is left alone.
    ''' </summary>
    Private Sub PinTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinTimer.Tick
        If Me.Name = "SysForm" OrElse Me.Name = "MailForm" Then
            ' A non-null WB.Tag marks a pending back step, which is cleared only after GoBack
            ' actually runs.
            If WB.Tag IsNot Nothing Then
                If WB.CanGoBack Then
                    WB.GoBack()
                    WB.Tag = Nothing
                End If
            End If
            If slZb > 0 Then
                If slZb < 5 Then slZb -= 1
                If slZb < 1 Then ToggleSkinLabels(False)
            End If
            ' When the cursor is over another window, the plus labels are hidden. They are shown
            ' again only when biTree is set, and that also resets biTree. Errors are swallowed.
            Try
                If BuForm() Then
                    PlusLbl1.Hide() : PlusLbl2.Hide()
                ElseIf biTree AndAlso Not PlusLbl1.Visible Then
                    PlusLbl1.Show() : PlusLbl2.Show() : biTree = False
                End If
            Catch ex As Exception
            End Try

            Dim spLC As SplitContainer = SplitTREE

            If Me.Name = "SysForm" Then

                ' Nothing is done while the background worker runs or the context menu is open.
                ' The tree collapses once the mouse leaves its panel, provided the grid has rows.
                ' When it is collapsed, it reopens as the mouse enters a 20-pixel strip at the
                ' left edge. Mode 4 also moves the cursor 50 pixels right, into the reopened
                ' panel.
                If Not BW.IsBusy AndAlso Not ContextMenuStrip1.Visible Then
                    If Not IsNothing(inFO1) AndAlso IsNothing(PinPb1.Image) AndAlso Not spLC.Panel1Collapsed Then
                        If Not inTro AndAlso GRID.RowCount <> 0 AndAlso MuisBuiten(spLC.RectangleToScreen(New Rectangle(0, 0, spLC.SplitterDistance, spLC.Height))) Then
                            OpenOfTogglePanel(SplitTREE, spLC.Panel1Collapsed, 3)

                        End If
                    ElseIf spLC.Panel1Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(0, 0, 20, spLC.Height))) Then
                        OpenOfTogglePanel(SplitTREE, spLC.Panel1Collapsed, 4)
                    End If

                End If
                spLC = Nothing
            End If

            ' The right-hand message panel collapses when the mouse leaves the area from the
            ' splitter to 85 pixels past the right edge. It reopens when the mouse enters a
            ' 35-pixel strip at the right edge, starting 1 pixel in when maximized and 5 pixels
            ' otherwise. Passing False skips the BuForm check.
            spLC = SplitRTBenWB
            If RTB.Text <> "" Then
                Try
                    If IsNothing(PinPb2.Image) AndAlso Not spLC.Panel2Collapsed AndAlso MuisBuiten(spLC.RectangleToScreen(New Rectangle(spLC.SplitterDistance, 0, spLC.Width - spLC.SplitterDistance + 85, spLC.Height)), False) Then
                        OpenOfTogglePanel(SplitRTBenWB, spLC.Panel2Collapsed, 6)
                    ElseIf spLC.Panel2Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(spLC.Width + CInt(IIf(WindowState = FormWindowState.Maximized, -1, -5)), 0, 35, spLC.Height)), False) Then
                        ' When emailDataAlleenMetControl is set, the panel only reopens while Ctrl
                        ' is held.
                        If Not emailDataAlleenMetControl OrElse ModifierKeys = Keys.Control Then  'alle tabs openen wil emailDataAlleenMetControl = True
                            OpenOfTogglePanel(SplitRTBenWB, spLC.Panel2Collapsed, 7)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
            spLC = Nothing

            If Me.Name = "SysForm" Then
                spLC = SplitGRID

                ' This only applies when the grid rows plus 36 pixels are taller than the
                ' splitter's top panel. Hovering the rows collapses the lower panel. Hovering
                ' below the rows, or the title bar band above (at negative y), reopens it. The
                ' second row's height serves as the row height: with 22-pixel rows and 10 rows,
                ' the reopen strip starts at 264, or at the panel height minus 20 if that is
                ' smaller, and is at least 20 pixels tall.
                If GRID.Rows.GetRowsHeight(DataGridViewElementStates.None) + 36 > spLC.SplitterDistance AndAlso Not BuForm() Then
                    If IsNothing(PinPb3OW.Image) AndAlso Not spLC.Panel1Collapsed AndAlso Not spLC.Panel2Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(0, 0, spLC.Width + 4, spLC.SplitterDistance)), False) Then
                        OpenOfTogglePanel(SplitGRID, spLC.Panel2Collapsed, 1)
                    ElseIf spLC.Panel2Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(0, Math.Min( _
                            GRID.Rows(1).Height * (GRID.RowCount + 2), spLC.Height - 20), _
                             spLC.Width + 4, Math.Max(spLC.Height - GRID.Rows(1).Height * (GRID.RowCount + 2), 20))), False) Then
                        OpenOfTogglePanel(SplitGRID, spLC.Panel2Collapsed, 2)
                    ElseIf spLC.Panel2Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(0, -SplitTITELBALK.SplitterDistance, spLC.Width + 4, SplitTITELBALK.SplitterDistance)), False) Then
                        OpenOfTogglePanel(SplitGRID, spLC.Panel2Collapsed, 2)
                    End If
                End If
                ' The top panel collapses when the mouse leaves the area above the splitter plus
                ' 50 pixels, but not while busy. It reopens from a 15-pixel strip along the top
                ' that stops 90 pixels before the right edge. Mode 5 then moves the cursor 50
                ' pixels down.
                If IsNothing(PinPb4OW.Image) AndAlso Not beziG AndAlso Not BW.IsBusy AndAlso Not spLC.Panel1Collapsed AndAlso Not spLC.Panel2Collapsed AndAlso MuisBuiten(spLC.RectangleToScreen(New Rectangle(0, 0, spLC.Width, spLC.SplitterDistance + 50)), False) Then
                    OpenOfTogglePanel(SplitGRID, spLC.Panel1Collapsed)

                ElseIf spLC.Panel1Collapsed AndAlso MuisBinnen(spLC.RectangleToScreen(New Rectangle(0, 0, spLC.Width - 90, 15)), False) Then
                    OpenOfTogglePanel(SplitGRID, spLC.Panel1Collapsed, 5)
                End If
                spLC = Nothing

                ' While teLLer is positive it counts timer ticks to run the tree context menu. An
                ' open menu is hidden after more than 3 ticks, or as soon as it no longer meets an
                ' 80x80 box around the cursor. The count resets when the cursor leaves the tree.
                ' After more than tellerMax ticks over the tree, the menu is built and shown. Each
                ' automatic popup raises tellerMax by 10, up to 90.
                If Not beziG AndAlso teLLer > 0 Then
                    teLLer += 1
                    Dim cM = ContextMenuStrip1
                    If cM.Visible Then
                        If teLLer > 3 Or Not cM.RectangleToScreen(cM.ClientRectangle).IntersectsWith(New Rectangle(MousePosition.X - 60, MousePosition.Y - 50, 80, 80)) Then
                            cM.Hide() : teLLer = 0
                        End If
                    ElseIf Not TREE.RectangleToScreen(New Rectangle(0, 0, TREE.Width, TREE.Height)).IntersectsWith(New Rectangle(MousePosition.X - 40, MousePosition.Y - 40, 80, 80)) Then
                        teLLer = 0
                    ElseIf teLLer > tellerMax Then

                        tellerMax = Math.Min(90, tellerMax + 10) : teLLer = 0
                        TreeContextMaken() : cM.Show(MousePosition)

                    End If
                    cM = Nothing

                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' True when the mouse is outside rcT. When checkBuForm is set, it is also true whenever the
    ''' cursor is over some other window, so a covering window counts as "outside".
    ''' </summary>
    Private Function MuisBuiten(ByVal rcT As Rectangle, Optional ByVal checkBuForm As Boolean = True) As Boolean
        Return (checkBuForm AndAlso BuForm()) OrElse Not rcT.Contains(MousePosition)
    End Function
    ''' <summary>
    ''' The reverse test: true only when the mouse is inside rcT and, if checkBuForm is set, over
    ''' this form.
    ''' </summary>
    Private Function MuisBinnen(ByVal rcT As Rectangle, Optional ByVal checkBuForm As Boolean = True) As Boolean
        Return Not (checkBuForm AndAlso BuForm()) AndAlso rcT.Contains(MousePosition)
    End Function
    ''' <summary>
    ''' colD is ByRef, so passing a splitter's Panel1Collapsed or Panel2Collapsed property writes
    ''' the new value back to that property when the call returns. With zB False the state is
    ''' toggled. With zB True, colD becomes False, which always opens the panel. exTra selects side
    ''' effects: padding, cursor nudges, or showing the view labels.
    ''' </summary>
    Private Sub OpenOfTogglePanel(ByVal spLC As SplitContainer, ByRef colD As Boolean, Optional ByVal exTra As Integer = 0, Optional ByVal zB As Boolean = False)
        With spLC
            If Not zB Then zB = colD
            colD = Not zB
            Dim pK = MousePosition

            Select Case exTra
                Case 1
                    ' Adds the remainder of the height divided by 18 to the bottom padding. For
                    ' example, a 400-pixel panel gives 400 Mod 18 = 4, so the bottom padding
                    ' becomes 40.
                    Dim cor = .Panel1.Height Mod 18
                    .Panel1.Padding = New Padding(0, 20, 0, 36 + cor) : GRID.Focus()

                Case 2
                    .Panel1.Padding = New Padding(0, 20, 0, 0)


                Case 4

                    SetCursorPos(pK.X + 50, pK.Y)
                Case 5
                    SetCursorPos(pK.X, pK.Y + 50)
                Case 6
                    InstellenSplitOnderGrid(False)
                Case 7
                    InstellenSplitOnderGrid(True)
                    ' In a window that is not maximized, with the grid's lower panel open, the
                    ' cursor is moved 130 pixels left before the split is laid out again.
                    If Me.WindowState <> FormWindowState.Maximized AndAlso Not SplitGRID.Panel2Collapsed Then SetCursorPos(pK.X - 130, pK.Y)
                    SplitRTBenWB_Resize(SplitRTBenWB, Nothing)
            End Select
        End With
    End Sub


    ''' <summary>
    ''' The HTML and text view labels are shown when requested, and always while PinPb2 is pinned
    ''' (has an Image).
    ''' </summary>
    Private Sub InstellenSplitOnderGrid(Optional ByVal zB As Boolean = False)
        If Not IsNothing(PinPb2.Image) Then
            zB = True
        End If
        LblHTMLview.Visible = zB : LblTEXTview.Visible = zB

    End Sub
    ''' <summary>
    ''' Walks from the window under the cursor up its GetParent chain. It returns False as soon as
    ''' this form's handle appears. It returns True when the chain reaches the form's own parent or
    ''' stops changing, for example after GetParent yields zero twice. Any error also returns True.
    ''' </summary>
    Private Function BuForm() As Boolean

        Dim vorigeWin As IntPtr, frM = Me.Handle, pArnt = GetParent(frM), mOUSEwIN As IntPtr = WindowFromPoint(MousePosition)

        On Error GoTo bijFout
        While Not mOUSEwIN = pArnt AndAlso Not mOUSEwIN = vorigeWin
            If mOUSEwIN = frM Then
                Return False
            Else
                vorigeWin = mOUSEwIN
            End If
            mOUSEwIN = GetParent(mOUSEwIN)
        End While
        Return True
bijFout:
        Return True
    End Function

    Private Sub PinPb_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinPb1.MouseHover, PinPb3OW.MouseHover, PinPb2.MouseHover, PinPb4OW.MouseHover
        KiesPin(CType(sender, PictureBox))
    End Sub
    Private Sub PinPB_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinPb1.MouseLeave, PinPb3OW.MouseLeave, PinPb2.MouseLeave, PinPb4OW.MouseLeave
        PbClear(CType(sender, PictureBox))
    End Sub
    ''' <summary>
    ''' TogglePb runs here. Whether a pin's Image is set is exactly what PinTimer_Tick checks before
    ''' collapsing that pin's panel automatically.
    ''' </summary>
    Private Sub PinPB_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PinPb1.MouseClick, PinPb3OW.MouseClick, PinPb2.MouseClick, PinPb4OW.MouseClick
        TogglePb(CType(sender, PictureBox))
    End Sub

    Private Sub RTB_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB.ClientSizeChanged
        ' Keeps PinPb2 41 pixels in from the RTB's right edge as the RTB is resized.
        PinPb2.Left = RTB.Width - 41
    End Sub

    Private Sub SplitBOVENGRID_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitBOVENGRID.ClientSizeChanged
        ' Both grid pins share one x position, 30 pixels from the right edge; the search box is
        ' laid out again for the new width.
        PinPb4OW.Left = SplitBOVENGRID.Width - 30
        PinPb3OW.Left = PinPb4OW.Left


        SearchBoxInstellen()

    End Sub
    Private Sub RTB_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RTB.LinkClicked
        Dim uR As Uri = Nothing
        If Not Uri.TryCreate(e.LinkText, UriKind.Absolute, uR) Then
            If Not Uri.TryCreate("http://" & e.LinkText, UriKind.Absolute, uR) Then Exit Sub
        End If
        If uR.IsFile OrElse uR.IsUnc Then Exit Sub
        System.Diagnostics.Process.Start(uR.AbsoluteUri)
    End Sub

    Private Sub SplitRTBenWB_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitRTBenWB.Paint
        Dim spC = CType(sender, SplitContainer)
        ' Fills the splitter's display rectangle with a horizontal gradient from white to the
        ' accent colour accKl.
        Gradient(spC, e.Graphics, LinearGradientMode.Horizontal, 0, Color.White, accKl, spC.DisplayRectangle)

    End Sub

#End Region

#Region "settings en printen"
    ''' <summary>
    ''' Opens the settings dialog on its second tab, and the account is only reprocessed when the
    ''' dialog returns OK. The compact check runs whatever the result, so compact mode is toggled
    ''' whenever comPact no longer matches its default. The dialog is disposed explicitly because
    ''' ShowDialog does not dispose it.
    ''' </summary>
    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsButton.Click
        Dim dgX As New Dialog1
        dgX.Text = "PaleMail  -  settings"
        dgX.TabControl1.SelectedTab = dgX.TabPage2
        If dgX.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            NieuwOfGewijzAccount()
        End If

        If comPact <> comPactDefault Then
            CompactToggelen()
        End If
        dgX.Dispose()
        ZoMogelijkFocus(GRID)

    End Sub
    Private Sub PrintPreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewButton.Click
        ' Focuses and selects the browser control, then processes pending messages so the focus
        ' change takes effect before the print dialog opens.
        ZoMogelijkFocus(WB)
        WB.Select()
        Application.DoEvents()

        PrintMetDialoog()
    End Sub
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click

        SaveFileDialog1.Title = "Printing e-mail to pdf. Choose path and name for the pdf..."
        ' The last directory chosen is kept in vorDirPdf and offered again next time.
        SaveFileDialog1.InitialDirectory = vorDirPdf
        SaveFileDialog1.DefaultExt = "pdf"

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim pdFfile = SaveFileDialog1.FileName
            vorDirPdf = My.Computer.FileSystem.GetFileInfo(pdFfile).Directory.FullName
            ' The Try only catches exceptions raised before PrintPdfAsync returns.
            Try
                PrintPdfAsync(pdFfile)
            Catch ex As Exception

            End Try
        End If
        ZoMogelijkFocus(GRID)

    End Sub
#End Region

#Region "back"

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click

        ' Goes back in the browser history unless there is none or Ctrl is held. Otherwise it
        ' reloads the saved HTML copy of the current mail from the common application data folder
        ' and hides BackButton. Hiding the button fires BackButton_VisibleChanged, which lays out
        ' the button row again.
        If WB.CanGoBack AndAlso ModifierKeys <> Keys.Control Then
            WB.GoBack()

        Else
            Try
                Navigeerwb(Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
            Catch ex As Exception

            End Try
            BackButton.Visible = False

        End If
        If Not [Focused] Then Activate()
    End Sub
    Private Sub BackButton_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.VisibleChanged
        PanelMetAlleKnoppen.SuspendLayout()

        ' The filler label beside BackButton follows its visibility. Layout is suspended so the
        ' redistribution happens in a single pass.
        OpvulLabelBack.Visible = BackButton.Visible
        KnoppenVerdelen()
        PanelMetAlleKnoppen.ResumeLayout()
    End Sub

    ''' <summary>
    ''' WwDialog receives its title in Text and an initial value in Tag, and hands the entered value
    ''' back through Tag. inV becomes "" when Tag is Nothing. The DialogResult is read before
    ''' Dispose, and the form is disposed because ShowDialog leaves it alive.
    ''' </summary>
    Private Function SleutelDialoog(ByRef inV As String, Optional ByVal tiT As String = "", Optional ByVal tG As String = "") As DialogResult
        Dim wD As New WwDialog
        wD.Text = tiT : wD.Tag = tG

        wD.ShowDialog()

        If wD.Tag Is Nothing Then
            inV = ""
        Else
            inV = wD.Tag.ToString
        End If
        Dim res As DialogResult = wD.DialogResult
        wD.Dispose()
        Return res

    End Function

#End Region

End Class
