' Runs an incremental text search over the active grid. Enter or a click on the search picture
' starts a scan, or resumes it from a remembered row and column. The scan highlights the first
' matching cell in yellow, scrolls it into view and returns, so the next call continues from the
' following cell. The fields lRij, lCel, zoekAant and the saved cell style carry the position and
' hit count between calls: editing the text resets them, and a finished scan reports the count and
' rewinds. The class also sizes and shows the search box, records WebView2 navigation ids, and
' wraps two background workers in encrypt and decrypt calls that pump messages until the worker
' stops.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores a time five seconds ahead in Tag and puts the caret at the end of the text with
    ''' nothing selected.
    ''' </summary>
    Private Sub ZoekTb_GotFocus(sender As Object, e As EventArgs) Handles ZoekTb.GotFocus
        ZoekTb.Tag = DateAdd(DateInterval.Second, 5, Now())
        ZoekTb.SelectionLength = 0
        ZoekTb.SelectionStart = ZoekTb.TextLength
    End Sub

    ''' <summary>
    ''' Enter starts or continues the search. Escape clears the text, which raises TextChanged and
    ''' so also removes any highlight, and then calls ZoMogelijkFocus on the active grid.
    ''' </summary>
    Private Sub TextBox1_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles ZoekTb.PreviewKeyDown
        If e.KeyData = Keys.Enter Then
            Zoeken()
        End If
        If e.KeyData = Keys.Escape Then
            zoek = False
            ZoekTb.Text = ""
            ZoMogelijkFocus(ActiefGRID, False)
        End If
    End Sub


    ''' <summary>
    ''' Each call first restores the previously highlighted cell, then scans from lRij and lCel,
    ''' upward when laagNaarHoog is set and downward otherwise. At the first hit it increments
    ''' zoekAant, highlights the cell and returns with lCel already past the hit. Example: a hit at
    ''' row 3, column 2 while scanning downward leaves lRij=3 and lCel=3.
    ''' </summary>
    Private Sub Zoeken(Optional hoofdLetterGevoelig As Boolean = False)
        GridOntGeelZoek()
        ' Empty text or an empty grid ends the call after the old highlight is cleared but before
        ' any position changes.
        If ZoekTb.Text = "" OrElse ActiefGRID.RowCount = 0 Then Exit Sub
        Const maxKol As Integer = 8
        With ActiefGRID
            ' Rows may be gone since the last call (another folder, a mail removed): upward, start at the last row.
            If laagNaarHoog AndAlso lRij > .RowCount - 1 Then lRij = .RowCount - 1 : BeginKolom()
            ' The end test depends on direction: upward stops below row 0, downward stops past the
            ' last row.
            Do Until If(laagNaarHoog, lRij < 0, lRij > .RowCount - 1)
                ' Only the first eight columns are searched, or fewer if the grid has fewer.
                Do Until lCel >= Math.Min(.Columns.Count, maxKol)
                    lCelNm = .Columns(lCel).Name
                    ' The text can be cleared during the DoEvents calls below; the scan then jumps
                    ' straight to the cleanup and skips the result message.
                    If ZoekTb.Text = "" Then GoTo ZoekEinde
                    Dim celTekst As String
                    If Not IsNothing(.Rows(lRij).Cells(lCel).Value) Then
                        Try
                            celTekst = .Rows(lRij).Cells(lCel).Value.ToString
                            If celTekst <> "" Then
                                If hoofdLetterGevoelig Then
                                    Zoek = celTekst.Contains(ZoekTb.Text)
                                Else
                                    ' Without case sensitivity, both strings are lowercased before
                                    ' Contains is called.
                                    Zoek = LCase(celTekst).Contains(LCase(ZoekTb.Text))
                                End If
                                If Zoek Then
                                    zoekAant += 1
                                    vorCel = .Rows(lRij).Cells(lCel)
                                    ' Scrolls only when the hit is outside the visible rows.
                                    ' Example: y=10 and r=20 show rows 10 to 29, so a hit on row
                                    ' 35 becomes the first displayed row.
                                    Dim y As Integer = .FirstDisplayedScrollingRowIndex
                                    Dim r As Integer = .DisplayedRowCount(False)
                                    If lRij < y OrElse lRij > y + r - 1 Then
                                        .FirstDisplayedScrollingRowIndex = lRij
                                    End If
                                    With vorCel
                                        ' A copy of the cell's own style is kept so
                                        ' GridOntGeelZoek can put it back; vorCel and vorCelStyle
                                        ' together hold the single active highlight.
                                        vorCelStyle = New DataGridViewCellStyle(.Style)
                                        With .Style
                                            .BackColor = Color.Yellow
                                            .SelectionBackColor = Color.Yellow
                                            .SelectionForeColor = Color.DarkSlateGray
                                            .ForeColor = Color.DarkSlateGray
                                        End With
                                    End With
                                    ' Mono's grid does not repaint a cell whose Style changes.
                                    .InvalidateCell(vorCel)
                                    ' Advancing before returning stops the next call from finding
                                    ' the same cell again.
                                    lCel = lCel + 1
                                    Exit Sub
                                End If
                            End If
                        Catch
                        End Try
                    End If
                    lCel = lCel + 1
                    ' DoEvents keeps the window responsive during long scans and lets the user
                    ' change or clear the text mid-scan.
                    Application.DoEvents()
                Loop
                ' Steps to the next row in the current direction and restarts at the first
                ' searched column.
                If laagNaarHoog Then lRij = lRij - 1 Else lRij = lRij + 1
                BeginKolom()
                Application.DoEvents()
            Loop
            ' Reached only when the whole range has been scanned without returning on a hit.
            ZoekMelding()
