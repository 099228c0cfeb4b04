Imports Microsoft
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports System.Text
Imports Microsoft.Web.WebView2.Core

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Module Variables"

#Region "Level: 0"

#Region "BackgroundWorkers"
#End Region

#End Region

#Region "Level: 1"

#End Region

#Region "Controls"
    Private WithEvents ToTb As New PlakTb
    Private WithEvents CcTb As New PlakTb
    Private WithEvents BccTb As New PlakTb
    Private WithEvents SubjTb As New PlakTb
    Private WithEvents EditTb As New PlakTb
    Private WithEvents WB As Microsoft.Web.WebView2.WinForms.WebView2
#End Region

#End Region

#Region "Background Work - Uitlezen"

#Region "Level: 1"
    Private Sub LaadBerichten(ByRef e As DoWorkEventArgs)

        teL = 0

        teLLst = 0

        If gridSchrijven = True Then
            For Each fileNm In fileEntries

                teL += 1

                GridData()

                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            Next

            ' Fewer matched rows than stored rows means files have disappeared since the list was
            ' saved.
            If gridList.Count > teLLst Then gridListVernieuwen = True


            SeintjeKlaarEnGridBijwerkenVanuitBackground()

        End If

        If BW.CancellationPending = False Then
            ToonMail()

            If BW.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            e.Cancel = True
            Exit Sub
        End If


    End Sub

