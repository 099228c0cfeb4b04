' Drives the mail grid and the folder tree. Choosing a folder runs TreeLaden, which gathers its
' .eml files and concept folders into fileEntries, reads the cached PaleInfo.lst into gridList
' through OpenGridList, sets gridSchrijven and calls ResetPbar. The BW worker does its work in
' LaadBerichten. Its progress reports below 200 feed ProgressTick through ProgressTimer.Tag, and a
' report of 200 or more writes either the whole grid (GridInvullen) or one row (GridPerRegel for
' inFO1.GrRgl). The shared flags beziG, gridAutoSel, gridSchrijven and gridListVernieuwen,
' together with fileNm, filePd, geopRow and geopNode, carry the state between these handlers and
' the tree events that limit collapsing and expanding.
#Region " "

#Region " using"

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Net.Mail
Imports System.IO
Imports System.ComponentModel

#End Region

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " "

    Private Sub BD_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BD.RunWorkerCompleted
        ' When BD finishes, its result text in bdStrUit becomes the current dOutput.
        dOutput = bdStrUit
    End Sub

#End Region


#Region " "

    Private Sub BW_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ' The whole DoWorkEventArgs goes to LaadBerichten, so that method works with the worker's
        ' argument, cancel flag and result.
        LaadBerichten(e)
    End Sub
    Private Sub BW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' excTxt is shown in StatusExc by the ProgressTick call below, so a cancelled run ends
        ' with "cancelled..." and a normal run clears the text.
        If e.Cancelled Then
            excTxt = "cancelled..."
        Else
            excTxt = ""
        End If
        stoppen = False
        ProgressTick()
        ResetPbar(False)
    End Sub
    Private Sub BW_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BW.ProgressChanged

        ' While a cancel is pending, the report is dropped entirely, including the status-label
        ' updates further down.
        If BW.CancellationPending Then
            excTxt = "cancelled..."
            Exit Sub
        End If

        ' A percentage of 200 or more signals that grid data is ready rather than measuring
        ' progress. Lower values are only stored in ProgressTimer.Tag, where ProgressTick reads
        ' them and caps them at 100.
        If e.ProgressPercentage >= 200 Then
            ' gridSchrijven is set by TreeLaden for a full folder load and cleared by OpenEmail,
            ' so a single opened mail only refreshes its own row.
            If gridSchrijven Then
                GridInvullen(True)
                beziG = False
            Else
                If GRID.RowCount > 0 Then
                    Dim rI As Integer = 0
                    ' The search compares column 0 with the file name case-sensitively and skips
                    ' rows whose cell is empty. If the last row is reached without a match, the
                    ' sub exits, leaving beziG set and the status labels untouched.
                    While GRID.Rows(rI).Cells(0).Value Is Nothing OrElse (Not GRID.Rows(rI).Cells(0).Value.Equals(inFO1.GrRgl.FileNmData))
                        If rI = GRID.RowCount - 1 Then Exit Sub
                        rI = rI + 1
                        Application.DoEvents()
                    End While

                    GridPerRegel(inFO1.GrRgl, rI)
                    GRID.Refresh()
                    beziG = False
                End If

            End If

        Else
            ' Example: a report of 57 sets Tag to 57, and the next ProgressTick sets PBar.Value to
            ' 57.
            ProgressTimer.Tag = e.ProgressPercentage
        End If

        If teL > 0 Then
            StatusLbl2.Text = "  listed:  " & teL
        Else
            StatusLbl2.Text = ""
        End If

        Dim aanh As String = "  showing:   "
        ' During a full grid write the third status label names the last file read, and the bar
        ' goes back to Blocks in case it was left on Marquee.
        If gridSchrijven Then
            aanh = "  last filename:   "
            If PBar.Style <> ProgressBarStyle.Blocks Then PBar.Style = ProgressBarStyle.Blocks
        End If

        ToonFileEnFilegrootte(fileNm, aanh)

    End Sub
    ''' <summary>
    ''' Sizes the grid to teL rows and writes nwGridList into rows 0, 1, 2 and so on, in list order.
    ''' On Error Resume Next lets any failing step fall through to the next line instead of stopping
    ''' the fill. gridAutoSel is raised around each automatic row or selection change so that code
    ''' reading it can tell these changes apart from the user's.
    ''' </summary>
    Private Sub GridInvullen(Optional ByVal metSortEnZo As Boolean = False)

        On Error Resume Next
        Dim gri As DataGridView = GRID
        gri.ResumeLayout()
        gridAutoSel = True
        gri.RowCount = teL
        gridAutoSel = False

        Dim rijNr As Integer = 0

        Dim greGL As GridRegel = Nothing

        For Each greGL In nwGridList
            GridPerRegel(greGL, rijNr)
            rijNr = rijNr + 1
        Next

        If metSortEnZo Then
            ' After the ascending sort on "dt", the last row is the one made current and opened.
            gri.Sort(gri.Columns("dt"), System.ComponentModel.ListSortDirection.Ascending)

            gridAutoSel = True
            gri.MultiSelect = False
            geopRow = gri.Rows(gri.RowCount - 1)
            gri.MultiSelect = True
            gri.CurrentCell = geopRow.Cells("afz")
            gridAutoSel = False
            GridScrollInstellen()

            gri.Refresh()

            WachtCursorAan(Me)
            PBar.Style = ProgressBarStyle.Marquee
            StatusLblExtra.Text = " ...reading e-mail, preparing view... "
            PBar.Visible = True
            ProgressTimer.Enabled = True

            ' fileNm is built from the folder path and the file name in column 0. Then the first
            ' character is overwritten in place with the letter kept in the cell's Tag. Example:
            ' with a path starting "d:" and Tag "E", UCase gives "D", which differs, so the path
            ' starts "E:" instead.
            fileNm = filePd & "\" & gri.Rows(gri.RowCount - 1).Cells(0).Value.ToString

            'omdat Windows Explorer case insensitive is
            Dim tagLtr As String = gri.Rows(gri.RowCount - 1).Cells(0).Tag.ToString
            If UCase(fileNm.Substring(0, 1)) <> tagLtr Then Mid(fileNm, 1, 1) = tagLtr

            gridFileNm = fileNm

            ' The list file is rewritten only when gridListVernieuwen is set: by OpenGridList for
            ' an empty list file, or by LaadBerichten and GridData when rows are gone or new.
            If gridListVernieuwen Then
                GridListVastleggen()
            End If

            ' Clearing these flags makes later reports of 200 or more take the single-row path
            ' until TreeLaden sets gridSchrijven again.
            gridListZoalsVastgelegd = False
            gridListVernieuwen = False
            gridSchrijven = False
        End If

        gri = Nothing

    End Sub
    ''' <summary>
    ''' Fills row idX of GRIDsys from a GridRegel: cells 0 to 10 take its eleven fields in the order
    ''' that OpenGridList reads them. Then the row gets its font and sender colours. With On Error
    ''' Resume Next, a bad field, such as a non-numeric atMelding for CInt or an unparseable date
    ''' for CDate, leaves that cell as it was and the loop goes on.
    ''' </summary>
    Private Sub GridPerRegel(ByVal r As GridRegel, ByVal idX As Integer)

        On Error Resume Next
        Dim griD As DataGridView = GRIDsys
        griD.ResumeLayout()

        Dim degeR As DataGridViewRow = griD.Rows(idX)
        degeR.Height = 18
        ' EigenData must be settled before cell 10 is written, and GridRegelVerzendKleur colours
        ' the row from that cell.
        CheckAccounts(r)

        For k = 0 To 10
            Dim celL As DataGridViewCell = degeR.Cells(k)
            Select Case k
                Case 0
                    celL.Value = r.FileNmData
                Case 1
                    ' Priorities containing "normal" in any case show blank. For example, "3
                    ' (Normal)" gives "", while "1 (Highest)" is shown.
                    If Not LCase(r.PrioData).Contains("normal") Then
                        celL.Value = r.PrioData
                    Else
                        celL.Value = ""
                    End If
                Case 2
                    If r.atMelding = "" Then
                        celL.Value = ""
                    Else
                        celL.Value = CInt(r.atMelding)
                    End If
                Case 3
                    celL.Value = r.FromData
                Case 4
                    celL.Value = r.ToData
                Case 5
                    celL.Value = r.SubjectData
                Case 6
                    ' An empty DateData leaves the cell with whatever value the reused row held
                    ' before.
                    If Not r.DateData = "" Then
                        celL.Value = CDate(r.DateData)
                    End If
                Case 7
                    celL.Value = r.NotifData
                Case 8
                    celL.Value = r.AntwData
                Case 9
                    celL.Value = r.ReadData
                Case 10
                    celL.Value = r.EigenData
            End Select
            celL = Nothing
        Next
        ' An empty ReadData marks an unread mail, which is shown in bold.
        degeR.DefaultCellStyle.Font = New Font(GRID.Font, If(Len(r.ReadData) <> 0, FontStyle.Regular, FontStyle.Bold))
        degeR = Nothing

        GridRegelVerzendKleur(griD.Rows(idX))

        griD = Nothing

    End Sub
    ''' <summary>
    ''' Colours only rows whose "eigen" cell holds an account address, that is, not empty and not
    ''' the "nnn" marker that CheckAccounts writes. Concept files get blue text on pale turquoise,
    ''' and other own mails get the skin's sender colour. Rows that fail the test keep the style
    ''' they already had.
    ''' </summary>
    Private Sub GridRegelVerzendKleur(ByVal r As DataGridViewRow)

        Dim degeR As DataGridViewRow = r

        If Not (degeR.Cells("eigen").Value Is Nothing OrElse degeR.Cells("eigen").Value.ToString = "" OrElse degeR.Cells("eigen").Value.ToString = "nnn") Then

            If degeR.Cells(0).Value.ToString.EndsWith("_paleconcept.eml") Then
                degeR.DefaultCellStyle.ForeColor = Color.DodgerBlue
                degeR.DefaultCellStyle.BackColor = Color.PaleTurquoise
            Else
                degeR.DefaultCellStyle.ForeColor = verzKlSkin(skiN)
            End If
            degeR.DefaultCellStyle.SelectionForeColor = verzKlSkin(skiN)

            degeR = Nothing

        End If

    End Sub
    Private Sub CheckAccounts(ByRef r As GridRegel)

        ' Each account's setting at index 1 is parsed as a MailAddress, which throws on a
        ' malformed or empty value. Its bare Address part is then looked for as a case-sensitive
        ' substring of FromData, and the first matching account wins.
        For k = 0 To accUB
            Dim mA As New MailAddress(accSett(1, k))
            If r.FromData.Contains(mA.Address) Then
                r.EigenData = mA.Address
                Exit For
            End If
        Next

        ' "nnn" marks "no own account" explicitly, so the field is never left empty.
        ' GridRegelVerzendKleur and ReplyKnoppenAanpassen both test for this marker.
        If r.EigenData = "" Then r.EigenData = "nnn"

    End Sub
    Private Sub ProgressTick()
        ' The percentage comes from ProgressTimer.Tag, where BW_ProgressChanged stores it.
        Dim perc As Integer = ProgressTimer.Tag
        If perc > 100 Then perc = 100

        PBar.Value = perc
        ' The remaining time is elapsed seconds since PBar.Tag × (fileEntries.Length − teL + 1) /
        ' (teL − 1). Example: 20 s elapsed, 100 entries and teL 41 give 20 × 60 / 40 = 30 sec.
        If PBar.Style <> ProgressBarStyle.Marquee AndAlso (perc > 0 AndAlso perc < 100) Then StatusLblExtra.Text = " ..." & Format(((DateDiff("s", PBar.Tag, Now) * (fileEntries.Length - teL + 1)) / (teL - 1)), "0") & " more sec. estimated (updating e-mailfilesystem)... "
        ' Once file processing reaches 100, the bar switches to Marquee with a wait cursor,
        ' because reading and preparing the mail has no measurable progress.
        If PBar.Style <> ProgressBarStyle.Marquee AndAlso perc >= 100 Then
            WachtCursorAan(Me)
            PBar.Style = ProgressBarStyle.Marquee
            StatusLblExtra.Text = " ...reading e-mail, preparing view... "
        End If
        StatusExc.Text = excTxt
        ' Only at exactly 200 does the timer stop.
        If perc = 200 Then
            ProgressTimer.Enabled = False
            If PBar.Style <> ProgressBarStyle.Marquee Then StatusLblExtra.Text = " ...0 sec. to go... "
        End If

    End Sub