ZoekEinde:
            .UseWaitCursor = False
            .Refresh()
            ZoekTb.UseWaitCursor = False
            ZoekTb.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The start column is 1 when ADRESgrid is Nothing or disposed, so the first column is then
    ''' skipped; otherwise it is 0.
    ''' </summary>
    Private Sub BeginKolom()
        If ADRESgrid Is Nothing OrElse ADRESgrid.IsDisposed Then
            lCel = 1
        Else
            lCel = 0
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved style and repaints the cell. Clearing vorCelStyle makes a repeated call
    ''' do nothing.
    ''' </summary>
    Private Sub GridOntGeelZoek()
        If vorCelStyle IsNot Nothing Then
            Try
                vorCel.Style = vorCelStyle
                vorCel.DataGridView.InvalidateCell(vorCel)
                vorCelStyle = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses singular wording for exactly one hit, then resets the state so the next search begins a
    ''' fresh pass.
    ''' </summary>
    Private Sub ZoekMelding()
        If zoekAant = 0 Then
            MsgBox("Searchtext not found...", MsgBoxStyle.Information, "PaleMail  -  search mail")
        Else
            Dim meldingBegin As String = zoekAant & " Locations are "
            If zoekAant = 1 Then meldingBegin = "One location is "
            MsgBox(meldingBegin & "pointed out. More hits were not found...", MsgBoxStyle.Information, "PaleMail  -  search mail")
        End If
        zoek = False
        zoekAant = 0
        ' An upward pass restarts at the last row, a downward pass at row 0.
        If laagNaarHoog Then lRij = ActiefGRID.RowCount - 1 Else lRij = 0
        BeginKolom()
    End Sub

    Private Sub ZoekTb_SizeChanged(sender As Object, e As EventArgs) Handles ZoekTb.SizeChanged
        ' Keeps the search picture 2 pixels inside the right edge of the text box.
        ZoekPb.Left = ZoekTb.Width - ZoekPb.Width - 2
    End Sub


    ''' <summary>
    ''' Empty text switches the search display off and sets Tag two seconds ahead. Any other text
    ''' hides the hint label and restarts the position, so a changed term never resumes mid-grid.
    ''' </summary>
    Private Sub ZoekTb_TextChanged(sender As Object, e As EventArgs) Handles ZoekTb.TextChanged
        If ZoekTb.Text = "" Then
            ZoekFunctieUit()
            ZoekTb.Tag = DateAdd(DateInterval.Second, 2, Now())
        Else
            ZoekVbLbl.Hide()
            ZoekPb.Cursor = Cursors.Hand
            ResetZoekFunctie()
        End If
    End Sub

    Private Sub ResetZoekFunctie()
        zoek = False
        zoekAant = 0
        If laagNaarHoog Then
            Try
                lRij = ActiefGRID.Rows.Count - 1
            Catch ex As Exception
            End Try
        Else
            lRij = 0
        End If
        BeginKolom()
    End Sub

    ''' <summary>
    ''' Clears Tag, shows the hint label, restores the default cursor and removes the highlight.
    ''' </summary>
    Private Sub ZoekFunctieUit()
        ZoekTb.Tag = Nothing
        ZoekVbLbl.Show()
        ZoekPb.Cursor = Cursors.Default
        GridOntGeelZoek()
    End Sub

    Private Sub ZoekVbLbl_Click(sender As Object, e As EventArgs) Handles ZoekVbLbl.Click
        ZoekTb.Focus()
    End Sub

    Private Sub ZoekPb_Click(sender As Object, e As EventArgs) Handles ZoekPb.Click
        ZoekTb.Focus()
        ' Searches only when the box holds text.
        If ZoekTb.TextLength > 0 Then Zoeken()
    End Sub
    Private Sub ActiefGRID_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles ActiefGRID.RowsRemoved
        ZoekTbZichtbaarheid()
    End Sub

    Private Sub ActiefGRID_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles ActiefGRID.RowsAdded
        ZoekTbZichtbaarheid()
    End Sub

    Private Sub ZoekTbZichtbaarheid()
        ' The box is hidden while the grid has no rows, and this is rechecked on every row add or
        ' remove.
        ZoekTb.Visible = (ActiefGRID.RowCount > 0)
    End Sub

    Private Sub SearchBoxInstellen()
        ' Example: PinPb4OW.Left=500 and Label2.Width=100 give 380 of room, so the width is 200.
        ' With SplitBOVENGRID.Width=800, Left is max(400, 100+90) = 400. The room never drops
        ' below 30.
        Dim oveRbleef As Integer = Math.Max(30, PinPb4OW.Left - Label2.Width - 20)
        ZoekTb.Width = Math.Min(200, oveRbleef)
        ZoekTb.Left = Math.Max(SplitBOVENGRID.Width - 400, Label2.Width + (oveRbleef - ZoekTb.Width) \ 2)
    End Sub

    Private Sub Label2_SizeChanged(sender As Object, e As EventArgs) Handles Label2.SizeChanged
        SearchBoxInstellen()
    End Sub

    Private Sub WB_NavigationStarting(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs) Handles WB.NavigationStarting
        ' Records every navigation id, and separately the id of user-initiated ones. CInt throws
        ' an OverflowException if the id exceeds the Int32 range.
        lNavIdNavStart = CInt(e.NavigationId)
        If e.IsUserInitiated Then
            lNavIdUserInit = CInt(e.NavigationId)
        End If
    End Sub

    Private Sub WB_ContentLoading(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2ContentLoadingEventArgs) Handles WB.ContentLoading
        ' Records the id of the navigation whose content has started loading.
        lNavIdContLoad = CInt(e.NavigationId)
    End Sub


    ''' <summary>
    ''' Opens a new window with empty strings for both text arguments, then activates newForm; any
    ''' exception is caught and ignored.
    ''' </summary>
    Private Async Function GaNieuwVensterOpenenAsync(inFon As EmailInfo) As Task
        Try
            Await NieuwVensterAsync(inFon, "", "")
            newForm.Activate()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Hands the inputs to the BE worker through shared fields and returns eOutput as the worker
    ''' leaves it. RunWorkerAsync throws if the worker is still busy.
    ''' </summary>
    Friend Async Function EncryptAsync(inputStr As String, sL As String, nR As Integer, Optional Corr As Integer = 0) As Task(Of String)
        WachtCursorAan(Me)
        beStrIN = inputStr
        beStrUit = "" : eOutput = ""
        beSL = sL : beNr = nR : beVerhoogCorr = Corr
        BE.RunWorkerAsync()
        ' The method contains no Await, so it runs to the end on the calling thread, and this loop
        ' pumps messages until the worker finishes.
        Do Until BE.IsBusy = False
            Application.DoEvents()
        Loop
        WachtCursorUit(Me)
        Return eOutput
    End Function

    ''' <summary>
    ''' Follows the same pattern as EncryptAsync, using the BD worker, the bd fields and dOutput.
    ''' </summary>
    Friend Async Function DecryptAsync(inputStr As String, sL As String, nR As Integer,
        Optional prompT As Boolean = False, Optional Corr As Integer = 0) As Task(Of String)

        WachtCursorAan(Me)
        bdStrIn = inputStr : bdStrUit = ""
        dOutput = "" : bdSL = sL : bdNr = nR
        bdPrmt = prompT : bdVerlaagCorr = Corr
        BD.RunWorkerAsync()
        Do Until BD.IsBusy = False
            Application.DoEvents()
        Loop
        WachtCursorUit(Me)
        Return dOutput
    End Function

End Class
