Imports System.Threading
Imports System.Net.Mail
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Async Sub Form1_ActivatedAsync(sender As Object, e As EventArgs) Handles Me.Activated 'verzetten van window via TaskbarButton geeft geen maximimize

        Dim VanWindowStateMaxNaarNormal As Boolean
        If Application.OpenForms.Count > 1 AndAlso Me.WindowState = FormWindowState.Maximized Then
            'VAN MAXIMIZE NAAR NORMAL want nw form zou gezicht in wat kleiner windowsize opmaken
            VanWindowStateMaxNaarNormal = Await ErIsEenAndereFormOpZelfdeSchermAsync(Me)
        Else
            VanWindowStateMaxNaarNormal = False
        End If
        If VanWindowStateMaxNaarNormal Then
            Me.WindowState = FormWindowState.Normal
        End If

        'with sysForm verdwijnt cursor altijd bij terugkeer van andere window
        If Me.Name = "SysForm" AndAlso wachtCursor Then
            Me.UseWaitCursor = True
            Cursor.Show()
            wachtCursor = False
        End If

        Me.PinTimer.Enabled = True

        Me.TitelBalkKleuren(True)
        Thread.Sleep(50)
        Me.Activate()
        actieveForm = Me
    End Sub
    '----------------------------------------------------------------------------
    Private Async Function ErIsEenAndereFormOpZelfdeSchermAsync(uitgangspuntForm As Form) As Task(Of Boolean)

        Dim deelUitgangspunt, deelDezeForm As Double
        Dim uitgangspuntScherm, schermDezeForm As Screen
        Dim frm As Form

        deelUitgangspunt = 0
        deelDezeForm = 0
        uitgangspuntScherm = HoofdScherm(uitgangspuntForm, deelUitgangspunt)

        For Each frm In Application.OpenForms
            If frm IsNot uitgangspuntForm AndAlso Not frm.Modal Then
                schermDezeForm = HoofdScherm(frm, deelDezeForm)
                If (schermDezeForm Is uitgangspuntScherm) AndAlso (deelUitgangspunt > 0.8) AndAlso (deelDezeForm > 0.8) Then
                    If frm.Bounds.IntersectsWith(uitgangspuntForm.Bounds) Then
                        Return True
                    End If
                End If

            End If

        Next
        Await Task.Delay(1)
        'op laptop leek activate niet echt effect te hebben tenzij nog een minimale pauze, daarom Await Task.delay(1)
        Return False

    End Function
    '-----------------------------------------------------------------
    Private Async Sub GewoneWebbrowserInvoegenAsync()
        Dim env As CoreWebView2Environment

        Call WachtCursorAan(Me)
        WB = New WebView2
        WB.CreateControl()
        SplitRTBenWB.Panel1.Controls.Add(WB)
        WB.Visible = True
        WB.Dock = System.Windows.Forms.DockStyle.Fill
        env = Await CoreWebView2Environment.CreateAsync(Nothing, Application.CommonAppDataPath, Nothing)
        Await WB.EnsureCoreWebView2Async(env)
        'elke form (print,onderzoeksscherm,sysform) maar één keer initialiseren per sessie
        If Not initWBklaar Then Await CoreWebView2Initialiseren(env)

        WB.NavigateToString("<html><head><title>PaleMail print</title></head><body></body></html>")

        'Instellingen CoreWebView2Settings
        WB.CoreWebView2.Settings.IsPasswordAutosaveEnabled = False
        WB.CoreWebView2.Settings.AreBrowserAcceleratorKeysEnabled = Not Me.Name.StartsWith("ComposeForm")
        WB.CoreWebView2.Settings.AreDefaultContextMenusEnabled = Not Me.Name.StartsWith("ComposeForm")
        WB.CoreWebView2.Settings.AreDefaultScriptDialogsEnabled = Not Me.Name.StartsWith("ComposeForm")
        WB.CoreWebView2.Settings.AreDevToolsEnabled = True
        WB.CoreWebView2.Settings.AreHostObjectsAllowed = False   'geen host objects of web messages: de pagina (ook een e-mail) hoeft de host niet te bereiken
        WB.CoreWebView2.Settings.IsBuiltInErrorPageEnabled = True
        WB.CoreWebView2.Settings.IsGeneralAutofillEnabled = True
        WB.CoreWebView2.Settings.IsPinchZoomEnabled = True
        WB.CoreWebView2.Settings.IsScriptEnabled = True
        WB.CoreWebView2.Settings.IsStatusBarEnabled = True
        WB.CoreWebView2.Settings.IsSwipeNavigationEnabled = False
        WB.CoreWebView2.Settings.IsWebMessageEnabled = False
        WB.CoreWebView2.Settings.IsZoomControlEnabled = True

        Call WachtCursorUit(Me)
    End Sub
    '-----------------------------------------------------------------------------
    Private Async Sub ResetPbar(Optional starT As Boolean = False)
        'puur cosmetisch. Verbergt verwarrende stip in progressbar
        Me.ProgressTimer.Tag = 0
        Me.PBar.Value = 0
        Me.PBar.Tag = VB.Now
        Me.BackButton.Visible = False

        'controles uitzetten die post-openemail-shift kunnen veroorzaken 
        If starT Then
            newForm = Nothing
            beziG = True
            Call WachtCursorAan(Me)
            If fileEntries.Length = 1 Then
                Me.PBar.Style = ProgressBarStyle.Marquee
                Me.StatusLblExtra.Text = " ...reading e-mail, preparing view... "
            Else
                Me.PBar.Style = ProgressBarStyle.Blocks
            End If

            'visible buttons,panels etc ...
            Me.ExitBgLbl.Visible = True
            Me.PBar.Visible = True
            Me.ProgressTimer.Enabled = True
            If gridSchrijven Then
                Me.SplitGRID.Panel1Collapsed = False
                Me.SplitGRID.Refresh()
                Call Me.GridClear() 'gehleerde les:alleen refresh geeft veel reraisen
            End If
            Call ClearMail()

            'oude aantFiles resetten, gebeurt om niet duidelijke reden niet in andere lus
            Dim aantF As Integer = fileEntries.Length
            If aantF = 1 Then aantF = GRID.RowCount
            If aantF = 0 Then aantF = 1
            AantFilesInStatusLabel(aantF)
            Me.StatusLbl2.Text = ""
            If fileNm = "" Then Me.StatusLbl3.Text = "" Else ToonFileEnFilegrootte(fileNm, "showing:")
            Me.StatusExc.Text = ""

            BwVrijmaken(BWsys)
            Try
                BWsys.RunWorkerAsync()
            Catch ex As Exception
            End Try

            While BW.IsBusy
                Application.DoEvents()
            End While

        Else
            'na beeindiging dit proces de normalisatie gridRegel en webbrowser
            If filePd = "" Then
                'met inFO1.GrRgl zou dit afhankelijk van sort van gridregels wss door elkaar gaan. bv 2 van dezelfde mailconversation
                If inFO1 IsNot Nothing Then
                    'alleen bij start-up, mogelijk nog geen gridList=geopende file
                    Call GridAanvullenMetNwRow(inFO1.GrRgl)
                    With GRID
                        gridAutoSel = True
                        geopRow = .Rows(0)
                        .CurrentCell = geopRow.Cells("afz")
                        gridAutoSel = False
                        .Refresh()
                    End With

                End If

            Else
                If fileNm <> "" Then
                    Dim geelGekleurdeRegel As Boolean = Not fileNm.Contains(filePd)
                    Dim EchteFileNm As String = EchteFilePdNm(fileNm, False, "", True, "", False, "", False, "")
                    Dim dgvr As DataGridViewRow = Nothing

                    If Not geelGekleurdeRegel Then
                        Dim gevondeRegel As Boolean = False

                        For Each dgvr In GRID.SelectedRows
                            If Not IsNothing(dgvr.Cells(0).Value) Then
                                gevondeRegel = dgvr.Cells(0).Value.ToString.Contains(EchteFileNm)
                                If gevondeRegel Then Exit For
                            End If
                        Next
                        geelGekleurdeRegel = GRID.SelectedRows.Count > 0 AndAlso Not gevondeRegel

                    End If

                    If geelGekleurdeRegel AndAlso dgvr IsNot Nothing Then

                        Dim nieuweEchteFileNm As String = filePd & "\" & dgvr.Cells(0).Value.ToString
                        fileNm = EchteFilePdNm(nieuweEchteFileNm, False, "", False, "", False, "", False, "")
                        Call OpenEmail() 'waterval
                    End If

                End If
            End If

            'verder nog voorbereiding bij file is open
            If inFO1 IsNot Nothing Then

                Me.SuspendLayout()

                'webbrowser klaar voor html,bv blanco onderzoeksscherm
                'ji is reset na navigeer dus nu weer geven, tbv arCh en print
                'ug 2022.07-- in aparte bestand om conversion utf-8 naar zoekbare utf-16 te voorkomen
                'oude oplossing is/was een webbrowser.tag-propriety
                WB.NavigateToString("<html><head><title>PaleMail print</title></head><body></body></html>") 'een keer voor navigate nodig,niet achteraf
                Call TekstNaarFile(inFO1.HtmlStrMetKop, False, False, 0, Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
                Application.DoEvents()

                Navigeerwb(Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
                Me.ResumeLayout()

                If inFO1.GrRgl IsNot Nothing Then

                    With inFO1.GrRgl

                        If .NotifData <> "" AndAlso leesBevAan AndAlso curAccIdx > -1 Then
                            Dim eigadres As New MailAddress(accSett(1, curAccIdx))
                            Dim eigenAdresAanwezig = .ToData.Contains(eigadres.Address) OrElse inFO1.CcData.Contains(eigadres.Address)
                            'True zodra eigen adres in to- of cc-veld van mail staat
                            Dim eigenDataAanwezig As Boolean = .EigenData <> "" AndAlso .EigenData <> "nnn"

                            If Not eigenAdresAanwezig OrElse eigenDataAanwezig Then
                                'eigenData staat in gridregel wkmee eigen outbox->'kifsent'.omgekeerd als staat waar in mailfile(op elke nonComposeForm) 
                                'wordt in OpenWachtOpReactieMail verifieerd tegen .EigenData in ->ow als juist gevonden true, en het kan nog ok zijn
                                ' want notif, gesent
                                'tijdens ArCh-herhalingen zijn in de archieffolder ook sent-mails die (te) adressaat hebben, de gevonden sent wordt --
                                ' met heropenen van inbox uit zicht gehaald. Dan komt de oorspronkelijke plaatsing file in beeld. Bij afgehandeld  
                                ' wordt het wachtstatus ook uit grid verwijdert
                            Else 'rest in IF
                                'nog geen sent->outbox of eenmalige notificatie, nu wel

                                If Not (.NotifData.StartsWith("prepared notif") OrElse .NotifData.StartsWith("sent notif") OrElse .AntwData <> "") Then

                                    beziG = True
                                    Dim aantformen As Integer = Application.OpenForms.Count
                                    Await NieuwVensterAsync(inFO1, "*", "")
                                    While Application.OpenForms.Count <= aantformen
                                        Application.DoEvents()
                                    End While

                                End If
                            End If
                        End If
                        'activationCode voor ea+aes+SHA256.ComputeHash lib
                        If .SubjectData.StartsWith("Crypto Activationcode") AndAlso .FromData.Contains("info@mailvendor.example") AndAlso
                            Not cryptoPass AndAlso Not .ReadData.StartsWith("WrongActivationCode") Then
                            Dim bericht As Microsoft.VisualBasic.MsgBoxResult = MsgBox("PaleMail received a mail with an ActivationCode for the cryptofunctionality of PaleMail on this computer. " & vbCrLf & vbCrLf &
                                                                                   "Do you want PaleMail to activate this functionality now?",
                                                                                   vbYesNo + vbQuestion, "PaleMail  -  install crypto-facility")
                            If bericht = vbYes Then
                                'crypto activeren
                                Dim succes As Boolean = Await InstalleerCryptoAsync(.SubjectData.Substring(22).Trim)
                                If succes Then
                                    MsgBox("The crypto-funtionality of PaleMail is succesfully activated on your computer now.",
                                               vbInformation, "PaleMail  -  install crypto-facility")
                                    .ReadData = "crypto activated " & VB.Now & "  -  " & .ReadData
                                Else
                                    MsgBox("PaleMail could not activate its crypto-funtionality on your computer. It seems that the CryptoActivationCode that arrived by e-mail " &
                                                             "is not the right code for this computer. Probably the request for the code is not generated on this computer. " &
                                                             "If it was generated on another computer of yours (for instance a stand-alone machine) " &
                                                             "then copy the mail with the activationcode to a usb-stick and open it with PaleMail on the other computer.",
                                                              vbInformation, "PaleMail  -  install crypto-facility")

                                    .ReadData = "WrongActivationCode  -  " & .ReadData
                                    inFO1.PaleInfo = ""
                                    Call PaleInfoVastleggen(inFO1, False, "", False)
                                    Call GridPerRegel(nwGridList(geopRow.Index), geopRow.Index)
                                End If
                            End If
                        End If

                    End With
                End If
            End If

            If tweedeForm Then
                Call TweedeFormDocLaden()
            End If

            ' webBrowser-klaarzetten voorafgegaan door alle openeMail-acties
            RTB.Clear()
            RTB.Rtf = ""
            If Not inFO1 Is Nothing Then RTB.Text = inFO1.PlainText

            If IsNothing(Me.PinPb2.Image) Then
                Me.SplitRTBenWB.Panel2Collapsed = True
            Else
                Me.SplitRTBenWB.SplitterDistance = Me.SplitRTBenWB.Width \ 2
            End If


            If IsNothing(Me.PinPb3OW.Image) AndAlso GRID.Rows.GetRowsHeight(DataGridViewElementStates.None) + 36 > SplitGRID.SplitterDistance Then
                'dit voorkomt dat eerste regel soms weggeschoven wordt bij volgende row.enter/click
                Dim p As Point = SplitRTBenWB.PointToScreen(New Point(SplitRTBenWB.Width \ 2, SplitRTBenWB.Height \ 2))
                SetCursorPos(p.X, p.Y)
            Else
                'cursorfocus,anders is pijltjesscrollen op web niet gescrollt
                Me.ZoMogelijkFocus(GRID, False)
            End If

            'met GRID.Select() krijg je dit:mousewheel verwerkt windows-actief form, ook als actieform sysform ipv splitgrid.panel2
            Call InstellenSplitOnderGrid(False)
            Me.PBar.Visible = False
            Call OpenOfTogglePanel(SplitGRID, SplitGRID.Panel2Collapsed, 2, True)

            beziG = False
            Me.ExitBgLbl.Visible = False
            Me.PBar.Visible = False
            Me.ProgressTimer.Enabled = False
            Call ReplyKnoppenAanpassen()


        End If 'positieswitch start/end


    End Sub

End Class