#End Region

#Region " "

    ''' <summary>
    ''' Loads the folder of the given node. If a load is already busy, or no node is given, the call
    ''' only clears beziG, so the next call gets through. Otherwise it first moves read mails out of
    ''' the new-mail folder, makes sure the folder exists, and collects its entries. An empty folder
    ''' clears the grid and the mail view; a non-empty one loads the cached list and marks a full
    ''' grid write.
    ''' </summary>
    Private Sub TreeLaden(ByVal teOpenenNode As TreeNode)

        If beziG OrElse teOpenenNode Is Nothing Then
            beziG = False
            Exit Sub
        End If

        ' This must run before filePd and geopNode change, because it works on the folder being
        ' left.
        VerplaatsNewNaarRead()

        filePd = dataPath & teOpenenNode.FullPath
        geopNode = teOpenenNode
        My.Computer.FileSystem.CreateDirectory(filePd)

        'als trash, naar realtrash
        Dim d As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(filePd)
        ' The trash node is redirected: filePd becomes the path returned by PrullenbakMails, and
        ' no file listing is made here.
        If d.Name = "Trash (recycler)" Then
            filePd = PrullenbakMails()
            TREEsys.Refresh()
        Else
            ' Concept mails are folders named like "*_paleconcept.eml". They are appended after
            ' the sorted files, so all concepts end up after all ordinary mails.
            Dim conceptMappen As String() = Directory.GetDirectories(filePd, "*_paleconcept.eml")
            fileEntries = Directory.GetFiles(filePd, "*.eml", SearchOption.TopDirectoryOnly)
            ' As Windows (NTFS) gives them: by name, and as filePd & "\" & name, the form in which
            ' GridData finds them in the grid list.
            Dim alsWindows = Function(l As String()) l.Select(Function(p) filePd & "\" & Path.GetFileName(p)).OrderBy(Function(p) p, StringComparer.OrdinalIgnoreCase).ToArray
            fileEntries = alsWindows(fileEntries) : conceptMappen = alsWindows(conceptMappen)
            For Each itEm As String In conceptMappen
                ReDim Preserve fileEntries(UBound(fileEntries) + 1)
                fileEntries(UBound(fileEntries)) = itEm
            Next
        End If

        If fileEntries.Length = 0 Then ' geenbestanden
            ' beziG is forced on while the row count drops to 0, then set back to its earlier
            ' value. Failures while clearing the status and mail view are ignored.
            Dim waSbeziG As Boolean = beziG
            beziG = True
            gridAutoSel = GRID.RowCount > 0
            GRID.RowCount = 0
            geopRow = Nothing
            gridAutoSel = False
            GRIDsys.Refresh()
            beziG = waSbeziG
            Try
                ClearMail()
                AantFilesInStatusLabel(0)
                StatusLbl2.Text = ""
                StatusLbl3.Text = ""
                StatusExc.Text = ""
                ReplyKnoppenAanpassen()
            Catch ex As Exception

            End Try
        Else
            OpenGridList()
            ' With gridSchrijven set, the next report of 200 or more from BW rebuilds the whole
            ' grid through GridInvullen.
            gridSchrijven = True
            ResetPbar(True)
        End If

    End Sub
    ''' <summary>
    ''' Acts only when the folder being left is the node named "sysinnewgeensub". It then moves
    ''' every mail in nwGridList with a non-empty ReadData from that folder into the folder named by
    ''' the node's first child. For any other node, vorigPd and readPd are emptied, and the guard
    ''' below skips the move.
    ''' </summary>
    Private Sub VerplaatsNewNaarRead()

        'Als vanuit nieuw in lezen volgens "! in lezen"
        If Not geopNode Is Nothing AndAlso geopNode.Name = "sysinnewgeensub" Then
            vorigPd = filePd
            readPd = vorigPd & "\" & geopNode.FirstNode.Text
        Else
            vorigPd = ""
            readPd = ""
        End If

        If Not (readPd = "") AndAlso Not (vorigPd = "") AndAlso Not (nwGridList Is Nothing) Then

            For Each gL As GridRegel In nwGridList
                If gL.ReadData <> "" AndAlso _
                My.Computer.FileSystem.FileExists(vorigPd & "\" & gL.FileNmData) Then
                    Dim mBestand As String = gL.FileNmData
                    Dim nBestand As String = "", nLet As String = "", nBasis As String = ""
                    While True
                        Try
                            ' MoveFile with overwrite False throws when the target exists, and any
                            ' exception is handled that way. NaamHoger then supplies the next
                            ' candidate name in mBestand, and the move is retried until it
                            ' succeeds or NaamHoger returns an empty name.
                            My.Computer.FileSystem.MoveFile(vorigPd & "\" & gL.FileNmData, readPd & "\" & mBestand, False)
                            Exit While
                        Catch ex As System.Exception 'File already exists
                            NaamHoger(mBestand, nBestand, nLet, nBasis)
                            If mBestand <> "" Then Continue While
                            Exit While
                        End Try
                    End While
                End If
            Next

            ' Both the source folder and its first child changed, so both nodes are passed.
            AantalTreeNodeTag(geopNode, True, True)
            AantalTreeNodeTag(geopNode.FirstNode, True, True)

            TREEsys.Refresh()

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds gridList from the PaleInfo.lst cache in the folder and empties nwGridList. For the
    ''' recycler node, the path comes from the node itself rather than filePd, which TreeLaden may
    ''' have redirected. If the file can't be opened, the sub returns with both lists empty.
    ''' </summary>
    Private Sub OpenGridList()

        gridList.Clear()
        nwGridList.Clear()

        Dim gepaste As String = filePd
        If Not geopNode Is Nothing AndAlso geopNode.Name = "sysemailrecyclergeensub" Then gepaste = dataPath & geopNode.FullPath
        Try : fS = New System.IO.FileStream(gepaste & "\PaleInfo.lst", FileMode.OpenOrCreate, FileAccess.Read) : Catch ex As Exception : Exit Sub : End Try
        Try

            ' An empty or new list file sets gridListVernieuwen, so that GridInvullen writes the
            ' list afterwards. A truncated last record leaves its missing fields as Nothing.
            If My.Computer.FileSystem.GetFileInfo(gepaste & "\PaleInfo.lst").Length > 0 Then
                Dim sR As New StreamReader(fS, True)
                ' Each record is twelve lines: the eleven fields in column order plus the TknSet
                ' line that GridListVastleggen writes last, which is read and ignored.
                While Not sR.EndOfStream
                    Dim gR As New GridRegel
                    gR.FileNmData = sR.ReadLine
                    gR.PrioData = sR.ReadLine
                    gR.atMelding = sR.ReadLine
                    gR.FromData = sR.ReadLine
                    gR.ToData = sR.ReadLine
                    gR.SubjectData = sR.ReadLine
                    gR.DateData = sR.ReadLine
                    gR.NotifData = sR.ReadLine
                    gR.AntwData = sR.ReadLine
                    gR.ReadData = sR.ReadLine
                    gR.EigenData = sR.ReadLine
                    gridList.Add(gR)
                    sR.ReadLine()
                    Application.DoEvents()
                End While
                ' Marks the loaded gridList as matching what is stored in the file.
                gridListZoalsVastgelegd = True
                sR.Close()
            Else
                gridListVernieuwen = True
            End If
            fS.Close()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reduces fileEntries to the single file in fileNm and clears gridSchrijven. The following
    ''' processing therefore updates only that file's grid row instead of rebuilding the grid.
    ''' </summary>
    Private Sub OpenEmail()

        WachtCursorAan(Me)
        ReDim fileEntries(0)
        fileEntries(0) = fileNm

        gridSchrijven = False
        ResetPbar(True)

    End Sub
    ''' <summary>
    ''' Every print, reply and forward button follows whether a row is open (geopRow). Concepts get
    ''' "forward concept" and no reply buttons, and New is shown only while an account is current
    ''' (curAccIdx above −1).
    ''' </summary>
    Private Sub ReplyKnoppenAanpassen()

        PanelMetAlleKnoppen.SuspendLayout()

        PrintPreviewButton.Visible = Not (geopRow Is Nothing)
        'printen telt ook denk ik
        If PrintPreviewButton.Visible AndAlso geopRow.Cells(0).Value.ToString.EndsWith("_paleconcept.eml") Then
            ForwardButton.Text = "forward concept"
        Else
            ForwardButton.Text = "forward mail"
        End If
        OpvulLabelPrintPreview.Visible = PrintPreviewButton.Visible
        PrintButton.Visible = PrintPreviewButton.Visible
        OpvulLabelPrint.Visible = PrintPreviewButton.Visible
        NewButton.Visible = curAccIdx > -1
        OpvulLabelNewMail.Visible = curAccIdx > -1
        ReplyAllButton.Visible = PrintPreviewButton.Visible AndAlso Not geopRow.Cells(0).Value.ToString.EndsWith("_paleconcept.eml")
        OpvulLabelReplyAll.Visible = ReplyAllButton.Visible
        ReplySenderButton.Visible = ReplyAllButton.Visible
        OpvulLabelReplySender.Visible = ReplyAllButton.Visible
        ForwardButton.Visible = PrintPreviewButton.Visible
        OpvulLabelForwardMail.Visible = ForwardButton.Visible
        ' oRow takes precedence over geopRow. With no current account, any real address in "eigen"
        ' counts as own mail. With an account, that address must occur in the account's setting
        ' text. Example: "nnn" never counts as own, so the buttons read "reply". Any exception
        ' falls back to the reply texts.
        If ReplyAllButton.Visible Then
            Dim eigenMail As Boolean
            Try
                If curAccIdx = -1 Then
                    If Not oRow Is Nothing Then
                        eigenMail = Not (oRow.Cells("eigen").Value.ToString = "" OrElse oRow.Cells("eigen").Value.ToString = "nnn")
                    ElseIf Not geopRow Is Nothing Then
                        eigenMail = Not (geopRow.Cells("eigen").Value.ToString = "" OrElse geopRow.Cells("eigen").Value.ToString = "nnn")
                    End If
                Else
                    If Not oRow Is Nothing Then
                        eigenMail = accSett(1, curAccIdx).Contains(oRow.Cells("eigen").Value.ToString)
                    ElseIf Not geopRow Is Nothing Then
                        eigenMail = accSett(1, curAccIdx).Contains(geopRow.Cells("eigen").Value.ToString)
                    End If
                End If
                If eigenMail Then
                    ReplySenderButton.Text = "followup"
                    ReplyAllButton.Text = "followup to all"
                Else
                    ReplySenderButton.Text = "reply sender"
                    ReplyAllButton.Text = "reply all"
                End If
            Catch ex As Exception
                ReplySenderButton.Text = "reply sender"
                ReplyAllButton.Text = "reply all"
            End Try
        End If

        KnoppenVerdelen()

        PanelMetAlleKnoppen.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Does nothing without inFO1. Otherwise the browser is first blanked and then sent to the
    ''' prepared HTML file in the common application data folder, and failures of either step are
    ''' ignored.
    ''' </summary>
    Private Sub HetUiteindelijkeTonenVanDeMail()

        If Not inFO1 Is Nothing Then

            WachtCursorAan(Me)
            With WB
                .SuspendLayout()
                Try
                    WB.NavigateToString("<html><head><title>PaleMail print</title></head><body></body></html>")
                Catch ex As Exception

                End Try
                Try
                    Navigeerwb(Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
                Catch ex As Exception

                End Try
                .ResumeLayout()
            End With

        End If

    End Sub
    Private Sub ToonFileEnFilegrootte(ByVal fileNm As String, ByVal aanH As String)

        Try
            Dim fileAlleenNm As String = ""
            ' fileAlleenNm goes in empty and is read afterwards, so EchteFilePdNm is relied on to
            ' fill it with the bare file name.
            Dim echtPdNm As String = EchteFilePdNm(fileNm, False, "", False, fileAlleenNm, False, "", False, "")
            Dim tot As Long = 0
            If fileAlleenNm.EndsWith("_paleconcept.eml") Then
                ' A concept is a folder, so its size is the sum of the files directly inside it,
                ' without subfolders.
                For Each bst As String In My.Computer.FileSystem.GetFiles(echtPdNm)
                    tot += My.Computer.FileSystem.GetFileInfo(bst).Length
                Next
            Else
                tot = My.Computer.FileSystem.GetFileInfo(echtPdNm).Length
            End If

            StatusLbl3.Text = "  " & aanH & "   " & fileAlleenNm & FileGrootte(tot, False)
        Catch ex As Exception
            ' If the file can't be found or measured, the row in oRow is removed from the grid.
            If Not oRow Is Nothing Then VerwijderRow(oRow, False)
        End Try

    End Sub
    Private Sub AantFilesInStatusLabel(ByVal n As Integer)
        StatusLbl1.Text = "  files:  " & n
        StatusLbl1.Tag = "  files:  " & n
    End Sub
    Private Sub VerwijderUitGridlist(ByVal fileAlleenNm As String)

        ' Only the first entry with exactly this name is removed. Leaving right after Remove
        ' matters, because changing a standard collection during For Each makes the enumerator
        ' throw on its next step.
        For Each gR As GridRegel In nwGridList
            If gR.FileNmData.Equals(fileAlleenNm) Then
                nwGridList.Remove(gR)
                Exit Sub
            End If
        Next

    End Sub
    Private Sub GridClear()

        Dim gr1 As DataGridView = GRIDsys
        gr1.Focus()

        ' The grid's Tag remembers the folder whose contents it showed. gridAutoSel is raised only
        ' when rows exist, since only then does emptying them change the selection.
        gr1.Tag = filePd
        gridAutoSel = gr1.RowCount > 0
        gr1.RowCount = 0
        geopRow = Nothing
        gridAutoSel = False
        gr1.Refresh()

    End Sub
    ''' <summary>
    ''' Empties every cached text of the shown mail and the rich-text box, and blanks the browser. A
    ''' failed navigation is ignored.
    ''' </summary>
    Private Sub ClearMail()

        htmlTxt = ""
        RTBsys.Clear()
        rtbTxt = ""
        RTBsys.Rtf = ""
        contentTxt = ""

        excTxt = ""
        Try
            WBsys.NavigateToString("<html><head><title>PaleMail print</title></head><body></body></html>")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Renames the folder behind activNode. The node text is changed first so that FullPath yields
    ''' the new path, and every branch that doesn't rename restores oudNm. Example: renaming "Work"
    ''' to "Jobs" moves dataPath\…\Work to dataPath\…\Jobs when only the old folder exists. If the
    ''' old folder is missing too, the new one is created. A cancelled InputBox returns "" and keeps
    ''' the old name.
    ''' </summary>
    Private Sub GeefNodeNaam()

        teLLer = 0

        Dim oudNm As String = activNode.Text
        With My.Computer.FileSystem
            Dim oudPd As String = .CombinePath(dataPath, activNode.FullPath)
            Dim nwNm As String = InputBox("Edit foldername", "PaleMail  -  foldername", activNode.Text)
            Activate()
            activNode.Text = nwNm
            If nwNm.Length > 0 Then 'niet aanbieden lege naam
                If .DirectoryExists(.CombinePath(dataPath, activNode.FullPath)) Then
                    ' A folder of that name exists (a sibling, or this one unchanged): MoveDirectory
                    ' would merge the two, so the old name stays.
                    If nwNm <> oudNm Then MsgBox("A folder  « " & nwNm & " »  exists already.", MsgBoxStyle.Exclamation, "PaleMail  -  foldername")
                    activNode.Text = oudNm
                ElseIf .DirectoryExists(oudPd) Then
                    .MoveDirectory(oudPd, .CombinePath(dataPath, activNode.FullPath))
                Else
                    Try
                        .CreateDirectory(.CombinePath(dataPath, activNode.FullPath))
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        MsgBox(ex.Data.ToString)
                        activNode.Text = oudNm
                        ' On a failed create, the jump skips HoudZichtbaar and LangsNodes and goes
                        ' straight to the refresh.
                        GoTo naamKlaar
                    End Try
                End If
            Else
                activNode.Text = oudNm
            End If

        End With

        HoudZichtbaar(activNode)

        LangsNodes(False, activNode, False, True, True, True, False)

naamKlaar:
        TREE.Refresh()

        ' The node stays marked for one second before actiV and activNode are cleared and the tree
        ' is redrawn again.
        Threading.Thread.Sleep(1000)
        actiV = False
        activNode = Nothing
        TREE.Refresh()

    End Sub

#End Region

#Region " "

    Private Sub TREE_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TREE.BeforeCollapse
        If inTro = False Then
            ' Outside inTro, "sys" nodes other than "sysaccount" nodes can't be collapsed. The
            ' layout suspended here is resumed in AfterCollapse.
            If e.Node.Name.StartsWith("sys") AndAlso Not e.Node.Name.StartsWith("sysaccount") Then e.Cancel = True
            TREE.SuspendLayout()
        End If
    End Sub
    Private Sub TREE_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TREE.AfterCollapse
        If inTro Then Exit Sub
        TREE.ResumeLayout()
    End Sub
    Private Sub TREE_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TREE.BeforeExpand
        If inTro = False Then
            If expandAlleenSysNodes Then
                ' While CompactToggelen runs ExpandAll with expandAlleenSysNodes set, only "sys"
                ' nodes may open, and not one whose first child is the open folder.
                If e.Node.Name.StartsWith("sys") = False OrElse e.Node.FirstNode.Equals(geopNode) Then e.Cancel = True
            End If
            TREE.SuspendLayout()
        End If
    End Sub
    Private Sub TREE_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TREE.AfterExpand
        If inTro Then Exit Sub
        TREE.ResumeLayout()
    End Sub

    Private Sub TREE_MouseDoubleClick(ByVal sender As Object, ByVal E As System.Windows.Forms.MouseEventArgs) Handles TREE.MouseDoubleClick
        If TREE.Cursor Is Cursors.WaitCursor OrElse TREE.Cursor Is Cursors.Hand Then Exit Sub ' logisch ...
        ' Ignored while the cursor is a wait or hand cursor. A double-click more than 34 pixels
        ' above archNode's top toggles compact view, and anywhere lower toggles the expand depth.
        If E.Y < archNode.Bounds.Y - (34) Then
            CompactToggelen()
            Exit Sub
        End If
        TreeExpandToggelen(False, False)
    End Sub
    ''' <summary>
    ''' Compact view collapses every child of the account node and records level 3 as shown. The
    ''' full view expands only "sys" nodes under it and records the deepest visible level from
    ''' HoogsteLevel.
    ''' </summary>
    Private Sub CompactToggelen()

        comPact = Not comPact
        Dim aN As TreeNode = accNode
        If comPact Then
            For Each wN As TreeNode In aN.Nodes
                wN.Collapse()
            Next
            getoondLevel = 3
            CheckTreeWidth(Nothing, Nothing)
            TREE.Refresh()
        Else
            expandAlleenSysNodes = True
            aN.ExpandAll()
            expandAlleenSysNodes = False
            getoondLevel = HoogsteLevel(accNode)
            CheckTreeWidth(Nothing, Nothing)
            TREE.Refresh()
            ZoMogelijkZichtbaarHouden()

        End If

    End Sub
    ''' <summary>
    ''' Recursively returns the deepest level visible below beginNode, descending only into expanded
    ''' nodes and skipping "sys" nodes at level 4 or deeper. With Nothing, it starts from the
    ''' "sysmyemail" top-level node. Example: an expanded level-1 node with an expanded level-2
    ''' child holding a level-3 node returns 3.
    ''' </summary>
    Private Function HoogsteLevel(ByVal beginNode As TreeNode) As Integer

        If beginNode Is Nothing Then beginNode = TREE.Nodes.Find("sysmyemail", False)(0)
        Dim hL As Integer = 0, wL As Integer = 0
        With beginNode
            hL = .Level
            If .IsExpanded AndAlso .Nodes.Count > 0 Then
                For Each nO As TreeNode In .Nodes
                    If nO.Name.StartsWith("sys") AndAlso nO.Level >= 4 Then Continue For
                    If nO.Level > hL Then hL = nO.Level
                    If nO.IsExpanded AndAlso nO.Nodes.Count > 0 Then
                        wL = HoogsteLevel(nO)
                        If wL > hL Then hL = wL
                    End If
                Next
            End If
        End With

        Return hL

    End Function
    ''' <summary>
    ''' Trees shallower than 4 levels are left as they are. If fewer levels are shown than exist,
    ''' everything under archNode is expanded (unless collapS); otherwise the tree goes back to
    ''' level 3 (unless expanD). Example: with leVelS 5 and getoondLevel 3, one call shows 5 levels
    ''' and the next shows 3 again.
    ''' </summary>
    Private Sub TreeExpandToggelen(Optional ByVal collapS As Boolean = False, Optional ByVal expanD As Boolean = False)

        If leVelS < 4 Then Exit Sub

        If getoondLevel < leVelS Then

            If Not collapS Then
                getoondLevel = leVelS
                archNode.ExpandAll()
                CheckTreeWidth(Nothing, Nothing)
                TREE.Refresh()
            End If

        Else

            If Not expanD Then
                getoondLevel = 3
                LangsNodes(False, Nothing, True, True, True, False, False)
                CheckTreeWidth(Nothing, Nothing)
                TREE.Refresh()
            End If

        End If

        ZoMogelijkZichtbaarHouden()

    End Sub
    Private Sub ZoMogelijkZichtbaarHouden()
        ' The open folder is scrolled into view only when its level is within the shown depth,
        ' since a deeper node is collapsed away.
        If Not geopNode Is Nothing AndAlso geopNode.Level <= getoondLevel Then HoudZichtbaar(geopNode)
    End Sub
    Private Sub TREE_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TREE.NodeMouseDoubleClick
        ' Any double-click on a node keeps the account's parent open and resumes layout, balancing
        ' the SuspendLayout in the Before handlers.
        accNode.Parent.Expand()
        TREE.ResumeLayout()
    End Sub

#End Region

End Class
