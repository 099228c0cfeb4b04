' Handles mouse, keyboard, drawing and drag-and-drop for the folder tree TREE. MouseMove keeps
' activNode set to the node under the pointer through InstellenActivNode. A click then selects
' that node through NaTREE_AfterSelect, which turns account and empty system nodes into a child
' node before loading. DrawNode paints every node from the shared state teopNode, activNode,
' geelTonen and actiV. A drag is armed in MouseDown and started in MouseMove with a "FullPath
' Chr(29) Index" string, judged in DragOver by dragDropBetreft and carried out in DragDrop. The
' beziG flag keeps InstellenActivNode from running while a fetch or drop is busy.
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "TREE"

    ''' <summary>
    ''' Ctrl+click fetches mail. A left click first lets HitKruisje toggle a plus box, then selects
    ''' the hovered node. Clearing klaarVoorTreeDrag cancels any drag armed in MouseDown.
    ''' </summary>
    Private Sub TREE_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TREE.MouseClick
        Dim ctrl = (ModifierKeys = Keys.Control)
        klaarVoorTreeDrag = False
        If ctrl Then
            'mail ophalen voor één account of voor alle accounts per link
            MailOphalenPerAccountOfAlles()
        ElseIf e.Button = MouseButtons.Left Then
            HitKruisje(e.Location, True)
            If Not activNode Is Nothing Then
                teopNode = activNode
                NaTREE_AfterSelect(teopNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on activNode and overwrites it with its level-2 ancestor. It sets which account gets
    ''' priority, calls the timer handler directly, then flashes the node yellow for half a second.
    ''' </summary>
    Private Sub MailOphalenPerAccountOfAlles()
        ' A Ctrl+click beside the nodes leaves no node to fetch for.
        If activNode Is Nothing Then Exit Sub
        ' While beziG is True, InstellenActivNode exits at once, so hovering cannot move activNode
        ' during the fetch and flash.
        beziG = True
        'mail ophalen:
        While activNode.Level > 2
            ' Example: a level-4 node climbs twice to its level-2 ancestor.
            activNode = activNode.Parent
            Application.DoEvents()
        End While
        ' And binds tighter than OrElse, so this reads (index 0 at level 1) or (index 1 at level
        ' 0). Either node means all accounts.
        If activNode.Index = 0 AndAlso activNode.Level = 1 OrElse activNode.Index = 1 AndAlso activNode.Level = 0 Then
            voorrangsMailIndex = -1
            alleMailVoorrang = True
        Else
            ' Any other node leaves voorrangsMailIndex as it was.
            If activNode.Index >= 0 AndAlso activNode.Index <= accUB AndAlso activNode.Level = 2 Then
                voorrangsMailIndex = activNode.Index
            End If
        End If

        'MailTimer_Tick ophalen
        MailTimer_Tick(MailTimer, Nothing)

        ' geelTonen makes DrawNode highlight activNode. Thread.Sleep blocks the UI thread so the
        ' highlight stays up for 500 ms before it is redrawn plain.
        geelTonen = True
        TREE.Refresh()
        Thread.Sleep(500)
        geelTonen = False
        TREE.Refresh()
        beziG = False
    End Sub

    ''' <summary>
    ''' Returns True when muisPt lies in the plus box of an expandable node. Only with
    ''' expanDcollapsE does it also toggle the node. InstellenActivNode calls it without toggling,
    ''' just to pick the hand cursor. Any exception gives False.
    ''' </summary>
    Private Function HitKruisje(ByVal muisPt As Point, Optional expanDcollapsE As Boolean = False) As Boolean
        Dim trHit = TREE.HitTest(muisPt)
        If trHit.Location = TreeViewHitTestLocations.Indent Then
            Try
                Dim n As TreeNode = trHit.Node
                ' Only nodes below level 2 that have children and no "sys" name get a plus box,
                ' matching what DrawNode paints.
                If n.Nodes.Count > 0 AndAlso n.Level > 2 AndAlso Not n.Name.StartsWith("sys") Then
                    If RctPlusje(n.Bounds).Contains(muisPt) Then
                        If expanDcollapsE Then
                            If n.IsExpanded Then n.Collapse() Else n.Expand()

                            ' DrawNode places the count column at nTreeW(getoondLevel), and
                            ' PlusLbl22 shows its text from getoondLevel, so the deepest shown
                            ' level is recomputed after each toggle.
                            getoondLevel = HoogsteLevel(Nothing)

                            CheckTreeWidth(Nothing, Nothing)
                            TREE.Refresh()
                        End If
                        Return True
                    End If
                End If
                n = Nothing
            Catch ex As Exception
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' Any button but the right toggles compact mode. The floating labels are then hidden, because
    ''' their positions are stale.
    ''' </summary>
    Private Sub PlusLbl11_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PlusLbl11.MouseClick
        If Not e.Button = MouseButtons.Right Then CompactToggelen() : TREE_VerticalScroll(TREE)
    End Sub

    Private Sub PlusLbl22_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PlusLbl22.MouseClick
        ' The same pattern as PlusLbl11, for expanding or collapsing the tree.
        If Not e.Button = MouseButtons.Right Then TreeExpandToggelen(False, False) : TREE_VerticalScroll(TREE)
    End Sub

    ''' <summary>
    ''' Scrolling, arrow keys and label clicks all hide both floating labels. Their VisibleChanged
    ''' handler then sets biTree to False.
    ''' </summary>
    Private Sub TREE_VerticalScroll(ByVal sender As TreeView) Handles TREE.VerticalScroll
        PlusLbl1.Hide()
        PlusLbl2.Hide()
    End Sub

    Private Sub TREE_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TREE.PreviewKeyDown
        Select Case e.KeyData
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                TREE_VerticalScroll(TREE)
        End Select
    End Sub

    ''' <summary>
    ''' Centres a shown label in the visible part of its section, clipped to the shown rows at 17
    ''' pixels each. PlusLbl1 uses the span from accNode to 34 pixels above archNode, and PlusLbl2
    ''' the span from archNode to laatsteNode. Example: tOp 40 and bOt 140 give 40 - 10 + 50 = 80.
    ''' Any exception leaves the label where it was.
    ''' </summary>
    Private Sub PlusLbl_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlusLbl2.VisibleChanged, PlusLbl1.VisibleChanged
        If inTro Then Exit Sub
        Dim plusLbl As Label = sender
        Try
            If Not plusLbl.Visible Then biTree = False : Exit Sub
            Dim tOp As Integer = 0
            Dim bOt As Integer = 0
            If sender Is PlusLbl1 Then
                tOp = Math.Max(TREE.TopNode.Bounds.Top, accNode.Bounds.Top)
                bOt = Math.Min(archNode.Bounds.Top - 34, TREE.TopNode.Bounds.Top + TREE.VisibleCount * 17)
                ' While comPact is True the label offers "(+)".
                PlusLbl11.Text = IIf(comPact, "(+)", "(‒)").ToString
            Else
                tOp = Math.Max(TREE.TopNode.Bounds.Top, archNode.Bounds.Top)
                bOt = Math.Min(TREE.TopNode.Bounds.Top + TREE.VisibleCount * 17, laatsteNode.Bounds.Top)
                ' While fewer than four levels are shown, the label offers "(+)".
                PlusLbl22.Text = IIf(getoondLevel < 4, "(+)", "(‒)").ToString
            End If
            ' When the section is scrolled out of view, tOp exceeds bOt and the label is parked at
            ' -100, off the control.
            If tOp > bOt Then tOp = -100 Else tOp += (-10) + (bOt - tOp) \ 2
            plusLbl.Top = tOp
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Whenever TREE's selection changes, TREEsys loses its selected node and the search box is
    ''' emptied. The real selection work runs in NaTREE_AfterSelect, called from MouseClick.
    ''' </summary>
    Private Sub TREE_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TREE.AfterSelect
        TREEsys.SelectedNode = Nothing
        ZoekTb.Text = ""
    End Sub

    ''' <summary>
    ''' Works out which node to open. The address book node opens the address book. An account node
    ''' recurses into its first child. A system child of an account whose Tag is Nothing or "0"
    ''' recurses into its own first child when doorNaarDochter is True. The Catch also absorbs nodes
    ''' that lack a parent or a first child.
    ''' </summary>
    Private Sub NaTREE_AfterSelect(ByVal eNode As TreeNode, Optional ByVal doorNaarDochter As Boolean = True)
        ResetZoekFunctie()
        AantalTreeNodeTag(eNode, True, True)
        Try
            If eNode.Name = "sysemailaddressbookgeensub" Then
                teopNode = eNode
                VerplaatsNewNaarRead()
                geopNode = teopNode
                TREEsys.Refresh()
                AdresBoekOpenen()
                Exit Sub
            Else
                AdresboekSluiten()
                If eNode.Name.StartsWith("sysaccount") Then
                    ' Example chain: account, then its first folder, then that folder's first
                    ' child if the folder's tag is empty or "0".
                    teopNode = eNode.FirstNode
                    NaTREE_AfterSelect(teopNode)
                    Exit Sub
                ElseIf eNode.Name.StartsWith("sys") AndAlso eNode.Parent.Name.StartsWith("sysaccount") Then
                    If IsNothing(eNode.Tag) OrElse eNode.Tag.ToString = "0" Then
                        If doorNaarDochter Then teopNode = eNode.FirstNode : NaTREE_AfterSelect(teopNode) : Exit Sub
                    End If
                End If
                'Gewone selectie--------------------------------------------------------------------
            End If
        Catch
        End Try
        TREEsys.Refresh()
        ' Nothing is reloaded when the node is already the opened one in geopNode.
        If Not eNode.Equals(geopNode) Then
            curAccIdx = -1
            ' Climbs to the account ancestor to set curAccIdx, stopping below level 2. curAccIdx
            ' stays -1 for nodes outside the accounts branch.
            If teopNode.FullPath.Contains("\E-mail accounts\") Then
                Dim accN As TreeNode = teopNode
                ' The length test comes first so Substring never runs on a name shorter than ten
                ' characters while climbing.
                While accN.Name.Length < 10 OrElse Not accN.Name.Substring(0, 10) = "sysaccount"
                    accN = accN.Parent
                    If accN.Level < 2 Then Exit While
                    Application.DoEvents()
                End While
                If accN.Name.Substring(0, 10) = "sysaccount" Then curAccIdx = accN.Index
            End If
            BwVrijmaken(BWsys) : fileNm = ""
            ' With doorNaarDochter False, the node is only stored in treeLadenNODE and not loaded
            ' here.
            If doorNaarDochter Then
                TreeLaden(eNode)
            Else
                treeLadenNODE = eNode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Owner-draws one node in this order: background, plus or minus text, label (blank, selected,
    ''' account header or plain), a highlight overlay for activNode, the count column from the Tag,
    ''' then the trash image. On Error Resume Next skips a failing step and drawing goes on.
    ''' </summary>
    Private Sub TREE_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TREE.DrawNode
        On Error Resume Next
        Dim geelOfActiv As Boolean = geelTonen OrElse actiV
        If inTro Then Exit Sub
        ' Mono fills the node's text box (Node.Bounds) white before this event; Windows leaves the tree's colour.
        e.Graphics.FillRectangle(bcBr, e.Node.Bounds)
        Dim plusMin As String = ""
        If e.Node.Level > 2 AndAlso Not e.Node.Name.StartsWith("sys") AndAlso e.Node.Nodes.Count > 0 Then
            If e.Node.IsExpanded Then
                plusMin = "(‒)"
            Else
                plusMin = "(+)"
            End If
        End If

        Dim n As TreeNode = e.Node
        ' getoondLevel is clamped to the array bound. After a folder drop, nTreeW has one element
        ' and getoondLevel is 100, so Min(100, 0) picks index 0.
        Dim rghtX As Integer = nTreeW(System.Math.Min(getoondLevel, UBound(nTreeW)))
        Dim rgHtBon As New Rectangle(rghtX, e.Bounds.Y, nAantW, e.Bounds.Height)

        'hoofd en subnode tekst
        Dim tExtSchaaL! = 1
        Dim fNT As Font = TREE.Font
        Dim tekstKl As Color = fKl
        ' skiN is forced to at least 1 before it indexes verzKlSkin.
        If skiN < 1 Then skiN = 1
        If e.Node.Name.StartsWith("sysout") OrElse e.Node.Name.StartsWith("syssent") Then tekstKl = verzKlSkin(skiN)
        ' Account headers are drawn bold, and their text box is 1.2 times the node width.
        If e.Node.Name.StartsWith("sysaccount") Then tExtSchaaL = 1.2 : fNT = fTbold
        Dim rTxtX As Integer = e.Bounds.X
        Dim rTxtY As Integer = e.Bounds.Y + 1
        Dim rTxtW As Integer = e.Bounds.Width * tExtSchaaL
        Dim rTxtH As Integer = e.Bounds.Height - 1
        Dim rTxT As New Rectangle(rTxtX, rTxtY, rTxtW, rTxtH)


        If e.Node.Name = "sysblancogeensub" Then

            e.Graphics.FillRectangle(bcBr, e.Bounds)

        ElseIf e.Node.Equals(teopNode) Then

            If Not e.Node.Name.StartsWith("sysout") AndAlso Not e.Node.Name.StartsWith("syssent") Then tekstKl = selFkl
            e.Graphics.FillRectangle(selBr, rTxT)
            TextRenderer.DrawText(e.Graphics, e.Node.Text, fNT, e.Bounds, tekstKl, Color.Empty, TextFormatFlags.VerticalCenter)

        ElseIf e.Node.Name.StartsWith("sysaccount") Then

            ' A collapsed account that holds the selected node is filled with selBr, so the
            ' selection stays visible while its node is hidden.
            If Not e.Node.IsExpanded AndAlso Not IsNothing(teopNode) AndAlso teopNode.FullPath.Contains(e.Node.FullPath) Then
                e.Graphics.FillRectangle(selBr, rTxT)
            Else
                e.Graphics.FillRectangle(accBr, rTxT)
            End If
            TextRenderer.DrawText(e.Graphics, e.Node.Text, fNT, rTxT, selFkl, Color.Empty, TextFormatFlags.Default)
            If Not e.Node.IsExpanded Then
                ' A collapsed account shows the count of its first child when that is at least 1,
                ' otherwise its first grandchild's numeric tag. Otherwise the account node itself
                ' supplies the count.
                If IsNumeric(e.Node.FirstNode.Tag) AndAlso CInt(e.Node.FirstNode.Tag) >= 1 Then
                    n = e.Node.FirstNode
                ElseIf IsNumeric(e.Node.FirstNode.FirstNode.Tag) Then
                    n = e.Node.FirstNode.FirstNode
                End If

            End If
        End If

        ' And binds tighter than Or: the overlay shows on activNode while the context menu is
        ' open, or while geelTonen or actiV is set.
        If e.Node.Equals(activNode) AndAlso ContextMenuStrip1.Visible Or e.Node.Equals(activNode) AndAlso geelOfActiv Then

            Dim activTekstKl As Color = tekstKl
            ' Even skins and skin 3 use dark slate grey for highlighted text.
            If (skiN Mod 2 = 0) Or skiN = 3 Then activTekstKl = Color.DarkSlateGray
            ' Selected and account nodes get the overlay inset by one pixel, so their fill shows
            ' as a border. Other nodes have their background cleared first.
            If (Not IsNothing(teopNode) AndAlso e.Node.Equals(teopNode)) OrElse e.Node.Name.StartsWith("sysaccount") Then
                rTxT = New Rectangle(rTxT.X + 1, rTxT.Y + 1, rTxT.Width - 2, rTxT.Height - 2)
                'Tekst B/W
                If Not IsNothing(teopNode) AndAlso e.Node.Equals(teopNode) Then
                    activTekstKl = selBkl
                ElseIf Not e.Node.IsExpanded AndAlso Not IsNothing(teopNode) AndAlso teopNode.FullPath.Contains(e.Node.FullPath) Then
                    activTekstKl = selBkl
                Else
                    activTekstKl = accKl
                End If

            Else
                e.Graphics.FillRectangle(bcBr, e.Bounds)
            End If
            e.Graphics.FillRectangle(activBr, rTxT)
            ' IIf returns Object, so the rectangle and the flags are converted at run time.
            TextRenderer.DrawText(e.Graphics, e.Node.Text, fNT, IIf(e.Node.Name.StartsWith("sysaccount"), rTxT, e.Bounds), activTekstKl, Color.Empty, IIf(e.Node.Name.StartsWith("sysaccount"), TextFormatFlags.Default, TextFormatFlags.VerticalCenter))
        ElseIf Not e.Node.Equals(teopNode) AndAlso Not e.Node.Name.StartsWith("sysaccount") Then
            TextRenderer.DrawText(e.Graphics, e.Node.Text, fNT, e.Bounds, tekstKl, Color.Empty, TextFormatFlags.VerticalCenter)
        End If

        'plusteken 
        fNT = TREE.Font '(zonder + expandable aan node van acountlijn)
        If Not plusMin = "" Then TextRenderer.DrawText(e.Graphics, plusMin, fNT, RctPlusje(e.Bounds), fKl, pKl, TextFormatFlags.VerticalCenter)

        ' A count is drawn only when the Tag is numeric and at least 1. Its colour and backing
        ' fill depend on the counted node's name.
        If Not IsNothing(n.Tag) AndAlso IsNumeric(n.Tag) AndAlso CInt(n.Tag.ToString) >= 1 Then

            If n.Name = "sysinnewgeensub" Then
                e.Graphics.FillRectangle(newBr, New Rectangle(rgHtBon.X + 4, rgHtBon.Y + 1, rgHtBon.Width - 4, rgHtBon.Height - 1))
                tekstKl = newFkl

            ElseIf n.Name = "sysoutnewgeensub" Then
                e.Graphics.FillRectangle(conceptBr, New Rectangle(rgHtBon.X + 4, rgHtBon.Y + 1, rgHtBon.Width - 4, rgHtBon.Height - 1))
                tekstKl = Color.DodgerBlue

            ElseIf n.Name = "syssentgeensub" Then
                tekstKl = verzKlSkin(skiN)
            Else
                tekstKl = TREE.ForeColor
            End If
            TextRenderer.DrawText(e.Graphics, n.Tag.ToString, fNT, rgHtBon, tekstKl, Color.Empty, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
        End If
        ' Draws a 15 by 15 trash image just right of the recycle node's label.
        If e.Node Is recycNode Then e.Graphics.DrawImage(trashImg, New Rectangle(e.Bounds.X + e.Bounds.Width + 2, e.Bounds.Y + 1, 15, 15))


    End Sub

    ''' <summary>
    ''' A right button builds the context menu. Other buttons arm a drag only for account nodes
    ''' (dragDropBetreft 3) or nodes with an empty Name (2).
    ''' </summary>
    Private Sub TREE_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TREE.MouseDown
        If IsNothing(activNode) Then
            Exit Sub
        ElseIf e.Button = MouseButtons.Right Then
            TreeContextMaken()
        Else

            ' Strings.Left returns the whole name when it is shorter than ten characters, so short
            ' names do not throw.
            dragDropBetreft = IIf(Strings.Left(activNode.Name, 10) = "sysaccount", 3, 2)
            If dragDropBetreft <> 2 OrElse activNode.Name = "" Then
                dragNode = activNode
                klaarVoorTreeDrag = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Releasing the button disarms the drag and clears the drag kind.
    ''' </summary>
    Private Sub TREE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TREE.MouseUp
        klaarVoorTreeDrag = False
        dragDropBetreft = 0
    End Sub

    ''' <summary>
    ''' If armed with the left button held, starts the drag. DoDragDrop blocks until the drop ends,
    ''' and the flag is reset so one press starts at most one drag.
    ''' </summary>
    Private Sub TREE_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TREE.MouseMove
        grHitInf = Nothing
        If klaarVoorTreeDrag Then
            If MouseButtons = MouseButtons.Left Then
                ' Chr(29) separates the path from the index. DragDrop splits on it: case 2 uses
                ' the path, case 3 uses the index.
                TREE.DoDragDrop(dragNode.FullPath & Chr(29) & dragNode.Index.ToString, DragDropEffects.Move)
            End If
            klaarVoorTreeDrag = False
        End If
        InstellenActivNode(e.Location, False)
        biTree = True
        ZoMogelijkFocus(TREE, False)
    End Sub

    ''' <summary>
    ''' The node counts as hovered only over its label or right of it. In drag mode it only
    ''' repaints. Otherwise it sets the cursor and the context menu and teLLer state. It exits while
    ''' the wait cursor shows or beziG is set, so calls reached through DoEvents cannot interleave.
    ''' </summary>
    Private Sub InstellenActivNode(ByVal htLoc As Point, ByVal draG As Boolean)
        If TREE.Cursor Is Cursors.WaitCursor OrElse beziG Then Exit Sub

        beziG = True
        Dim zelfdeNode As Boolean = False
        With TREE
            trHitInf = .HitTest(htLoc)
            If trHitInf.Location = TreeViewHitTestLocations.Label Or trHitInf.Location = TreeViewHitTestLocations.RightOfLabel Then
                ' zelfdeNode is True when the mouse is still on the same node as before. The
                ' menu is then kept, and a new node hides it.
                If Not draG AndAlso Not IsNothing(activNode) Then zelfdeNode = trHitInf.Node.Equals(activNode)
                activNode = trHitInf.Node
            Else
                activNode = Nothing
            End If
            If draG Then
                .Refresh() : beziG = False : Exit Sub
            End If
            If IsNothing(activNode) Then
                ' Off any node: the menu is hidden and teLLer is 0. On a new node: teLLer is 1 and
                ' the menu is hidden. On the same node, teLLer drops to 0 while the menu shows and
                ' returns to 1 after.
                Me.ContextMenuStrip1.Hide() : teLLer = 0
                If HitKruisje(htLoc) Then
                    .Cursor = Cursors.Hand
                Else
                    .Cursor = Cursors.Default
                End If


            Else
                .Cursor = Cursors.Hand
                If Not zelfdeNode Then
                    teLLer = 1 : Me.ContextMenuStrip1.Hide()
                ElseIf Me.ContextMenuStrip1.Visible Then
                    teLLer = 0
                ElseIf teLLer = 0 Then
                    teLLer = 1
                End If
            End If
        End With
        beziG = False
    End Sub


    ''' <summary>
    ''' KeyState 9 is left button (1) plus Ctrl (8), which requests a copy. The pointer is mapped
    ''' from screen to tree coordinates because DragOver reports screen positions.
    ''' </summary>
    Private Sub TREE_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TREE.DragOver
        Dim kopieren As Boolean = e.KeyState = 9
        Dim ptr As Point = TREE.PointToScreen(New Point(0, 0))

        InstellenActivNode(New Point(MousePosition.X - ptr.X, MousePosition.Y - ptr.Y), True)

        If Not activNode Is Nothing AndAlso Not e.Data Is Nothing Then

            'Grid -> Tree   ###############################################################################################################################################################
            Select Case dragDropBetreft
                Case 0, 1, 4
                    ' Grid drags need file data and may not land on the mailbox root, the accounts
                    ' root, an account, the attachments, recycler or address book node.
                    If Not e.Data.GetDataPresent(DataFormats.FileDrop) OrElse activNode.Name = "sysmyemail" OrElse activNode.Name = "sysemailaccountsgeensub" OrElse Strings.Left(activNode.Name, 10) = "sysaccount" OrElse activNode.Name = "sysemailattachmentsgeensub" OrElse activNode.Name = "sysemailrecyclergeensub" OrElse activNode.Name = "sysemailaddressbookgeensub" Then
                        GoTo GeenDrop
                    End If

                    ' A grid drag of kind 4 that only allows copying is forced to copy.
                    If dragDropBetreft = 4 AndAlso e.AllowedEffect = DragDropEffects.Copy AndAlso Not e.AllowedEffect = DragDropEffects.Move Then kopieren = True
                    'Tree -> Tree   ###############################################################################################################################################################
                Case 2
                    ' A folder may not go to its current parent or onto a node whose name ends in
                    ' "geensub".
                    If Not e.Data.GetDataPresent(DataFormats.StringFormat) OrElse activNode Is dragNode.Parent OrElse Strings.Right(activNode.Name, 7) = "geensub" Then
                        GoTo GeenDrop
                    End If
                    kopieren = False

                Case 3
                    ' An account must land on another account. The Contains test rejects the
                    ' dragged account itself. Or evaluates every operand.
                    If Not e.Data.GetDataPresent(DataFormats.StringFormat) Or e.Data.GetData(DataFormats.StringFormat).ToString.Contains(activNode.FullPath) Or Strings.Left(activNode.Name, 10) <> "sysaccount" Then
                        GoTo GeenDrop
                    End If
                    kopieren = False
            End Select
            ' actiV turns on the highlight overlay in DrawNode for an acceptable target.
            If Not actiV Then actiV = True : TREE.Refresh()

            If kopieren Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
            Exit Sub
        End If
' Rejected targets lose the highlight and refuse the drop.
GeenDrop:
        If actiV Then actiV = False : TREE.Refresh()

        e.Effect = DragDropEffects.None
    End Sub

    ''' <summary>
    ''' Entering the tree passes the drag data to FileDropEmls.
    ''' </summary>
    Private Sub TREE_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TREE.DragEnter
        FileDropEmls(e)
    End Sub

    ''' <summary>
    ''' Leaving the tree clears the highlight and the hovered node.
    ''' </summary>
    Private Sub TREE_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TREE.DragLeave
        actiV = False : activNode = Nothing : TREE.Refresh()
    End Sub

    ''' <summary>
    ''' Drops onto activNode, the last target accepted in DragOver. pAth is the target folder under
    ''' dataPath. Afterwards the target stays highlighted for a second and is then cleared.
    ''' </summary>
    Private Sub TREE_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TREE.DragDrop
        If Not activNode Is Nothing Then
            Dim treeDraggedTo As TreeNode = activNode
            Dim pAth As String = dataPath & treeDraggedTo.FullPath & "\"
            WachtCursorAan(Me)
            Select Case dragDropBetreft
                Case 0, 4
                    'Email verplaatsen van Grid naar Tree
                    For Each fLnAaM As String In flSe
                        ' Each file name in flSe is moved or copied into the target folder.
                        MoveCopyEmail(e, fLnAaM, Nothing, Nothing, pAth)
                    Next
                    GridListVastleggen()

                    AantalTreeNodeTag(treeDraggedTo, True, True)
                Case 1
                    'Attachments verplaatsen van Grid naar Tree
                    Dim flSl As New List(Of DataGridViewRow)()
                    For Each rij As DataGridViewRow In flSi
                        MoveCopyEmail(e, "", rij, flSl, pAth)
                    Next
                    ' MoveCopyEmail collects the rows handled into flSl, and those rows are then
                    ' removed from the grid.
                    VerwijderGridRegels(flSl)

                    AantalTreeNodeTag(treeDraggedTo, True, True)
                    TREEsys.Refresh()
                Case 2
                    'Node(dochter)(betkap) verplaatsen
                    Dim dragDelen As String() = Split(e.Data.GetData(DataFormats.StringFormat).ToString(), Chr(29))
                    ' Example: payload path "A\B" dropped on "C" moves dataPath & "A\B" to
                    ' dataPath & "C\B".
                    Dim oldPAth As String = dataPath & dragDelen(0)
                    Dim oldAAr As String() = Split(oldPAth, "\")
                    Dim newPAth As String = dataPath & treeDraggedTo.FullPath & "\" & oldAAr(oldAAr.Count - 1)
                    Try
                        ' AllDialogs shows the system progress dialogs and throws on cancel. The
                        ' empty Catch then skips the tree update, so a failed or cancelled move
                        ' leaves the nodes as they were.
                        My.Computer.FileSystem.MoveDirectory(oldPAth, newPAth, FileIO.UIOption.AllDialogs, FileIO.UICancelOption.ThrowException)
                        dragNode.Remove()
                        TREEsys.SuspendLayout()
                        MaakNodesBijSubDirs(treeDraggedTo)
                        TREEsys.ExpandAll()
                        ' Resets the level and width tables so LangsNodes can rebuild them for the
                        ' new folder layout.
                        leVelS = 0 : nTreeW = New Integer(0) {} : getoondLevel = 100
                        LangsNodes(True, Nothing, False, True, True, True, False)
                        TREEsys.SelectedNode = Nothing : GridClear() : ClearMail()

                    Catch : End Try
                Case 3
                    'Email account verplaatsen in lijst
                    Dim dragDelen As String() = Split(e.Data.GetData(DataFormats.StringFormat).ToString(), Chr(29))
                    ' The index from the payload and the target index are both shifted by one
                    ' before they are passed to SchrijfAccountWegAsync.
                    Dim vanPlek As Integer = CInt(dragDelen(1)) + 1
                    Dim naarPlek As Integer = treeDraggedTo.Index + 1
                    Dim stap As Integer = Math.Sign(vanPlek - naarPlek)
                    ' Example: dragging the account at index 4 onto index 1 gives vanPlek 5, naarPlek 2
                    ' and stap 1, so the calls are (5,2), (2,3), (3,4), (4,5). Dragging 1 onto 4
                    ' runs the other way with stap -1. DragOver refuses a drop of an account onto
                    ' itself, so stap is never 0 here.
                    For i = naarPlek To vanPlek Step stap
                        If i = naarPlek Then
                            SchrijfAccountWegAsync(vanPlek, i)
                        Else
                            SchrijfAccountWegAsync(i - stap, i)
                        End If
                    Next
                    WachtCursorAan(Me)
                    ' Settings are re-read after the account positions are rewritten, and then the
                    ' tree is refreshed.
                    LeesAccountSettings()
                    TreeVernieuwenAsync()
            End Select
            dragDropBetreft = 0
            If IsNothing(teopNode) Then
                TREEsys.SelectedNode = Nothing
            Else
                TREEsys.SelectedNode = teopNode
            End If
            beziG = False
            activNode = treeDraggedTo 'anders zijn sprongen van cursor niet te volgen
            HoudZichtbaar(treeDraggedTo)
            ' ResumeLayout is wrapped because only the folder case suspended layout.
            Try : TREEsys.ResumeLayout(True) : Catch ex As Exception : End Try
            TREEsys.Refresh()
            ' Blocks the UI thread for a second so the drop target stays highlighted.
            Thread.Sleep(1000)
            actiV = False
            activNode = Nothing
            TREEsys.Refresh()
            WachtCursorUit(Me)
        End If

    End Sub

    ''' <summary>
    ''' Removes the given grid rows. When they are all the rows, the grid is emptied at once, and
    ''' the status labels and mail view are reset. Otherwise rows go one by one. An empty list
    ''' returns at once. The caller's list is cleared at the end.
    ''' </summary>
    Private Sub VerwijderGridRegels(ByVal flSl As List(Of DataGridViewRow))
        'VerwijderGridRegels   (Helpt ook mee voor Verplaats met Drag en Drop van grid naar tree)

        If flSl.Count = 0 Then Exit Sub
        If flSl.Count = GRID.Rows.Count Then
            gridAutoSel = True
            GRID.RowCount = 0
            gridAutoSel = False
            StatusLbl1.Text = ""
            StatusLbl2.Text = ""
            StatusLbl3.Text = ""
            ClearMail()
            geopRow = Nothing
            AantalFilesBijwerken()
            nwGridList.Clear()
            ReplyKnoppenAanpassen()
        Else
            gridAutoSel = True
            For Each rij As DataGridViewRow In flSl
                ' gridAutoSel stays True for all but the last removal, so only the last
                ' VerwijderRow call runs with it False and with its last-row flag set.
                If flSl.IndexOf(rij) = flSl.Count - 1 Then gridAutoSel = False
                VerwijderRow(rij, flSl.IndexOf(rij) = flSl.Count - 1)
            Next

        End If
        flSl.Clear()
        GridListVastleggen()

    End Sub

#End Region

End Class
