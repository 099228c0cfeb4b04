' Runs the mail form's address entry, its attachment list and its background mail polling. A
' single EditTb is moved into whichever address box (To, Cc, Bcc) has focus and is parked on NepTb
' otherwise; the text typed into it is passed to AdressenNaarTb when the user leaves the box or
' types a separator. The attachment ListView takes files from the open-file dialog or from
' drag-and-drop, and it reorders its own rows by dragging. It draws every row 17 pixels high and
' keeps a size-total row last whenever it holds two or more files. Pending file names travel
' through AttachList.Tag, and the beziG flag is shared between the focus handlers and the drag
' handlers. MailTimer starts the BWmail worker, and the worker walks the accounts through
' MailPerAccount.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Net.Mail

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'INI AttachList
    'EIND AttachList

    Private Sub EditTb_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles EditTb.PreviewKeyDown
        ' Handles keys only while EditTb sits inside an address box; while it is parked on NepTb,
        ' every key is left alone.
        If EditTb.Parent IsNot NepTb Then
            ' overSlaan is a one-shot flag: it is set further down for each handled key and read
            ' once by EditTb_KeyPress, so the typed character (for example the ';') never lands in
            ' the text.
            overSlaan = False
            ' Return or Tab with text commits the addresses through the shared label. With empty
            ' text, Return parks EditTb and calls Verder(3), while Tab only parks it and returns
            ' to the active box.
            Select Case e.KeyCode
                Case Keys.Return
                    If Not EditTb.Text = "" Then
                        GoTo AdressenOvernemen
                    Else
                        EditTb.Parent = NepTb
                        e.IsInputKey = False
                        Verder(3)
                        Exit Sub
                    End If
                Case Keys.Tab, Keys.None ' <- als enter in list have focus
                    If Not EditTb.Text = "" Then
                        GoTo AdressenOvernemen
                    Else
                        aTb.SelectionLength = 0
                        NaarAtb()
                        EditTb.Parent = NepTb
                        e.IsInputKey = False
                        Exit Sub
                    End If
                ' These keys leave the text where it is and hand control back through NaarAtb.
                Case Keys.Escape, Keys.Up, Keys.Left
                    NaarAtb()
                ' A semicolon or comma finishes one address; after the commit, focus stays in
                ' EditTb so the next address can be typed.
                Case Keys.OemSemicolon, Keys.Oemcomma 'ook met '.' ipv Continue
                    If Not EditTb.Text = "" Then
