' Opens the e-mail chosen in the grid, moves keyboard focus between the tree, grid, reader and
' search box, and colours the title bar when the form is activated or deactivated. It also builds
' the CKEditor host page and signature HTML used for composing, and filters reply addresses. The
' folder tree is built in code and mirrored as folders under dataPath. Shared state ties these
' together: oRow is the row waiting to open, geopRow the row already open, gridAutoSel blocks
' re-entry, ZoekTb.Tag holds a focus deadline, and getoondLevel controls collapsing.
Imports System.ComponentModel
Imports System.Net.Mail

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the row to open. A row already queued in oRow is opened directly. Without one, the
    ''' current row is used: it opens if selected, is reselected if it is the open row and nothing
    ''' is selected, and otherwise nothing opens. Every path ends at klaar, which updates the label
    ''' and focus.
    ''' </summary>
    Private Sub OpenVanuitGrid(sender As Object, e As System.EventArgs) Handles GRID.SelectionChanged
        ' Mono's grid raises this while the closing form is disposed; opening then would let
        ' ResetPbar's DoEvents take the quit messages off the queue, and the program would not end.
        If Disposing Then Exit Sub
        'toevoegen laatst geklikt om in selectieRange alleen de laatste te kunnen selecteren
        Dim gridTeCheC As DataGridView = GRIDsys
        ' gridAutoSel is set around the CurrentCell assignment below, so the SelectionChanged
        ' raised by that assignment returns here without opening the row twice.
        If gridAutoSel Then GoTo klaar
        ' An empty grid clears the mail view and forgets the open row, so a later refill cannot
        ' match a stale geopRow.
        If gridTeCheC.Rows.Count = 0 Then
            ClearMail()
            geopRow = Nothing
            gridTeCheC.Refresh()
            GoTo klaar
        ElseIf oRow Is Nothing OrElse oRow.Index = -1 Then
            'oopenRowIndex wordt na openen gezet in openemail
            'bij laad en in timer functie 
            oRow = gridTeCheC.CurrentRow
            If oRow Is Nothing Then GoTo klaar
            ' A selected current row is opened directly.
            If oRow.Selected Then
                GoTo deelKlaar
            ElseIf oRow.Equals(geopRow) Then
                'raise selectionchanges
                Dim nuSelectieCount As Integer = gridTeCheC.SelectedRows.Count
                If nuSelectieCount = 0 Then
                    'door ctrla veroorzaak
                    geopRow.Selected = True
                    oRow = Nothing
                    gridTeCheC.Refresh()
                    GoTo klaar
                Else

                    ' Walks the selected rows while their distance to the open row stays at or
                    ' under the smallest seen so far, and stops at the first one farther away.
                    ' Example: count 3, open row 5, rows iterated 8, 6, 9; distances 3, 1, 4;
                    ' saveRow becomes 8, then 6, then the loop exits at 9, so row 6 opens.
                    Dim verSchiL As Integer = nuSelectieCount 'neem eerste
                    Dim saveRow As DataGridViewRow = oRow
                    For Each sRij As DataGridViewRow In gridTeCheC.SelectedRows
                        Dim verSchiLo As Integer = Math.Abs(sRij.Index - oRow.Index)
                        verSchiL = Math.Min(verSchiL, verSchiLo)
                        ' The verSchiL < nuSelectieCount test keeps the loop from exiting before
                        ' any real minimum has been found, because verSchiL starts at the count.
                        If verSchiL < nuSelectieCount AndAlso verSchiLo > verSchiL Then
                            Exit For
                        End If
                        saveRow = sRij
                    Next
                    oRow = saveRow
                    GoTo deelKlaar
                End If
            Else
                'bij voor of achterwaarts
                oRow = Nothing
            End If
            GoTo klaar
        Else
            ' A queued row is made the current cell first and then falls through to deelKlaar to
            ' open it.
            If oRow IsNot Nothing Then
                gridAutoSel = True : gridTeCheC.CurrentCell = oRow.Cells("afz") : gridAutoSel = False
            End If
        End If
