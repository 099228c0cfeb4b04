''' <summary>
''' Keeping mail in order: deleting into the waste bin and for good, moving and copying mails by
''' dragging them onto the tree, and making, renaming, moving and deleting folders.
''' </summary>
Public Class OrderTests
    ''' <summary>
    ''' Both are tree paths in the form Knoop takes: node texts joined by backslashes, starting from
    ''' "My e-mail".
    ''' </summary>
    Private Const InNw As String = "My e-mail\E-mail accounts\Werk\IN new", Archief As String = "My e-mail\E-mail archive"

    ' Mails (and concepts: a folder holding its message under its own name and an attachment) in
    ' Werk\IN new, then the main window.
    Private Shared Function MailsZetten(ByVal ParamArray namen() As String) As Form1
        ' Map joins the parts under Thuis\My e-mail, so this is the folder on disk behind the InNw
        ' node.
        Dim mapPd As String = Map("E-mail accounts", "Werk", "IN new")
        Directory.CreateDirectory(mapPd)
        For Each naam As String In namen
            Dim pad As String = Path.Combine(mapPd, naam)
            ' A name ending in "_paleconcept.eml" becomes a folder holding bijlage.txt and a file
            ' of the same name, so "k_paleconcept.eml" is written to IN
            ' new\k_paleconcept.eml\k_paleconcept.eml.
            If naam.EndsWith("_paleconcept.eml") Then Directory.CreateDirectory(pad) : File.WriteAllText(Path.Combine(pad, "bijlage.txt"), "b") : pad = Path.Combine(pad, naam)
            File.WriteAllText(pad, "From: anna@example.org" & vbCrLf & "To: tester@example.org" & vbCrLf & "Subject: Over " & naam & vbCrLf &
                              "Date: Mon, 1 Jan 2024 10:00:00 +0000" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
        Next
        ' The account is set and the window started only after the files exist, so the first
        ' window finds them.
        TestAccountZetten(1, "Werk")
        Return StartHoofdvenster()
    End Function

    ' The mouse onto a node of the tree, which makes it the active node.
    Private Shared Function Boven(ByVal f As Form1, ByVal pad As String) As MouseEventArgs
        Dim n As TreeNode = Knoop(pad)
        n.EnsureVisible()
        Dim p As New Drawing.Point(n.Bounds.Left + 5, n.Bounds.Top + n.Bounds.Height \ 2)
        ' The real cursor goes onto the node as well as the event's point, since Menu later shows
        ' the context menu at Cursor.Position.
        Cursor.Position = TREEsys.PointToScreen(p)
        Even(100)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
        ' The event is handed back so callers send the same point to TREE_MouseClick or
        ' TREE_MouseDown.
        Roep(f, "TREE_MouseMove", TREEsys, e)
        Return e
    End Function

    Private Shared Sub OpenMap(ByVal f As Form1, ByVal pad As String, ByVal rijen As Integer)
        Roep(f, "TREE_MouseClick", TREEsys, Boven(f, pad))
        ' Waits for the expected row count with BW idle; the half second after lets the window
        ' finish what follows the load.
        Wacht(Function() f.GRID.RowCount = rijen AndAlso Not f.BW.IsBusy)
        Even(500)
    End Sub

    ' Right-clicks the tree node pad or the grid row rij (through the grid's own mouse handling), then clicks the menu item tekst.
    Private Shared Sub Menu(ByVal f As Form1, ByVal tekst As String, Optional ByVal pad As String = Nothing, Optional ByVal rij As Integer = -1)
        ' For a tree node, the right-button press goes to TREE_MouseDown after Boven has hovered
        ' the node; its event point is (0, 0).
        If pad IsNot Nothing Then
            Boven(f, pad)
            Roep(f, "TREE_MouseDown", TREEsys, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Else
            ' For a row, a point 3 px inside column 1 of row rij goes through the grid's own
            ' OnMouseMove, OnMouseDown and OnMouseUp in turn, so its own selection handling runs.
            Dim c As Drawing.Rectangle = f.GRID.GetCellDisplayRectangle(1, rij, False)
            Dim e As New MouseEventArgs(MouseButtons.Right, 1, c.X + 3, c.Y + 3, 0)
            For Each h As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"} : Roep(f.GRID, h, e) : Next
        End If
        f.ContextMenuStrip1.Show(Cursor.Position)
        ' Only items that are Available count, so an item hidden in this state is skipped even if
        ' its text matches.
        Dim item As ToolStripItem = f.ContextMenuStrip1.Items.Cast(Of ToolStripItem).First(Function(i) i.Available AndAlso i.Text = tekst)
        Dim p As New Drawing.Point(item.Bounds.X + 5, item.Bounds.Y + 3)
        Cursor.Position = f.ContextMenuStrip1.PointToScreen(p)
        Even(100)
        ' The click reaches the form's handler with the item's point in menu coordinates, after
        ' the cursor has been placed on that item.
        Roep(f, "ContextMenuStrip1_MouseClick", f.ContextMenuStrip1, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        Even(300)
    End Sub

    Private Shared Sub Kies(ByVal f As Form1, ByVal ParamArray namen() As String)
        ' gridAutoSel is True only while the rows are set. Each row's Selected comes from whether
        ' its first cell is one of namen, so every row not named is deselected.
        gridAutoSel = True
        For Each r As DataGridViewRow In f.GRID.Rows
            r.Selected = namen.Contains(CStr(r.Cells(0).Value))
        Next
        gridAutoSel = False
    End Sub

    Private Shared Function Rijen(ByVal f As Form1) As String
        ' First-cell names, sorted and joined by commas: rows "b.eml" and "a.eml" give
        ' "a.eml,b.eml", and no rows give "".
        Return String.Join(",", f.GRID.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s))
    End Function

    ' Drags the selected rows (as GRID_MouseDown starts it), or a folder, onto the node pad; Ctrl held when kopie.
    Private Shared Sub Sleep(ByVal f As Form1, ByVal pad As String, Optional ByVal kopie As Boolean = False, Optional ByVal map As String = Nothing)
        If map Is Nothing Then
            ' For rows, the drop below uses dObj as its data; this branch does not set it and
            ' leaves that to SelectieKlaarzetten.
            dragDropBetreft = 1
            Roep(f, "SelectieKlaarzetten", False)
        Else
            Roep(f, "TREE_MouseDown", TREEsys, Boven(f, map))
            ' For a folder, dragNode is read after the right-free press on the hovered folder, and
            ' the data is its full path, Chr(29), then its index.
            dObj = New DataObject(DataFormats.StringFormat, dragNode.FullPath & Chr(29) & dragNode.Index)
        End If
        Boven(f, pad)
        ' Key state 9 is the left button (1) plus Ctrl (8), and 1 is the left button alone; Move
        ' and Copy are both allowed, and DragOver runs before DragDrop as in a real drag.
        Dim e As New DragEventArgs(dObj, If(kopie, 9, 1), Cursor.Position.X, Cursor.Position.Y, DragDropEffects.Move Or DragDropEffects.Copy, DragDropEffects.None)
        Roep(f, "TREE_DragOver", TREEsys, e)
        Roep(f, "TREE_DragDrop", TREEsys, e)
        Even(300)
    End Sub

    ' Answers the next message boxes with these buttons in turn; gives back their texts.
    Private Shared Function Berichten(ByVal ParamArray knoppen() As String) As List(Of String)
        ' Answers are queued in order. The list comes back at once and fills as boxes show, so
        ' callers read it after the action that asks.
        Dim teksten As New List(Of String), rest As New Queue(Of String)(knoppen)
        Dim klok As New Timer With {.Interval = 100}
        AddHandler klok.Tick, Sub()
                                  ' A box is found by its type name "MessageBoxForm", and only
                                  ' while visible.
                                  Dim v As Form = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.GetType.Name = "MessageBoxForm")
                                  If v Is Nothing Then Return
                                  teksten.Add(CStr(Veld(v, "msgbox_text")))
                                  Dim knop As String = rest.Dequeue()
                                  ' The timer stops after the last answer, so any later box is
                                  ' left unanswered; if fewer boxes show than answers given, it
                                  ' keeps ticking.
                                  If rest.Count = 0 Then klok.Stop()
                                  ' Ampersands are removed so a mnemonic text such as "&Yes"
                                  ' matches "Yes".
                                  v.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = knop).PerformClick()
                              End Sub
        klok.Start()
        Return teksten
    End Function

    ' Types naam into the folder name box that "add subfolder" and "change name" ask with.
    Private Shared Sub Naam(ByVal naam As String)
        ' Set before the menu click that opens the modal name box; it matches a window whose title
        ' ends in "-  foldername" with two spaces, fills the first TextBox and clicks OK.
        BijVenster(Of Form)(Sub(v)
                                v.Controls.OfType(Of TextBox).First.Text = naam
                                v.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                            End Sub, Function(v) v.Text.EndsWith("-  foldername"))
    End Sub

    <Fact>
    Public Sub DeleteMovesMailsToTheWasteBinWhereDeleteRemovesThemAfterTheQuestion()
        Apart(Sub()
                  ' The bin already holds an a.eml, so the a.eml deleted from IN new cannot keep
                  ' its name there.
                  Directory.CreateDirectory(Map("Trash (recycler)"))
                  File.WriteAllText(Map("Trash (recycler)", "a.eml"), "Subject: oud" & vbCrLf & vbCrLf & "x")
                  Dim f As Form1 = MailsZetten("a.eml", "b.eml", "c.eml", "d.eml")
                  OpenMap(f, InNw, 4)
                  ' The row of a.eml is found by its first cell rather than by its place in the
                  ' grid.
                  Menu(f, "delete this item", rij:=f.GRID.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "a.eml").Index)
                  ' The bin holds an a.eml already: the deleted one gets the next free name.
                  Assert.True(File.Exists(Map("Trash (recycler)", "a (a).eml")) AndAlso File.Exists(Map("Trash (recycler)", "a.eml")))
                  Assert.False(File.Exists(Map("E-mail accounts", "Werk", "IN new", "a.eml")))
                  Assert.Equal("b.eml,c.eml,d.eml", Rijen(f))
                  Kies(f, "b.eml", "c.eml", "d.eml")
                  ' One "Yes" is queued: deleting three rows should ask one question that covers
                  ' all of them.
                  Dim vragen = Berichten("Yes")
                  Menu(f, "delete selected item(s)", rij:=0)
                  Assert.Equal(1, vragen.Count)
                  Assert.Contains("Yes to all?", vragen(0))
                  Assert.Equal("", Rijen(f))
                  Assert.Empty(Directory.GetFiles(Map("E-mail accounts", "Werk", "IN new"), "*.eml"))
                  ' The folder's PaleInfo.lst must no longer name a deleted mail.
                  Assert.DoesNotContain("b.eml", File.ReadAllText(Map("E-mail accounts", "Werk", "IN new", "PaleInfo.lst")))
                  ' recycNode's Tag counts the bin: one old mail, a (a).eml and three more make 5.
                  Assert.Equal("5", CStr(recycNode.Tag))

                  ' The bin now shows all 5 mails.
                  OpenMap(f, "My e-mail\Trash (recycler)", 5)
                  Kies(f, "a (a).eml")
                  ' The first Delete is answered No, so the file and its row stay; the second is
                  ' answered Yes and removes it, leaving two texts.
                  vragen = Berichten("No", "Yes")
                  Roep(f, "Form1_KeyUp", f, New KeyEventArgs(Keys.Delete))
                  Assert.True(File.Exists(Map("Trash (recycler)", "a (a).eml")))
                  Assert.Equal(5, f.GRID.RowCount)
                  Roep(f, "Form1_KeyUp", f, New KeyEventArgs(Keys.Delete))
                  Assert.Equal(2, vragen.Count)
                  Assert.Contains("permanently delete a (a).eml", vragen(1))
                  Assert.False(File.Exists(Map("Trash (recycler)", "a (a).eml")))
                  Assert.Equal("a.eml,b.eml,c.eml,d.eml", Rijen(f))
                  ' With a (a).eml gone, the bin holds four and its Tag becomes "4".
                  Assert.Equal("4", CStr(recycNode.Tag))
              End Sub)
    End Sub

    <Fact>
    Public Sub DraggingSelectedMailsMovesThemAndWithCtrlCopiesThem()
        Apart(Sub()
                  ' A concept is dragged too, so a mail stored as a folder must move with its
                  ' attachment.
                  Dim f As Form1 = MailsZetten("a.eml", "b.eml", "k_paleconcept.eml")
                  OpenMap(f, InNw, 3)
                  Kies(f, "a.eml", "k_paleconcept.eml")
                  Sleep(f, InNw & "\read")
                  Assert.True(File.Exists(Map("E-mail accounts", "Werk", "IN new", "read", "a.eml")))
                  Assert.True(File.Exists(Map("E-mail accounts", "Werk", "IN new", "read", "k_paleconcept.eml", "bijlage.txt")))
                  Assert.False(File.Exists(Map("E-mail accounts", "Werk", "IN new", "a.eml")))
                  ' The concept's whole folder leaves IN new, not only its message file.
                  Assert.False(Directory.Exists(Map("E-mail accounts", "Werk", "IN new", "k_paleconcept.eml")))
                  Assert.Equal("b.eml", Rijen(f))

                  Kies(f, "b.eml")
                  ' With kopie the drag holds Ctrl, so b.eml lands in the archive and also stays
                  ' in IN new and in the grid.
                  Sleep(f, Archief, kopie:=True)
                  Assert.True(File.Exists(Map("E-mail archive", "b.eml")))
                  Assert.True(File.Exists(Map("E-mail accounts", "Werk", "IN new", "b.eml")))
                  Assert.Equal("b.eml", Rijen(f))
                  ' The read folder then lists both moved items, the concept under its own name.
                  OpenMap(f, InNw & "\read", 2)
                  Assert.Equal("a.eml,k_paleconcept.eml", Rijen(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub FolderIsMadeRenamedMovedAndDeletedOnDiskAndInTheTree()
        Apart(Sub()
                  ' No mails: the window alone.
                  Dim f As Form1 = MailsZetten()
                  ' Each Naam comes before the Menu that opens the modal name box, so the answer
                  ' waits for it.
                  Naam("Projecten")
                  Menu(f, "add subfolder (directory)", Archief)
                  Assert.True(Directory.Exists(Map("E-mail archive", "Projecten")))
                  Naam("Klanten")
                  Menu(f, "change name", Archief & "\Projecten")
                  Assert.False(Directory.Exists(Map("E-mail archive", "Projecten")))
                  ' Knoop returns Nothing as soon as one part of the path is missing.
                  Assert.Null(Knoop(Archief & "\Projecten"))
                  Naam("Jaar")
                  ' A second folder Jaar beside Klanten gives the sibling name for the clash
                  ' below.
                  Menu(f, "add subfolder (directory)", Archief)
                  ' The name of a sibling: the folder keeps its own, on disk and in the tree.
                  Dim meldingen = Berichten("OK")
                  Naam("Jaar")
                  Menu(f, "change name", Archief & "\Klanten")
                  ' The clash gives exactly one message.
                  Assert.Single(meldingen)
                  Assert.True(Directory.Exists(Map("E-mail archive", "Klanten")))
                  Assert.NotNull(Knoop(Archief & "\Klanten"))
                  ' Klanten is dragged onto Jaar, so it must nest under Jaar both on disk and in
                  ' the tree.
                  Sleep(f, Archief & "\Jaar", map:=Archief & "\Klanten")
                  Assert.True(Directory.Exists(Map("E-mail archive", "Jaar", "Klanten")))
                  Assert.Null(Knoop(Archief & "\Klanten"))
                  Dim klanten As String = Archief & "\Jaar\Klanten"
                  Assert.NotNull(Knoop(klanten))

                  ' A folder that holds mail (and its list) stays, with a message; one with only its list goes.
                  File.WriteAllText(Map("E-mail archive", "Jaar", "Klanten", "x.eml"), "x")
                  ' An empty PaleInfo.lst sits beside the mail.
                  File.WriteAllText(Map("E-mail archive", "Jaar", "Klanten", "PaleInfo.lst"), "")
                  meldingen = Berichten("OK")
                  Menu(f, "delete folder", klanten)
                  ' Assert.Single hands back the only text, which counts the one mail.
                  Assert.Contains("because it contains 1 e-mail file.", Assert.Single(meldingen))
                  Assert.NotNull(Knoop(klanten))
                  File.Delete(Map("E-mail archive", "Jaar", "Klanten", "x.eml"))
                  ' With x.eml gone only the list is left, and the folder goes from disk and tree.
                  Menu(f, "delete folder", klanten)
                  Assert.False(Directory.Exists(Map("E-mail archive", "Jaar", "Klanten")))
                  Assert.Null(Knoop(klanten))
              End Sub)
    End Sub

    <Fact>
    Public Sub FolderNameTheDiskRefusesMakesNoFolder()
        Apart(Sub()
                  Dim f As Form1 = MailsZetten()
                  Dim meldingen = Berichten("OK", "OK")
                  ' A 300-character name is longer than the disk accepts.
                  Naam(New String("x"c, 300))
                  Menu(f, "add subfolder (directory)", Archief)
                  ' Two boxes are answered OK, and the first speaks of the name being too long.
                  Assert.Equal(2, meldingen.Count)
                  Assert.Contains("too long", meldingen(0))
                  Assert.Empty(Directory.GetDirectories(Map("E-mail archive")))
                  ' No folder is made, and the archive's last child keeps the text "# new " rather
                  ' than the refused name.
                  Assert.Equal("# new ", Knoop(Archief).LastNode.Text)
              End Sub)
    End Sub

    ' Runs xdotool on the key in the focused window, as the keyboard gives it.
    Private Shared Sub Toets(ByVal args As String)
        ' xdotool sends real key events to the X server; waiting for it to exit keeps the calls in
        ' order.
        Using x As Process = Process.Start("xdotool", args)
            x.WaitForExit()
        End Using
    End Sub

    <Fact>
    Public Sub CtrlClickBelowTheFoldersLeavesTheTreeWorking()
        Apart(Sub()
                  Dim f As Form1 = MailsZetten()
                  ' Walks from TopNode through NextVisibleNode to the last visible node; a point 5
                  ' px below its bottom edge hits no node, as the assert checks.
                  Dim n As TreeNode = TREEsys.TopNode
                  Do While n.NextVisibleNode IsNot Nothing : n = n.NextVisibleNode : Loop
                  Dim p As New Drawing.Point(5, n.Bounds.Bottom + 5)
                  Assert.Null(TREEsys.HitTest(p).Node)
                  f.Activate()
                  Even()
                  ' A real Ctrl press is needed because Control.ModifierKeys reads the true key
                  ' state; Finally releases it even when an assert fails, so Ctrl is not left held
                  ' for the rest of the run.
                  Toets("keydown ctrl")
                  Try
                      Wacht(Function() Control.ModifierKeys = Keys.Control, 10)
                      Dim e As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
                      Roep(f, "TREE_MouseMove", TREEsys, e)
                      ' Hovering empty space leaves no active node.
                      Assert.Null(activNode)
                      ' A Ctrl click on empty space must not throw; the hover that follows shows
                      ' the tree still works.
                      Roep(f, "TREE_MouseClick", TREEsys, e)
                  Finally
                      Toets("keyup ctrl")
                  End Try
                  ' The mouse onto a folder still makes it the active one.
                  Boven(f, Archief)
                  Assert.Same(Knoop(Archief), activNode)
              End Sub)
    End Sub
End Class