AdressenOvernemen:
                        AdressenVanEditTbNaarTb()
                        EditTb.Focus()
                    End If
                ' Right and Down do nothing themselves, but they still fall through, so they are
                ' marked as input keys and their character is suppressed.
                Case Keys.Right, Keys.Down
                Case Else
                    Exit Sub
            End Select
            ' Marking the key as an input key keeps it in EditTb and stops the form from treating
            ' it as navigation; overSlaan then swallows its KeyPress.
            overSlaan = True
            e.IsInputKey = True
        End If
    End Sub

    Private Sub EditTb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles EditTb.KeyPress
        ' Consumes the flag set in PreviewKeyDown and clears it, so only the KeyPress right after
        ' a handled key is suppressed.
        e.Handled = overSlaan
        overSlaan = False
    End Sub

    Private Sub Tb_GotFocus(sender As Object, e As EventArgs) Handles ToTb.GotFocus, CcTb.GotFocus, BccTb.GotFocus, _
        SubjTb.GotFocus
        ' The focus handlers act only while PinTimer runs; otherwise the boxes keep their plain
        ' behaviour.
        If PinTimer.Enabled = True Then
            Me.KeyPreview = True 'niet interessant dat niet door KeyDown in KeyPressMsg komt

            ' Focus returning to the box that is already active only passes it on to EditTb when
            ' the box is still empty.
            If sender Is aTb AndAlso sender IsNot SubjTb Then
                If aTb.Text = "" Then
                    EditTb.Focus()
                End If
            Else
                ' A newly entered box is highlighted in Ivory and becomes aTb; Tb_LostFocus later
                ' restores PaleTurquoise.
                Dim tb As TextBox = sender
                tb.Parent.BackColor = System.Drawing.Color.Ivory
                tb.BackColor = System.Drawing.Color.Ivory
                aTb = tb

                If sender Is SubjTb Then
                    tb.SelectionStart = tb.TextLength
                Else
                    EditTb.Parent = tb
                    fTb = EditTb
                    ' Mono raises tb's LostFocus before EditTb counts as focused; beziG keeps that
                    ' from parking EditTb again, as Tb_LostFocus does on Windows.
                    beziG = True : EditTb.Focus() : beziG = False
                End If
            End If
        End If
    End Sub

    Private Sub Tb_LostFocus(sender As Object, e As EventArgs) Handles ToTb.LostFocus, CcTb.LostFocus, _
        BccTb.LostFocus, SubjTb.LostFocus
        ' beziG is True only while Tb_GotFocus moves focus into EditTb, so that move does not
        ' commit and park EditTb halfway.
        If beziG = False AndAlso PinTimer.Enabled = True Then 'voorkomt overhaast dupliceren = eerst Tb->Editb
            Dim tb As TextBox = sender
            ' Only the box that hosts EditTb has pending text to commit.
            If tb Is EditTb.Parent Then
                ' Focus moving from the box into its own EditTb is not a real exit, so nothing is
                ' committed.
                If EditTb.Focused Then Exit Sub

                AdressenVanEditTbNaarTb()
                EditTb.Parent = NepTb
                aTb = NepTb
            End If

            ' The colour is restored even for a box that did not host EditTb.
            tb.Parent.BackColor = System.Drawing.Color.PaleTurquoise
            tb.BackColor = System.Drawing.Color.PaleTurquoise
        End If
    End Sub

    Private Sub EditTb_GotFocus(sender As Object, e As EventArgs) Handles EditTb.GotFocus
        If Me.PinTimer.Enabled = True Then
            EditTb.SelectionStart = EditTb.TextLength
            ' enterTab is False while EditTb has focus and True after it loses focus or FromList
            ' gains it.
            enterTab = False
        End If
    End Sub

    Private Sub EditTb_LostFocus(sender As Object, e As EventArgs) Handles EditTb.LostFocus
        If Me.PinTimer.Enabled = True Then
            enterTab = True
            ' When focus leaves EditTb for a control other than its host, the host's lost-focus
            ' logic runs here so the typed text is still committed and EditTb parked.
            If EditTb.Parent IsNot Nothing AndAlso EditTb.Parent IsNot NepTb AndAlso Not EditTb.Parent.Focused Then
                Tb_LostFocus(EditTb.Parent, Nothing)
            End If
        End If
    End Sub

    Private Sub FromList_GotFocus(sender As Object, e As EventArgs) Handles FromList.GotFocus
        If Me.PinTimer.Enabled = True Then
            Dim cmb As ComboBox = FromList
            enterTab = True
            ' Entering the sender list parks EditTb and clears aTb to NepTb, so no address box
            ' stays active.
            EditTb.Parent = NepTb
            aTb = NepTb

            cmb.BackColor = System.Drawing.Color.Ivory
            ' Places the caret past the end of the text so nothing in the combo box is selected on
            ' entry.
            cmb.SelectionStart = cmb.Text.Length + 1
            cmb.Refresh()
        End If
    End Sub

    Private Sub FromList_LostFocus(sender As Object, e As EventArgs) Handles FromList.LostFocus
        If Me.PinTimer.Enabled = True Then
            Dim cmb As ComboBox = FromList
            cmb.BackColor = System.Drawing.Color.PaleTurquoise
            cmb.SelectionStart = cmb.Text.Length + 1
            cmb.SelectionLength = 0
            cmb.Refresh()
        End If
    End Sub

    Private Sub Tb_DragEnter(sender As Object, e As DragEventArgs) Handles ToTb.DragEnter, CcTb.DragEnter, BccTb.DragEnter
        ' een adres uit het adresboek (ADRESgrid sleept alleen als Move)
        e.Effect = If(e.Data.GetDataPresent(DataFormats.Text), DragDropEffects.Move, DragDropEffects.None)
    End Sub

    Private Sub Tb_DragDrop(sender As Object, e As DragEventArgs) Handles ToTb.DragDrop, CcTb.DragDrop, BccTb.DragDrop
        ' The dropped text goes through the same AdressenNaarTb path as typed text, with the box
        ' that received the drop as target.
        AdressenNaarTb(e.Data.GetData(DataFormats.Text).ToString, DirectCast(sender, Control), "")
    End Sub

    Private Sub AdressenVanEditTbNaarTb()
        Dim resT As String = ""
        ' EditTb gets the value resT holds after AdressenNaarTb returns.
        AdressenNaarTb(EditTb.Text, EditTb.Parent, resT)
        ' Autocomplete is switched off while the leftover text is written back and switched on
        ' again afterwards, so the assignment does not run through the suggestion logic.
        With EditTb
            .AutoCompleteMode = AutoCompleteMode.None
            .Text = resT
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With
    End Sub

    Private Sub Div_MouseMove(sender As Object, e As EventArgs) _
    Handles PrintButton.MouseMove, IcoonPbox.MouseMove, StatusLbl3.MouseMove, _
        ToTb.MouseMove, CcTb.MouseMove, BccTb.MouseMove, StatusStrip1.MouseMove, _
        StatusLbl1.MouseMove, StatusLbl2.MouseMove, StatusLblExtra.MouseMove, OpvulLabelBack.MouseMove, _
        SubjTb.MouseMove, OpvulLabelPrint.MouseMove, FromList.MouseMove, OpvulLabelReplySender.MouseMove, _
        OpvulLabelSaveConcept.MouseMove, OpvulLabelSkin.MouseMove, TitelLbl.MouseMove, MinLbl.MouseMove, _
        OpvulLabelReplyAll.MouseMove, SendButton.MouseMove, SkinButton.MouseMove, ReplyAllButton.MouseMove, _
        OpvulLabelForwardMail.MouseMove, OpvulLabelCrypt.MouseMove, AttachmentsLabel.MouseMove, ExitLbl.MouseMove, _
        VulLabelVariabel.MouseMove, OpvulLabelNewMail.MouseMove, OpvulLabelPrintPreview.MouseMove, _
        PrintPreviewButton.MouseMove, SettingsButton.MouseMove, AttachButton.MouseMove, BackButton.MouseMove, _
        ExitBgLbl.MouseMove, KruisjePrio.MouseMove, KruisjeLeesbevestiging.MouseMove, MaxLbl.MouseMove, _
        SaveButton.MouseMove, ReplySenderButton.MouseMove, ForwardButton.MouseMove, NewButton.MouseMove

        ' Each of these controls activates the form as the mouse passes over it, whenever
        ' Activeerbaar(True) allows.
        If Activeerbaar(True) Then
            Me.Activate()
        End If

        ' With Ctrl held over BackButton its glyph is shown twice; any mouse move without that
        ' condition turns it back into the single glyph.
        If sender Is BackButton AndAlso Control.ModifierKeys = Keys.Control Then
            BackButton.Text = ChrW(&HF0DF) & ChrW(&HF0DF) : Exit Sub
        End If
        If BackButton.Text = ChrW(&HF0DF) & ChrW(&HF0DF) Then BackButton.Text = ChrW(&HF0DF)
    End Sub

    Private Sub AttachButton_Click(sender As Object, e As EventArgs) Handles AttachButton.Click
        Dim pdNms() As String = Nothing
        ' laatsteAttachDir may hold a file path from an earlier pick; in that case it is reduced
        ' to the file's parent folder before the dialog opens.
        If laatsteAttachDir = "" Then
            laatsteAttachDir = "c:\"
        ElseIf My.Computer.FileSystem.FileExists(laatsteAttachDir) Then
            laatsteAttachDir = My.Computer.FileSystem.GetDirectoryInfo(laatsteAttachDir).Parent.FullName
        End If

        Dim filez As New OpenFileDialog With {
            .Filter = "All files (*.*)|*.*|Pdf files (*.pdf)|*.pdf|Open Office Calc files (*.ods)|*.ods|Microsoft Word files (*doc)|*.doc|Text files (*.txt)|*.txt",
            .InitialDirectory = laatsteAttachDir,
            .Multiselect = True,
            .CheckFileExists = True,
            .CheckPathExists = True,
            .Title = "PaleMail  -  selecting attachment(s)...",
            .FilterIndex = 1,
            .SupportMultiDottedExtensions = True,
            .RestoreDirectory = False
        }
        If filez.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                pdNms = filez.FileNames
            Catch ex As Exception
            End Try
        End If
        ' Runs after a cancel as well; FileNames is then empty, the index throws and the catch
        ' leaves the remembered folder unchanged.
        Try
            If filez.FileNames(0) <> "" Then laatsteAttachDir = filez.FileNames(0)
            If My.Computer.FileSystem.FileExists(laatsteAttachDir) Then
                laatsteAttachDir = My.Computer.FileSystem.GetDirectoryInfo(laatsteAttachDir).Parent.FullName
            End If
        Catch ex As Exception
        End Try

        ' The chosen paths reach AttachItemToevoegen through AttachList.Tag and are appended at
        ' the end of the list.
        If pdNms IsNot Nothing Then
            AttachList.Tag = pdNms
            AttachItemToevoegen()
        End If
        filez.Dispose()
    End Sub

    Private Sub AttachList_DragEnter(sender As Object, e As DragEventArgs) Handles AttachList.DragEnter
        ' Paths from a file drop are kept in Tag right away so DragOver and DragDrop can use them.
        Dim data = DirectCast(e.Data.GetData(DataFormats.FileDrop, True), String())
        If data IsNot Nothing AndAlso data.Count > 0 Then
            e.Effect = DragDropEffects.Copy

            AttachList.Tag = data
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub AttachList_DragOver(sender As Object, e As DragEventArgs) Handles AttachList.DragOver
        ' beziG is True only for a drag that started inside the list (MouseDown/MouseMove), so the
        ' effect tells a row reorder (Move) from files dropped from outside (Copy).
        If AttachList.Tag IsNot Nothing AndAlso DirectCast(AttachList.Tag, String()).Count > 0 Then
            If beziG Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Leaving the list drops any pending paths and ends an internal drag.
    ''' </summary>
    Private Sub AttachList_DragLeave(sender As Object, e As EventArgs) Handles AttachList.DragLeave
        AttachList.Tag = Nothing
        beziG = False
    End Sub

    Private Sub AttachList_DragDrop(sender As Object, e As DragEventArgs) Handles AttachList.DragDrop
        With AttachList
            .SuspendLayout()
            ' e.Y is in screen coordinates, so the list's screen top is subtracted before dividing
            ' by the 17-pixel row height; for example, a list top at 400 and a drop at 437 gives
            ' 37 \ 17 = 2, so the files go in before the third row.
            Dim IDx As Integer = (e.Y - .PointToScreen(New Point(0, 0)).Y) \ 17
            If e.Effect = DragDropEffects.Copy Then
                AttachItemToevoegen(IDx)
            ElseIf e.Effect = DragDropEffects.Move Then
                ' For a reorder, Tag holds only the dragged row's index as text; the row is
                ' removed and its path replaces the index, so AttachItemToevoegen reinserts it at
                ' the drop row.
                Dim pdNms = DirectCast(.Tag, String())
                Dim item = .Items.Item(CInt(pdNms(0)))
                .Items.Remove(item)
                pdNms(0) = item.Text
                .Tag = pdNms
                AttachItemToevoegen(IDx)
            End If

            .ResumeLayout()
            .Tag = Nothing
            beziG = False
        End With
    End Sub

    Private Sub AttachList_MouseHover(sender As Object, e As EventArgs) Handles AttachList.MouseHover
        AttachListDeselecteren()
    End Sub

    Private Sub AttachList_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles AttachList.MouseDoubleClick
        ' The total row has empty text, so double-clicking it opens nothing.
        Dim pdNm = AttachList.GetItemAt(e.X, e.Y).Text
        If pdNm = "" Then Exit Sub
        ToonFile(pdNm)
    End Sub

    Private Sub ToonFile(pdNm As String)
        ' Asks the shell to open the quoted path with its associated program, in a normal window.
        ShellExecute(Me.Handle.ToInt32, "open", Chr(34) & pdNm & Chr(34), vbNullString, vbNullString, ShowWindowCommands.Normal)
    End Sub

    Private Sub AttachList_MouseDown(sender As Object, e As MouseEventArgs) Handles AttachList.MouseDown
        With AttachList
            Dim aant = .Items.Count
            ' Rows are 17 pixels high, so this catches clicks at or below the top of the last row.
            ' With one file that is any click; otherwise it is the total row. Example: 3 files
            ' plus total gives 4 rows, and a click at y 51 or lower exits.
            If e.Y >= (17 * (aant - 1)) Then
                ContextMenuStrip2.Close() : Exit Sub
            End If
            ' A reorder can only start with at least two files plus the total row; beziG arms
            ' MouseMove to begin the drag.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso aant >= 3 Then
                .Refresh()
                beziG = True   'veiligheid : eigen afw che C6 bestand kwijt

                System.Threading.Thread.Sleep(50)
                If e.Clicks <= 1 Then
                    AttachListDeselecteren()
                End If
            End If
        End With
    End Sub

    Private Sub AttachList_MouseMove(sender As Object, e As MouseEventArgs) Handles AttachList.MouseMove 'tbv drens
        If beziG Then
            With AttachList
                Try
                    ' The row under the pointer is e.Y \ 17. Its index is sent as a one-element
                    ' string array, and DoDragDrop blocks until the drop. A pointer below the last
                    ' row throws, and the catch ends the attempt.
                    Dim item = .Items.Item(e.Y \ 17)
                    Dim pdNms(0) As String
                    pdNms(0) = item.Index.ToString
                    .Tag = pdNms
                    AttachList.DoDragDrop(pdNms, DragDropEffects.Move)
                Catch ex As Exception
                End Try
            End With
        End If
        If Activeerbaar(True) Then
            Me.Activate()
        End If
    End Sub

    Private Sub AttachList_MouseUp(sender As Object, e As MouseEventArgs) Handles AttachList.MouseUp
        beziG = False

    End Sub

    ''' <summary>
    ''' invoegIndex -1 means append. A higher value inserts the files from that row on and keeps
    ''' their order, because the index moves up after each insert.
    ''' </summary>
    Private Sub AttachItemToevoegen(Optional invoegIndex As Integer = -1)
        With AttachList
            If .Tag Is Nothing Then Exit Sub
            Dim item As New ListViewItem
            Dim deduct As Integer = 0
            ' With a total row present, indices are checked against the file rows. With 3 files
            ' plus total (4 rows), index 0 to 2 is kept and 3 or more becomes an append.
            If .Items.Count > 1 Then deduct = 2
            If invoegIndex > .Items.Count - deduct OrElse .Items.Count < 1 Then invoegIndex = -1

            .SuspendLayout()
            ' The old total row is removed first; AttachOptellingBijwerken adds a fresh one after
            ' the new files.
            If .Items.Count > 1 Then .Items(.Items.Count - 1).Remove()

            Dim pdNms() As String = Nothing
            Try
                pdNms = DirectCast(.Tag, String())
            Catch ex As Exception
                Exit Sub
            End Try
            ' Makes sure the list has at least three columns by adding a 4-pixel one and an
            ' 80-pixel right-aligned one when they are missing.
            If .Columns.Count < 2 Then
                .Columns.Add("", 4, HorizontalAlignment.Center)
            End If
            If .Columns.Count < 3 Then
                .Columns.Add("", 80, HorizontalAlignment.Right)
            End If
            For Each pdNm In pdNms
                Try
                    If My.Computer.FileSystem.FileExists(pdNm) Then
                        ' Each item's Name is its path, so a file already listed is skipped.
                        ' During a reorder (beziG) the row was removed beforehand and is always
                        ' added back.
                        If .Items.ContainsKey(pdNm) = False Or beziG Then
                            item = New ListViewItem With {
                               .Text = pdNm,
                               .Name = pdNm
                            }
                            FileGrootteMetKleurInvullen(item, My.Computer.FileSystem.GetFileInfo(pdNm).Length)
                            ' Files that no longer exist on disk are skipped silently; any other
                            ' failure shows its message and the loop goes on with the next file.
                            If invoegIndex > -1 Then
                                .Items.Insert(invoegIndex, item) : invoegIndex += 1
                            Else
                                .Items.Add(item)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
            ' Tag is cleared so the same paths cannot be added twice.
            .Tag = Nothing

            AttachOptellingBijwerken()
            beziG = False
            .ResumeLayout()
            Me.Activate()
        End With 'AttachList
    End Sub

    Private Sub AttachOptellingBijwerken()
        With AttachList
            ' A total row is added only for two or more files. Each size is read again from disk;
            ' a file gone from disk meanwhile counts for nothing.
            If .Items.Count > 1 Then
                Dim som As Long = 0
                For Each item As ListViewItem In .Items
                    If My.Computer.FileSystem.FileExists(item.Text) Then som += My.Computer.FileSystem.GetFileInfo(item.Text).Length
                Next
                Dim totaal As New ListViewItem With {.Text = ""}
                FileGrootteMetKleurInvullen(totaal, som)

                .Items.Add(totaal)
            End If

            HoogteAttachListInstellen()
            ' Column 0 takes the client width minus 90, leaving room for the size column.
            AttachList.Columns(0).Width = AttachList.ClientSize.Width - 90
        End With
    End Sub

    Private Sub FileGrootteMetKleurInvullen(ByRef item As ListViewItem, siZe As Long)
        Dim tekst As String = FileGrootte(siZe, True)
        Dim kleur As Drawing.Color
        kleur = AttachList.ForeColor
        ' Only sizes shown in megabytes can be highlighted. The first character is read as a
        ' digit, and a second numeric character means at least two digits: "12 mB" turns OrangeRed
        ' because '2' is numeric, "7.3 mB" because 7 > 4, while "4.5 mB" keeps the list's colour.
        If tekst.EndsWith("mB") Then
            If CInt(tekst.Substring(0, 1)) > 4 OrElse IsNumeric(tekst.Substring(1, 1)) Then
                kleur = System.Drawing.Color.OrangeRed
            End If
        End If
        item.SubItems.Add(tekst, kleur, AttachList.BackColor, AttachList.Font)
        item.ForeColor = kleur
    End Sub

    Private Sub HoogteAttachListInstellen()
        inTro = False
        ' The list is never shorter than two 17-pixel rows: an empty list is 34 pixels high, and 3
        ' files plus total are 68. Clearing inTro lets AttachList_SizeChanged handle the resize.
        AttachList.Height = Math.Max(2, AttachList.Items.Count) * 17
    End Sub

    Private Sub AttachList_SizeChanged(sender As Object, e As EventArgs) Handles AttachList.SizeChanged
        On Error Resume Next
        ' While inTro is True, size changes are ignored.
        If inTro Then Exit Sub
        With AttachList
            .Columns(0).Width = .ClientSize.Width - 95
            AttachPb.Height = .Height + 2
            ' Above 34 pixels there are at least two files and a total row. The 1-pixel line is
            ' drawn across the 80-pixel size area at the top of the last row; with 3 rows its Top
            ' is 34.
            If .Height > 34 Then '34 --> 2 items
                StreepjeLbl.Left = .Columns(0).Width
                StreepjeLbl.Top = (.Items.Count - 1) * 17
                StreepjeLbl.Visible = True
                StreepjeLbl.Width = 80
                StreepjeLbl.Height = 1

            Else
                StreepjeLbl.Visible = False
            End If
        End With
    End Sub

    Private Sub AttachList_KeyDown(sender As Object, e As KeyEventArgs) Handles AttachList.KeyDown
        If e.KeyCode = Keys.Delete Then
            AttachVerwijderItems()
        End If
    End Sub

    Private Sub AttachListDeselecteren()
        For Each item As ListViewItem In AttachList.SelectedItems
            item.Selected = False
        Next
    End Sub

    Private Sub ContextMenuStrip2_MouseClick(sender As Object, e As MouseEventArgs) Handles ContextMenuStrip2.MouseClick
        Dim eItem = ContextMenuStrip2.GetItemAt(e.X, e.Y)
        ' Clicks on no menu item, or with no focused list item, are ignored by On Error Resume
        ' Next. The list is deselected in every case.
        On Error Resume Next
        Select Case eItem.Text
            Case "open / show"
                ToonFile(AttachList.FocusedItem.Text)
            Case "remove selected item"
                AttachVerwijderItems()
        End Select
        AttachListDeselecteren()
    End Sub

    Private Sub ContextMenuStrip2_MouseLeave(sender As Object, e As EventArgs) Handles ContextMenuStrip2.MouseLeave
        ContextMenuStrip2.Close() : AttachListDeselecteren()
    End Sub

    Private Sub AttachVerwijderItems()
        With AttachList
            .SuspendLayout()
            ' The total row is removed before the selected rows, so it is never counted among
            ' them, and it is then rebuilt from the files that remain.
            If .Items.Count > 1 Then .Items(.Items.Count - 1).Remove()
            For Each item As ListViewItem In AttachList.SelectedItems
                item.Remove()
            Next
            AttachOptellingBijwerken()
            .ResumeLayout()
        End With
    End Sub

    Private Sub MailTimer_Tick(sender As Object, e As EventArgs) Handles MailTimer.Tick
        ' A tree load requested elsewhere through treeLadenNODE is done on the next tick and then
        ' cleared, whether or not mail runs.
        If IsNothing(treeLadenNODE) = False Then
            TreeLaden(treeLadenNODE)
            treeLadenNODE = Nothing
        End If

        ' Nothing new starts while a mail pass is marked busy.
        If mailBeziG Then Exit Sub

        ' Once marked offline, the worker is refreshed once only, with bwmailReedsVernieuwd
        ' blocking repeats. When the network returns, both flags are cleared and polling goes on.
        If bleekOffline Then
            If IsOffline() Then ' Ja echt offline 
                If bwmailReedsVernieuwd Then Exit Sub ' is al gebeurt
                BWmailVernieuwen()
                bwmailReedsVernieuwd = True
                Exit Sub
            Else
                bleekOffline = False
                bwmailReedsVernieuwd = False
            End If
        End If
        If IsOffline() Then
            Exit Sub
        ElseIf voorrangsMailIndex < -1 Then
            Exit Sub
        End If
        ' A worker still busy after bwMailMagVernieuwdWordenNa is refreshed, and the account it
        ' was on is kept in netGeweest so the next pass skips it.
        If BWmail.IsBusy Then
            If Now > bwMailMagVernieuwdWordenNa Then
                BWmailVernieuwen() : netGeweest = bezigeMailIndex
            End If
        Else
            ' Set here, on the UI thread that reads it above, before the worker starts.
            mailBeziG = True : BWmail.RunWorkerAsync()
        End If

        ' Every tick forces a garbage collection and pumps pending window messages.
        GC.Collect()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Function IsOffline() As Boolean
        Return Not My.Computer.Network.IsAvailable
    End Function

    Private Sub BWmail_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWmail.DoWork
        ' The status label belongs to the UI thread, so the worker hands its text there.
        If IsOffline() Then
            BeginInvoke(Sub() StatusLblExtra.Text = "OFFLINE !") : Exit Sub
        Else
            BeginInvoke(Sub() If StatusLblExtra.Text = "OFFLINE !" OrElse StatusLblExtra.Text = "" Then StatusLblExtra.Text = "ONLINE ! Checking mail...  ")
        End If
        ' When the last header carries this marker string, the account in netGeweest is fetched
        ' first as a priority account. A numeric first field of the header, split on the &H1D
        ' character, is passed on; for example "17" gives naVirusOp 17.
        If laatsteHeader.Contains("PM@VIRUS@PM") Then
            voorrangsMailIndex = netGeweest
            Dim hSpl() = Split(laatsteHeader, ChrW(&H1D))
            Dim vooVirusIDX = -1
            If hSpl.Count > 1 AndAlso IsNumeric(hSpl(0)) Then
                vooVirusIDX = CInt(hSpl(0))
            End If
            MailPerAccount(netGeweest, vooVirusIDX)   'deed eenmalig laatste geweest account.
            ' Resets only a priority index of 0 or more; values below -1 are kept.
            If voorrangsMailIndex > -1 Then voorrangsMailIndex = -1
        End If
        For t = 0 To accUB
            ' A priority index set during the pass is handled before the next account and recorded
            ' in netGeweest, so the loop does not fetch it again.
            If voorrangsMailIndex > -1 Then
                MailPerAccount(voorrangsMailIndex)
                bezigeMailIndex = -1
                netGeweest = voorrangsMailIndex
                If voorrangsMailIndex > -1 Then voorrangsMailIndex = -1
            End If
            If BWmail.CancellationPending Then Exit For
            ' A priority value of -(k+2) marks account k to skip. For example, -3 gives (-3 + 2) *
            ' -1 = 1, so account 1 is skipped; -1 gives -1, which matches no account.
            If t <> netGeweest AndAlso t <> (voorrangsMailIndex + 2) * -1 Then

                MailPerAccount(t)
            End If
            bezigeMailIndex = -1
            If BWmail.CancellationPending Then Exit For
        Next ' t

    End Sub

    Private Sub MailPerAccount(t As Integer, Optional naVirusOp As Integer = -1)
        ' bezigeMailIndex names the account in progress; MailTimer_Tick copies it when it
        ' refreshes a stalled worker.
        bezigeMailIndex = t
        ' Only accounts whose setting 21 is "-1" are polled, unless the account is the priority
        ' one.
        If accSett(21, t) = "-1" OrElse t = voorrangsMailIndex Then
            Try 'incl. alleMailVoorrang
                ' An account is due when it is the priority account, when all mail has priority,
                ' when its last-check value (the last settings row) is empty, or when its positive
                ' interval in minutes has passed. For example, interval "15", last check 10:00 and
                ' now 10:20 gives 20 >= 15, so it is polled.
                If t = voorrangsMailIndex OrElse alleMailVoorrang OrElse accSett(UBound(accSett), t) = "" OrElse _
                        (accSett(23, t) <> "" AndAlso IsNumeric(accSett(23, t)) AndAlso CInt(accSett(23, t)) > 0 AndAlso _
                         IsDate(accSett(UBound(accSett), t)) AndAlso
                            DateDiff(DateInterval.Minute, CDate(accSett(UBound(accSett), t)), Now) >= _
                            CInt(accSett(23, t))) Then 'automail per account
                    ' mailTel is reset to 0 so the wait loop below holds until something sets it
                    ' below zero.
                    mailMsg = "" : mailTel = 0

                    If voorrangsMailIndex < -1 Then Exit Sub
                    If BWmail.CancellationPending Then Exit Sub 'ook afsluiten bij langzame mail

                    ' Setting 28 "1" fetches by POP3. "2" is only changed to "1" without a fetch,
                    ' so the account is fetched on its next due pass.
                    If accSett(28, t) = "1" Then
                        HaalBerichtenOpPop3(t, False, naVirusOp)
                    ElseIf accSett(28, t) = "2" Then
                        accSett(28, t) = "1"
                    End If
                    ' The account index is packed into the progress value: t = 3 reports 3999, and
                    ' value \ 1000 gives back 3.
                    BWmail.ReportProgress(1000 * t + 999) 'eventueel vernieuw mail
                    If bleekOffline Then
                        BWmail.CancelAsync()
                        Exit Sub
                    End If
                    Dim ti As Integer = 0
                    ' Waits at most 100 × 20 ms, about two seconds, for mailTel to go negative,
                    ' and stops early if the worker is cancelled.
                    Do While mailTel > -1 AndAlso ti < 100
                        If BWmail.CancellationPending Then Exit Sub
                        ti += 1
                        Threading.Thread.Sleep(20)
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

End Class