#Region "Level: 2"
    Private Sub SeintjeKlaarEnGridBijwerkenVanuitBackground()
        ' seintje
        beziG = True
        ' 200 lies outside the 0 to 100 percentage range and serves as the signal that the grid
        ' can be redrawn. Nothing in this method clears beziG, so the loop waits until it is
        ' cleared elsewhere.
        BW.ReportProgress(200)
        ' ReportProgress loopt mee in een veel langzamer loopje (eens in de 20e keer, dan wordt het gridwerk uitgevoerd en kan
        ' het langzamer loopje verder.....
        ' beziG is True en loopt bijgevolg in deze lus
        ' Het gridwerk loopt op de hoofdthread en is veel sneller dan wat wij allemaal willen doen in background
        ' Het gevolg is dat de Pauze-button niet werkt ! Kleine gridtijd is dus nodig.....
        Do While beziG = True
            Application.DoEvents()
        Loop
    End Sub

    Private Sub GridData()

        ' Deze eerste regel bevindt zich boven gridListVernieuwen...
        If gridSchrijven = True _
            AndAlso gridListZoalsVastgelegd = True _
            AndAlso teLLst <= gridList.Count - 1 Then

            ' Stored rows hold only the file name, so it is joined to filePd before comparing it
            ' with the full path being read.
            If fileNm.Equals(filePd & "\" & gridList(teLLst).FileNmData) Then
                nwGridList.Add(gridList(teLLst))

                teLLst += 1

                ' En ga dan meteen verder, want er is niets gewijzigd...
                Exit Sub
            Else
                ' Zie of een volgende reeks meldingen hetzelfde is.....

                Dim teLLstXtra As Integer = 1
                ' Scanning ahead skips stored rows whose file is no longer listed. A match further
                ' on means the list changed, so a redraw is flagged.
                While gridList.Count - 1 >= teLLst + teLLstXtra
                    If fileNm.Equals(filePd & "\" & gridList(teLLst + teLLstXtra).FileNmData) Then
                        nwGridList.Add(gridList(teLLst + teLLstXtra))

                        teLLst += teLLstXtra + 1

                        gridListVernieuwen = True

                        ' En ga dan meteen verder, want er is niets gewijzigd...
                        Exit Sub
                    Else
                        teLLstXtra += 1

                        Application.DoEvents()
                    End If

                End While

            End If

        End If

        ' Integer percentage, e.g. 3 of 12 files gives 25. A single file reports no progress.
        If fileEntries.Length > 1 Then BW.ReportProgress(100 * teL \ fileEntries.Length)

        inFO1 = HaalEmailInfo(BW, fileNm, gridSchrijven, "")

        If IsNothing(inFO1) = False AndAlso gridSchrijven = True Then
            ' Wij sturen in gridList nwGridList en niet de gridList in zijn geheel
            ' Dit om te vermijden dat op de hoofdthread aan gridList moet gewerkt worden
            ' => Enorm tijdverlies !!!!
            nwGridList.Add(inFO1.GrRgl)

            ' Als nieuwgekomen rij, dan zeker grid vernieuwen....
            gridListVernieuwen = True

            If fileEntries.Length > 1 Then BW.ReportProgress(100 * teL \ fileEntries.Length)

            ' Vastleggen na of voor het verzenden van GridInvullen
            PaleInfoVastleggen(inFO1, Not gridSchrijven, "", False)

            Application.DoEvents()

            ' The pause slows reading so the main thread gets time for the grid work and a pause
            ' or cancel request can get through.
            System.Threading.Thread.Sleep(50)
        End If

    End Sub
#End Region

#End Region


#End Region

#Region "Background Work - Mail openen"

#Region "Level: 1"
    Private WithEvents BWmail As BackgroundWorker
#End Region


#End Region

#Region "Pale Info"

#Region "Level: 1"
    Private Sub PaleInfoVastleggen(ByVal inFO As EmailInfo, ByVal nwGridListVerbeteren As Boolean,
                                   Optional ByVal fNm As String = "",
                                   Optional ByVal heleGridOpnieuwInvullen As Boolean = False
        )

        ' With no folder the method returns before the grid update as well, unlike the GoTo exits
        ' further down.
        If filePd = "" Then Exit Sub

        Dim bronPd As String = filePd

        ' Folder and name are joined without a separator, so FilePdData must end with one.
        If fNm = "" Then fNm = inFO.GrRgl.FilePdData & inFO.GrRgl.FileNmData

        If fNm <> "" AndAlso My.Computer.FileSystem.FileExists(fNm) Then

            ' fileNm is shared with the rest of the form and is also used in the length check
            ' below, so it is aligned with the file being rewritten.
            fileNm = fNm

            ' A file outside filePd keeps its temporary copy in its own folder, because the rename
            ' happens in place.
            If fNm.Contains(bronPd) = False Then bronPd = My.Computer.FileSystem.GetParentPath(fNm)

            Dim FileNmOr As String = ""
            Try
                FileNmOr = My.Computer.FileSystem.GetName(fNm)
            Catch ex As Exception
                GoTo EindeVerversingGrid
            End Try
            Dim FileNmTmp As String = ""
            Try
                ' This assumes a three-letter extension, e.g. "msg0001.eml" becomes "msg0001.###".
                ' A name shorter than four characters throws and jumps straight to the grid
                ' update, so the file is left untouched.
                FileNmTmp = FileNmOr.Substring(0, FileNmOr.Length - 4) & ".###"
            Catch ex As Exception
                GoTo EindeVerversingGrid
            End Try

            ' A record that already has a summary is not rewritten, and this exit also skips the
            ' grid update.
            If inFO.PaleInfo <> "" Then Exit Sub
            Dim fS As IO.FileStream = Nothing
            Dim r As IO.StreamReader = Nothing
            Dim tekstTotNuToe As String = ""
            Dim w As IO.StreamWriter = Nothing

            inFO.PaleInfo = PaleInfoString(inFO)

            ' Eerst de sourcefile hernoemen
            Try
                ' The file is moved to a temporary name with the last four characters replaced by
                ' ".###"; the rewritten message is then created under the original name, so both
                ' copies exist until the length check below.
                My.Computer.FileSystem.RenameFile(fNm, FileNmTmp)
            Catch ex As Exception
                ' Dit mag ook niet !
                GoTo EindeVerversingGrid
            End Try

            ' Dan geleidelijk de sourcefile lezen
            Try
                fS = New IO.FileStream(bronPd & "\" & FileNmTmp, IO.FileMode.Open, IO.FileAccess.Read)
                r = New IO.StreamReader(fS, True)

                tekstTotNuToe = r.ReadLine
            Catch ex As Exception
                GoTo SluitVerder
            End Try


            ' En geleidelijk naar target schrijven, zonder integraal alles in memory te zetten
            Try
                w = New StreamWriter(fNm, True, New System.Text.UTF8Encoding)
                w.WriteLine(inFO.PaleInfo)
                ' The first ten characters are "PaleInfo:" plus the 0x1D separator. An existing
                ' summary line is dropped rather than copied, so a file never carries two header
                ' lines.
                If Strings.Left(tekstTotNuToe, 10) <> "PaleInfo:" & Chr(&H1D) Then
                    w.WriteLine(tekstTotNuToe)
                End If
                w.Write(r.ReadToEnd)
            Catch ex As Exception
                Try
                    ' If the UTF-8 write fails, the same content is written again as UTF-16,
                    ' appending to whatever the failed attempt left behind.
                    w = New StreamWriter(fNm, True, System.Text.Encoding.Unicode)
                    w.WriteLine(inFO.PaleInfo)
                    If Strings.Left(tekstTotNuToe, 10) <> "PaleInfo:" & Chr(&H1D) Then
                        w.WriteLine(tekstTotNuToe)
                    End If
                    w.Write(r.ReadToEnd)
                Catch exW As Exception

                End Try
            End Try

SluitVerder:
            Try
                r.Close()
            Catch ex As Exception

            End Try
            Try
                fS.Close()
            Catch ex As Exception

            End Try
            Try
                w.Close()
            Catch ex As Exception

            End Try

            ' En ten slotte beide files lezen op hun lengte, en de langste wint en die blijft....
            Dim fIOr As IO.FileInfo = Nothing

            If My.Computer.FileSystem.FileExists(bronPd & "\" & FileNmTmp) Then
                fIOr = New IO.FileInfo(bronPd & "\" & FileNmTmp)
            End If

            ' Only the name in fileNm is checked here, so it has to equal fNm, which the
            ' assignment further up guarantees.
            If IsNothing(fIOr) Then
                GoTo EindeVerversingGrid
            Else
                Dim fIOw As New IO.FileInfo(fileNm)
                ' The new file gains a header line, so it should never be shorter than the
                ' original. If it is shorter, the copy was cut off, so the new file is deleted and
                ' the temporary file gets its original name back; so too when no new file was made.
                If fIOw.Exists AndAlso fIOw.Length >= fIOr.Length Then
                    Try
                        My.Computer.FileSystem.DeleteFile(bronPd & "\" & FileNmTmp)
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        My.Computer.FileSystem.DeleteFile(fileNm)
                    Catch ex As Exception
                        ' Doorgaan op dezelfde voet.....
                    End Try
                    Try
                        My.Computer.FileSystem.RenameFile(bronPd & "\" & FileNmTmp, FileNmOr)
                    Catch ex As Exception

                    End Try

                End If
            End If

        End If

EindeVerversingGrid:
        ' Gridlist bijwerken
        If nwGridListVerbeteren = True Then
            Dim iW As Integer = 0

            ' The row is found by file name alone, and the whole list is saved again when it is
            ' replaced.
            While iW <> nwGridList.Count
                If nwGridList(iW).FileNmData.Equals(inFO.GrRgl.FileNmData) Then
                    nwGridList(iW) = inFO.GrRgl

                    GridListVastleggen()

                    Exit While
                Else
                    iW += 1

                    Application.DoEvents()

                End If


            End While

            ' Soms is end BB al uitgevoerd alvorens gridList wordt afgewerkt, dan geen grid updaten.....
            If BW.IsBusy Then
                BW.ReportProgress(200)
                Exit Sub
            End If

            If heleGridOpnieuwInvullen = True Then
                GridInvullen(True)
            End If

        End If

    End Sub

    Private Function PaleInfoString(ByVal inFO As EmailInfo) As String
        ' When AntwData holds "universal", it is swapped with ReadData, or cleared if both hold
        ' it. This changes the row itself, not only the string.
        If inFO.GrRgl.AntwData.Contains("universal") = True Then
            Dim antwDaTa As String = inFO.GrRgl.AntwData
            If inFO.GrRgl.ReadData.Contains("universal") = False Then
                inFO.GrRgl.AntwData = inFO.GrRgl.ReadData
                inFO.GrRgl.ReadData = antwDaTa
            Else
                inFO.GrRgl.AntwData = ""
            End If
        End If

        ' The field order here is the layout of the header line, and fields are separated by 0x1D.
        PaleInfoString = "PaleInfo:" & Chr(&H1D) _
            & inFO.GrRgl.PrioData & Chr(&H1D) _
            & inFO.GrRgl.atMelding & Chr(&H1D) _
            & inFO.GrRgl.FromData & Chr(&H1D) _
            & inFO.GrRgl.ToData & Chr(&H1D) _
            & inFO.GrRgl.SubjectData & Chr(&H1D) _
            & inFO.GrRgl.DateData & Chr(&H1D) _
            & inFO.GrRgl.NotifData & Chr(&H1D) _
            & inFO.GrRgl.AntwData & Chr(&H1D) _
            & inFO.GrRgl.ReadData & Chr(&H1D) _
            & inFO.GrRgl.EigenData & Chr(&H1D) _
            & inFO.GrRgl.TknSet

    End Function

    Private Sub GridListVastleggen()
        ' The old list is emptied, and only nwGridList is written from now on.
        gridList.Clear()

        Dim paleinfoPath As String = filePd

        ' Bijzondere (vastgelegde) situatie
        If Not geopNode Is Nothing AndAlso geopNode.Name = "sysemailrecyclergeensub" Then
            paleinfoPath = dataPath & geopNode.FullPath
        End If

        Try

            ' Create overwrites the whole list. Each row is exactly 12 lines, so a value
            ' containing a line break would shift every row after it.
            fS = New FileStream(paleinfoPath & "\PaleInfo.lst", FileMode.Create, FileAccess.Write)
            wR = New StreamWriter(fS, System.Text.Encoding.UTF8)

            For Each gridR As GridRegel In nwGridList
                wR.WriteLine(gridR.FileNmData)
                wR.WriteLine(gridR.PrioData)
                wR.WriteLine(gridR.atMelding)
                wR.WriteLine(gridR.FromData)
                wR.WriteLine(gridR.ToData)
                wR.WriteLine(gridR.SubjectData)
                wR.WriteLine(gridR.DateData)
                wR.WriteLine(gridR.NotifData)
                wR.WriteLine(gridR.AntwData)
                wR.WriteLine(gridR.ReadData)
                wR.WriteLine(gridR.EigenData)
                wR.WriteLine(gridR.TknSet)
            Next

        Catch ex As Exception
            ' Gewoon verdergaan
        End Try

        Try
            wR.Close()
        Catch ex As Exception
            'Gewoon verdergaan
        End Try
        Try
            fS.Close()
        Catch ex As Exception
            'Gewoon verdergaan
        End Try
    End Sub
#End Region

#End Region

#Region "Diversen"

#Region "Level: 1"
    Private Sub ToonMail()

        ' Everything before 0x1D is the path. If that file is missing, each status letter is tried
        ' as the first character of both fileNm and filePd until the file is found. If none is
        ' found, both get their own letter back.
        If fileNm.Contains(Chr(&H1D)) = True Then
            Dim pointer As Integer = fileNm.IndexOf(Chr(&H1D))
            If My.Computer.FileSystem.FileExists(fileNm.Substring(0, pointer)) = False Then
                Dim li As Integer
                Dim ls As String
                Dim orgFileNm As String = fileNm, orgFilePd As String = filePd
                For li = 0 To Len(statltrs) - 1 Step 1
                    ls = statltrs.Substring(li, 1)
                    If ls <> fileNm.Substring(0, 1) Then
                        ' De statusletter zit nog steeds in de bestandsnaam
                        Mid(fileNm, 1, 1) = ls
                        Mid(filePd, 1, 1) = ls
                        If My.Computer.FileSystem.FileExists(fileNm.Substring(0, pointer)) = True Then Exit For
                    End If
                Next
                If li = Len(statltrs) Then fileNm = orgFileNm : filePd = orgFilePd

            End If

        End If

        inFO1 = HaalEmailInfo(BW, fileNm, False, "")

        If IsNothing(inFO1) = False AndAlso BW.CancellationPending = False Then

            ' The mail shown is read: PaleInfoVastleggen records it in its file and grid row, and
            ' VerplaatsNewNaarRead moves it out of "IN new" by this ReadData.
            If inFO1.GrRgl.ReadData = "" Then inFO1.GrRgl.ReadData = "read " & Now

            ' Als fout is verdwenen en er wordt dus geen laanWizard uitgevoerd, dan pallienfo opnieuw vastleggen
            ' indien paleinfo niet in het bestand stond, dan gebeurt er niets.....
            If nwGridList.Contains(inFO1.GrRgl) = False Then
                ' Dan is een probleem, gelegen op de achtergrond, met de nodige metadata opgelost
                inFO1.PaleInfo = ""
            End If

            If BW.CancellationPending = False Then
                PaleInfoVastleggen(inFO1, Not gridSchrijven, "", True)

                If BW.CancellationPending = False AndAlso inFO1 IsNot Nothing Then
                    ToonMailInfo(inFO1)
                End If
            End If

        End If


    End Sub
#End Region

#End Region

End Class
