' Keeps the mail grid and the tree counts in step after files are moved, copied or deleted. It
' also runs an address book editor and fills the shared context menu for the tree and the grid.
' The address book is a throwaway four-column DataGridView that AdresBoekOpenen builds from
' witteLijst, adresBron, grijzeLijst and zwarteLijst; the user edits it by dragging cells between
' columns and by double-clicking, and AdresboekSluiten writes it back into those lists only when
' AdrBoekGewijz was set. The grid handlers pass state through form fields: MouseMove sets grHitInf
' and grHitCell as the drag source, DragOver sets grHitDroCell as the target, and DragDrop reads
' both. VerwijderRow and MoveCopyEmail end by recounting or refilling the grid through
' AantalFilesBijwerken and GridAanvullenMetNwRow.
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridView
Imports Microsoft.VisualBasic.FileIO
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "  -VARIABELEN"
#End Region

#Region "  - PROCEDURES AAN/AFMELDEN / sleep prullenbak files"
    ''' <summary>
    ''' Refreshes the file count of the current tree node and the status label. PrullenbakMails runs
    ''' first, so the count is taken after it. When teopNode is Nothing it is set to geopNode for
    ''' good, not just for this call; with both Nothing nothing else happens.
    ''' </summary>
    Private Sub AantalFilesBijwerken()
        PrullenbakMails()
        If IsNothing(teopNode) Then
            If IsNothing(geopNode) Then
                Exit Sub
            Else
                teopNode = geopNode
            End If
        End If
        ' The node held in recycNode keeps its tag untouched; when recycNode is Nothing every node
        ' reaches AantalTreeNodeTag.
        If recycNode Is Nothing OrElse teopNode IsNot recycNode Then
            AantalTreeNodeTag(teopNode, True, True)
        End If
        TREEsys.Refresh()
        Try
            ' The count is read back from the node's Tag; a Tag that CInt cannot convert throws
            ' here, and the status label keeps its old text.
            AantFilesInStatusLabel(CInt(teopNode.Tag))
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "  - GRID aanpassen na VERPLAATSEN/VERWIJDEREN rows/files"

    ''' <summary>
    ''' Removes one row from the mail grid and its entry from the grid list, keyed by the file name
    ''' in cell 0, which is read before the row goes. gridAutoSel is set True unless laatsTe is
    ''' passed while two or more rows remain, in which case it keeps its prior value; either way it
    ''' is False again before the recount.
    ''' </summary>
    Private Sub VerwijderRow(ByVal r As DataGridViewRow, Optional laatsTe As Boolean = False)
        VerwijderUitGridlist(r.Cells(0).Value.ToString)
        ' Example: laatsTe True with 5 rows skips the assignment; laatsTe True with 1 row still
        ' sets it, as does any call without laatsTe.
        If Not laatsTe OrElse GRID.Rows.Count < 2 Then
            gridAutoSel = True
        End If
        ' A failing Remove or Refresh is swallowed, so the steps below run whether or not the row
        ' left the grid.
        Try
            GRID.Rows.Remove(r)
            GRID.Refresh()
        Catch ex As Exception
        End Try
        ' An emptied grid leaves no row to show, so the status texts, the mail view, geopRow and
        ' the reply buttons are reset together.
        If GRID.Rows.Count = 0 Then
            StatusLbl1.Text = ""
            StatusLbl2.Text = ""
            StatusLbl3.Text = ""
            ClearMail()
            geopRow = Nothing
            ReplyKnoppenAanpassen()
        End If
        gridAutoSel = False
        AantalFilesBijwerken()
    End Sub

#End Region

#Region "  - COPY / PAST / MOVE  :  <ctrl><x><c><v>"
    ''' <summary>
    ''' Moves or copies one mail, chosen by the drag effect: Move moves, and any other effect
    ''' copies. The source is either the path f or, when f is empty and a row is given, the file
    ''' behind the row. The destination is nwPdNm with the mail's name appended by plain
    ''' concatenation, so nwPdNm has to end in a path separator for the mail to land inside that
    ''' folder. Names ending in "_paleconcept.eml" are handled as directories.
    ''' </summary>
    Private Sub MoveCopyEmail(ByVal e As DragEventArgs, Optional ByVal f As String = "", Optional ByVal r As DataGridViewRow = Nothing, Optional ByRef flSl As List(Of DataGridViewRow) = Nothing, Optional ByVal nwPdNm As String = "")

        Dim verplaats As Boolean = e.Effect = DragDropEffects.Move
        Dim mailNm As String = ""

        ' With a row and no path, the real file is resolved from filePd and the name in cell 0.
        ' With a path, its own file name is taken.
        If Not r Is Nothing AndAlso f = "" Then
            ' Example: filePd "C:\Mail\Inbox" and cell 0 "a.eml" give "C:\Mail\Inbox\a.eml" before
            ' EchteFilePdNm resolves it; on this branch mailNm can get its value only through that
            ' call.
            Dim gekozen As String = filePd & "\" & r.Cells(0).Value.ToString
            f = EchteFilePdNm(gekozen, False, "", False, mailNm, False, "", False, "")
        Else
            ' GetFileInfo(...).Name is the last path component, for example "a.eml" for
            ' "D:\x\a.eml".
            mailNm = My.Computer.FileSystem.GetFileInfo(f).Name
        End If

        nwPdNm &= mailNm

        ' AllDialogs shows the shell progress and error dialogs, and ThrowException turns a user
        ' cancel into an exception; the Catch then leaves without touching flSl or calling
        ' Activate.
        If verplaats Then
            Try
                If mailNm.EndsWith("_paleconcept.eml") Then
                    My.Computer.FileSystem.MoveDirectory(f, nwPdNm, UIOption.AllDialogs, UICancelOption.ThrowException)
                Else
                    My.Computer.FileSystem.MoveFile(f, nwPdNm, UIOption.AllDialogs, UICancelOption.ThrowException)
                End If
                ' When activNode is the same node as geopNode, the moved mail is read from its new
                ' path and appended as a fresh grid row; the wait cursor spans that read.
                If activNode Is geopNode Then
                    WachtCursorAan(Me)
                    inFO2 = HaalEmailInfo(BWmail, nwPdNm, True, "")
                    nwGridList.Add(inFO2.GrRgl)
                    GridAanvullenMetNwRow(Nothing)
                    WachtCursorUit(Me)
                End If
            Catch ex As Exception
                Exit Sub
            End Try
            ' flSl collects a row only after its move succeeded and only when both flSl and r were
            ' passed; copies never add to it.
            If Not IsNothing(flSl) Then
                If Not IsNothing(r) Then
                    flSl.Add(r)
                End If
            End If
        Else
            Try
                If mailNm.EndsWith("_paleconcept.eml") Then
                    My.Computer.FileSystem.CopyDirectory(f, nwPdNm, UIOption.AllDialogs, UICancelOption.ThrowException)
                Else
                    ' FileIO.FileSystem itself: Mono's My.Computer.FileSystem.CopyFile with dialogs
                    ' copies as a directory and fails on a file.
                    FileIO.FileSystem.CopyFile(f, nwPdNm, UIOption.AllDialogs, UICancelOption.ThrowException)
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        ' Activate gives the form the focus again after the file operation and its dialogs.
        Activate()
    End Sub
