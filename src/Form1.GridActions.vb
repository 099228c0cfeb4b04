' Handles the mail grid's and its context menu's user actions: menu commands that open, add,
' rename or delete accounts, folders and mails, deletion of selected mail files through the file
' system with prompts shared across a batch, drag and drop of .eml files, and extra painting of
' marked rows. The handlers talk through form fields rather than arguments. GRID_MouseMove stores
' the grid hit in grHitInf and clears trHitInf, and MouseDown, MouseUp, DoubleClick and the menu
' handler then read them. SelectieKlaarzetten fills flSi and flSe, which the delete loop and the
' drag handlers consume. VerwijderSelectie walks flSi and calls VerwijderEmail once per row,
' passing prompt state by reference so answers carry over to later rows. contextRow, set on a
' right mouse-up, gets an extra brush in GRID_RowPostPaint.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub ContextMenuStrip1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ContextMenuStrip1.MouseClick

        ' The item is found from the click position, and the case below is chosen by its visible
        ' Text, so a caption edited in the designer no longer matches any case.
        Dim itm As ToolStripItem = ContextMenuStrip1.GetItemAt(e.X, e.Y)

        ' From here on, a failing statement is skipped and the handler goes on, so the closing
        ' steps (dropping the dialog, hiding the menu, zeroing teLLer) are still reached.
        On Error Resume Next
        ' A new Dialog1 is made on every click, though only the two account cases use it.
        Dim instellingenDlg As New Dialog1
        Select Case itm.Text

            Case "select / open"

                ' trHitInf is set only when the menu was opened over the tree, because
                ' GRID_MouseMove and a right GRID_MouseDown clear it, so the tree takes priority
                ' over the grid here.
                If trHitInf IsNot Nothing Then
                    teopNode = activNode
                    NaTREE_AfterSelect(teopNode, True)
                ElseIf grHitInf IsNot Nothing Then

                    oRow = GRID.Rows.Item(grHitInf.RowIndex)
                    ' gridAutoSel stays True while MultiSelect is switched off and on, so that
                    ' selection handling can tell this reset from a user's selection; oRow is
                    ' selected only afterwards.
                    gridAutoSel = True
                    GRID.MultiSelect = False
                    GRID.MultiSelect = True
                    gridAutoSel = False
                    oRow.Selected = True


                End If

            Case "add an e-mail account"
                With instellingenDlg
                    .Text = "PaleMail  -  settings  -  new e-mailaccount"
                    .TabControl1.SelectedTab = .TabPage1
                    ' The dialog reads Tag to know which account it shows; editing passes
                    ' activNode.Index + 1, a new account passes accUB + 2.
                    .Tag = accUB + 2

                    If .ShowDialog = DialogResult.OK Then
                        NieuwOfGewijzAccount()
                    End If
                End With
            Case "add subfolder (directory)"
                DoubleBuffered = True
                actiV = True
                ' A placeholder node is added as the last child, its parent is expanded, and it
                ' becomes activNode so that GeefNodeNaam works on the new node.
                activNode.Nodes.Add("# new ")
                activNode.Expand()
                activNode = activNode.LastNode

                ' The tree is sized to fit every node: for example, 30 nodes at an ItemHeight of
                ' 16 give 30 * 16 + 50 = 530 pixels.
                TREE.Height = TREE.GetNodeCount(True) * TREE.ItemHeight + 50
                TREE.Refresh()
                GeefNodeNaam()


            Case "edit accountproperties"

                With instellingenDlg
                    .Text = "PaleMail  -  settings  -  edit account  « " + activNode.Text + " »"
                    .TabControl1.SelectedTab = .TabPage1
                    .Tag = activNode.Index + 1
                    'Tag 1 <> TagWaarde (opstarten) actieve node index + 1

                    If .ShowDialog = DialogResult.OK Then NieuwOfGewijzAccount()
                End With


            Case "change name"
                actiV = True
                DoubleBuffered = True
                GeefNodeNaam()

            Case "delete folder"

                If activNode Is Nothing Then Exit Sub

                ' Only nodes with an empty Name count as folders. DirKanWeg deletes the directory
                ' on disk before the node goes; if it returns False, or throws (Resume Next skips
                ' the assignment), the node stays.
                Dim isWeg As Boolean = activNode.Name = "" AndAlso DirKanWeg()
                If isWeg Then
                    activNode.Remove()
                    ' leVelS and nTreeW are reset, nTreeW to a one-element array, before
                    ' LangsNodes runs over the tree without the removed node.
                    leVelS = 0
                    nTreeW = New Integer(0) {}
                    LangsNodes(True, Nothing, False, True, True, True, False)


                End If
                ' Brings the form forward again, including after the message box DirKanWeg may
                ' have shown.
                Activate()

            Case "delete selected item(s)"
                VerwijderSelectie() ' delCurPos wordt alleen bij de Delete-toets gezet

            Case "delete this item"
                ' Only the right-clicked row is deleted, whatever else is selected, because
                ' VerwijderSelectie puts just this row in flSi.
                VerwijderSelectie(GRID.Rows.Item(grHitInf.RowIndex))


            Case "check for new e-mail now!"
                MailOphalenPerAccountOfAlles()

            ' The three captions share one path. An already-selected row is loaded at once.
            ' Otherwise the row is selected on its own and tweedeForm is raised, so loading is
            ' left to code that reads that flag after the selection changes.
            Case "open mail in new window", "decrypt mail in new window", "open in edit/send-window"
                If grHitInf IsNot Nothing Then
                    oRow = GRID.Rows.Item(grHitInf.RowIndex)
                    If oRow.Selected Then
                        TweedeFormDocLaden()
                    Else
                        gridAutoSel = True
                        GRID.MultiSelect = False
                        GRID.MultiSelect = True
                        gridAutoSel = False
                        tweedeForm = True
                        oRow.Selected = True
                    End If
                Else
                    TweedeFormDocLaden()
                End If


        End Select

        instellingenDlg = Nothing
        ContextMenuStrip1.Hide()
        teLLer = 0

    End Sub


    Private Sub NieuwOfGewijzAccount()
        ' The status text is kept and the label turns white on OrangeRed, with a forced repaint,
        ' while accounts are cleared and reread. The text and the fKl/bKl colours are restored at
        ' the end.
        Dim stLt = StatusLbl1.Text
        StatusLbl1.Text = "   ...updating e-mail accounts...   please wait"
        StatusLbl1.BackColor = Color.OrangeRed
        StatusLbl1.ForeColor = Color.White
        StatusStrip1.Refresh()
        ' The order matters: mail and grid are emptied before LeesAccountSettings reloads the
        ' accounts and the tree is rebuilt from them.
        ClearMail()
        GridClear()
        LeesAccountSettings()
        TreeVernieuwenAsync()

        StatusLbl1.Text = stLt
        StatusLbl1.ForeColor = fKl
        StatusLbl1.BackColor = bKl
        StatusStrip1.Refresh()
        UseWaitCursor = False
        ResumeLayout(True)
    End Sub

    Private Sub VerwijderSelectie(Optional ByVal enigeR As DataGridViewRow = Nothing)
        Dim options As FileIO.UIOption = FileIO.UIOption.AllDialogs
        ' These three values go by reference into every VerwijderEmail call, so a "Yes to all" or
        ' a run of answers persists over the whole batch.
        Dim vraaG As Boolean = True ' vraag of naar alle 
        Dim laatsteAntwoord As Boolean = False
        Dim aantZelfdeAntw As Integer = 0

        If enigeR IsNot Nothing Then

            flSi.Clear()
            flSi.Add(enigeR)

        Else

            ' With inTern True, SelectieKlaarzetten fills only flSi, in reversed order, and builds
            ' no drag data.
            SelectieKlaarzetten(True)

        End If
        If flSi Is Nothing Then Exit Sub


        ' Scrolls to the first row in flSi so it is in view while its dialogs show. If flSi is
        ' empty, FirstOrDefault gives Nothing and the Catch absorbs the resulting error.
        If GRID.VerticalScrollingOffset > 0 Then
            Try
                GRID.FirstDisplayedScrollingRowIndex = flSi.FirstOrDefault.Index
                GRID.Refresh()

            Catch ex As Exception

            End Try

        End If

        Dim canCel As Boolean
        Try
            ' Stops at the first row whose prompt was cancelled; any error escaping VerwijderEmail
            ' also ends the loop silently.
            For Each rij As DataGridViewRow In flSi
                VerwijderEmail(rij, options, canCel, vraaG, laatsteAntwoord, aantZelfdeAntw)
                If canCel Then Exit For
            Next
        Catch ex As Exception

        End Try
        WachtCursorAan(Me)
        ' GridListVastleggen runs once after all deletions, not per row, under a wait cursor.
        GridListVastleggen()
        WachtCursorUit(Me)
        ' Cleared so that a later menu deletion does not move the mouse pointer in VerwijderEmail.
        delCurPos = Nothing
        ZoMogelijkFocus(GRID, False)
        GC.Collect()

    End Sub


    Private Sub VerwijderEmail(ByVal r As DataGridViewRow,
                          ByRef opT As FileIO.UIOption,
                          ByRef canCel As Boolean,
                  Optional ByRef vrageN As Boolean = True,
                  Optional ByRef laatsteAntw As Boolean = False,
                  Optional ByRef aantZelfdeAntw As Integer = 0)
        ' Number of rows still after r in flSi; for 5 rows with r at index 1 this is 5 - 1 - 1 =
        ' 3, and it is 0 for the last row.
        Dim aantLeft As Integer = flSi.Count - flSi.IndexOf(r) - 1
        Dim recycL As FileIO.RecycleOption = FileIO.RecycleOption.SendToRecycleBin

        ' In the folder named "sysemailrecyclergeensub", items are deleted permanently instead of
        ' going to the recycle bin.
        If geopNode IsNot Nothing AndAlso geopNode.Name = "sysemailrecyclergeensub" Then
            recycL = FileIO.RecycleOption.DeletePermanently
        End If

        Dim mailNm As String = ""
        ' The grid path is filePd joined with cell 0's text. EchteFilePdNm gives the path actually
        ' deleted, and mailNm, passed in as "", is what the concept test below examines.
        Dim myMapPdNm As String = filePd + "\" + r.Cells(0).Value.ToString
        Dim echtPdNm As String = EchteFilePdNm(
                                               myMapPdNm, 'invoer
                                               False,
                                               "", False, 'nu nog uitvoer
                                               mailNm, False,
                                               "", False,
                                               ""
                                               )

        Try

            ' The waste bin and the dialogs of these calls are the Windows shell's; elsewhere
            ' MailWeggooien does the same.
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                MailWeggooien(echtPdNm, opT, recycL)
            ElseIf mailNm.EndsWith("_paleconcept.eml") Then
                ' Names ending in "_paleconcept.eml" are deleted as a directory, others as a file.
                ' ThrowException turns a cancelled shell dialog into an exception, so cancelling
                ' lands in the Catch.
                My.Computer.FileSystem.DeleteDirectory(echtPdNm, opT, recycL, FileIO.UICancelOption.ThrowException)

            Else
                My.Computer.FileSystem.DeleteFile(echtPdNm, opT, recycL, FileIO.UICancelOption.ThrowException)

            End If
            ' The second argument is True only when r is the last row of flSi.
            VerwijderRow(r, flSi.IndexOf(r) = flSi.Count - 1)

        Catch ex As Exception
            ' A row that failed is deselected while others remain selected, or kept selected when
            ' it is the only one, so the selection ends up showing the rows still present.
            If GRID.SelectedRows.Count > 1 Then
                gridAutoSel = True
                r.Selected = False
                gridAutoSel = False
            Else
                r.Selected = True
            End If
            ' After "Yes to all" no further questions are asked; the row is skipped and the method
            ' finishes.
            If opT = FileIO.UIOption.OnlyErrorDialogs Then GoTo Afronden

            ' laatsteAntw True means the previous row succeeded. A failure after a success
            ' restarts the count and turns prompting back on, and each further failure adds one to
            ' aantZelfdeAntw.
            If laatsteAntw Then
                laatsteAntw = False
                aantZelfdeAntw = 0
                vrageN = True
            Else
                aantZelfdeAntw += 1
            End If

            ' Asked only when at least two rows remain; Cancel sets canCel, which makes the loop
            ' in VerwijderSelectie stop.
            If vrageN AndAlso aantLeft > 1 AndAlso MsgBox("There are " & aantLeft & " more selected files." + vbCrLf + vbCrLf + "OK to check the rest?" + vbCrLf + vbCrLf + "Or cancel to stop the delete-action now?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or vbMsgBoxSetForeground, "PaleMail  -  delete e-mailselection") = MsgBoxResult.Cancel Then
                StatusLblExtra.Text = "deletion cancelled..."
                canCel = True
            End If
            GoTo Afronden
        End Try

        ' Under "Yes to all", rows other than the last leave without the refocusing and collection
        ' in Afronden, so that work is done once at the end.
        If opT = FileIO.UIOption.OnlyErrorDialogs Then
            If aantLeft > 0 Then Exit Sub
        Else

            ' Mirrors the failure branch: a success after a failure restarts the count and
            ' prompting.
            If laatsteAntw Then ' nieuw voor vraag naar alles laatst gekozen (Yes or No)
                aantZelfdeAntw += 1
            Else
                laatsteAntw = True
                aantZelfdeAntw = 0
                vrageN = True
            End If

            If vrageN AndAlso aantLeft > 1 Then
                Select Case MsgBox("There are " & aantLeft & " more selected files." + vbCrLf + vbCrLf + _
                                   "Yes to all?" + vbCrLf + vbCrLf + _
                                   "Or no to check the rest?" + vbCrLf + vbCrLf + _
                                   "Or cancel to stop the delete-action now?", _
                                   MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or vbMsgBoxSetForeground, "PaleMail  -  delete e-mailselection")

                    Case MsgBoxResult.Yes
                        ' Because opT is ByRef, later rows are deleted without shell confirmation
                        ' dialogs. The wait cursor stays on until VerwijderSelectie turns it off.
                        ' No falls through to Afronden and keeps asking per row.
                        opT = FileIO.UIOption.OnlyErrorDialogs
                        WachtCursorAan(Me)
                        Exit Sub
                    Case MsgBoxResult.Cancel
                        StatusLblExtra.Text = "deletion cancelled..."
                        canCel = True
                End Select

            End If

        End If

Afronden:
        ' delCurPos is set only by the Delete key, and the pointer is put back at the position
        ' stored when that key was pressed.
        If Not IsNothing(delCurPos) Then SetCursorPos(delCurPos.X, delCurPos.Y)

        Activate()
        ZoMogelijkFocus(GRID, False)
        GC.Collect()
    End Sub

    Private Sub ContextMenuStrip1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.MouseHover
        teLLer = 0
    End Sub

    Private Sub ContextMenuStrip1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.MouseLeave
        teLLer = 1
    End Sub

    ''' <summary>
    ''' teLLer is set to 1 and the tree repainted only when the menu was opened over the tree;
    ''' hovering the menu sets teLLer back to 0.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Opened
        If Not IsNothing(trHitInf) Then
            teLLer = 1
            TREE.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the folder does not exist or was deleted, and False when files other than
    ''' the two list files remain, after a message. An omitted dirNm means the folder of activNode.
    ''' </summary>
    Private Function DirKanWeg(Optional ByVal dirNm As String = Nothing) As Boolean
        Dim fs As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem

        ' The node's FullPath under dataPath is the folder on disk, so the tree's shape follows
        ' the directory layout.
        If dirNm = "" Then dirNm = fs.CombinePath(dataPath, activNode.FullPath)
        If Not fs.DirectoryExists(dirNm) Then Return True
        ' Files are counted in all subfolders, and each file named like one of the two list files
        ' lowers the count, so only other files keep the folder.
        Dim ttFls As Integer = fs.GetFiles(dirNm, FileIO.SearchOption.SearchAllSubDirectories).Count
        For Each file As String In My.Computer.FileSystem.GetFiles(dirNm, FileIO.SearchOption.SearchAllSubDirectories)
            If file.EndsWith("PaleMsgIds.lst") Then ttFls -= 1
            If file.EndsWith("PaleInfo.lst") Then ttFls -= 1
        Next

        Dim emlFls As Integer = fs.GetFiles(dirNm, FileIO.SearchOption.SearchAllSubDirectories, "*.eml").Count

        ' The list files are already left out of ttFls above.
        Dim rest As Integer = ttFls
        Dim melding As String
        ' Worked example: the two list files, 2 .eml files and 1 other file give ttFls 3 and
        ' emlFls 2. rest becomes 1, and the text "2 e-mail files and 1 other files." is corrected
        ' to "... 1 other file.".
        If rest > 0 Then
            melding = emlFls & " e-mail files."
            If emlFls = 1 Then melding = melding.Replace("s.", ".")
            If emlFls = 0 Then
                melding = rest & " files (no e-mail)."
            ElseIf rest > emlFls Then
                rest = rest - emlFls
                melding = melding.Replace(".", " and " & rest & " other files.")
            End If
            If rest = 1 Then melding = melding.Replace("s.", ".")
            MsgBox("Folder:   « " + fs.GetName(dirNm) + " »  " + vbCrLf + vbCrLf + "PaleMail cannot remove this folder (directory) from the filesystem, because it contains " + melding, MsgBoxStyle.Exclamation, "PaleMail  -  delete directory")
            Activate()
            Return False
        Else
            ' Reached only when nothing but list files remain; those are deleted together with the
            ' folder.
            fs.DeleteDirectory(dirNm, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If

        Return True
    End Function 'Dirkanweg

    Private Sub GridScrollInstellen()

        ' Works on GRIDsys, not GRID; errors such as an out-of-range row index are skipped.
        Dim xGRID As DataGridView = GRIDsys

        On Error Resume Next

        ' Cycling None, Both, Vertical makes the grid set up its scroll bars again, ending with a
        ' vertical bar only.
        xGRID.ScrollBars = ScrollBars.None
        ' userControl grid-scrollbar
        xGRID.ScrollBars = ScrollBars.Both
        xGRID.ScrollBars = ScrollBars.Vertical
        ' Scrolls near the end: with 100 rows and 20 fully shown, the first shown row is 100 - 20
        ' + 4 = 84.
        xGRID.FirstDisplayedScrollingRowIndex = xGRID.RowCount - xGRID.DisplayedRowCount(False) + 4
        xGRID = Nothing
    End Sub 'GridScrollInstellen


    Private Sub GRID_PreviewKeyDown(ByVal sender As System.Object, _
                                         ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
                            Handles GRID.PreviewKeyDown
        ' Any key pressed in the grid first puts focus on it when possible.
        ZoMogelijkFocus(GRID, False)
    End Sub

    Private Sub GRID_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GRID.DragDrop
        ' From Eml file from grid to treenode
        If geopNode IsNot Nothing Then
            ' A drop on the grid goes to the folder now open: it becomes activNode and the tree's
            ' drop handler does the work.
            activNode = geopNode
            TREE_DragDrop(Nothing, e)
        End If
        ' Reset after every drop so the next drag is judged afresh.
        dragDropBetreft = 0
        GC.Collect()
    End Sub

    Private Sub GRID_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GRID.DragOver
        ' From Eml file from grid to treenode
        If geopNode Is Nothing OrElse dragDropBetreft <> 0 OrElse flSe.Count = 0 Then
            e.Effect = DragDropEffects.None
        ElseIf e.KeyState = 9 Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.Move
        End If

    End Sub

    Private Sub GRID_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GRID.DragEnter
        If geopNode Is Nothing OrElse dragDropBetreft <> 0 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        ElseIf FileDropEmls(e) Then
            If e.KeyState = 9 Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub


    Private Function FileDropEmls(ByRef e As System.Windows.Forms.DragEventArgs) As Boolean
        Dim file As String
        ' flSe is cleared first, so it always holds only this drag's .eml names.
        flSe.Clear()
        Try
            ' Without file-drop data, GetData gives Nothing and the For Each fails; the Catch
            ' treats that like an empty drop.
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop, True), String())
            For Each file In files
                ' The extension test ignores case, so "A.EML" is accepted.
                If LCase(Strings.Right(file, 4)) = ".eml" Then
                    flSe.Add(file)
                End If
            Next file
            If flSe.Count = 0 Then
                GoTo NietalssmailEnOfLeeg
            End If
        Catch
            GoTo NietalssmailEnOfLeeg
        End Try
        Return True

NietalssmailEnOfLeeg:
        e.Effect = DragDropEffects.None
        Return False
    End Function

    Private Sub GRID_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiefGRID.GotFocus
        ' KeyPreview is on only while the grid has focus, which lets Form1_KeyUp catch the Delete
        ' key.
        KeyPreview = True
    End Sub

    Private Sub GRID_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiefGRID.LostFocus
        KeyPreview = False
    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Delete AndAlso GRID.SelectedRows.Count > 0 Then
            ' The pointer position is stored so VerwijderEmail can move the pointer back after its
            ' dialogs.
            delCurPos = MousePosition
            VerwijderSelectie()
        End If
    End Sub

    Private Sub GRID_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRID.MouseDown
        ' Ignores double clicks and clicks outside rows; grHitInf comes from the last
        ' GRID_MouseMove.
        If grHitInf IsNot Nothing AndAlso grHitInf.RowIndex <> -1 AndAlso e.Clicks <> 2 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                trHitInf = Nothing
                GridContextMaken()
                ' Mono's grid selects only the right-clicked row after this handler; Windows' keeps
                ' the selection, so a selection that holds the row is put back once Mono is done.
                If GRID.Rows(grHitInf.RowIndex).Selected Then
                    Dim selectie() As DataGridViewRow = GRID.SelectedRows.Cast(Of DataGridViewRow).ToArray
                    gridAutoSel = True
                    BeginInvoke(Sub()
                                    For Each rij As DataGridViewRow In selectie : rij.Selected = True : Next
                                    gridAutoSel = False
                                End Sub)
                End If
            Else
                ' Marks the drag as starting in this grid so the grid's own DragEnter and DragOver
                ' refuse it. DoDragDrop blocks until the drop ends, and a failed drag is ignored.
                dragDropBetreft = 1
                SelectieKlaarzetten()
                Try
                    GRID.DoDragDrop(dObj, DragDropEffects.Move Or DragDropEffects.Copy)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub GRID_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRID.MouseUp
        dragDropBetreft = 0

        Try
            If grHitInf.RowIndex = -1 OrElse e.Clicks = 2 Then Exit Sub
        Catch ex As Exception
        End Try
        If e.Button = Windows.Forms.MouseButtons.Right Then
            contextRow = GRID.Rows(grHitInf.RowIndex)
            With contextRow
                ' The row's old style is kept in vorStyle before the row is marked yellow as the
                ' context row.
                vorStyle = New DataGridViewCellStyle(.DefaultCellStyle)
                With .DefaultCellStyle
                    .BackColor = Color.Yellow
                    ' A ForeColor whose ToArgb is 0 counts as unset. For even skiN values and for
                    ' 3, the text is then made DarkSlateGray; a set colour becomes DodgerBlue.
                    If .ForeColor.ToArgb = 0 Then
                        .SelectionForeColor = selBkl
                        If skiN Mod 2 = 0 OrElse skiN = 3 Then
                            .ForeColor = Color.DarkSlateGray
                        End If
                    Else
                        .SelectionForeColor = Color.DodgerBlue
                        .ForeColor = Color.DodgerBlue

                    End If
                End With
            End With
        End If
    End Sub

    Private Sub GRID_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles GRID.RowPostPaint
        Dim myBrush(3) As SolidBrush, n As Integer = 0
        Dim rijRcT, subRcT, subRcT2, subRct3 As Rectangle

        With GRID.Rows(e.RowIndex)

            ' A row without a value in its first cell is removed while painting, and the open
            ' node's count and the system tree are refreshed. Errors are ignored and nothing is
            ' drawn.
            If IsNothing(.Cells(0).Value) Then
                Try
                    ' nodig meerdere clientscherm threadsokugmis?...
                    GRID.Rows.Remove(GRID.Rows(e.RowIndex))
                    AantalTreeNodeTag(geopNode, True, True)
                    Module1.TREEsys.Refresh()
                Catch ex As Exception

                End Try
                Exit Sub
            End If

            ' Up to three brushes are stacked from index 1: concept mail, selected, then context
            ' row; n is how many apply and index 0 is never used.
            If .Cells(0).Value.ToString.EndsWith("_paleconcept.eml") Then
                n += 1
                myBrush(n) = conceptBr


            End If

            If .Selected Then
                n += 1
                myBrush(n) = selBr
            End If

            If Not IsNothing(contextRow) Then
                If e.RowIndex.Equals(contextRow.Index) Then
                    n += 1
                    myBrush(n) = activBr
                End If
            End If

            If n > 0 Then
                e.ClipBounds = e.RowBounds
                rijRcT = e.ClipBounds
                subRct2 = e.ClipBounds
                ' During a search, the hit cell of row lRij is left out of the fill. Example: a
                ' row from X 0, 800 wide, with the cell at Xcel 300 and 100 wide gives a left part
                ' 0-298 and a right part from 393, 407 wide, ending at 800.
                If zoek Then
                    If e.RowIndex.Equals(lRij) Then
                        With GRID.Columns(lCelNm)
                            subRct2 = New Rectangle(Xcel() - 2, rijRcT.Y, .Width, rijRcT.Height)
                        End With
                        subRcT = New Rectangle(rijRcT.X, rijRcT.Y, subRct2.X - rijRcT.X, rijRcT.Height)
                        subRct3 = New Rectangle(subRct2.X + subRct2.Width - 5, rijRcT.Y, rijRcT.Width - subRct2.Width - subRct2.X + 5, rijRcT.Height)
                        VulDeRij(subRcT, myBrush, n, e)
                        e.PaintCellsContent(subRcT)
                        VulDeRij(subRct3, myBrush, n, e)
                        e.PaintCellsContent(subRct3)
                        Exit Sub
                    End If
                End If
                ' Fill first, then redraw the cell contents so the text stays on top of the
                ' colours.
                VulDeRij(rijRcT, myBrush, n, e)
                e.PaintCellsContent(rijRcT)
            End If

        End With


    End Sub

    Private Sub VulDeRij(ByVal rcT As Rectangle, ByVal cBr() As SolidBrush, ByVal klrN As Integer, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        ' Each brush fills a rectangle 2 pixels smaller on every side than the previous one. With
        ' n = 2 on a 400x22 row, the second fill is 396x18, leaving a frame of the first colour.
        For w As Integer = 1 To klrN
            e.Graphics.FillRectangle(cBr(w), rcT)
            rcT = New Rectangle(rcT.X + 2, rcT.Y + 2, rcT.Width - 4, rcT.Height - 4)
        Next
    End Sub
    Private Function Xcel() As Integer
        Dim aGRID As DataGridView, xPos As Integer, nummer As Integer

        aGRID = ActiefGRID
        nummer = 0
        ' Adds column widths in Columns order until the column named lCelNm: widths 120 and 200
        ' before it give 320.
        While aGRID.Columns(nummer).Name <> lCelNm
            xPos += aGRID.Columns(nummer).Width
            nummer += 1
            System.Windows.Forms.Application.DoEvents()
        End While
        aGRID = Nothing
        Return xPos
    End Function

    Private Sub SelectieKlaarzetten(Optional ByVal inTern As Boolean = False)
        flSi.Clear()
        flSe.Clear()
        Dim voorkeurDropEffect() As Byte = {5, 0, 0, 0}
        Dim dragOpmaak As Stream
        For Each rij As DataGridViewRow In GRID.SelectedRows
            ' Both lists get the same rows. flSe holds full paths for the drag data, while inTern
            ' skips flSe and the drag object.
            If Not inTern Then flSe.Add(filePd + "\" + rij.Cells(0).Value.ToString)
            flSi.Add(rij)
        Next
        ' flSi is reversed after collection, so the delete loop walks the rows in the opposite
        ' order from SelectedRows.
        flSi.Reverse()
        If inTern Then Exit Sub
        dragOpmaak = New MemoryStream(4)
        dragOpmaak.Write(voorkeurDropEffect, 0, voorkeurDropEffect.Length)
        ' The drag object carries the file paths as "FileDrop" plus a "Preferred DropEffect"
        ' stream built from voorkeurDropEffect.
        dObj = New DataObject
        dObj.SetData("FileDrop", True, flSe.ToArray)
        dObj.SetData("Preferred DropEffect", dragOpmaak)
    End Sub

    Private Sub GRID_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRID.MouseMove
        ' Nothing is updated while a wait cursor shows, so grHitInf keeps its last value.
        If GRID.Cursor Is Cursors.WaitCursor Then Exit Sub
        ' Clearing trHitInf makes the menu handler treat the next menu as a grid menu.
        trHitInf = Nothing
        With GRID
            grHitInf = .HitTest(e.X, e.Y)
            If grHitInf.Type = DataGridViewHitTestType.None OrElse .RowCount = 0 Then
                .Cursor = Cursors.Default
            ElseIf grHitInf.Type = DataGridViewHitTestType.ColumnHeader Then
                ' Made once: My.Resources gives a new icon at each call; the icon is kept for its handle.
                Static sorteerIcoon As Icon = My.Resources.SorterenWitSchaduw
                Static sorteerCursor As New Cursor(sorteerIcoon.Handle)
                .Cursor = sorteerCursor
            Else
                .Cursor = Cursors.Hand
            End If
        End With
        ActiefGRID = GRID
        ZoMogelijkFocus(ActiefGRID, False)
        KeyPreview = True
    End Sub

    Private Sub GRID_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRID.DoubleClick
        ' The Hand cursor, set in GRID_MouseMove, means the pointer is over a cell. Mono's grid puts
        ' its own cursor back right after that handler, so the hit that chose Hand is asked instead.
        If grHitInf IsNot Nothing AndAlso grHitInf.Type = DataGridViewHitTestType.Cell Then
            ' While BW.IsBusy is True, only tweedeForm is raised instead of loading at once.
            If Not BW.IsBusy Then
                TweedeFormDocLaden()
            Else
                tweedeForm = True
            End If
        End If
    End Sub
End Class
