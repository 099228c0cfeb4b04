' Sets up each Form1 instance as it loads, choosing one of four roles from the newForm reference,
' the number of open forms and the form's name. The first window becomes the main mail browser: it
' reads the address lists from the documents folder, sets the skin colours, builds the tree,
' prepares the web view and opens a file given on the command line. Any later window opened while
' newForm is Nothing is shrunk to a small title-only stub, and the splash created here ends up
' that way. With newForm set, the form becomes either a mail viewer or a compose editor. The
' viewer decrypts an encrypted message block by block before showing it. The editor derives its
' HTML body, subject, recipients and sending account from the EmailInfo passed in Tag, and all
' roles except the stub finish by laying out the button panel.
Option Strict On
Option Explicit On
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading.Thread

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Async Sub, so the awaited web-view initialisation and decryption calls do not block the
    ''' message loop. Once an Await actually suspends, the rest of the setup runs as a continuation
    ''' after Load has already returned. The role depends on whether newForm is Nothing or set
    ''' before the form is shown.
    ''' </summary>
    Private Async Sub Form1_Loadasync(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' dit wordt de eerste uit te voeren programmacode !
        '
        ' =================  vooraf  =========================
        If IsNothing(newForm) Then   ' niet sys in menu

            ' Only the first open window gets the full main setup. When another form is already
            ' open, the Else branch reduces this form to a small stub and exits. The splash below
            ' is itself a Form1, so it takes that branch.
            If Application.OpenForms.Count = 1 Then
                ' BOSCOMMANDER (kan aan/uit met Bez )
                Me.BWmailVernieuwen()
                GewoneWebbrowserInvoegenAsync()
                ' The main window's grid, browser, text box, worker, split container and search
                ' box are published in the sys fields and ActiefGRID, so other forms and routines
                ' can reach the main controls.
                WBsys = Me.WB : GRIDsys = Me.GRID : RTBsys = Me.RTB
                BWsys = Me.BW : SplitGRIDsys = Me.SplitGRID
                ZoekTBsys = Me.ZoekTb
                ActiefGRID = Me.GRID
                Me.Name = "SysForm"   ' wordt later toegevoegd als eigenaarnaam
                TryDispose(Me.HeaderPanel)
                '
                ' ======================== begin ==========================
                ' schermje bezig
                Dim splash As Form = New Form1
                ' The splash is a second Form1, so Show runs its own Load while OpenForms.Count is
                ' above 1. It therefore becomes the 135 by 80 stub, shown at 80 percent opacity
                ' and kept on top while the rest of this setup runs.
                splash.Name = "splash"
                splash.AllowTransparency = True
                splash.Opacity = 0.8
                splash.TopMost = True

                splash.Show()
                '
                ' don't wait....
                LeesAccountSettings()
                LeesCryptoPass()
                ' dataPath is the user's documents folder with a trailing backslash. The
                ' address-list paths below and the concept folder of the editor are built by
                ' appending to it.
                dataPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
                Label3.Text = dataPath

                '===========================
                Dim FSI As FileStream = Nothing
                Dim FReader As StreamReader = Nothing
                Dim navigeerFouten As Integer
                '
                ' toevoegen aan whitelist etc
                Dim regel As String
                ' Each list file is read line by line and blank lines are skipped. A missing or
                ' unreadable file raises an exception inside its own Try, which skips that list
                ' and leaves it as it was. DoEvents after every line keeps the splash and window
                ' responsive while long lists load.
                Try
                    FSI = New FileStream(dataPath & "My e-mail\E-mail addressbook\WhiteList.lst", FileMode.Open, FileAccess.Read)
                    FReader = New StreamReader(FSI, True)
                    Do Until FReader.EndOfStream
                        regel = FReader.ReadLine
                        If regel <> "" Then
                            ' White-list entries go through NaarAdresBron, while gray-list and
                            ' black-list entries are added to their lists unchanged.
                            NaarAdresBron(regel)
                        End If
                        Application.DoEvents()
                    Loop
                    FReader.Close()
                Catch
                End Try
                Try
                    FSI = New FileStream(dataPath & "My e-mail\E-mail addressbook\GrayList.lst", FileMode.Open, FileAccess.Read)
                    FReader = New StreamReader(FSI, True)
                    Do Until FReader.EndOfStream
                        regel = FReader.ReadLine
                        If regel <> "" Then
                            grijzeLijst.Add(regel)
                        End If
                        Application.DoEvents()
                    Loop
                    FReader.Close()
                Catch
                End Try
                Try
                    FSI = New FileStream(dataPath & "My e-mail\E-mail addressbook\BlackList.lst", FileMode.Open, FileAccess.Read)
                    FReader = New StreamReader(FSI, True)
                    Do Until FReader.EndOfStream
                        regel = FReader.ReadLine
                        If regel <> "" Then
                            zwarteLijst.Add(regel)
                        End If
                        Application.DoEvents()
                    Loop
                Catch
                End Try
                ' The reader and stream assigned last are disposed in separate Try blocks, so a
                ' failure or a Nothing reference in one does not stop the other.
                Try
                    FReader.Dispose()
                Catch
                End Try
                Try
                    FSI.Dispose()
                Catch
                End Try

                ' overige initialisaties
                bKlSkin(1) = Color.White : fKlSkin(1) = Color.DarkGoldenrod : verzKlSkin(1) = Color.DodgerBlue
                ' Skin slots 1 to 6 each get a background, foreground and third colour. SkinLbl1
                ' later takes its foreground from slot 1, and the account, selection and new-mail
                ' brushes are built from the single colours set next.
                bKlSkin(2) = Color.SteelBlue : fKlSkin(2) = Color.WhiteSmoke : verzKlSkin(2) = Color.PowderBlue
                bKlSkin(3) = Color.MidnightBlue : fKlSkin(3) = Color.Moccasin : verzKlSkin(3) = Color.PowderBlue
                bKlSkin(4) = Color.Maroon : fKlSkin(4) = Color.Gold : verzKlSkin(4) = Color.PowderBlue
                bKlSkin(5) = Color.LemonChiffon : fKlSkin(5) = Color.ForestGreen : verzKlSkin(5) = Color.DodgerBlue
                bKlSkin(6) = Color.SlateGray : fKlSkin(6) = Color.Ivory : verzKlSkin(6) = Color.PowderBlue
                accKl = Color.DodgerBlue  ' van de computernaam
                selBkl = Color.Salmon : selFkl = Color.Ivory
                Register(1, 0)  ' alle onderdelen
                ' The search hint label and picture box are moved inside ZoekTb at fixed offsets,
                ' with the picture box right-aligned 2 pixels from the box edge. The search box is
                ' placed 400 pixels left of the grid split's right side and stays hidden until
                ' needed.
                Label1.Text = "" : ZoekVbLbl.Top = 3 : ZoekVbLbl.Left = 6 : ZoekVbLbl.Parent = ZoekTb
                ZoekPb.Top = 3 : ZoekPb.Left = ZoekTb.Width - ZoekPb.Width - 2 : ZoekPb.Parent = ZoekTb
                ZoekTb.Left = SplitGRID.Width - 400 : ZoekTb.Hide()
                SkinInstellen(Me, Me.bKl, Me.fKl, Me.skiN)  ' kleuren
                Me.TitelBalkKleuren(True)
                '
                ' de diverse voorbereidingen
                SendButton.Visible = False : OpvulLabelSaveConcept.Visible = False : SaveButton.Visible = False

                Me.ReplyKnoppenAanpassen()

                SkinLbl1.ForeColor = fKlSkin(1)
                ' The brushes are created once from the account, selection and new-mail colours,
                ' so changing those colours later does not change the brushes.
                accBr = New SolidBrush(accKl) : selBr = New SolidBrush(selBkl) : newBr = New SolidBrush(newBkl)
                ContextMenuStrip1.Cursor = Cursors.Hand : ContextMenuStrip2.Cursor = Cursors.Hand
                ResetContextMenu()  ' contextmenu -> menu
                Label2.Text = "E-mail files in 'My documents'" & vbCrLf
                '
                getoondLevel = 3
                ' TreeVernieuwenAsync is called without Await, so the busy and intro flags on the
                ' next line are cleared while the tree may still be filling.
                TreeVernieuwenAsync()  ' laat bovenste zien
                beziG = False : inTro = False
                '
                SplitGRID.Panel2Collapsed = IsNothing(PinPb3OW.Image)
                SplitRTBenWB.Panel2Collapsed = IsNothing(PinPb2.Image)

                StatusLbl1.Text = "  welcome..."
                Application.EnableVisualStyles()  ' message toast verschijnt nu wel
                ToolStrip1.Cursor = Cursors.Hand  ' op de 1e knop hier
                SearchBoxInstellen()
                ToolTip1.SetToolTip(ExitBgLbl, "A task is being processed in the background. Click to terminate...")
                '
                TREE.Top = TreeTop(TREE, Nothing) ' label1 is het hoogste element nu
                TREE.Show()
                SplitTREE.Panel1Collapsed = False  ' standaard namelijk tonen
                '
                If comPact <> comPactDefault Then
                    ' Compact mode is toggled only when the stored setting differs from the
                    ' default, so the layout starts in the stored mode.
                    CompactToggelen()
                End If
                '
                navigeerFouten = 0
                ' A test navigation to a blank titled page probes the browser, and any exception
                ' counts as a failure. CoreWebView2Initialiseren is awaited only after such a
                ' failure and only while initWBklaar is still False.
                Try
                    Me.WB.NavigateToString("<html><head><title>PaleMail print</title></head><body></body></html>")
                Catch ex As Exception
                    ' NOTE !  - webbrowser GESTART - ==================
                    navigeerFouten += 1
                End Try
                '
                If navigeerFouten > 0 Then
                    If Not Me.initWBklaar Then
                        Await CoreWebView2Initialiseren(Nothing)
                    End If
                End If

                ' The splash is activated before it closes, and the thread sleeps 10 ms before the
                ' main window is shown.
                splash.Activate()  '  om flikkeren te voorkomen
                splash.Close()
                Sleep(10)
                '
                Me.Show()
                '
                If teL = 1 Then
                    ' When teL equals 1 the window is maximised. Form1_Move is invoked first while
                    ' maxBoundsAangepast is still 0, so its bounds handling runs before the state
                    ' change.
                    If Me.maxBoundsAangepast = 0 Then
                        Me.Form1_Move(Me, Nothing)
                    End If
                    Me.WindowState = FormWindowState.Maximized
                    TitelLbl.Cursor = Cursors.Default
                End If

                ' laadt bestand van buiten af uit
                Dim args() As String = System.Environment.GetCommandLineArgs()
                ' GetCommandLineArgs puts the executable path at index 0, so a file passed on the
                ' command line is at index 1. Any further arguments are ignored.
                If args.Length > 1 Then
                    OpenVanBuitenAf(args(1))
                End If
                '
                Me.MailTimer.Enabled = True  ' voorkom starten op minstens 1 scherm
                Me.TREE.Focus()

            Else
                ' BOSCOMMANDER2 (niet starten als ff anders gebruiken)
                TryDispose(StatusStrip1)
                ' Stub role: the main layout containers and the header are disposed and every
                ' timer is disabled, leaving only the title bar.
                TryDispose(SplitBOVENGRID)
                TryDispose(SplitGRID)
                TryDispose(SplitRTBenWB)
                TryDispose(SplitTREE)
                TryDispose(HeaderPanel)
                MailTimer.Enabled = False : PinTimer.Enabled = False
                SizeTimer.Enabled = False : ProgressTimer.Enabled = False

                ' bewaar alleen deze en SkinsPanel
                For Each CTRL As Control In SplitTITELBALK.Panel1.Controls
                    ' Inside the title bar's first panel only TitelLbl and IcoonPbox are kept, and
                    ' every other control there is disposed.
                    Select Case CTRL.Name
                        Case "TitelLbl", "IcoonPbox"
                        Case Else : TryDispose(CTRL)
                    End Select
                Next
                SplitTITELBALK.Panel2Collapsed = True
                ' The second title panel is collapsed and the first is sized to the icon height
                ' with 10-pixel padding on all sides.
                SplitTITELBALK.SplitterDistance = IcoonPbox.Height
                SplitTITELBALK.Panel1.Padding = New Padding(10, 10, 10, 10)
                '
                ' TITELLBL wat naar onderen zakken
                Dim bredte = 135
                Dim hooghte = 80
                ' Equal minimum, maximum and current sizes fix the stub at 135 by 80 pixels. Exit
                ' Sub skips the shared tail at the end of the method.
                Me.MaximumSize = New Size(bredte, hooghte)
                Me.MinimumSize = New Size(bredte, hooghte)
                Me.Size = New Size(bredte, hooghte)
                Exit Sub
            End If


        Else ' vervolg new form ! -------------------------------------------------------------------

            ' deze goede zet er tussenuit halen, kan nooit meer worden geopend 
            ' ======================== begin ===========================
            ' vult popmenuutjes bij selectie attachfile tooltip etc
            For Each CTRL As Control In PanelMetAlleKnoppen.Controls
                ' Viewer and editor start with every filler label (Opvul prefix) and button
                ' (Button suffix) hidden. Each role then shows the ones it needs.
                If CTRL.Name.StartsWith("Opvul") Or CTRL.Name.EndsWith("Button") Then
                    CTRL.Hide()
                End If
            Next
            PlusLbl1.Visible = False : PlusLbl2.Visible = False
            PlusLbl11.Visible = False : PlusLbl22.Visible = False : PlusLbl1.Left = -200 : PlusLbl2.Left = -200
            VulLabelVariabel.Visible = True
            ' The search box, its hint controls and the two info labels belong only to the main
            ' window, so they are disposed here.
            TryDispose(Label1) : TryDispose(Label2) : TryDispose(ZoekVbLbl) : TryDispose(ZoekPb) : TryDispose(ZoekTb)
            MailTimer.Enabled = False : PinTimer.Enabled = True : ProgressTimer.Enabled = False
            beziG = False : SplitTREE.Panel1Collapsed = True : SplitONDERGRID.Panel1Collapsed = True
            '
            SplitRTBenWB.Panel2Collapsed = IsNothing(PinPb2.Image)   ' dit geeft ruimte !!!!!


            GewoneWebbrowserInvoegenAsync()  ' t.b.v. e-mailverzending en verversing HOME
            ' 
            If newForm.Name.StartsWith("ComposeForm") Then
                ' For a compose form, newForm is shown right away while the browser has not
                ' finished initialising.
                If Not Me.initWBklaar Then
                    newForm.Show()
                End If
            End If

            ' =================  vervolg new form -----------------------------------------
            If newForm.Name = "MailForm" Then
                ' formaat initialiseren
                newForm = Nothing
                ' Viewer role: newForm is cleared, the header, folder label and grid are disposed,
                ' and the print buttons are shown with an 80-pixel filler between them.
                ProgressTimer.Interval = 4000   ' mogelijk nodig voor optimum
                TryDispose(HeaderPanel) : Label3.Dispose() : GRID.Dispose()
                PrintPreviewButton.Show() : OpvulLabelPrint.Width = 80 : OpvulLabelPrint.Show()
                PrintButton.Show() : SplitGRID.Panel1Collapsed = True
                RegisterMetPositieCorrectie()  ' stel formaat correct in
                ' The viewer uses a fixed ARGB background and a tomato foreground, which
                ' VerKleuren applies through the form. The title bar is set to white afterwards.
                bKl = Color.FromArgb(&HFFF0F0F0) : fKl = Color.Tomato : VerKleuren(Me, bKl, fKl)
                SplitTITELBALK.BackColor = Color.White
                Me.Show()
                ' initialiseer met vooraf geselecteerd message
                If Not IsNothing(Tag) Then  ' t.b.v. openmail -->
                    ' Tag must hold the EmailInfo to display, because DirectCast throws when Tag
                    ' holds any other type.
                    MuisEventLuisterTimer.Enabled = True
                    inFO1 = DirectCast(Tag, EmailInfo)
                    ' test op encrypted file
                    Dim sleutel As String
                    ' A subject starting with the encryption marker means the body holds an
                    ' encrypted block that has to be decrypted before display.
                    If inFO1.GrRgl.SubjectData.StartsWith("PaleEncrypted message!") Then
                        ' ja, dus decodering vooraf 
                        If Not cryptoPass Then
                            LeesCryptoPass()
                        End If
                        ' Without a crypto pass, LeesCryptoPass is tried once more. If the pass is
                        ' still missing, one is requested for the selected From account and the
                        ' viewer closes without showing the message.
                        If Not cryptoPass Then
                            CryptoPassAanvragen(Me.FromList.Text)
                            Me.Close()
                            Exit Sub
                        ElseIf SleutelDialoog(sleutel, "Pale Mail  -  decryption", "1decrypt") = Windows.Forms.DialogResult.OK Then
                            Me.Show() '-------------- niet meer sluiten
                            StatusLblExtra.Text = " ...message is being decrypted... "
                            WachtCursorAan(Me)
                            PBar.Style = ProgressBarStyle.Marquee : PBar.Visible = True : PBar.Value = 10
                            ' The first character of the key returned by the dialog is dropped
                            ' before it is used as the password. The key must therefore be at
                            ' least one character long, or Substring throws.
                            Dim pass = sleutel.Substring(1)
                            ' PlainText falls back to the raw body content when it is empty, and
                            ' HtmlUitpluizen then reduces that text to plain text in place before
                            ' decryption.
                            If inFO1.PlainText = "" Then
                                inFO1.PlainText = inFO1.MessageBody.ContentBody
                            End If
                            Dim berichtTekst As String = inFO1.PlainText  ' bewaart óók nog niet ontsleuteld tekstbericht
                            HtmlUitpluizen(False, berichtTekst, "", berichtTekst, "", "", True, False)  ' maakt alléén Plaintext
                            Application.DoEvents()
                            ' netjes ontsleutelen
                            berichtTekst = Await DecryptAsync(berichtTekst, pass, 2, False, 0)
                            Application.DoEvents()
                            Dim decoded = True
                            ' kijken of de juiste string voor vervolgverwerking  is?
                            If Not (berichtTekst.StartsWith("PaleMailEncryptedBlok: ")) OrElse InStr(berichtTekst, ChrW(&H1C)) = 0 Then
                                MsgBox("Wrong key!" & vbCr & vbCr & _
                                "PaleMail cannot decrypt the message...", MsgBoxStyle.Critical, "PaleMail  -  decoding")
                            Else
                                ' ja, dus interpreteren afvoer CRLF -eerste- CRLF -rest (htmlbody-CRLF-attachlijst)
                                Dim blokken() As String = Split(berichtTekst.Substring(23), ChrW(&H1D))
                                If blokken.Count > 0 Then
                                    ' body afhandelen
                                    Dim telBlok As Integer = 0
                                    For Each blok As String In blokken
                                        Dim tekstblok() As String = Split(blok, ChrW(&H1C), 2)
                                        Select Case telBlok
                                            Case 0
                                                ' dit is de bodytekst
                                                If tekstblok.Count > 0 Then
                                                    Dim ontsleuteldBlok = ""
                                                    Try ' decodeer eerste blok = Htmlblok
                                                        ' An exception or an empty result from the inner
                                                        ' decryption marks the whole message as not decoded
                                                        ' and stops the block loop, so embedded images are
                                                        ' not resolved.
                                                        ontsleuteldBlok = Await DecryptAsync(tekstblok(0), pass, 1, True, 70)
                                                    Catch
                                                        decoded = False
                                                        Exit For
                                                    End Try
                                                    If ontsleuteldBlok = "" Then
                                                        decoded = False
                                                        Exit For
                                                    End If
                                                    ' The decrypted head splits at its first 0x1C into
                                                    ' the subject and the start of the HTML. An empty
                                                    ' subject falls back to the encryption marker. When
                                                    ' either the head or the block lacks a second part,
                                                    ' the index access throws and the HTML fields keep
                                                    ' their earlier values.
                                                    Dim onderwerpEnHtml() As String = Split(ontsleuteldBlok, ChrW(&H1C), 2)
                                                    If onderwerpEnHtml.Count > 0 Then
                                                        ' splitsen in Subject/Html-deel
                                                        inFO1.GrRgl.SubjectData = onderwerpEnHtml(0)
                                                        If onderwerpEnHtml(0) = "" Then
                                                            inFO1.GrRgl.SubjectData = "PaleEncrypted message!"
                                                        End If
                                                        Try
                                                            ' Clearing HtmlStrMetKop makes leegbody True further
                                                            ' down, so the ToonMailInfo path is taken for the
                                                            ' decrypted message.
                                                            inFO1.HtmlStr = onderwerpEnHtml(1) & tekstblok(1)
                                                            inFO1.HtmlStrMetKop = ""
                                                            inFO1.HtmlAan = True
                                                        Catch
                                                        End Try
                                                    End If
                                                End If
                                                ' The first seven characters of the HTML are
                                                ' removed. The length test (more than 6) keeps
                                                ' Substring(7) in range, so a seven-character string
                                                ' becomes empty.
                                                If Len(inFO1.HtmlStr) > 6 Then
                                                    inFO1.HtmlStr = inFO1.HtmlStr.Substring(7)
                                                End If
                                            Case Else ' bijlagenblok- originele filenaam, base64-encoded, kan meerdere zijn
                                                ' eerst geheel één bijlage ontsleutelen
                                                Dim bijlage As New EmailItem
                                                If tekstblok.Count > 0 Then
                                                    ' Attachment block: the decrypted head splits on
                                                    ' 0x1C. Its first part splits on 0x1B into the file
                                                    ' name and an optional content ID, and its second
                                                    ' part plus the raw block tail form the base64
                                                    ' content.
                                                    Dim hierontsleuteldeInhoud() As String = Split(Await DecryptAsync(tekstblok(0), pass, 1, False, 70), ChrW(&H1C))
                                                    If hierontsleuteldeInhoud.Count > 0 Then
                                                        bijlage.ContentIsFile = True
                                                        Dim naamEnID() As String = Split(hierontsleuteldeInhoud(0), ChrW(&H1B))
                                                        If naamEnID.Count > 0 Then
                                                            bijlage.ContentFileName = naamEnID(0)
                                                            Try : bijlage.ContentID = naamEnID(1) : Catch : End Try
                                                            Try
                                                                bijlage.ContentBody = hierontsleuteldeInhoud(1) & tekstblok(1)
                                                                ' Decoding the base64 gives the byte count stored in
                                                                ' ContentBytes. Invalid base64 throws, and the
                                                                ' attachment is then kept without a byte count and
                                                                ' without a file on disk.
                                                                Dim bytes As Byte() = Convert.FromBase64String(bijlage.ContentBody)
                                                                bijlage.ContentBytes = bytes.Length
                                                                Dim attachBasis As String = AttachPad(inFO1.GrRgl)
                                                                ' The target path is normalised and written only
                                                                ' when it lies strictly inside the attachment
                                                                ' folder, or inside the current directory when
                                                                ' AttachPad returns an empty string. Example: folder
                                                                ' C:\A\ with name ..\b.txt resolves to C:\b.txt,
                                                                ' which does not start with C:\A\, so nothing is
                                                                ' written.
                                                                Dim basisVol As String = Path.GetFullPath(If(attachBasis = "", "." & Path.DirectorySeparatorChar, attachBasis))
                                                                Dim doelPad As String = Path.GetFullPath(If(attachBasis = "", "." & Path.DirectorySeparatorChar, attachBasis) & bijlage.ContentFileName)
                                                                If doelPad.Length > basisVol.Length AndAlso _
                                                                    doelPad.StartsWith(basisVol, StringComparison.OrdinalIgnoreCase) Then
                                                                    ' WriteAllBytes is called with append set to False,
                                                                    ' so an existing file of the same name is
                                                                    ' overwritten.
                                                                    My.Computer.FileSystem.WriteAllBytes( _
                                                                        doelPad, bytes, False)
                                                                End If
                                                            Catch
                                                            End Try
                                                        End If
                                                    End If
                                                End If

                                                If Not IsNothing(bijlage) Then
                                                    inFO1.Attachments.Add(bijlage)
                                                    ' atMelding counts attachments as text: empty or 0
                                                    ' becomes 1, 1 becomes 2, and any other value is
                                                    ' parsed and incremented, so 2 becomes 3. Every
                                                    ' attachment block adds an item and one count, even
                                                    ' when its content failed to decode.
                                                    Select Case inFO1.GrRgl.atMelding
                                                        Case "", "0" : inFO1.GrRgl.atMelding = "1"
                                                        Case "1" : inFO1.GrRgl.atMelding = "2"
                                                        Case Else : inFO1.GrRgl.atMelding = _
                                                            (CInt(inFO1.GrRgl.atMelding) + 1).ToString
                                                    End Select
                                                End If
                                        End Select
                                        ' Only index 0 is handled as the body, and every later
                                        ' index goes to the attachment case.
                                        telBlok += 1  ' bloksgewijs verwerken
                                    Next

                                    ' Embedded images in the HTML are resolved against the
                                    ' attachment folder only when every block decrypted.
                                    If decoded Then
                                        Plaatjes(inFO1.HtmlStr, "", AttachPad(inFO1.GrRgl), inFO1, False)
                                    End If
                                End If ' blokken verwerkt

                            End If
                            ' The progress bar is reset and the status text cleared whether the
                            ' key was right or wrong.
                            Try : PBar.Style = ProgressBarStyle.Blocks : PBar.Visible = False : Catch : End Try
                            StatusLblExtra.Text = ""
                        End If
                    End If ' encrypted
                    ' leegbody is taken before ToonMailInfo runs, so the hint rewrite below
                    ' happens only for a message whose display HTML was empty on entry.
                    Dim leegbody As Boolean = (inFO1.HtmlStrMetKop = "")
                    StatusLbl1.Text = "  showing file:  " & inFO1.GrRgl.FileNmData
                    StatusLbl1.Tag = StatusLbl1.Text
                    If leegbody Then
                        ToonMailInfo(inFO1)
                        ' For a message that is still encrypted, the standard hint text is
                        ' reworded to point at the main window's mail list, because this viewer's
                        ' grid was disposed.
                        If inFO1.GrRgl.SubjectData.StartsWith("PaleEncrypted message!") AndAlso _
                        inFO1.HtmlStrMetKop.Contains("This message is encrypted. Double-click the message-line in the list above") Then
                            inFO1.HtmlStrMetKop = inFO1.HtmlStrMetKop.Replace("list above", "maillist of the main window")
                        End If
                    End If
                    WB.SuspendLayout()
                    Try
                        ' The display HTML is written to a fixed file in the common application
                        ' data folder and the browser is navigated to it. Any exception is
                        ' swallowed and the browser keeps its previous page, with layout suspended
                        ' around the update.
                        TekstNaarFile(inFO1.HtmlStrMetKop, False, False, 0, Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
                        Application.DoEvents()

                        Navigeerwb(Application.CommonAppDataPath & "\inFO1HtmlStrMetKop.html")
                    Catch ex As Exception
                    End Try
                    WB.ResumeLayout()
                    ' The rich text box is cleared and its RTF emptied before the plain text is
                    ' set, so no earlier formatting carries over.
                    RTB.Clear()
                    RTB.Rtf = "" : RTB.Visible = True
                    If Not IsNothing(inFO1) Then
                        RTB.Text = inFO1.PlainText
                    End If
                    ' The text and browser panes start at half the split width each.
                    SplitRTBenWB.SplitterDistance = SplitRTBenWB.Width \ 2
                End If

            Else
                ' new formcompose-opmaak
                BWmailVernieuwen()
                ' Compose role: the form stays hidden with a wait cursor while the editor is
                ' built, and it is shown at the end of this branch.
                Me.Visible = False
                Cursor.Hide() : UseWaitCursor = True : Cursor.Show()
                ' Each address text box and the subject box is placed inside its caption label,
                ' and the edit box inside NepTb.
                ToLb.Controls.Add(ToTb) : CcLb.Controls.Add(CcTb)
                BccLb.Controls.Add(BccTb) : SubjLb.Controls.Add(SubjTb)

                NepTb.Controls.Add(EditTb)
                SendButton.Visible = True : OpvulLabelSaveConcept.Width = 80 : OpvulLabelSaveConcept.Visible = True
                SaveButton.Visible = True
                CryptButton.Visible = True : OpvulLabelCrypt.Width = 80 : OpvulLabelCrypt.Visible = True
                '
                SplitRTBenWB.Panel1.Padding = New Padding(0, 0, 0, 0) : PinPb4OW.Visible = False ' BELANGRIJK!
                ' accountkeuze initiëren..
                FromList.Items.Clear()
                Dim i As Integer
                ' One From entry is added for each account from 0 to accUB inclusive, built from
                ' the address in slot 1 and the display name in slot 3, with UTF-8 display
                ' encoding and the quotes stripped. FromList indexes therefore equal account
                ' indexes.
                For i = 0 To accUB
                    Dim acad As New System.Net.Mail.MailAddress(accSett(1, i), accSett(3, i), Encoding.UTF8)
                    FromList.Items.Add(acad.ToString.Replace("""", ""))
                Next
                HeaderPanel.Visible = True
                RegisterMetPositieCorrectie()  ' stel formaat correct in
                bKl = Color.PaleTurquoise : fKl = Color.DodgerBlue : VerKleuren(Me, bKl, fKl)
                '
                Dim titelBalkHoogte = SplitTITELBALK.SplitterDistance
                ' The title bar and header are brought to front and docked to the top, and the
                ' browser then fills the rest. Z-order decides the docking order, so the
                ' BringToFront calls decide which bar sits above. The grid and split containers
                ' are disposed, which leaves the browser as the editing surface.
                SplitTITELBALK.BringToFront() : SplitTITELBALK.Dock = DockStyle.Top : SplitTITELBALK.Height = titelBalkHoogte
                HeaderPanel.Parent = Me : HeaderPanel.BringToFront() : HeaderPanel.Dock = DockStyle.Top
                '
                WB.Parent = Me : WB.Visible = True
                GRID.Dispose() : SplitGRID.Dispose() : SplitONDERGRID.Dispose() : SplitRTBenWB.Dispose()
                SplitTREE.Dispose()
                WB.Name = "WB" : WB.BringToFront() : WB.Dock = DockStyle.Fill : WB.TabIndex = 0 : HeaderPanel.TabIndex = 1

                Dim webBody = ""
                ' formaat initialiseren
                StatusLbl1.Text = "Compose mail..." : inFO1 = CType(Tag, EmailInfo)
                ' The form name encodes the request. Its last character marks no content restore
                ' (-), read receipt (*) or crypto request (#). Only the final character is tested,
                ' so at most one mark takes effect.
                Dim contentTeHerstellen As Boolean = Not (Name.EndsWith("-"))
                Dim reply As Boolean = Name.EndsWith("*")
                Dim CryptoRequest As Boolean = Name.EndsWith("#")
                ' The button name is the part after the first 12 characters, with the marks
                ' trimmed in the order -, *, #. A trailing *- pair is therefore stripped, but -*
                ' leaves the hyphen. Example: a name whose tail is ForwardButton- gives
                ' ForwardButton and sets contentTeHerstellen to False.
                Dim button = Name.Substring(12).TrimEnd("-"c).TrimEnd("*"c).TrimEnd("#"c)
                '
                ' verkrijg naam
                If button = "" AndAlso Not inFO1 Is Nothing AndAlso inFO1.GrRgl.FileNmData.EndsWith("_paleconcept.eml") Then
                    ' dit nu is een nog niet verstuurd-bestand, herstel alle tekstvakken terug..
                    bestaandConcept = True
                    ' An empty button with a saved concept file refills the editor from that file.
                    ' The lines come in a fixed order: an optional info line, From, To, Cc, Bcc,
                    ' Subject, an ID line, priority, read-receipt flag, body marker, two blank
                    ' lines and then the body.
                    Dim FName = ""  ' alleen filename zonder path
                    ' EchteFilePdNm returns the folder and sets FName by reference, and the reader
                    ' opens the two joined by a backslash.
                    Dim pad = EchteFilePdNm(inFO1.GrRgl.FilePdData & inFO1.GrRgl.FileNmData, False, "", False, FName, False, "", False, "")
                    Dim FReader As System.IO.StreamReader = New System.IO.StreamReader(pad & "\" & FName)
                    Dim ln As String = FReader.ReadLine  ' dit is "PaleInfo ; "From: "
                    If ln.StartsWith("PaleInfo:") Then
                        ln = FReader.ReadLine
                    End If
                    ' When a current account is set and the stored From line lacks that account's
                    ' address, the From line is rebuilt from that account. A concept reopened
                    ' under another account is therefore sent from the current one.
                    If curAccIdx > -1 AndAlso Not ln.Contains(accSett(1, curAccIdx)) Then
                        ln = "From: " & GoedMailAdres(accSett(3, curAccIdx) & "<" & accSett(1, curAccIdx) & ">")
                    End If
                    If ln <> "" Then
                        ' Substring(6) removes the 6-character From label before the remaining
                        ' address is matched into FromList.
                        FromListInvullingEnIndex(ln.Substring(6).Trim.Replace("""", ""))
                    End If
                    ' The concept folder is the OUT new folder of the selected account, named by
                    ' slot 2 of accSett. FromList must already have a selection here, because
                    ' index -1 is out of range.
                    conceptPd = dataPath & "My e-mail\E-mail accounts\" & accSett(2, FromList.SelectedIndex) & "\OUT new\"
                    ' Each header line loses its label by fixed length: 4 characters for To and
                    ' Cc, 5 for Bcc and 9 for Subject.
                    ToTb.Text = FReader.ReadLine.Substring(4) : CcTb.Text = FReader.ReadLine.Substring(4)
                    BccTb.Text = FReader.ReadLine.Substring(5) : SubjTb.Text = FReader.ReadLine.Substring(9)
                    FReader.ReadLine() ' dit is "${xyz..} "SaveId: ..
                    ' Both check boxes are set from line lengths only, without parsing the values.
                    KruisjePrio.Checked = (FReader.ReadLine.Length > 10)  ' dit is "Prio: true"
                    KruisjeLeesbevestiging.Checked = (FReader.ReadLine.Length > 19)
                    ' The attachment list is filled from the concept's folder before the body is
                    ' read.
                    VulAttachList(pad & "\")
                    FReader.ReadLine() ' dit is "BodyContent: "
                    FReader.ReadLine() : FReader.ReadLine()  ' lege regels
                    webBody = FReader.ReadToEnd.Trim(""""c).Replace("<body>&quot;", "<body>")  ' dit is webBody
                    ' InStr is 1-based, so Substring(dstart) starts just after the first remaining
                    ' double quote. With no quote InStr gives 0 and the whole text is kept.
                    ' Example: a quote at 0-based index 2 gives dstart 3.
                    Dim dstart = InStr(webBody, """")
                    webBody = SpecTekensNaarHtml(webBody.Substring(dstart))
                    ' SaveButton.Tag keeps the account index, the folder with a trailing backslash
                    ' and the file name, joined by 0x1B, for saving the concept back to the same
                    ' place.
                    FReader.Close() : SaveButton.Tag = FromList.SelectedIndex.ToString & ChrW(&H1B) & pad & "\" & ChrW(&H1B) & FName
                Else
                    If Not inFO1 Is Nothing AndAlso CryptoRequest Then
                        ' nieuwe CryptoRequest
                        Name = "CryptoRequest"

                        ' genereer subject
                        With inFO1.GrRgl
                            ' The request subject is the encrypted SH256Hash of PcKenmerk(True),
                            ' and its digits feed the payment code below.
                            .SubjectData = Await EncryptAsync(SH256Hash(PcKenmerk(True)), "{ENCRYPTION_KEY_PLACEHOLDER}", 2, 85)
                        End With
                        ' genereer paymentcode uit subject(subjectdata0
                        Dim pcode = ""
                        ' The payment code takes the first four digits of the subject in order and
                        ' pads with RandomCijfer digits when there are fewer than four. Example: a
                        ' subject whose only digits are 7 and 2 gives 72 plus two random digits.
                        ' UniekNummer then adds a suffix after a hyphen.
                        For Each Ch As Char In inFO1.GrRgl.SubjectData
                            If IsNumeric(Ch) Then
                                pcode &= CStr(Ch)
                            End If
                            If Len(pcode) = 4 Then
                                Exit For
                            End If
                        Next
                        If Len(pcode) < 4 Then
                            Dim i4 As Integer
                            For i4 = Len(pcode) + 1 To 4
                                pcode &= RandomCijfer().ToString
                            Next
                        End If
                        inFO1.PlainText &= inFO1.GrRgl.SubjectData & "<BR>PAYMENT REFERENCE: " & pcode & "-" & UniekNummer(True)

                        ' Subject and recipient are fixed, and the request text is appended to
                        ' PlainText. The NewButton branch inserts that text into the body because
                        ' Name is now CryptoRequest.
                        SubjTb.Text = "request PaleMail cryptofunctionality" : ToTb.Text = "info@mailvendor.example"
                        inFO1.PlainText &= "<BR><BR> I hereby request sending a code that will activate the crypto functionality in PaleMail on the computer that sent this request message. <BR>I am aware that I will have to open your reply message with the activationcode in PaleMail on that very computer to automatically start the activation-process.<BR>I am aware that the installationcode will not work on any other computer. <BR>I am willing to pay an amount of € 10,-- (ten EURO) for this PaleMail-extention on this computer.<BR> I will take care that the amount of € 10,-- (ten EURO) will be transferred as soon as possible to the Dutch bank account with iban NL00 BANK 0000 0000 00, stating the above mentioned PAYMENT REFERENCE. <BR>I am aware that my request will have to wait for the moneytransfer, and that this may take some time."

                    End If
                    If Not inFO1 Is Nothing AndAlso reply Then
                        ' 
                        Name = "Leesbevestiging"
                        With inFO1.GrRgl
                            ' NotifData gets a new entry at its front, followed by two spaces, a
                            ' hyphen and two spaces. The receipt-line handling further down splits
                            ' on that same separator.
                            .NotifData = "prepared notif " & Now.ToString & "  -  " & .NotifData  'toevoegen datum
                            SubjTb.Text = leesBevOdwTekst & ": " & .SubjectData
                            inFO1.PaleInfo = ""  ' vergeet alles hetgeen bij verzending erin komt!!!

                            ' eerst vastleggen in mailstr/log
                            PaleInfoVastleggen(inFO1, True, "", False)
                            ' en hierna pas de taglijn vastleggen in inFO1
                            GridPerRegel(inFO1.GrRgl, geopRow.Index)
                            ToonMailInfo(inFO1)
                            HetUiteindelijkeTonenVanDeMail()
                            beziG = False
                            ' andere kopstastus, voor de webversie!
                        End With
                    End If

                    ' initialiseer (curAccIdx is less current acount als je ff in de tree wat liep te kijken)
                    Dim vanAccIdx As Integer = -1, afzenderIsEigenAcc As Boolean = False
                    Dim vervolgMail As Boolean = False
                    If curAccIdx > -1 Then
                        vanAccIdx = curAccIdx
                    Else
                        ' probeer uitvis te krijgen
                        If Not IsNothing(inFO1) Then
                            ' als eerste van FromData
                            Dim ToAll = (inFO1.GrRgl.ToData & ";" & inFO1.CcData).Replace(";;", ";")
                            Dim idxs As New List(Of Integer)
                            For idx As Integer = 0 To FromList.Items.Count - 1
                                ' FromList entries that are not valid mail addresses throw in the
                                ' MailAddress constructor and are skipped.
                                Try
                                    Dim mailIT As New System.Net.Mail.MailAddress(FromList.Items.Item(idx).ToString.Trim)
                                    ' An account also matches when the message shows its address
                                    ' without dots in the user part. Example: user a.b matches ab
                                    ' at the same host.
                                    Dim adresZonderPunten = mailIT.User.Replace(".", "") & "@" & mailIT.Host
                                    ' first match FROM -> best match 
                                    If inFO1.GrRgl.FromData.Contains(mailIT.Address) OrElse inFO1.GrRgl.FromData.Contains(adresZonderPunten) Then
                                        vanAccIdx = idx
                                    End If
                                    If vanAccIdx > -1 Then
                                        afzenderIsEigenAcc = True
                                        Exit For
                                    End If
                                    ' desnoods TO of CC silly match
                                    If ToAll.Contains(mailIT.Address) OrElse _
                                    ToAll.Contains(adresZonderPunten) Then
                                        idxs.Add(idx)
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            ' als er meerdere hits zijn
                            If vanAccIdx = -1 AndAlso idxs.Count <> 0 Then

                                ' A single To or Cc match is taken directly, and several matches
                                ' lead to the prompts below.
                                If idxs.Count = 1 Then
                                    vanAccIdx = idxs(0)  ' simpel !
                                ElseIf idxs.Count > 1 Then

                                    For Each idx In idxs

                                        ' laatste takes precedence
                                        If idx = idxs(idxs.Count - 1) Then
                                            vanAccIdx = idx
                                        End If
                                        ' With several To or Cc matches the user is asked
                                        ' account by account, and the loop ends once vanAccIdx is
                                        ' set.
                                        If MsgBox("Respond from « " & FromList.Items(idx).ToString & " » ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "PaleMail  -  from?") = MsgBoxResult.Yes Then
                                            vanAccIdx = idx
                                        End If
                                        If vanAccIdx > -1 Then
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                    'toepassen van voorkeur
                    If vanAccIdx > -1 Then
                        ' With no match at all, FromList keeps whatever selection it already had.
                        FromList.SelectedIndex = vanAccIdx
                    End If
                    ' nog kijken vanaf welk adres de mail werd verstuurd:
                    If Not IsNothing(inFO1) Then
                        ' If the selected From address appears in the original sender, the mail is
                        ' handled as a follow-up of an own message. An empty or invalid From text
                        ' throws and is ignored.
                        Try
                            Dim mailIT As New System.Net.Mail.MailAddress(FromList.Text.Trim)
                            Dim adresZonderPunten = mailIT.User.Replace(".", "") & "@" & mailIT.Host
                            If inFO1.GrRgl.FromData.Contains(mailIT.Address) _
                            OrElse inFO1.GrRgl.FromData.Contains(adresZonderPunten) Then
                                ' ga aan het forwarden
                                vervolgMail = True
                                afzenderIsEigenAcc = True
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    '
                    '
                    Dim webHead = Space(16) & "<head>" & vbCrLf
                    ' The head carries two style blocks keyed to IDs with suffixes from
                    ' UniekNummer. One gives the outer section the account background from
                    ' AchtergrondRiedel, and the other gives the inner section the default font
                    ' name and pixel size.
                    Dim hele_mailAchtergrond = "hele" & UniekNummer(False)
                    Dim body_begin = "b" & UniekNummer(False)
                    Dim body_font = "font-family: " & defaultFontNaam & "; font-size:" & defaultFontGrootte & "px; "

                    Dim achtergrond = AchtergrondRiedel(vanAccIdx, hele_mailAchtergrond)

                    ' teksteditor-window-opmaak-editor h.s.provider
                    webHead = webHead & Space(20) & Space(20) & "<style type=text/css>" & vbCrLf
                    webHead = webHead & Space(20) & "#" & hele_mailAchtergrond & "{   " & achtergrond & "   }   " & vbCrLf
                    webHead = webHead & Space(20) & "</style>" & vbCrLf

                    webHead = webHead & Space(20) & Space(20) & "<style type=text/css>" & vbCrLf
                    webHead = webHead & Space(20) & "#" & body_begin & "{   " & body_font & "   }   " & vbCrLf
                    webHead = webHead & Space(20) & "</style>" & vbCrLf

                    ' handtekening inclusief voetnoot-bijlage
                    Dim handtekening = HandtekeningInvoegen(vanAccIdx, button, webHead)
                    '
                    If button <> "NewButton" Then

                        ' Every button other than NewButton quotes the original message, so inFO1
                        ' must be set here. HtmlUitpluizen splits the display HTML into a head,
                        ' which is prefixed with the editor head, and a body kept in HtmlStr.
                        Dim HtmlStr As String = "", jHead = ""
                        HtmlUitpluizen(False, inFO1.HtmlStrMetKop, jHead, HtmlStr, "", "", True, False)  ' maakt Plaintext
                        jHead = webHead & jHead

                        ' aanpassingen t.a.v. notificatie (hightlighten)
                        Dim TraceenRcpt = BlokUitStr(HtmlStr, _
                                                    "<font style", "<br />", False, False, "", False, False)
                        ' The first block running from a font style tag to a line break is taken
                        ' as the receipt line. It is removed when it says the receipt was not
                        ' requested. Otherwise it becomes a yellow-highlighted request note ending
                        ' with the HTML-encoded last NotifData segment. Example: NotifData
                        ' "prepared notif T  -  R" ends the note with R.
                        If TraceenRcpt <> "" Then
                            If InStr(TraceenRcpt, "(was not requested)") > 0 Then
                                HtmlStr = HtmlStr.Replace(TraceenRcpt, "")
                            Else
                                Dim trcArr() As String = Split(inFO1.GrRgl.NotifData, "  -  ")
                                trcArr(trcArr.Count - 1) = System.Net.WebUtility.HtmlEncode(trcArr(trcArr.Count - 1)) & " </font> <br />"
                                HtmlStr = HtmlStr.Replace(TraceenRcpt, "<font style=""background-color: #ffff00""> notification of receipt requested " & trcArr(trcArr.Count - 1))
                            End If
                        End If
                        '
                        Dim fromposI As Integer = 5
                        ' Attachment links in the quoted mail become blue spans. aregex finds each
                        ' anchor with the attachment-link class, and aregex2 takes its text from
                        ' the first > through the closing tag. The span reuses that > to close its
                        ' own opening tag, and the last 4 characters, the closing anchor tag, are
                        ' dropped. Replace changes every identical anchor at once.
                        Dim aregex = New Regex("((<a class=){1}" & """" & "(PaleAttachmentLink){1}[.,;:'\*\(\)-_+=\w\W]{0,}?(</a>){1}){1}", _
                                                   RegexOptions.IgnoreCase)
                        Dim aregex2 = New Regex("((>){1}[.,;:'\*\(\)-_+=\w\W]{0,}?(</a>){1}){1}", _
                                                   RegexOptions.IgnoreCase)
                        Dim amatch As Match = aregex.Match(HtmlStr)
                        While amatch.ToString <> ""
                            Dim amatch2 As Match = aregex2.Match(amatch.ToString)
                            If amatch2.ToString <> "" Then
                                ' gewijzigd 8-1-'13
                                Dim vervanging = "<span style="" color:#1d90ff""" & amatch2.ToString.Substring(0, amatch2.ToString.Length - 4) & "</span>"
                                HtmlStr = HtmlStr.Replace(amatch.ToString, vervanging)
                            End If
                            ' The next search runs on the tail of HtmlStr from fromposI, which is
                            ' advanced by the match index within the previous tail plus 5. The
                            ' loop ends when no match is found.
                            fromposI += amatch.Index + 5
                            amatch = aregex.Match(HtmlStr.Substring(fromposI))
                            Application.DoEvents()
                        End While

                        ' ontdek of mail eerder Wel verstuurd is
                        Dim border = "g"
                        ' Quote tables alternate in style. If the quoted HTML already has a
                        ' mail-list table whose id ends in g, the new table uses b and light blue;
                        ' otherwise it uses g and yellow-green, including when a b table was
                        ' found.
                        Dim style_color = "yellowgreen"
                        Dim aregex3 = New Regex("((<table id=){1}(" & """" & "){1}(Vorige){0,}?(MailLijst){1}[gb]{1}){1}")
                        Dim amatch3 As Match = aregex3.Match(HtmlStr)
                        If amatch3.ToString <> "" Then
                            ' gevonden tabel-id
                            If amatch3.ToString.EndsWith("g") Then
                                border = "b" : style_color = "lightblue"
                            End If
                        End If

                        ' The body opens the head and body, then the outer background section and
                        ' the inner font section. Receipt or crypto-answer text and the signature
                        ' go into the inner section, which closes before a rule and the quote
                        ' table, and the outer section closes last.
                        webBody = jHead & vbCrLf
                        ' de opmaak van geciteerde emaaldeel
                        webBody = webBody & Space(16) & "</head>" & vbCrLf
                        ' achtergrond
                        webBody = webBody & Space(16) & "<body>" & vbCrLf
                        webBody = webBody & Space(16) & "<section id=""" & hele_mailAchtergrond & """>" & vbCrLf
                        webBody = webBody & Space(16) & "<section id=""" & body_begin & """>" & vbCrLf
                        ' daarbinnen invoegen oorspronkelijke tekst met 'begin/eind' notificaties
                        If Name = "Leesbevestiging" Then
                            webBody = webBody & leesBevTekst
                        End If
                        If Name = "CryptoAntwoord" Then
                            webBody = webBody & inFO1.PlainText
                        End If
                        webBody = webBody & Space(20) & "<br />" & vbCrLf
                        webBody = webBody & Space(20) & handtekening & vbCrLf
                        webBody = webBody & Space(20) & "<br /> &nbsp;" & vbCrLf
                        webBody = webBody & Space(20) & "</section>"
                        webBody = webBody & Space(20) & "<hr />" & vbCrLf
                        webBody = webBody & Space(24) & "<table id= " & """" & "MailLijst" & border & """ " & _
                            "style= " & """" & "width:100%; border-width: thin thin thin thick; border-style:none none none solid; border-color: " & _
                            style_color & "; width: 100%; " & """" & ">" & vbCrLf
                        webBody = webBody & Space(28) & "<tbody>" & vbCrLf
                        webBody = webBody & Space(32) & "<tr>" & vbCrLf
                        webBody = webBody & Space(32) & "<td style= " & """" & "padding: 5px 0px 5px 20px" & """" _
                            & "; width=""100%""" & ">" & vbCrLf
                        ' The quoted HTML passes through SpecTekensNaarHtml before it is placed
                        ' inside the table cell.
                        webBody = webBody & Space(40) & SpecTekensNaarHtml(HtmlStr) & vbCrLf '  t.b.v. veilig verzenden
                        webBody = webBody & Space(32) & "</td>" & vbCrLf
                        webBody = webBody & Space(32) & "</tr>" & vbCrLf
                        webBody = webBody & Space(28) & "</tbody>" & vbCrLf
                        webBody = webBody & Space(24) & "</table>" & vbCrLf

                        webBody = webBody & Space(20) & "</section>"

                        ' toevoegingen plak/kop-tekst '->inFO1.GrRgl.SubjectData
                        If button = "ForwardButton" Then
                            ' The forward prefix is added unless the subject already starts with
                            ' fw: or fwd: in any case. The original attachments are re-added
                            ' unless the name ended in -.
                            If LCase(inFO1.GrRgl.SubjectData).StartsWith("fw: ") _
                            OrElse LCase(inFO1.GrRgl.SubjectData).StartsWith("fwd: ") Then
                                SubjTb.Text = inFO1.GrRgl.SubjectData
                            Else
                                SubjTb.Text = "FW: " & inFO1.GrRgl.SubjectData
                            End If
                            If contentTeHerstellen Then
                                AttachmentsBijvoegen()
                            End If
                        Else
                            If inFO1.GrRgl Is Nothing Then
                                inFO1.GrRgl = New GridRegel  ' alleen t.b.v. evtuele attachments!
                            ElseIf Name = "Leesbevestiging" AndAlso LCase(inFO1.GrRgl.NotifData).Contains(" for ") Then
                                ' For a read receipt, the recipient is the text after the first "
                                ' for " in NotifData, used only when it contains @ and a dot.
                                Dim notifDelen = Split(inFO1.GrRgl.NotifData, " for ")
                                If notifDelen.Count > 1 Then
                                    If notifDelen(1).Contains("@") AndAlso notifDelen(1).Contains(".") Then
                                        ToTb.Text = notifDelen(1)
                                    End If
                                End If
                            ElseIf afzenderIsEigenAcc Then
                                ' When the original was sent from an own account, the reply goes
                                ' to its To list; any other sender is replied to directly through
                                ' the From address.
                                ToTb.Text &= GeenMatchMetFromOfTo(inFO1.GrRgl.ToData)
                            Else
                                ToTb.Text &= GeenMatchMetFromOfTo(inFO1.GrRgl.FromData)
                            End If
                            ' forwarden?
                            If vervolgMail Then
                                ' A follow-up of an own message gets FU: unless it is already
                                ' present, and its attachments come back as with a forward.
                                If LCase(inFO1.GrRgl.SubjectData).StartsWith("fu: ") Then
                                    SubjTb.Text = inFO1.GrRgl.SubjectData
                                Else
                                    SubjTb.Text = "FU: " & inFO1.GrRgl.SubjectData
                                End If
                                If contentTeHerstellen Then
                                    AttachmentsBijvoegen()
                                End If

                            Else
                                ' normale reply, en acceptcrypto na eerstvolgende verwerking
                                If Name <> "Leesbevestiging" AndAlso Name <> "CryptoAntwoord" AndAlso Name <> "CryptoRequest" Then
                                    ' Plain replies are renamed Reply, while receipt and crypto
                                    ' names are kept so their own body and subject rules stay in
                                    ' force. RE: is added only to plain replies that lack it.
                                    Name = "Reply"  ' hoeft niet vastgelegd te worden
                                End If
                                If LCase(inFO1.GrRgl.SubjectData).StartsWith("re: ") Then
                                    SubjTb.Text = inFO1.GrRgl.SubjectData
                                ElseIf Name <> "Leesbevestiging" AndAlso Name <> "CryptoAntwoord" AndAlso Name <> "CryptoRequest" Then
                                    SubjTb.Text = "RE: " & inFO1.GrRgl.SubjectData
                                End If
                            End If
                            ' replyall?
                            If button = "ReplyAllButton" Then
                                ' Reply-all appends the original From and To to the To line, and
                                ' the original To and Cc to the Cc line, each passed through
                                ' GeenMatchMetFromOfTo.
                                ToTb.Text &= GeenMatchMetFromOfTo(inFO1.GrRgl.FromData)
                                ToTb.Text &= GeenMatchMetFromOfTo(inFO1.GrRgl.ToData)
                                CcTb.Text &= GeenMatchMetFromOfTo(inFO1.GrRgl.ToData)
                                CcTb.Text &= GeenMatchMetFromOfTo(inFO1.CcData)
                                '
                            End If
                        End If
                    Else
                        ' New mail uses the same head and nested sections without a quote. The
                        ' signature block is added only when it is non-empty, and both sections
                        ' are closed.
                        webBody = webBody & webHead & vbCrLf
                        ' de opmaak van geciteerde emaaldeel
                        webBody = webBody & Space(16) & "</head>" & vbCrLf
                        ' achtergrond
                        webBody = webBody & Space(16) & "<body>" & vbCrLf
                        webBody = webBody & Space(16) & "<section id=""" & hele_mailAchtergrond & """>" & vbCrLf
                        webBody = webBody & Space(16) & "<section id=""" & body_begin & """>" & vbCrLf
                        If Name = "CryptoRequest" Then
                            webBody = webBody & inFO1.PlainText
                        End If
                        If handtekening <> "" Then
                            webBody = webBody & Space(20) & "<br />" & vbCrLf
                            webBody = webBody & Space(20) & handtekening & vbCrLf & "<br />" & vbCrLf
                        End If
                        ' gewijzigd 28-7-'12
                        webBody = webBody & Space(20) & "</section>"
                        webBody = webBody & Space(20) & "</section>"
                    End If
                End If

                ' MaakEditor wraps the body into the editor page and TekstNaarFile writes it with
                ' mode 1 and no path. The browser is then pointed at Editor.html in the common
                ' application data folder.
                TekstNaarFile(MaakEditor(webBody), False, False, 1, "")

                ' tonen webversie verzendmail
                Application.DoEvents()
                Navigeerwb(Application.CommonAppDataPath & "\Editor.html")
                inTro = False
                ' Compose layout, header arrangement and attachment list height are set after the
                ' editor page is requested. The form is then shown, the wait cursor cleared and
                ' focus given to the To box.
                ComposeInstellen()
                HeaderIndelen(GRID, Nothing)
                HoogteAttachListInstellen()
                Me.Show()
                WachtCursorUit(Me)
                ToTb.Focus()
            End If
        End If

        ' Shared tail for the main, viewer and editor roles, since the stub exits earlier. The
        ' buttons are redistributed with the panel layout suspended, so the layout is computed
        ' once.
        Me.Show() : inTro = False
        PanelMetAlleKnoppen.SuspendLayout()
        KnoppenVerdelen()
        PanelMetAlleKnoppen.ResumeLayout()
        '================================== einde verderwerken newform
    End Sub

End Class