#End Region

#Region "  - ADRESBOEK  :  OPENEN / SLUITEN"
    ''' <summary>
    ''' Builds the address book view from scratch on every call. The mail grid and mail view are
    ''' cleared, any earlier hint label and address grid are disposed, and new ones are created, so
    ''' no cell content or edit flag carries over from a previous opening.
    ''' </summary>
    Private Sub AdresBoekOpenen()

        GridClear()
        ClearMail()
        Try
            ' Hide and Dispose fail when ToelAdresGrid was never created, and the empty Catch
            ' absorbs that.
            ToelAdresGrid.Hide()
            ToelAdresGrid.Dispose()
        Catch ex As Exception
            ' if not exists....ctrl i without mailaccount 
        End Try

        ToelAdresGrid = New Label()
        Me.Controls.Add(ToelAdresGrid)

        With ToelAdresGrid
            .BackColor = Color.Transparent
            .AutoSize = False
            .TextAlign = ContentAlignment.MiddleCenter
            ' The label is moved into the same parent as PinPb4OW and docked to its top edge.
            .Parent = PinPb4OW.Parent
            .Dock = System.Windows.Forms.DockStyle.Top
            .Text = "Items can be dragged and dropped from one column to another. Doubleclick an item to edit it. All changes will be applied on leaving the addressbook."
            .Show()
            .BringToFront()
        End With

        Try
            ADRESgrid.Dispose()
        Catch ex As Exception
            ' if not exists....ctrl i without mailaccount 
        End Try

        ' The new grid takes the parent and Dock of GRIDsys, so it fills the same area;
        ' BringToFront further down puts it over GRIDsys. ActiefGRID points at it until
        ' AdresboekSluiten sets it back.
        ADRESgrid = New DataGridView()
        Me.Controls.Add(ADRESgrid)
        ActiefGRID = ADRESgrid

        ZoekTb.Top = 0
        With ADRESgrid
            .SuspendLayout()
            GRIDsys.SuspendLayout()
            .Parent = GRIDsys.Parent
            .Dock = GRIDsys.Dock
            .ColumnCount = 4
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .Columns(0).DefaultCellStyle.BackColor = Color.WhiteSmoke
            .Columns(1).DefaultCellStyle.BackColor = Color.LightGray
            .Columns(2).DefaultCellStyle.BackColor = Color.Black
            .Columns(3).DefaultCellStyle.BackColor = Color.Red
            .Columns(0).DefaultCellStyle.ForeColor = Color.Black
            .Columns(1).DefaultCellStyle.ForeColor = Color.Black
            .Columns(2).DefaultCellStyle.ForeColor = Color.WhiteSmoke
            .Columns(3).DefaultCellStyle.ForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Padding = New Padding(3, 3, 3, 8)
            .RowHeadersVisible = False
            .Columns(0).HeaderText = "WHITE LIST: " & vbTab & "« useful addresses »" & vbNewLine & vbNewLine & "that are to be suggested in new e-mail"
            .Columns(1).HeaderText = "GRAY LIST: " & vbTab & "« wrong addresses »" & vbNewLine & vbNewLine & "that should not be suggested in new e-mail"
            .Columns(2).HeaderText = "BLACK LIST: " & vbTab & "« spam senders! »" & vbNewLine & vbNewLine & "from whose addresses no mail must be retrieved"
            .Columns(3).HeaderText = "TRASH: " & vbTab & "« old / bad stuff »" & vbNewLine & vbNewLine & "to be removed"
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' With Fill sizing the weights split the width in proportion: 28:28:28:16 out of 100
            ' gives each list column 28 percent and the trash column 16.
            .Columns(0).FillWeight = 28
            .Columns(1).FillWeight = 28
            .Columns(2).FillWeight = 28
            .Columns(3).FillWeight = 16
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
            ' ReadOnly keeps the user from typing into cells; entries change only through the
            ' double-click dialog and drag and drop.
            .ReadOnly = True
            .AllowDrop = True
            '
            Dim aantalRows As Integer = Math.Max(adresBron.Count + witteLijst.Count, grijzeLijst.Count)
            aantalRows = Math.Max(aantalRows, zwarteLijst.Count)
            .RowCount = aantalRows
            Dim i As Integer
            ' adresBron is merged into witteLijst itself, so the white column shows both sources
            ' sorted together. A book left unchanged keeps them merged, so they are added once.
            For Each adr As String In adresBron
                If Not witteLijst.Contains(adr) Then witteLijst.Add(adr)
            Next
            witteLijst.Sort()
            i = 0
            For Each adr As String In witteLijst
                .Rows(i).Cells(0).Value = adr
                i += 1
            Next
            i = 0
            For Each adr As String In grijzeLijst
                ' Gray entries containing these no-reply or undisclosed markers are not shown;
                ' because AdresboekSluiten rebuilds grijzeLijst from this column when anything
                ' changed, they are then left out of the list.
                If Not adr.Contains("undisclosed") AndAlso Not adr.Contains("noreply") AndAlso Not adr.Contains("donotreply") AndAlso Not adr.Contains("no_reply") AndAlso Not adr.Contains("no-reply") AndAlso Not adr.Contains("no.reply") Then
                    .Rows(i).Cells(1).Value = adr
                    i += 1
                End If
            Next
            i = 0
            For Each adr As String In zwarteLijst
                .Rows(i).Cells(2).Value = adr
                i += 1
            Next
            SplitGRID.Panel2Collapsed = True
            .BringToFront()
            .ResumeLayout()
            ' Filling the grid is not an edit, so the change flag starts False, and only
            ' double-click edits and drops raise it.
            AdrBoekGewijz = False
        End With

    End Sub

    ''' <summary>
    ''' Tracks the cell under the pointer in grHitInf and grHitCell, which MouseDown, DoubleClick,
    ''' DragOver and DragDrop all use as the source cell. Header hits and empty space clear
    ''' grHitCell; a filled cell gets the hand cursor.
    ''' </summary>
    Private Sub ADRESgrid_MouseMove(sender As Object, e As MouseEventArgs) Handles ADRESgrid.MouseMove

        With ADRESgrid

            grHitInf = .HitTest(e.X, e.Y)

            If grHitInf.Type = DataGridViewHitTestType.None OrElse .RowCount = 0 OrElse grHitInf.Type = DataGridViewHitTestType.ColumnHeader Then
                .Cursor = Cursors.Default
                grHitCell = Nothing
            Else
                grHitCell = .Rows(grHitInf.RowIndex).Cells(grHitInf.ColumnIndex)
                If grHitCell.Value Is Nothing Then
                    .Cursor = Cursors.Default
                Else
                    .Cursor = Cursors.Hand
                End If
            End If

        End With

        ZoMogelijkFocus(ADRESgrid, False)

    End Sub

    ''' <summary>
    ''' Any button but the right one starts a drag of the hovered cell's text as a Move, but only
    ''' for a filled cell outside the header row. A second click returns early, so a double-click
    ''' reaches DoubleClick without a drag. DoDragDrop blocks until the drop ends, so re-adding the
    ''' handler afterwards restores tracking only once the drag is over.
    ''' </summary>
    Private Sub ADRESgrid_MouseDown(sender As Object, e As MouseEventArgs) Handles ADRESgrid.MouseDown

        If e.Button <> Windows.Forms.MouseButtons.Right Then
            If Not grHitInf Is Nothing Then
                If Not grHitCell Is Nothing Then
                    If Not grHitCell.Value Is Nothing Then
                        If (grHitInf.RowIndex = -1 Or e.Clicks = 2) Then Exit Sub
                        With ADRESgrid
                            dObj = New DataObject(grHitCell.Value.ToString)
                            ' Mono, unlike Windows, sends the grid a mouse move during the drag,
                            ' which would make the drop cell the source (grHitCell).
                            RemoveHandler ADRESgrid.MouseMove, AddressOf ADRESgrid_MouseMove
                            Try
                                .DoDragDrop(dObj, DragDropEffects.Move)
                            Catch ex As Exception
                            End Try
                            AddHandler ADRESgrid.MouseMove, AddressOf ADRESgrid_MouseMove
                        End With
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the hovered cell, filled or empty, through MijnInputBox, which exchanges text with
    ''' this handler through the shared field mijnInputBoxInvoer: the field is set before
    ''' ShowDialog, read after it and cleared again at once. Cancel writes the old text back; any
    ''' result other than OK or Cancel leaves the cell as it is.
    ''' </summary>
    Private Sub ADRESgrid_DoubleClick(sender As Object, e As EventArgs) Handles ADRESgrid.DoubleClick

        If Not IsNothing(grHitCell) Then
            Dim txt As String = ""
            If Not IsNothing(grHitCell.Value) Then
                txt = grHitCell.Value.ToString
            End If
            Dim aPBInpBx As New MijnInputBox
            mijnInputBoxInvoer = txt
            Dim drslt As DialogResult = aPBInpBx.ShowDialog()
            Dim antwoord As String = mijnInputBoxInvoer
            mijnInputBoxInvoer = ""
            If drslt = Windows.Forms.DialogResult.Cancel Then
                grHitCell.Value = txt
                Exit Sub
            End If
            If drslt = Windows.Forms.DialogResult.OK Then
                grHitCell.Value = antwoord
                ' An unchanged entry keeps the flag that earlier edits and drops set.
                If antwoord <> txt Then AdrBoekGewijz = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Completes a move between columns. The dragged text goes into grHitDroCell, picked by
    ''' DragOver, and the source grHitCell is emptied to "", which DragOver treats as a free cell
    ''' and AdresboekSluiten skips. Each cell is unlocked only while it is written and locked again
    ''' afterwards.
    ''' </summary>
    Private Sub ADRESgrid_DragDrop(sender As Object, e As DragEventArgs) Handles ADRESgrid.DragDrop

        If e.Effect = DragDropEffects.Move Then
            Dim cel As DataGridViewCell = grHitDroCell
            cel.ReadOnly = False
            ' GetData with autoConvert True returns the text the drag carried from MouseDown.
            Dim txt As String = e.Data.GetData(System.Windows.Forms.DataFormats.Text, True).ToString()
            cel.Value = txt
            ADRESgrid.Refresh()
            grHitCell.ReadOnly = False
            grHitCell.Value = ""
            grHitCell.ReadOnly = True
            ADRESgrid.Refresh()
            AdrBoekGewijz = True
            If cel.ColumnIndex = 2 AndAlso RijpAdres(txt) IsNot Nothing Then
                ' The host is taken from the dropped text parsed as a mail address and offered as
                ' a "@host" entry that blocks the whole domain. Text that is no address gets no offer.
                Dim adrs As Net.Mail.MailAddress = RijpAdres(txt)
                Dim mailHost As String = "@" & adrs.Host

                If MsgBox("Mail from the mailaddress that you put into the black list will be filtered out." _
                & vbNewLine _
                & vbNewLine _
                & "The hostname in the mailaddress is  « " & mailHost & " »" _
                & vbNewLine _
                & vbNewLine _
                & "Click  « YES »  if you want all the mail from this host to be filtered out...", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PaleMail  -  black list") = MsgBoxResult.Yes Then
                    txt = mailHost
                    cel.Value = txt
                    ADRESgrid.Refresh()

                    ' Splitting on dots gives the pieces for the narrower offers. Example:
                    ' "@mail.spam.net" splits into "@mail", "spam" and "net"; three parts pass the
                    ' check, the final part is "spam.net", and the first part keeps the leading
                    ' "@". "@spam.net" has only two parts, so no further question follows.
                    Dim delen() As String = Split(txt, ".")
                    Dim aantal As Integer = delen.Count
                    If aantal > 2 Then
                        Dim eind2delen As String = delen(aantal - 2) & "." & delen(aantal - 1)
                        ' The final part is offered only when the first part is longer than two
                        ' characters and the user declines it; a first part of two characters or
                        ' fewer ends the questions with the "@host" value.
                        If Len(delen(0)) > 2 Then
                            If MsgBox("The hostname consists of several parts. The first part is  « " & delen(0) & " »" _
                                & vbNewLine _
                                & vbNewLine _
                                & "Spammers often use different names after the first part of the hostname." _
                                & vbNewLine _
                                & vbNewLine _
                                & "Click  « YES »  if you want all the mail from this first part to be filtered out...", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PaleMail  -  black list") = MsgBoxResult.Yes Then
                                txt = delen(0)
                            ElseIf Len(eind2delen) > 2 Then
                                If MsgBox("The final part of the hostname is  « " & eind2delen & " »" _
                                    & vbNewLine _
                                    & vbNewLine _
                                    & "Click  « YES »  if you want all the mail from this final part to be filtered out...", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PaleMail  -  black list") = MsgBoxResult.Yes Then
                                    txt = eind2delen
                                End If
                            End If
                        End If
                    End If

                End If

                ' txt holds the original drop text when the host offer was declined; otherwise it
                ' holds the "@host" form or one of the two parts, whichever was last answered with
                ' Yes.
                cel.Value = txt
                ADRESgrid.Refresh()

            End If
            ' The hint appears after every drop into the black column, whether the text is an
            ' address or not.
            If cel.ColumnIndex = 2 Then
                MsgBox("You can still edit every blacklist-entry bij doubleclicking it. " _
                        & vbNewLine _
                        & vbNewLine _
                        & "You can also delete it by dragging it onto the red list.", MsgBoxStyle.Information, "PaleMail  -  black list")
            End If
            cel.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Decides during a drag whether and where a drop may land. DragEventArgs carries screen
    ''' coordinates, so the grid's screen origin is subtracted before HitTest. Drops outside cells,
    ''' on headers or into the source's own column are refused and clear grHitDroCell.
    ''' </summary>
    Private Sub ADRESgrid_DragOver(sender As Object, e As DragEventArgs) Handles ADRESgrid.DragOver

        ' Without a tracked source cell there is nothing to move, so every drop is refused.
        If grHitInf Is Nothing OrElse grHitCell Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        Dim grid As DataGridView = ADRESgrid
        Dim offset As System.Drawing.Size = New Size(grid.PointToScreen(New System.Drawing.Point(0, 0)))
        grHitDroInf = grid.HitTest(e.X - offset.Width, e.Y - offset.Height)

        Dim colNr As Integer = grHitDroInf.ColumnIndex
        Dim rowNr As Integer = grHitDroInf.RowIndex
        If colNr < 0 OrElse rowNr < 0 OrElse colNr.Equals(grHitInf.ColumnIndex) Then
            e.Effect = DragDropEffects.None
            grHitDroCell = Nothing
            Exit Sub
        End If

        grHitDroCell = grid.Rows(rowNr).Cells(colNr)

        If Not grHitDroCell.Value Is Nothing AndAlso grHitDroCell.Value.ToString <> "" Then
            ' A drop never overwrites an entry. It walks down the column to the first empty cell.
            ' Rows.Add with a count adds that many rows, so each step past the end doubles the row
            ' count. The last row is Rows.Count - 1 (GetLastRow(None) gives -1 under Mono).
            Do While Not grHitDroCell.Value Is Nothing AndAlso grHitDroCell.Value.ToString <> ""
                rowNr += 1
                If rowNr > grid.Rows.Count - 1 Then
                    ' Example: 20 rows filled from the drop row down make this add 20 more, giving
                    ' 40, and the walk continues into the new empty rows.
                    grid.Rows.Add(grid.Rows.Count)
                End If
                grHitDroCell = grid.Rows(rowNr).Cells(colNr)
                Application.DoEvents()
            Loop
            ' Scrolls so the target shows with up to five rows above it; rowNr 3 gives index 0,
            ' and rowNr 30 gives 25.
            grid.FirstDisplayedScrollingRowIndex = Math.Max(0, rowNr - 5)
        End If

        e.Effect = DragDropEffects.Move

    End Sub

    ''' <summary>
    ''' A drag that leaves the grid drops its data object; nothing else is reset, so grHitCell stays
    ''' as the last source.
    ''' </summary>
    Private Sub ADRESgrid_DragLeave(sender As Object, e As EventArgs) Handles ADRESgrid.DragLeave
        dObj = Nothing
    End Sub

    ''' <summary>
    ''' Closes the address book only while it exists and the open tree node is the address book
    ''' node. GRIDsys is shown and made active again. When AdrBoekGewijz is set, all four lists are
    ''' cleared and refilled from the first three columns, so anything in the trash column is
    ''' discarded. The grid is disposed either way, and the hint label afterwards.
    ''' </summary>
    Private Sub AdresboekSluiten()

        If Not ADRESgrid Is Nothing Then
            If Not ADRESgrid.IsDisposed Then
                If Not geopNode Is Nothing Then
                    If geopNode.Name = "sysemailaddressbookgeensub" Then
                        Try
                            GRIDsys.BringToFront()
                            SplitGRIDsys.Panel2Collapsed = False
                            ZoekTBsys.Top = 1
                            GRIDsys.Refresh()
                            ActiefGRID = GRIDsys
                            With ADRESgrid
                                If AdrBoekGewijz Then
                                    adresBron.Clear()
                                    grijzeLijst.Clear()
                                    zwarteLijst.Clear()
                                    witteLijst.Clear()
                                    .Hide()

                                    ' Column 0 is split back into two lists: entries with
                                    ' "undisclosed" are dropped, no-reply variants go to
                                    ' witteLijst, and every other filled entry goes to adresBron,
                                    ' which AdresBoekOpenen merges again. Empty strings left by
                                    ' moved cells are skipped.
                                    For Each r As DataGridViewRow In .Rows
                                        For i = 0 To 2
                                            If Not IsNothing(r.Cells(i).Value) Then
                                                Dim adr As String = r.Cells(i).Value.ToString
                                                If adr <> "" Then
                                                    Select Case i
                                                        Case 0
                                                            If adr.Contains("undisclosed") Then
                                                                ' nix done
                                                            ElseIf adr.Contains("noreply") OrElse adr.Contains("donotreply") OrElse adr.Contains("no-reply") OrElse adr.Contains("no_reply") OrElse adr.Contains("no.reply") Then
                                                                witteLijst.Add(adr)
                                                            Else
                                                                adresBron.Add(adr)
                                                            End If
                                                        Case 1
                                                            grijzeLijst.Add(adr)
                                                        Case 2
                                                            zwarteLijst.Add(adr)
                                                    End Select
                                                End If
                                            End If
                                        Next
                                    Next
                                    ' Only the gray and black lists are sorted here; the white
                                    ' entries are sorted when the book is next opened.
                                    grijzeLijst.Sort()
                                    zwarteLijst.Sort()
                                End If
                                .Dispose()
                            End With
                        Catch ex As Exception
                            ' if not exists....ctrl i without mailaccount 
                        End Try
                        Try
                            ToelAdresGrid.Hide()
                            ToelAdresGrid.Dispose()
                        Catch ex As Exception
                            ' if not exists....ctrl i without mailaccount 
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "  - TREE  &  GRID AANPASSEN BIJ FOCUSVERANDERING - CONTEXTMENU STRIP MAKEN"
    ''' <summary>
    ''' Sets which tree context menu items show for activNode. On Error Resume Next lets each line
    ''' fail on its own. With activNode Nothing, item 0 is hidden through the short-circuit, and the
    ''' lines reading activNode.Name fail and leave items 1 to 5 and 8 as they were; items 6, 7, 9
    ''' and 10 are still set.
    ''' </summary>
    Private Sub TreeContextMaken()
        On Error Resume Next

        With ContextMenuStrip1

            .ShowItemToolTips = False

            .Items(0).Visible = Not IsNothing(activNode) AndAlso Not activNode.Equals(geopNode)
            .Items(1).Visible = InStr(activNode.Name, "sysemailaccounts") > 0
            .Items(2).Visible = InStr(activNode.Name, "geensub") = 0
            .Items(3).Visible = InStr(activNode.Name, "sysaccount") > 0
            .Items(4).Visible = activNode.Name = ""
            .Items(5).Visible = activNode.Name = ""
            .Items(6).Visible = False
            .Items(7).Visible = False
            ' Item 8 needs a name without "sysaccount" and "sysinnewgeensub", and the node must be
            ' either the first child on level 1 or the second root node.
            .Items(8).Visible = InStr(activNode.Name, "sysaccount") = 0 AndAlso InStr(activNode.Name, "sysinnewgeensub") = 0 AndAlso ((activNode.Index = 0 AndAlso activNode.Level = 1) OrElse (activNode.Index = 1 AndAlso activNode.Level = 0))
            .Items(9).Visible = True
            .Items(10).Visible = False
        End With

    End Sub

    ''' <summary>
    ''' When the menu closes outside the actiV state, activNode is cleared and the tree redrawn, and
    ''' the row in contextRow gets its saved style vorStyle back. On Error Resume Next covers the
    ''' case where contextRow is Nothing.
    ''' </summary>
    Private Sub ContextMenuStrip1_Closed(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip1.Closed
        If actiV Then Exit Sub

        activNode = Nothing
        TREE.Refresh()
        On Error Resume Next
        ' omdat ContextMenuStrip1_Closed overbodig wordt aangeroepen bij exit Sub  in  ContextMenuStrip1_Opening
        If grHitInf Is Nothing Then Exit Sub

        contextRow.DefaultCellStyle = vorStyle
        contextRow = Nothing
        GRID.Refresh()

    End Sub

    ''' <summary>
    ''' Sets which grid context menu items show for the right-clicked row, after ResetContextMenu.
    ''' Item 0 appears unless the clicked row is the open row geopRow. Item 6 appears for a
    ''' multi-selection that includes the clicked row, otherwise item 7 appears when filePd is set.
    ''' Concept files get item 10 and every other mail gets item 9, whose text says decrypt when the
    ''' "odw" cell starts with the encrypted marker.
    ''' </summary>
    Private Sub GridContextMaken()
        On Error Resume Next

        ResetContextMenu()
        With ContextMenuStrip1
            .ShowItemToolTips = True
            If geopRow Is Nothing Or grHitInf Is Nothing OrElse geopRow.Index <> grHitInf.RowIndex Then
                .Items(0).Visible = True
            End If
            If grHitInf IsNot Nothing AndAlso grHitInf.RowIndex > -1 Then
                If GRID.SelectedRows.Contains(GRID.Rows(grHitInf.RowIndex)) AndAlso GRID.SelectedRows.Count > 1 Then
                    .Items(6).Visible = True
                ElseIf filePd <> "" Then
                    .Items(7).Visible = True
                End If
                If GRID.Rows(grHitInf.RowIndex).Cells(0).Value.ToString.EndsWith("_paleconcept.eml") Then
                    .Items(10).Visible = True
                Else
                    If GRID.Rows(grHitInf.RowIndex).Cells("odw").Value.ToString.StartsWith("PaleEncrypted message!") Then
                        .Items(9).Text = "decrypt mail in new window"
                    Else
                        .Items(9).Text = "open mail in new window"
                    End If
                    .Items(9).Visible = True
                End If
            End If
        End With

    End Sub

#End Region

End Class