deelKlaar:
        'open(maak) actieve window
        gridFileNm = gridTeCheC.Tag.ToString & "\" & oRow.Cells(0).Value.ToString
        BwVrijmaken(BWsys)
        Try
            ' The refresh sits inside the Try together with the open.
            gridTeCheC.Refresh() 'om lijn onder en boven titel weer te laten verdwijnen
            'vull (invullen RTB en WB) bovenstaande if wordt geprobeert vanaf ifform in oa. afwaartsPijlToets()
            'bij WB wordt in if htm naar outERL gekeken
            fileNm = gridFileNm
            OpenEmail() ' met outerl = "" en zonder creeerCK en focus: ZoMogelijkFocus(ActiefGrid)
            ' geopRow marks the open row, and clearing oRow makes the next selection change start
            ' from CurrentRow again. Errors while opening are swallowed, so the label and focus
            ' below still update.
            geopRow = oRow
            oRow = Nothing
        Catch
        End Try
klaar:
        ' The label stays empty when no row is selected, so no count of zero is shown.
        Label1.Text = IIf(gridTeCheC.SelectedRows.Count = 0, "", "selected e-mail files: " & gridTeCheC.SelectedRows.Count)
        ZoMogelijkFocus(GRID)
        gridTeCheC = Nothing
    End Sub

    Private Sub GRID_MouseHover(sender As Object, e As EventArgs) Handles GRID.MouseHover
        ZoMogelijkFocus(GRID)
    End Sub

    Private Sub RTB_MouseHover(sender As Object, e As EventArgs) Handles RTB.MouseHover
        ZoMogelijkFocus(RTB)
    End Sub

    ''' <summary>
    ''' PlusLbl1 appears only when accUB, the index of the last account, exceeds 1. PlusLbl2 appears
    ''' only when more than three levels exist and the archive node has more than two children.
    ''' </summary>
    Private Sub TREE_MouseHover(sender As Object, e As EventArgs) Handles TREE.MouseHover
        With Me.PlusLbl1
            If accUB > 1 Then .Show()
        End With
        With Me.PlusLbl2
            If leVelS > 3 AndAlso archNode.Nodes.Count > 2 Then .Show()
        End With
        ZoMogelijkFocus(TREE)
    End Sub

    Private Sub Div_MouseLeave(sender As Object, e As EventArgs) Handles TREE.MouseLeave, RTB.MouseLeave, GRID.MouseLeave
        If sender Is TREE Then
            ' The labels are hidden only when MuisBuiten reports the pointer outside the tree's
            ' screen rectangle. teLLer is reset on every leave.
            If MuisBuiten(TREE.RectangleToScreen(TREE.ClientRectangle), True) Then
                PlusLbl1.Hide() : PlusLbl2.Hide()
            End If
        End If
        teLLer = 0
    End Sub

    ''' <summary>
    ''' Does nothing while busy, during intro, or when no form of this program has focus, so
    ''' hovering never pulls focus away from another application. A missing control means
    ''' StatusStrip1, and teLLer is kept only while the tree is the target.
    ''' </summary>
    Private Sub ZoMogelijkFocus(Optional ctrL As Control = Nothing, Optional alleenWB As Boolean = False)
        If beziG OrElse inTro Then Exit Sub
        If Not Activeerbaar() Then Exit Sub
        If IsNothing(ctrL) Then ctrL = StatusStrip1
        If Not ctrL Is TREE Then teLLer = 0
        Try
            If ctrL Is WB Then
                Try
                    ' The compose form never moves focus into WB.
                    If Me.Name.Contains("ComposeForm") Then Exit Sub
                    WB.Focus() ' zonder error op controls.vb 3117
                Catch ex As Exception


                    ' A failed first Focus call is retried once; a second failure reaches the
                    ' outer Catch.
                    WB.Focus()

                End Try


            ElseIf ctrL Is ActiefGRID Then
                'als vk nav ZOekTB ... net verlaten
                If Not IsNothing(ZoekTb.Tag) AndAlso Now < CDate(ZoekTb.Tag) Then Exit Sub
                ' ZoekTb.Tag holds a time; until it passes, the grid branch returns early. When
                ' the search box is hidden, or ZoekVbLbl is showing, the deadline is dropped and
                ' the grid is focused; otherwise the search box keeps focus.
                If Not ZoekTb.Visible OrElse ZoekVbLbl.Visible Then
                    ZoekTb.Tag = Nothing : ActiefGRID.Focus()
                Else
                    ZoekTb.Focus()
                End If
            Else
                ctrL.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns False while busy or when no form has focus. With no active form, or when not
    ''' maximized, it returns True. A maximized form returns False only when maxNeutraal is False.
    ''' </summary>
    Private Function Activeerbaar(Optional maxNeutraal As Boolean = True) As Boolean
        If beziG Then Return False
        If Not PMheeftFocus() Then Return False
        If IsNothing(actieveForm) Then Return True
        If Me.WindowState = FormWindowState.Maximized AndAlso Not maxNeutraal Then Return False
        Return True
    End Function
    Private Function PMheeftFocus() As Boolean
        ' Every open form of the application is checked, so focus inside a child form also counts.
        For Each fo As Form In Application.OpenForms
            If fo.ContainsFocus Then Return True
        Next
        Return False

    End Function

    Private Sub Form1_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' Deactivation stops PinTimer and paints the title bar in the inactive colour. actieveForm
        ' is cleared only when fewer than two forms are open. This form is recorded as the
        ' previously active one.
        PinTimer.Enabled = False
        TitelBalkKleuren(False)
        If Application.OpenForms.Count < 2 Then actieveForm = Nothing
        vorActieveForm = Me
    End Sub

    Private Sub TitelBalkKleuren(acTief As Boolean)
        Dim bbKl As Color = bKl
        If acTief Then
            ' Inactive uses bKl. Active uses yellow for skins 1 and 5 and the account colour for
            ' the others.
            If skiN = 1 OrElse skiN = 5 Then bbKl = Color.Yellow Else bbKl = accKl
        End If
        SplitTITELBALK.Panel1.BackColor = bbKl
        ControlsKleuren(bbKl, SplitTITELBALK.Panel1)
        ControlsKleuren(bbKl, Me.PanelMetAlleKnoppen)
    End Sub

    Private Sub ControlsKleuren(bbkL As Color, paR As Control)
        'als functie voor niet ControlsKleuren(Me) achterwaarts te
        'vebreiden andere controls kleur geven dan bbkL onmogelijk.
        For Each dieKnop As Control In paR.Controls
            ' Controls whose name starts with SkinLbl keep their own colour. A control that
            ' rejects BackColor is skipped without stopping the loop.
            If Not dieKnop.Name.StartsWith("SkinLbl") Then
                Try : dieKnop.BackColor = bbkL : Catch ex As Exception : End Try
            End If
        Next dieKnop
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.Style = cp.Style Or &H40000 Or &H80000 Or &H20000 Or &H10000    '(WS_SIZEBOX Or WS_SYSMENU Or WS_MINIMIZEBOX Or WS_MAXIMIZEBOX)
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Sizes TitelLbl from the free width. Example: client 1000, SplitGRID 700, visible buttons
    ''' 400; linkRechts 300, vrij 1000-300-70-400 = 230, halved to 115; extra 300-35-75+115 = 305;
    ''' the title is 380 wide.
    ''' </summary>
    Private Sub KnoppenVerdelen()
        If inTro Then Exit Sub
        Dim vastKnopBreedte As Integer = 0
        For Each dieKnop As Control In Me.PanelMetAlleKnoppen.Controls
            If Not dieKnop Is VulLabelVariabel AndAlso dieKnop.Visible Then vastKnopBreedte += dieKnop.Width
        Next
        Dim linkRechtsBreedte As Integer = Math.Max(Me.ClientSize.Width - SplitGRID.Width, 110)
        Dim vrijeRuimte As Integer = Me.ClientSize.Width - linkRechtsBreedte - 70 - vastKnopBreedte
        ' Only positive free space is halved; a deficit is subtracted whole, and the result is
        ' clamped at zero below.
        vrijeRuimte = IIf(vrijeRuimte < 0, vrijeRuimte, vrijeRuimte \ 2)
        Dim extraTitelRuimte As Integer = linkRechtsBreedte - 35 - 75 + vrijeRuimte
        extraTitelRuimte = Math.Max(0, extraTitelRuimte)
        TitelLbl.Width = 75 + extraTitelRuimte
    End Sub

    Private Sub WB_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles WB.CoreWebView2InitializationCompleted
        ' Flag set once WebView2 has its CoreWebView2, before which Navigate cannot be called.
        initWBklaar = True
    End Sub

    Private Sub BWmailVernieuwen()
        Try
            ' The previous worker may be absent or already disposed; that error is ignored.
            BWmail.Dispose()
        Catch ex As Exception
        End Try
        ' A fresh worker starts with progress reporting and cancellation enabled.
        BWmail = New BackgroundWorker() : With BWmail
            .WorkerReportsProgress = True
            .WorkerSupportsCancellation = True
        End With
    End Sub

    Private Sub AttachmentsBijvoegen()
        'attach
        Dim attachmentStringList As New List(Of String)
        ' Only attachments stored as files are listed, each prefixed with the folder AttachPad
        ' gives for the mail's GrRgl. AttachList.Tag always receives an array, empty when there
        ' are no attachments.
        If inFO1.Attachments.Count > 0 Then
            Dim Attachadres As String = AttachPad(inFO1.GrRgl)
            For Each item As EmailItem In inFO1.Attachments
                If item.ContentIsFile Then attachmentStringList.Add(Attachadres & item.ContentFileName)
            Next
        End If
        AttachList.Tag = attachmentStringList.ToArray
        AttachItemToevoegen(-1) '-1 = all items
    End Sub

    Private Sub Navigeerwb(urL As String)
        ' The wait cursor is switched on before navigation starts.
        WachtCursorAan(Me) : WB.CoreWebView2.Navigate(urL)
    End Sub


    ''' <summary>
    ''' Returns the signature body wrapped in a section with a unique id and appends its head and
    ''' scoped style to aanvHead. Because AndAlso binds tighter than OrElse, it runs for NewButton,
    ''' or for ForwardButton when setting 19 is off, or whenever setting 20 is off. Any read error
    ''' returns an empty string.
    ''' </summary>
    Private Function HandtekeningInvoegen(accIndex As Integer, soorT As String, Optional ByRef aanvHead As String = "") As String
        'handtekening toevoegen
        '17 = handteken file
        '18 = wel of niet array index 17-19  
        '19 = on cursor/focus
        '20 = on reply/forward

        If accIndex > -1 AndAlso accSett(18, accIndex) Then
            If soorT = "NewButton" OrElse (soorT = "ForwardButton" AndAlso
                    Not CBool(accSett(19, accIndex)) OrElse Not CBool(accSett(20, accIndex))) Then
                Dim handtekeningHtml As String = ""
                Try
                    ' The reader detects the file's encoding from its byte-order mark.
                    Dim handtekeningLezer As New IO.StreamReader(accSett(17, accIndex), True)
                    handtekeningHtml = handtekeningLezer.ReadToEnd
                    handtekeningLezer.Close()
                    If Not handtekeningHtml = "" Then
                        Dim sectieId As String = "palehtek" & UniekNummer()
                        Dim restHtml As String = ""
                        Dim allHtml As String = ""
                        ' allHtml is filled from the body block and placed inside the section's
                        ' opening tag; restHtml is then searched for the head block.
                        Dim hT As String = BlokUitHtml(handtekeningHtml, "body", "", True, True, allHtml, restHtml)
                        If hT <> "" Then hT = "<section id=""" & sectieId & """" & allHtml & ">" & hT & "</section>"
                        aanvHead &= BlokUitHtml(restHtml, "head", "", True)
                        allHtml = PreStrOmgezet(allHtml)
                        If Not allHtml = "" Then
                            ' After PreStrOmgezet, the same text becomes declarations for a rule
                            ' keyed to this section's id, so the signature's body styling applies
                            ' only inside the section.
                            allHtml = "<style> #" & sectieId & "   {  " & allHtml & "  }   </style>"
                            aanvHead &= vbCrLf & allHtml & vbCrLf
                        End If
                        Return hT
                    End If
                Catch
                End Try
            End If
        End If
        Return ""
    End Function

    Private Function MaakEditor(voorafTekst As String) As String

        padNaarCKEditor = (Application.CommonAppDataPath & "\CKEditor\").Replace("\", "/").Replace(" ", "%20")
        Dim eDItor As String = "<!DOCTYPE html>" & vbCrLf
        eDItor &= "<!--" & vbCrLf
        eDItor &= "Copyright (c) 2003-2014, CKSource - Frederico Knabben. All rights reserved." & vbCrLf
        eDItor &= "For licensing, see LICENSE.md or http://ckeditor.com/license" & vbCrLf
        eDItor &= "-->" & vbCrLf
        eDItor &= "<html>" & vbCrLf
        eDItor &= Space(4) & "<head>" & vbCrLf
        eDItor &= "<basefont face=""arial, serif"">" & vbCrLf
        eDItor &= Space(8) & "<title>CKEditor for PaleMail</title>" & vbCrLf
        eDItor &= Space(8) & "<script src=""file:///" & padNaarCKEditor & "ckeditor.js""></script>" & vbCrLf
        eDItor &= Space(8) & "<link rel=""stylesheet"" href=""file:///" & padNaarCKEditor & "contents.css"">" & vbCrLf
        eDItor &= Space(4) & "</head>" & vbCrLf
        eDItor &= Space(4) & "<body>" & vbCrLf
        ' voorafTekst is inserted into the textarea as it is; CKEditor then loads it as the
        ' editor's content.
        eDItor &= Space(12) & "<textarea id=""editor1"" name=""editor1"" cols=""100"" rows=""40"">" & vbCrLf
        eDItor &= voorafTekst
        eDItor &= Space(12) & "</textarea>" & vbCrLf
        eDItor &= Space(12) & "<SCRIPT TYPE=""text/javascript"" LANGUAGE=""JavaScript"">" & vbCrLf
        ' fullPage keeps the whole html, head and body of the content. allowedContent true turns
        ' off CKEditor's content filtering, so signature sections and style blocks survive
        ' editing.
        eDItor &= Space(16) & "CKEDITOR.replace( 'editor1', {" & vbCrLf
        eDItor &= Space(20) & "fullPage: true, " & vbCrLf
        eDItor &= Space(20) & "allowedContent: true, " & vbCrLf
        eDItor &= Space(20) & "enterMode: CKEDITOR.ENTER_BR, " & vbCrLf
        eDItor &= Space(20) & "shiftEnterMode: CKEDITOR.ENTER_P, " & vbCrLf
        eDItor &= Space(20) & "uiColor: '#afeeee', " & vbCrLf
        eDItor &= Space(20) & "skin: 'moonocolor', " & vbCrLf
        eDItor &= Space(20) & "toolbar: [" & vbCrLf
        eDItor &= Space(24) & "[ 'Source', 'Copy', 'Cut', 'Paste', 'Undo', 'Redo' ] , " & vbCrLf
        eDItor &= Space(24) & "[ 'Find', 'Replace' ] , " & vbCrLf
        eDItor &= Space(24) & "[ 'Link', 'Unlink', '-', 'Image', 'HorizontalRule', 'Smiley' ] , " & vbCrLf
        eDItor &= Space(24) & "[ 'Font', 'FontSize' ] , " & vbCrLf
        eDItor &= Space(24) & "[ 'Bold', 'Italic', 'Underline', 'Strike', 'Subscript', 'Superscript' ] , " & vbCrLf
        eDItor &= Space(24) & "[ 'TextColor', 'BGColor', '-', 'NumberedList', 'BulletedList', '-', 'Outdent', 'Indent', '-', 'JustifyLeft', 'JustifyCenter', 'JustifyRight', 'JustifyBlock' ] " & vbCrLf
        eDItor &= Space(20) & "]" & vbCrLf
        eDItor &= Space(16) & "});" & vbCrLf
        ' When the editor is ready, it is maximized and the page's EditorStaatKlaar() script is
        ' called. Lines without vbCrLf stay valid because the statements end with semicolons.
        eDItor &= Space(16) & "CKEDITOR.on('instanceReady'," & vbCrLf
        eDItor &= Space(16) & "function Klaar ( evt ) {" & vbCrLf
        eDItor &= Space(20) & " Vullen ( evt ) ; "
        eDItor &= Space(20) & " EditorStaatKlaar() ; "
        eDItor &= Space(16) & "});" & vbCrLf
        eDItor &= Space(20) & "function Vullen ( evt )" & vbCrLf
        eDItor &= Space(20) & "{" & vbCrLf
        eDItor &= Space(24) & "var editor = evt.editor;" & vbCrLf
        eDItor &= Space(24) & "editor.execCommand('maximize');" & vbCrLf
        eDItor &= Space(16) & "};" & vbCrLf
        eDItor &= Space(12) & "</SCRIPT>" & vbCrLf
        eDItor &= Space(4) & "</body>" & vbCrLf
        eDItor &= "</html>"
        Return eDItor

    End Function

    Private Function GetHexColor(colorObj As Color) As String
        ' PadLeft keeps two digits per channel: RGB (255, 8, 0) gives "#FF0800" instead of
        ' "#FF80".
        Dim RColor As String = Hex(colorObj.R).PadLeft(2, "0"c)
        Dim GColor As String = Hex(colorObj.G).PadLeft(2, "0"c)
        Dim BColor As String = Hex(colorObj.B).PadLeft(2, "0"c)
        Return "#" & RColor & GColor & BColor
    End Function


    Public Sub EditorStaatKlaar(Optional kL As String = "")
        ' Only the exact string "True" continues. Hiding and showing the cursor after clearing
        ' UseWaitCursor makes the normal cursor appear at once.
        If kL = "True" Then
            Verder(0)
            Cursor.Hide() : UseWaitCursor = False : Cursor.Show()
        End If
    End Sub

    Private Function GeenMatchMetFromOfTo(zoekString As String) As String
        ' Splits on tab, comma and semicolon. Entries that are empty, no-reply style or
        ' undisclosed are skipped, and entries MailAddress cannot parse are dropped through the
        ' Catch.
        Dim strArray() As String = zoekString.Split(CChar(vbTab), ","c, ";"c)
        Dim terugAdressen As String = ""
        For Each sT As String In strArray
            Dim mailAdres As MailAddress

            If Not sT = "" AndAlso Not LCase(sT).Contains("noreply") _
                    AndAlso Not LCase(sT).Contains("no-reply") _
                    AndAlso Not LCase(sT).Contains("no.reply") _
                    AndAlso Not LCase(sT).Contains("undisclosed") Then
                Try
                    mailAdres = New MailAddress(sT.Trim) 'An exception is thrown on invalid string
                    ' Also compares the address with dots removed from the user part, so
                    ' "a.b@host" matches "ab@host" already present in To or From.
                    Dim mTestAdres As String = mailAdres.User.Replace(".", "") & "@" & mailAdres.Host
                    If Not ToTb.Text.Contains(mailAdres.Address) AndAlso Not ToTb.Text.Contains(mTestAdres) AndAlso
                        Not FromList.Text.Contains(mailAdres.Address) AndAlso Not FromList.Text.Contains(mTestAdres) Then
                        ' The kept entry is added untrimmed, with a trailing semicolon after each
                        ' one.
                        terugAdressen &= (sT & ";")
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return terugAdressen
    End Function

    ''' <summary>
    ''' Children are removed first, depth-first, then the control is detached and disposed. A
    ''' control without a parent throws, which is ignored.
    ''' </summary>
    Private Sub TryDispose(ByVal c As System.Windows.Forms.Control) 'maximize composeform verwerkingstijd
        For Each ctl As Control In c.Controls
            TryDispose(ctl)
        Next
        Try
            c.Parent.Controls.Remove(c)
            c.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub OpenVanBuitenAf(clArg As String)
        ' Acts only in the form named SysForm and only for an .eml argument, compared
        ' case-insensitively.
        If Me.Name = "SysForm" AndAlso LCase(Microsoft.VisualBasic.Right(clArg, 4)) = ".eml" Then
            VerplaatsNewNaarRead()
            fileNm = clArg : filePd = ""
            ' Selecting the blank node first makes the following selection of My e-mail a real
            ' change even if it was already selected.
            teopNode = Nothing : TREE.SelectedNode = TREE.Nodes("sysblancogeensub")
            TREE.SelectedNode = TREE.Nodes("sysmyemail") : geopNode = Nothing
            TREE.Refresh()
            GridClear()
            geopRow = Nothing
            OpenEmail()
        End If
    End Sub

    ''' <summary>
    ''' Builds the fixed node hierarchy and creates a folder for each node. Each account from 0 to
    ''' accUB gets IN new with read and OUT new with sent. Names ending in geensub mark nodes that
    ''' MaakNodesBijSubDirs will not extend with folders found on disk.
    ''' </summary>
    Private Sub TreeOpbouwen(Optional langsNodesDoen As Boolean = True, Optional checkAfmetingenDoen As Boolean = True)
        With TREE
            Dim nT As TreeNodeCollection = .Nodes
            nT.Add("") : nT(nT.Count - 1).Name = "sysblancogeensub"
            nT.Add("My e-mail") : nT(nT.Count - 1).Name = "sysmyemail"
            MaakDirErbij(nT(nT.Count - 1))
            With nT(nT.Count - 1).Nodes
                .Add("E-mail accounts") : .Item(.Count - 1).Name = "sysemailaccountsgeensub"
                MaakDirErbij(.Item(.Count - 1))
                accNode = .Item(.Count - 1)
                For i As Integer = 0 To accUB
                    With accNode.Nodes
                        .Add(accSett(2, i)) : .Item(.Count - 1).Name = "sysaccount" & i + 1
                        MaakDirErbij(.Item(.Count - 1))
                        With .Item(.Count - 1).Nodes
                            .Add("IN new") : .Item(.Count - 1).Name = "sysinnewgeensub"
                            MaakDirErbij(.Item(.Count - 1))
                            With .Item(.Count - 1).Nodes
                                .Add("read") : .Item(.Count - 1).Name = "sysreadgeensub"
                                MaakDirErbij(.Item(.Count - 1))
                            End With
                            .Add("OUT new") : .Item(.Count - 1).Name = "sysoutnewgeensub"
                            MaakDirErbij(.Item(.Count - 1))
                            With .Item(.Count - 1).Nodes
                                .Add("sent") : .Item(.Count - 1).Name = "syssentgeensub"
                                MaakDirErbij(.Item(.Count - 1))
                            End With
                        End With
                    End With
                Next
                .Add("E-mail attachments") : .Item(.Count - 1).Name = "sysemailattachmentsgeensub"
                MaakDirErbij(.Item(.Count - 1))
                .Add("E-mail addressbook") : .Item(.Count - 1).Name = "sysemailaddressbookgeensub"
                MaakDirErbij(.Item(.Count - 1))
                .Add("Trash (recycler)") : .Item(.Count - 1).Name = "sysemailrecyclergeensub"
                recycNode = .Item(.Count - 1)
                MaakDirErbij(.Item(.Count - 1))
                .Add("E-mail archive") : .Item(.Count - 1).Name = "sysemailarchive"
                archNode = .Item(.Count - 1)
                MaakDirErbij(.Item(.Count - 1))
            End With 'end add "My mail .nodes.add
            ' Folders that exist on disk without a matching node are added after the fixed nodes.
            MaakNodesBijSubDirs(nT(nT.Count - 1))
        End With
        'dit veroorzaak een tijdvertraging merkbaar bij het starten
        TREE.ExpandAll()
        TREE.Show()
        If langsNodesDoen Then
            ' The flag checkAfmetingenDoen controls resetting, filling and measuring alike; the
            ' trash mails are handled afterwards.
            LangsNodes(checkAfmetingenDoen, Nothing, True, checkAfmetingenDoen, checkAfmetingenDoen)
            PrullenbakMails()
        End If
        ' Scrolls the tree back to its first node after ExpandAll.
        TREE.Nodes("sysblancogeensub").EnsureVisible()
    End Sub

    Private Sub MaakDirErbij(n As TreeNode)
        Dim mapPad As String
        With My.Computer.FileSystem
            Try
                ' FullPath joins node texts with the tree's separator, so each node's folder
                ' mirrors its place in the tree. A folder that already exists or cannot be made is
                ' ignored.
                mapPad = .CombinePath(dataPath, n.FullPath)
                .CreateDirectory(mapPad)
            Catch ex As Exception
                '(onschuldig)
            End Try
        End With
    End Sub

    Private Sub MaakNodesBijSubDirs(n As TreeNode)
        'Een collection van alle mappen en bestanden in dataPath:
        Dim myDir As New System.IO.DirectoryInfo(dataPath & n.FullPath)

        'alle subdirs van myDir in collection:
        For Each d As System.IO.DirectoryInfo In myDir.GetDirectories
            Dim nodeBestaat As Boolean = False 'standard: nood bestaat nog niet
            For Each o As TreeNode In n.Nodes
                ' Names match case-sensitively on the node's text; a match is walked further so
                ' deeper folders are added too.
                If o.Text.Equals(d.Name) Then nodeBestaat = True : MaakNodesBijSubDirs(o) : Exit For
            Next

            If Not nodeBestaat Then 'nieuw nood:
                ' geensub nodes get no new children. laatsteNode keeps the node added last.
                If Not n.Name.EndsWith("geensub") Then
                    n.Nodes.Add(d.Name) : laatsteNode = n.LastNode : MaakNodesBijSubDirs(n.LastNode)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' With reseT, widths restart at 117 and filling and measuring are forced on. Recursive calls
    ''' pass False, so widths accumulate over the whole walk and the tree's Top is set once. When
    ''' setting getoondLevel, collapsing is off, the deepest level seen is recorded, and only
    ''' expanded nodes are entered.
    ''' </summary>
    Private Sub LangsNodes(Optional ByVal reseT As Boolean = True, Optional tR As TreeNode = Nothing, Optional metCollapsen As Boolean = False, Optional metInvullen As Boolean = True, Optional metMeten As Boolean = True, Optional getoondLevelInstellen As Boolean = False, Optional metExpanden As Boolean = False)
        If reseT Then nTreeW = New Integer() {117} : nTreeNmW = 117 : metInvullen = True : metMeten = True
        If getoondLevelInstellen Then metCollapsen = False
        ' Without a start node the walk begins at My e-mail.
        If IsNothing(tR) Then tR = TREE.Nodes.Find("sysmyemail", False)(0)
        For Each n As TreeNode In tR.Nodes
            If metCollapsen Then LevelCollapsen(n)
            ' metExpanden is not passed on in the recursive calls, so only the first level walked
            ' can be expanded.
            If metExpanden AndAlso n.Level <= getoondLevel - 1 Then n.Expand()
            If metInvullen OrElse metMeten Then AantalTreeNodeTag(n, metInvullen, metMeten)
            If getoondLevelInstellen Then
                If n.Level > getoondLevel Then getoondLevel = n.Level
                If n.IsExpanded Then LangsNodes(False, n, metCollapsen, metInvullen, metMeten, getoondLevelInstellen) 'NIET reseT=False
            ElseIf n.Nodes.Count > 0 Then
                LangsNodes(False, n, metCollapsen, metInvullen, metMeten, getoondLevelInstellen)   'NIET reseT=False
            End If
        Next
        If reseT Then TREEsys.Top = TreeTop(TREE, Nothing)
    End Sub

    Private Sub LevelCollapsen(tN As TreeNode)
        ' Only user folders at or below getoondLevel collapse; nodes named sys… stay as they are.
        If tN.Level >= Module1.getoondLevel AndAlso Not tN.Name.StartsWith("sys") Then tN.Collapse()
    End Sub

End Class
