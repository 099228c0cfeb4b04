Partial Module Module1

#Region "accounts"
    ''' <summary>
    ''' Reads every account from the settings into accSett. Account n (1-based) is the settings
    ''' section "SysAccountn", one key per field "0" to "29", as Dialog1's Vastleggen fills them;
    ''' field 0 holds the number itself, so the accounts run from 1 until the first missing one.
    ''' Column 30, the last one (UBound), holds the time of the last full check (Form1.AttachList, Form1.Pop3Fetch) and
    ''' is not stored.
    ''' </summary>
    Friend Sub LeesAccountSettings()
        Dim aanT As Integer = 0
        Do While GetSetting(Application.ProductName, "SysAccount" & (aanT + 1), "0", "") <> ""
            aanT += 1
        Loop
        accUB = aanT - 1
        ReDim accSett(30, accUB)
        For i As Integer = 0 To accUB
            For k As Integer = 0 To 29
                accSett(k, i) = GetSetting(Application.ProductName, "SysAccount" & (i + 1), k.ToString, "")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes account van (1-based, column van - 1 of accSett) away as account naar (-1: its own
    ''' place van); field 0 gets the new number. When account van does not exist (van - 1 &gt;
    ''' accUB) place naar is removed, so the last place disappears after removing an account. The
    ''' writing is done before this returns: Form1.TreeEvents reads all accounts back right after it.
    ''' </summary>
    Friend Function SchrijfAccountWegAsync(van As Integer, naar As Integer) As Task
        If naar = -1 Then naar = van
        Dim sectie As String = "SysAccount" & naar
        If van - 1 > accUB Then
            Try : DeleteSetting(Application.ProductName, sectie) : Catch : End Try
        Else
            SaveSetting(Application.ProductName, sectie, "0", naar.ToString)
            For k As Integer = 1 To 29
                SaveSetting(Application.ProductName, sectie, k.ToString, accSett(k, van - 1) & "")
            Next
        End If
        Return Task.CompletedTask
    End Function

    ''' <summary>
    ''' ingestSmtp becomes the record of gewoneSmtpServer named ingestGewSmtpServer, split by
    ''' Chr(27) into at least 7 fields (name, host, -, -, port, ssl, -); Nothing when there is none.
    ''' </summary>
    Friend Sub KlaarzettenDefaultSmtp()
        ingestSmtp = Nothing
        If ingestGewSmtpServer = "" Then Return
        For Each s As String In gewoneSmtpServer
            Dim velden As String() = Split(s, Chr(27))
            If velden(0) = ingestGewSmtpServer Then
                If UBound(velden) < 6 Then ReDim Preserve velden(6)
                ingestSmtp = velden
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The name made fit for a folder: characters not allowed in file names become "_", trailing
    ''' dots and spaces go; an empty result becomes "e-mail account".
    ''' </summary>
    Friend Function CorrecteDirNaam(naam As String) As String
        Dim uiT As New Text.StringBuilder
        For Each c As Char In naam.Trim
            uiT.Append(If(c < " "c OrElse "<>:""/\|?*".Contains(c), "_"c, c))
        Next
        Dim dirNaam As String = uiT.ToString.TrimEnd("."c, " "c)
        Return If(dirNaam = "", "e-mail account", dirNaam)
    End Function

    ''' <summary>
    ''' Copies the file (a signature or background) into the account folder doelDir, with the
    ''' folder of pictures a browser saves beside "name.html" ("name_files"), and points bestand
    ''' (ByRef, so the caller's TextBox) at the copy. A file already there is left as it is; on a
    ''' failure bestand keeps its old path.
    ''' </summary>
    Friend Sub FilesOverzettenNaarAccountDirectory(ByRef bestand As String, doelDir As String, overschrijven As Boolean)
        Dim naaM As String = bestand.Substring(bestand.LastIndexOfAny({"\"c, "/"c}) + 1)
        Dim doeL As String = doelDir.TrimEnd("\"c, "/"c) & "\" & naaM
        If LCase(bestand.Replace("/", "\")) = LCase(doeL.Replace("/", "\")) Then Return
        Try
            My.Computer.FileSystem.CopyFile(bestand, doeL, overschrijven)
            For Each bijMap As String In {"_files", "_bestanden"}
                Dim broN As String = bestand.Substring(0, bestand.Length - IO.Path.GetExtension(bestand).Length) & bijMap
                If IO.Directory.Exists(broN) Then
                    My.Computer.FileSystem.CopyDirectory(broN, doeL.Substring(0, doeL.Length - IO.Path.GetExtension(doeL).Length) & bijMap, overschrijven)
                End If
            Next
            bestand = doeL
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The next name to try for a file whose name is taken: "name (a).eml", "name (b).eml" ... up
    ''' to "(z)", after which bestand becomes "" (give up). orgBestand, letteR and basiS carry the
    ''' state between the calls; the caller starts them as "".
    ''' </summary>
    Friend Sub NaamHoger(ByRef bestand As String, ByRef orgBestand As String, ByRef letteR As String, ByRef basiS As String)
        If orgBestand = "" Then orgBestand = bestand : basiS = IO.Path.GetFileNameWithoutExtension(bestand) : letteR = ""
        letteR = If(letteR = "", "a", ChrW(AscW(letteR) + 1).ToString)
        bestand = If(letteR > "z", "", basiS & " (" & letteR & ")" & IO.Path.GetExtension(orgBestand))
    End Sub
#End Region

#Region "adresboek"
    ''' <summary>
    ''' Every address in adressen (split on tab, "," and ";") that is valid, not "undisclosed" and
    ''' on none of the lists yet, goes into witteLijst. This may run in a BackgroundWorker, so only
    ''' the plain list is touched; AdresBronAanvullen hands the addresses on to adresBron.
    ''' </summary>
    Friend Sub NaarAdresBron(adressen As String)
        If adressen Is Nothing Then Return
        SyncLock witteLijst
            For Each stuK As String In adressen.Split(CChar(vbTab), ","c, ";"c)
                Dim adR As String = stuK.Trim
                If adR = "" OrElse LCase(adR).Contains("undisclosed") Then Continue For
                Try
                    Dim tesT As New Net.Mail.MailAddress(adR)
                Catch
                    Continue For
                End Try
                If Not (StaatOpLijst(witteLijst.ToArray, adR) OrElse StaatOpLijst(adresBron, adR) OrElse
                        StaatOpLijst(grijzeLijst.ToArray, adR) OrElse StaatOpLijst(zwarteLijst.ToArray, adR)) Then
                    witteLijst.Add(adR)
                End If
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Moves the addresses of witteLijst into adresBron (suggestions, WhiteList.lst), except
    ''' no-reply addresses, which stay in witteLijst only, as AdresboekSluiten splits them, and
    ''' addresses already in adresBron or on the gray or black list.
    ''' </summary>
    Friend Sub AdresBronAanvullen()
        SyncLock witteLijst
            For Each adR As String In witteLijst.ToArray
                If IsGeenAntwoordAdres(adR) Then Continue For
                witteLijst.Remove(adR)
                If Not (StaatOpLijst(adresBron, adR) OrElse StaatOpLijst(grijzeLijst.ToArray, adR) OrElse
                        StaatOpLijst(zwarteLijst.ToArray, adR)) Then adresBron.Add(adR)
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' The valid addresses in tekst (split on tab, "," and ";") are added to the text of tb, each
    ''' followed by ";", unless tb holds them already; the pieces that are no address come back
    ''' in resT, joined by ", ", to stay in the edit box.
    ''' </summary>
    Friend Sub AdressenNaarTb(tekst As String, tb As Control, ByRef resT As String)
        resT = ""
        For Each stuK As String In tekst.Split(CChar(vbTab), ","c, ";"c)
            Dim adR As String = stuK.Trim
            If adR = "" Then Continue For
            Try
                Dim mA As New Net.Mail.MailAddress(adR)
                If Not LCase(tb.Text).Contains(LCase(mA.Address)) Then tb.Text &= adR & ";"
            Catch
                resT &= If(resT = "", "", ", ") & adR
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Whether adres (bare or "name &lt;address&gt;", any case) is on the black list. With ookDomein
    ''' an entry without a user part ("@domain.com" or "domain.com") also blocks every address of
    ''' that domain and its subdomains.
    ''' </summary>
    Friend Function StaatOpZwarteLijst(adres As String, Optional ookDomein As Boolean = False) As Boolean
        Dim kerN As String = AdresKern(adres)
        If kerN = "" Then Return False
        For Each z As String In zwarteLijst.ToArray
            Dim zK As String = AdresKern(z)
            If zK = "" Then Continue For
            If zK = kerN Then Return True
            If ookDomein AndAlso zK.IndexOf("@"c) < 1 Then
                zK = zK.TrimStart("@"c)
                If kerN.EndsWith("@" & zK) OrElse kerN.EndsWith("." & zK) Then Return True
            End If
        Next
        Return False
    End Function

    ' The bare address in lower case: the part between "<" and ">" when the text ends so.
    Private Function AdresKern(adres As String) As String
        Dim a As String = LCase(Trim(adres))
        Dim b As Integer = a.LastIndexOf("<"c)
        If b > -1 AndAlso a.EndsWith(">") Then a = a.Substring(b + 1, a.Length - b - 2)
        Return a.Trim
    End Function

    Private Function StaatOpLijst(lijst As IEnumerable, adres As String) As Boolean
        Dim kerN As String = AdresKern(adres)
        For Each s As String In lijst
            If AdresKern(s) = kerN Then Return True
        Next
        Return False
    End Function

    Private Function IsGeenAntwoordAdres(adres As String) As Boolean
        Dim a As String = LCase(adres)
        Return a.Contains("noreply") OrElse a.Contains("donotreply") OrElse a.Contains("no-reply") OrElse
               a.Contains("no_reply") OrElse a.Contains("no.reply")
    End Function
#End Region

#Region "prullenbak en vensters"
    ''' <summary>
    ''' The waste bin, where deleted mails go: the user's $Recycle.Bin folder on Windows
    ''' (SendToRecycleBin), elsewhere the recycler node's own folder, where MailWeggooien puts
    ''' them. Its mails (*.eml files and concept folders) become the count of recycNode and, while
    ''' the recycler node is open, fileEntries. Returns the folder.
    ''' </summary>
    Friend Function PrullenbakMails() As String
        Dim pD As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            pD = IO.Path.GetPathRoot(Environment.SystemDirectory) & "$Recycle.Bin\" & Security.Principal.WindowsIdentity.GetCurrent.User.Value
        Else
            pD = dataPath & "My e-mail\Trash (recycler)"
        End If
        Dim mailS As String() = {}
        Try
            mailS = IO.Directory.GetFiles(pD, "*.eml").Concat(IO.Directory.GetDirectories(pD, "*.eml")).ToArray
        Catch
        End Try
        If geopNode IsNot Nothing AndAlso geopNode.Name = "sysemailrecyclergeensub" Then fileEntries = mailS
        If recycNode IsNot Nothing Then recycNode.Tag = mailS.Length.ToString
        Return pD
    End Function

    ''' <summary>
    ''' Deletes a mail (a .eml file or a concept folder; a "\" at the end of its path is dropped)
    ''' as My.Computer.FileSystem's DeleteFile and DeleteDirectory do on Windows, whose waste bin
    ''' and dialogs are the shell's: with SendToRecycleBin it moves into PrullenbakMails under a
    ''' free name (NaamHoger); with DeletePermanently and AllDialogs it asks first, and No throws
    ''' as UICancelOption.ThrowException does.
    ''' </summary>
    Friend Sub MailWeggooien(paD As String, opT As FileIO.UIOption, recycL As FileIO.RecycleOption)
        paD = paD.TrimEnd("\"c, "/"c)
        Dim isMaP As Boolean = IO.Directory.Exists(paD), naaM As String = paD.Substring(paD.LastIndexOfAny({"\"c, "/"c}) + 1)
        If recycL = FileIO.RecycleOption.SendToRecycleBin Then
            Dim pD As String = PrullenbakMails() & "\", nBestand As String = "", nLet As String = "", nBasis As String = ""
            Do While naaM <> "" AndAlso (IO.File.Exists(pD & naaM) OrElse IO.Directory.Exists(pD & naaM))
                NaamHoger(naaM, nBestand, nLet, nBasis)
            Loop
            If isMaP Then IO.Directory.Move(paD, pD & naaM) Else IO.File.Move(paD, pD & naaM)
        Else
            If opT = FileIO.UIOption.AllDialogs AndAlso MsgBox("Are you sure you want to permanently delete " & naaM & "?",
                                                               MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Delete") <> MsgBoxResult.Yes Then Throw New OperationCanceledException
            If isMaP Then IO.Directory.Delete(paD, True) Else IO.File.Delete(paD)
        End If
    End Sub

    ''' <summary>
    ''' Opens a new Form1 for inFo: a mail window ("MailForm") when vlag and knop are empty and
    ''' inFo is no concept, otherwise a compose window "ComposeForm " &amp; knop &amp; vlag ("*": read
    ''' receipt; a concept without knop is reopened to edit; see Form1_Loadasync). Returns the
    ''' number of open windows.
    ''' </summary>
    Friend Async Function NieuwVensterAsync(inFo As EmailInfo, vlag As String, knop As String) As Task(Of Integer)
        Dim concepT As Boolean = inFo IsNot Nothing AndAlso inFo.GrRgl IsNot Nothing AndAlso inFo.GrRgl.FileNmData.EndsWith("_paleconcept.eml")
        Dim nF As New Form1 With {.Name = If(vlag = "" AndAlso knop = "" AndAlso Not concepT, "MailForm", "ComposeForm " & knop & vlag), .Tag = inFo}
        newForm = nF
        nF.Show()
        ' The awaited part of its Load runs first.
        Await Task.Yield()
        If Not nF.IsDisposed Then nF.Activate()
        Return Application.OpenForms.Count
    End Function

    Friend Sub WachtCursorAan(fM As Form)
        wachtCursor = True
        fM.UseWaitCursor = True
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Friend Sub WachtCursorUit(fM As Form)
        wachtCursor = False
        fM.UseWaitCursor = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stops the worker if it is busy and waits (handling events) until it has finished.
    ''' </summary>
    Friend Sub BwVrijmaken(bW As ComponentModel.BackgroundWorker)
        If bW Is Nothing OrElse Not bW.IsBusy Then Return
        If bW.WorkerSupportsCancellation Then bW.CancelAsync()
        Do While bW.IsBusy
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
    End Sub
#End Region

#Region "diversen"
    ''' <summary>
    ''' Whether registerData (Form1.Register) is in the old fixed-width layout that Register(2)
    ''' writes, rather than the newer one split by Chr(28).
    ''' </summary>
    Friend Function IsOudSysteem(registerData As String) As Boolean
        Return Not registerData.Contains(Chr(28))
    End Function

    ' Two 16-bit words in one 32-bit value, as a message's lParam (x low, y high).
    Friend Function DWord(loWord As Integer, hiWord As Integer) As Integer
        Return (hiWord << 16) Or (loWord And &HFFFF)
    End Function

    Private ReadOnly toevaL As New Random

    Friend Function RandomCijfer() As Integer
        Return toevaL.Next(0, 10)
    End Function

    Friend Enum ShowWindowCommands
        Normal = 1
    End Enum

    ''' <summary>
    ''' Opens lpFile (quotes around it allowed) with the program the system has for it
    ''' (Process.Start through the shell; xdg-open on Linux). Like the Windows call it returns a
    ''' value above 32 on success, else 2 (file not found) or 31 (no program for it).
    ''' </summary>
    Friend Function ShellExecute(hwnd As Integer, lpOperation As String, lpFile As String, lpParameters As String,
                                 lpDirectory As String, nShowCmd As ShowWindowCommands) As Integer
        Dim bestanD As String = lpFile.Trim(""""c)
        If IO.Path.DirectorySeparatorChar = "/"c Then bestanD = bestanD.Replace("\", "/")
        Try
            Process.Start(New ProcessStartInfo(bestanD, lpParameters & "") With {
                          .UseShellExecute = True, .Verb = lpOperation & "", .WorkingDirectory = lpDirectory & ""})
            Return 33
        Catch
            Return If(IO.File.Exists(bestanD) OrElse IO.Directory.Exists(bestanD), 31, 2)
        End Try
    End Function
#End Region

End Module
