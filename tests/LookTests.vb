''' <summary>
''' Drives the main window through its own private handlers, called by reflection through the
''' Programma helpers, and checks what the user sees: printing to PDF, print preview, the third
''' skin, a pinned panel, moving and sizing by the title label, the plus labels that fold tree
''' levels, and Back after a followed link. Each test hands its body to Apart, so it runs with a
''' fresh home folder and settings. MailOpenen and NieuweStart build the two shared starting points:
''' a window showing one mail, and a window restarted as the user restarts it. Checks that a choice
''' is kept run against the new Form1 that NieuweStart returns.
''' </summary>
Public Class LookTests
    Private Const Brief As String = "From: Anna <anna@example.org>" & vbCrLf & "To: tester@example.org" & vbCrLf &
        "Subject: Drukproef" & vbCrLf & "Date: Mon, 1 Jan 2024 10:00:00 +0000" & vbCrLf & vbCrLf & "Een appel per dag." & vbCrLf

    ' The main window with the mail in Werk\IN new shown, as a user gets there: the folder clicked in the tree, then its row.
    Private Shared Function MailOpenen() As Form1
        ' The folder and its mail are written before the account is set and the window starts, so
        ' the tree built at start can hold Werk\IN new.
        Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
        File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "m.eml"), Brief)
        TestAccountZetten(1, "Werk")
        Dim f As Form1 = StartHoofdvenster()
        Dim n As TreeNode = Knoop("My e-mail\E-mail accounts\Werk\IN new")
        n.EnsureVisible()
        ' The point lies 5 px inside the node's left edge at half its height; a node with Top 40
        ' and Height 16 gives y = 48. MouseMove comes first so the window knows the hovered node
        ' when the click arrives.
        Dim p As New Drawing.Point(n.Bounds.Left + 5, n.Bounds.Top + n.Bounds.Height \ 2)
        Roep(f, "TREE_MouseMove", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        Roep(f, "TREE_MouseClick", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        ' The grid should hold exactly the one m.eml, and BW must be idle before a cell is picked,
        ' since the grid is read while the worker may still be running.
        Wacht(Function() f.GRID.RowCount = 1 AndAlso Not f.BW.IsBusy)
        ' Making a cell of row 0 current selects the mail; the next wait takes a visible
        ' PrintButton, with BW idle again, as the sign that the mail is shown.
        f.GRID.CurrentCell = f.GRID.Rows(0).Cells("afz")
        Wacht(Function() f.PrintButton.Visible AndAlso Not f.BW.IsBusy)
        Return f
    End Function

    ' A new start as the user makes one: the main window closed with its own exit label, then opened again.
    Private Shared Function NieuweStart(ByVal f As Form1) As Form1
        Roep(f.ExitLbl, "OnClick", EventArgs.Empty)
        ' Waiting for IsDisposed keeps the old window out of StartHoofdvenster's wait, which needs
        ' exactly one open Form1.
        Wacht(Function() f.IsDisposed)
        Return StartHoofdvenster()
    End Function

    ''' <summary>
    ''' A left single click at (2, 2) in the control's own coordinates, sent to the named On...
    ''' method, for controls that react in their mouse handlers rather than through PerformClick.
    ''' </summary>
    Private Shared Sub Muis(ByVal c As Control, ByVal wat As String)
        Roep(c, wat, New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
    End Sub

    <Fact>
    Public Sub PrintButtonWritesTheShownMailToThePdfChosen()
        Apart(Sub()
                  Dim f As Form1 = MailOpenen()
                  Dim pdf As String = Path.Combine(Thuis, "brief.pdf")
                  ' The save dialog as the user fills it: the file name typed, then Save.
                  BijVenster(Of Form)(Sub(d)
                                          ' The file name box is taken to be the first ComboBox
                                          ' with DropDown style among the dialog's direct
                                          ' controls.
                                          d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pdf
                                          d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                      End Sub, Function(d) TypeOf d IsNot Form1)
                  ' The dialog handler is registered before this click because the save dialog is
                  ' modal: PerformClick does not return until it closes, and BijVenster's timer
                  ' ticks inside that modal loop.
                  f.PrintButton.PerformClick()
                  ' The length check waits out a file that exists but is still empty while it is
                  ' written.
                  Wacht(Function() File.Exists(pdf) AndAlso New FileInfo(pdf).Length > 0)
                  ' With "-" as its output, pdftotext writes the extracted text to standard
                  ' output; the path is quoted so spaces in it survive.
                  Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                  ' All output is read before WaitForExit, so a full pipe cannot hold the child
                  ' process up.
                  Dim tekst As String = p.StandardOutput.ReadToEnd
                  p.WaitForExit()
                  Assert.Contains("Subject: Drukproef", tekst)
                  Assert.Contains("Een appel per dag.", tekst)
              End Sub)
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsTheMail()
        Apart(Sub()
                  Dim f As Form1 = MailOpenen()
                  ' titel stays Nothing until the handler has run, so the wait below ends only
                  ' once a window other than Form1 has shown and been closed.
                  Dim titel As String = Nothing
                  BijVenster(Of Form)(Sub(d)
                                          titel = d.Text
                                          d.Close()
                                      End Sub, Function(d) TypeOf d IsNot Form1)
                  f.PrintPreviewButton.PerformClick()
                  Wacht(Function() titel IsNot Nothing)
                  ' Lowercasing lets "Print Preview" and "print preview" both pass.
                  Assert.Contains("print preview", titel.ToLower)
              End Sub)
    End Sub

    <Fact>
    Public Sub SkinThreeColoursTheWindowAndIsKeptForTheNextStart()
        Apart(Sub()
                  ' The checks sit in one lambda so the same five colours and the pixel are tested
                  ' on the re-skinned window and again after a new start.
                  Dim skin3 = Sub(frm As Form1)
                                  Assert.Equal(Drawing.Color.MidnightBlue, frm.BackColor)
                                  Assert.Equal(Drawing.Color.Moccasin, frm.ForeColor)
                                  Assert.Equal(Drawing.Color.MidnightBlue, Module1.TREEsys.BackColor)
                                  Assert.Equal(Drawing.Color.Moccasin, Module1.TREEsys.ForeColor)
                                  Assert.Equal(Drawing.Color.MidnightBlue, frm.GRID.BackgroundColor)
                                  ' The tree draws its nodes itself: the box behind a node's text has the skin's colour too.
                                  Dim n As TreeNode = Knoop("My e-mail\E-mail archive")
                                  ' DrawToBitmap renders the whole tree at its own size; the pixel
                                  ' one left of the node's right edge, on its top row, lies in the
                                  ' box behind the node's text.
                                  Using bmp As New Drawing.Bitmap(Module1.TREEsys.Width, Module1.TREEsys.Height)
                                      Module1.TREEsys.DrawToBitmap(bmp, New Drawing.Rectangle(Drawing.Point.Empty, bmp.Size))
                                      Assert.Equal(Drawing.Color.MidnightBlue.ToArgb, bmp.GetPixel(n.Bounds.Right - 1, n.Bounds.Top).ToArgb)
                                  End Using
                              End Sub
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  ' White at start is the baseline, so the blue seen later shows the skin changed
                  ' it.
                  Assert.Equal(Drawing.Color.White, f.BackColor)
                  ' SkinLbl3 must be visible after the skin button's mouse-up before it can be
                  ' clicked.
                  Muis(f.SkinButton, "OnMouseUp")
                  Assert.True(f.SkinLbl3.Visible)
                  Roep(f.SkinLbl3, "OnClick", EventArgs.Empty)
                  skin3(f)
                  skin3(NieuweStart(f))
              End Sub)
    End Sub

    <Fact>
    Public Sub PinnedPanelStaysPinnedAfterANewStart()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  ' No pin image and a collapsed Panel2 is the unpinned state at a fresh start.
                  Assert.Null(f.PinPb3OW.Image)
                  Assert.True(f.SplitGRID.Panel2Collapsed)
                  Muis(f.PinPb3OW, "OnMouseClick")
                  Assert.NotNull(f.PinPb3OW.Image)
                  Dim g As Form1 = NieuweStart(f)
                  Assert.NotNull(g.PinPb3OW.Image)
                  Assert.False(g.SplitGRID.Panel2Collapsed)
                  ' PinPb2 and SplitRTBenWB stay unpinned and collapsed, so only the panel that
                  ' was pinned comes back pinned.
                  Assert.Null(g.PinPb2.Image)
                  Assert.True(g.SplitRTBenWB.Panel2Collapsed)
              End Sub)
    End Sub

    <Fact>
    Public Sub TitleBarMovesAndSizesTheWindowAndItsPlaceIsKept()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  ' Drags on the title label from (x, y) by (dx, dy) with the real mouse pointer, as SizeTimer follows it.
                  Dim slepen = Sub(x As Integer, y As Integer, dx As Integer, dy As Integer, klaar As Func(Of Boolean))
                                   ' The real pointer is placed on the label point turned into
                                   ' screen coordinates, since SizeTimer follows the pointer and
                                   ' not the event's point.
                                   Cursor.Position = f.TitelLbl.PointToScreen(New Drawing.Point(x, y))
                                   Muis(f.TitelLbl, "OnMouseDown")
                                   Cursor.Position += New Drawing.Size(dx, dy)
                                   ' Each drag allows 5 s for its condition; a drag that never
                                   ' arrives ends in a TimeoutException.
                                   Wacht(klaar, 5)
                                   Muis(f.TitelLbl, "OnMouseUp")
                               End Sub
                  Dim b = f.Bounds
                  ' A start 10 px below the label's top is outside the 5 px band, so the whole
                  ' window moves by (-30, 20) and its size stays.
                  slepen(50, 10, -30, 20, Function() f.Location = b.Location + New Drawing.Size(-30, 20))
                  Assert.Equal(b.Size, f.Size)
                  b = f.Bounds
                  ' Within 5 px of the top the top edge moves and the bottom stays; never below the minimum height.
                  slepen(50, 0, 0, -40, Function() f.Top = b.Top - 40)
                  ' From y = 0, dragging up 40 moves the top up 40 while the bottom stays, so the
                  ' height grows by 40.
                  Assert.Equal(b.Bottom, f.Bottom)
                  b = f.Bounds
                  ' A 2000 px drag down would leave a negative height; the wait expects the height
                  ' to stop at MinimumSize.Height, with the bottom still fixed, so the top stops
                  ' at Bottom minus that height.
                  slepen(50, 0, 0, 2000, Function() f.Height = f.MinimumSize.Height)
                  Assert.Equal(b.Bottom, f.Bottom)
                  ' Bounds are set directly, then compared after a restart, so both place and size
                  ' must be read back by the new window.
                  f.Bounds = New Drawing.Rectangle(40, 50, 900, 600)
                  Assert.Equal(New Drawing.Rectangle(40, 50, 900, 600), NieuweStart(f).Bounds)
              End Sub)
    End Sub

    <Fact>
    Public Sub PlusLabelsFoldTheAccountsAndTheDeepLevels()
        Apart(Sub()
                  ' a\b\c makes the archive three levels deep, so a\b has a child and can expand
                  ' for PlusLbl22.
                  Directory.CreateDirectory(Map("E-mail archive", "a", "b", "c"))
                  TestAccountZetten(1, "Werk")
                  Dim f As Form1 = StartHoofdvenster()
                  Dim acc As TreeNode = Knoop("My e-mail\E-mail accounts\Werk"), diep As TreeNode = Knoop("My e-mail\E-mail archive\a\b")
                  ' The account node starts expanded, and each click on PlusLbl11 flips it.
                  Assert.True(acc.IsExpanded)
                  Muis(f.PlusLbl11, "OnMouseClick")
                  Assert.False(acc.IsExpanded)
                  Muis(f.PlusLbl11, "OnMouseClick")
                  Assert.True(acc.IsExpanded)
                  ' The deep node a\b starts folded, and each click on PlusLbl22 flips it.
                  Assert.False(diep.IsExpanded)
                  Muis(f.PlusLbl22, "OnMouseClick")
                  Assert.True(diep.IsExpanded)
                  Muis(f.PlusLbl22, "OnMouseClick")
                  Assert.False(diep.IsExpanded)
              End Sub)
    End Sub

    <Fact>
    Public Sub BackReturnsFromAFollowedLinkToTheMail()
        Apart(Sub()
                  Dim f As Form1 = MailOpenen()
                  ' _WB is read by reflection and held as Object, so CoreWebView2 and its members
                  ' are reached late bound.
                  Dim wb As Object = Veld(f, "_WB")
                  ' The mail counts as shown once the view's source ends with the mail page's file
                  ' name; that source is kept as the place Back must return to.
                  Wacht(Function() CStr(wb.CoreWebView2.Source).EndsWith("inFO1HtmlStrMetKop.html"))
                  Dim mail As String = wb.CoreWebView2.Source
                  Assert.False(f.BackButton.Visible)
                  File.WriteAllText(Path.Combine(Thuis, "elders.html"), "<html><head><title>Elders</title></head><body>Een peer</body></html>")
                  ' Navigating the view itself stands in for following a link, to a local page in
                  ' the test's home folder.
                  wb.CoreWebView2.Navigate(Path.Combine(Thuis, "elders.html"))
                  Wacht(Function() f.BackButton.Visible)
                  f.BackButton.PerformClick()
                  ' Back is hidden again once the view is on the mail page, and its source must
                  ' then equal the one kept before.
                  Wacht(Function() Not f.BackButton.Visible)
                  Assert.Equal(mail, wb.CoreWebView2.Source)
              End Sub)
    End Sub
End Class
