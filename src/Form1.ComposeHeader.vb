' Runs the compose window's header, and parts of the main window, in a Form1 class that serves
' both as the main window (Name "SysForm") and as each compose window (Name starting
' "ComposeForm"). Work passes between methods through shared form fields. updateNodeEnKill and
' SaveButton.Tag hold Chr(27)-separated strings that KillConceptEnOfUpdateNode and
' ConceptVerplaatsen split apart, and each tree node's Tag holds a file count that
' BijwerkenOutNewOfAndereNode compares and replaces. The header is built by nesting each text box
' inside a label inside a panel, and resizes chain from HeaderItemHoogteAanpassen through panel
' SizeChanged to HeaderIndelen and TotaalHoogteInstellen. In the key handlers, PreviewKeyDown sets
' overSlaan so the KeyPress that follows is swallowed.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Text.Encoding
Imports System.Security.Permissions
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '###################################################################################################################################################################################
    '####################################################################################################################################################################################

#Region " Weergaven"

    '-------------------------------------------------------------- TOP
    Public Sub DataOverdracht(ByVal deData As String)

        htmlTxt = Regex.Unescape(deData)
        MsgBox("Lus DataOverdracht 5855: " + vbCrLf + vbCrLf + htmlTxt)

        ' Strips line breaks, the basic page tags and &nbsp;, then trims, only to test whether any
        ' visible text is left. For example, "<html><body>&nbsp;</body></html>" reduces to "" and
        ' rtbTxt becomes "leeg", while any leftover text gives "vol".
        rtbTxt = htmlTxt.Replace(vbCrLf, "").Replace("<html>", "").Replace("</html>", "").Replace("<head>", "").Replace("</head>", "").Replace("<title>", "").Replace("</title>", "").Replace("<body>", "").Replace("</body>", "").Replace("<span>", "").Replace("</span>", "").Replace("&nbsp;", "").Trim
        If rtbTxt = "" Then
            rtbTxt = "leeg"
        Else
            rtbTxt = "vol"
        End If

    End Sub
    Private Sub ProgressTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick

        ' Compose windows are Form1 instances too and run this same handler, so only the main
        ' window goes on to ProgressTick.
        If Me.Name <> "SysForm" Then Exit Sub 'voorkomt dat scherm meer dan een keer ververst

        ProgressTick()

    End Sub
    Private Sub KillConceptEnOfUpdateNode()

        ' updateNodeEnKill holds a pending order of the form account index, Chr(27), draft folder,
        ' Chr(27), delete flag. An empty string means there is nothing to do.
        If updateNodeEnKill = "" Then Exit Sub
        Dim killSplit() As String = Split(updateNodeEnKill, Chr(27))
        ' The order is cleared before it is carried out, so it runs at most once even if a later
        ' step throws. The split must give at least three parts, or killSplit(2) fails.
        updateNodeEnKill = ""
        ' A non-empty third part means the draft folder named in the second part is deleted.
        If killSplit(2) <> "" Then
            DirVanConceptWeghalen(killSplit(1))
        End If
        ' Only a numeric first part names an account under accNode. That account's child node 1 is
        ' the folder that gets recounted.
        If IsNumeric(killSplit(0)) Then
            Dim nTv1 As TreeNode = accNode.Nodes(CInt(killSplit(0)))
            Dim oudAantal, nieuwAantal As Integer
            ' The counts come back through the ByRef arguments: oudAantal is the node's Tag before
            ' the recount and nieuwAantal is the fresh count.
            BijwerkenOutNewOfAndereNode(CInt(killSplit(0)), oudAantal, nieuwAantal)
            Dim geopNd As TreeNode = Nothing
            If geopNode IsNot Nothing Then
                geopNd = geopNode
                Dim verschil As Integer = nieuwAantal - oudAantal
                ' The grid view changes only when the open node (geopNode) is this same folder. A
                ' drop or rise in the count reselects the node with False or True. An unchanged
                ' count keeps the view and reselects geopRow after toggling MultiSelect with
                ' gridAutoSel held True.
                If geopNd.Equals(nTv1.Nodes(1)) Then
                    If verschil < 0 Then
                        geopNode = Nothing
                        teopNode = nTv1.Nodes(1)
                        NaTREE_AfterSelect(teopNode, False)
                    ElseIf verschil > 0 Then
                        geopNode = Nothing
                        teopNode = nTv1.Nodes(1)
                        NaTREE_AfterSelect(teopNode, True)
                    Else
                        oRow = geopRow
                        gridAutoSel = True
                        GRIDsys.MultiSelect = False
                        GRIDsys.MultiSelect = True
                        gridAutoSel = False
                        If Not IsNothing(oRow) Then oRow.Selected = True
                    End If
                End If
            End If
            ' The node that was open is recounted again through the explicit xNode argument, which
            ' may be a different node from the account's node 1.
            If geopNd IsNot Nothing Then BijwerkenOutNewOfAndereNode(CInt(killSplit(0)), oudAantal, nieuwAantal, geopNd)
            nTv1 = Nothing
        End If

    End Sub
    Private Sub DirVanConceptWeghalen(ByVal conceptDirNm As String)

        Try
            ' Sent to the recycle bin (MailWeggooien where it is not Windows'). Any error,
            ' including a missing folder, is ignored.
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
                MailWeggooien(conceptDirNm, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            Else
                My.Computer.FileSystem.DeleteDirectory(conceptDirNm, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Recounts one folder node and stores the count in its Tag. When no node is passed, it uses
    ''' child 1 of account i under accNode.
    ''' </summary>
    Private Sub BijwerkenOutNewOfAndereNode(ByVal i As Integer, ByRef oudAantal As Integer, ByRef nieuwAantal As Integer, Optional ByVal xNode As TreeNode = Nothing)

        If IsNothing(xNode) Then xNode = accNode.Nodes(i).Nodes(1)

        If IsNothing(xNode) = False Then
            With xNode
                ' The node with this name is not counted: PrullenbakMails runs instead, and
                ' oudAantal and nieuwAantal keep whatever the caller passed in.
                If .Name = "sysemailrecyclergeensub" Then
                    ' lege prullenbak wordt niet bijgewerkt maar gesprocessed
                    PrullenbakMails()
                Else
                    ' Tag must already hold a number. The old count goes out through oudAantal
                    ' before Tag is overwritten with the new one.
                    oudAantal = .Tag.ToString
                    ' The disk path is dataPath plus the node's FullPath, so the tree layout
                    ' mirrors the folders on disk. The count is the top-level .eml files plus the
                    ' top-level folders whose names end in .eml, since drafts are stored as
                    ' folders named like "..._paleconcept.eml". For example, 4 files and 2 draft
                    ' folders give 6.
                    nieuwAantal = My.Computer.FileSystem.GetFiles(dataPath & .FullPath, FileIO.SearchOption.SearchTopLevelOnly, "*.eml").Count
                    nieuwAantal = nieuwAantal + My.Computer.FileSystem.GetDirectories(dataPath & .FullPath, FileIO.SearchOption.SearchTopLevelOnly, "*.eml").Count
                    .Tag = nieuwAantal
                End If

                ' aanpassen breedte treeview
                Dim nRb As Integer = TextRenderer.MeasureText(.Tag.ToString, TREEsys.Font).Width
                If nRb > nAantW Then nAantW = nRb

                Try
                    TREEsys.Refresh()
                Catch ex As Exception
                End Try
            End With
        End If

    End Sub

    '-------------------------------------------------------------- 1 MAIL VERSTUREN
    Private Sub ConceptVerplaatsen()

        ' Stays -1 when nothing is selected or the read throws. With -1 the target path below
        ' stays empty.
        Dim aIndex As Integer = -1
        Try
            aIndex = FromList.SelectedIndex
        Catch ex As Exception
        End Try

        Dim oudId As Integer = -1
        Dim oudeFullname, nieuweFullname, tekst As String
        oudeFullname = "" : nieuweFullname = "" : tekst = ""
        ' The target is child node 1 of the chosen account, as a full disk path ending in a
        ' backslash.
        If aIndex > -1 Then nieuweFullname = dataPath & accNode.Nodes(aIndex).Nodes(1).FullPath & "\"

        'SaveButton.Tag - bij opslaan geschiedt er geen verplaatsing
        Dim nieuwConcept As Boolean = False
        Dim txtStr() As String
        ' SaveButton.Tag carries account index, Chr(27), draft folder path, Chr(27), draft name
        ' from the previous call. It is rewritten in the same format at the end of this method.
        If SaveButton.Tag Is Nothing = False Then
            Try
                txtStr = Split(SaveButton.Tag, Chr(27))
                ' Only exactly three parts are used. Any other count leaves the path and name
                ' empty, and those empty values are what get written back into the Tag.
                If txtStr.Count = 3 Then

                    '0 - id oude account nummer , 1 - folder fullname oud account, 2 - new file trough inFO1
                    oudId = txtStr(0)

                    oudeFullname = txtStr(1)
                    tekst = txtStr(2)

                    If aIndex > -1 AndAlso oudId > -1 Then
                        If aIndex <> oudId Then
                            ' The move happens only when the account changed and the draft is not
                            ' already under the target folder.
                            If oudeFullname.Contains(nieuweFullname) = False Then
                                ' The draft is a folder, so moving it also moves its attachment
                                ' files. Both the target and the source nodes are then recounted,
                                ' and the literal 0 arguments discard the returned counts.
                                My.Computer.FileSystem.MoveDirectory(oudeFullname, nieuweFullname & tekst)
                                'id berekenen nieuwe clean node
                                BijwerkenOutNewOfAndereNode(aIndex, 0, 0)
                                'id berekenen oude again node
                                BijwerkenOutNewOfAndereNode(oudId, 0, 0)
                                'de grid updaten'
                                If GRIDsys.SelectedRows.Count > 0 Then
                                    For Each xrow As DataGridViewRow In GRIDsys.Rows
                                        ' Grid rows whose first cell equals the draft name are
                                        ' removed, because the draft no longer sits in the folder
                                        ' the grid shows.
                                        If xrow.Cells(0).Value.ToString.Equals(tekst) = True Then
                                            GRIDsys.Rows.Remove(xrow)
                                        End If
                                    Next
                                End If

                                For Each it As ListViewItem In AttachList.Items
                                    ' Attachment items hold full paths, so the old folder prefix
                                    ' is swapped for the draft's new location.
                                    it.Text = it.Text.Replace(oudeFullname, nieuweFullname & tekst & "\")
                                Next

                                ' The stored path now points at the moved folder, so the Tag
                                ' written below records where the draft actually is.
                                oudeFullname = nieuweFullname & tekst & "\"
                                AttachList.Refresh()

                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading the Tag or moving the folder falls back to a fresh
                ' draft in the selected account.
                nieuwConcept = True
            End Try
        ElseIf nieuweFullname <> "" Then
            ' With no Tag yet but an account chosen, a new draft name is made.
            nieuwConcept = True
        End If

        If nieuwConcept Then
            'opnieuw oplossen
            oudeFullname = nieuweFullname
            ' The name is the current time as "yyyyMMdd HHmmss fff " followed by
            ' "_paleconcept.eml". Milliseconds keep drafts made in the same second apart, and the
            ' .eml ending lets the folder counter include them.
            tekst = Format(Now, "yyyyMMdd HHmmss fff ") & "_paleconcept.eml"
            oudeFullname = oudeFullname & tekst & "\"
            BijwerkenOutNewOfAndereNode(aIndex, 0, 0)
        End If

        SaveButton.Tag = aIndex.ToString & Chr(27) & oudeFullname & Chr(27) & tekst

    End Sub

    '-------------------------------------------------------------- 2 ATTACHEN
    Private Sub VulAttachList(ByRef pD As String)

        ' The list is rebuilt from scratch. Each path is pD joined to an attachment's
        ' ContentFileName, and a failing item is reported and skipped.
        AttachList.Clear()

        Dim bijlagen As New List(Of String)

        For Each k As EmailItem In inFO1.Attachments
            Try
                bijlagen.Add(pD & k.ContentFileName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

        Try
            ' The full paths are handed over through AttachList.Tag, and then
            ' AttachItemToevoegen(-1) is called.
            AttachList.Tag = bijlagen.ToArray
            AttachItemToevoegen(-1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    '-------------------------------------------------------------- INTERNET BROWSING
    Private Function FileNaam(ByVal linkStr As String) As String

        ' The link is split on ":", and the second part is the file name. The folder comes from
        ' inFO1, or from inFO2 when inFO1 gives none, and the full path goes into atchPdNm for
        ' WB_MouseDown. With a third part, lAct takes the last four characters. For example,
        ' "a:b.pdf:upup" returns "b.pdf" and sets lAct to "upup". lAct is not reset when there are
        ' fewer parts.
        If linkStr = "" Then Return ""
        Dim splStr() As String = Split(linkStr, ":")
        If splStr.Count > 1 Then
            Dim ptPd As String = AttachPad(inFO1.GrRgl)
            If ptPd = "" Then
                ptPd = AttachPad(inFO2.GrRgl)
            End If
            atchPdNm = ptPd & splStr(1)
            If splStr.Count > 2 Then
                lAct = Strings.Right(linkStr, 4)
            End If
        End If
        Return If(splStr.Count > 1, splStr(1), "")

    End Function
    Public Sub WB_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)

        ' dropNm is cleared on every press and holds the attachment path only while a drag it
        ' started is running.
        dropNm = ""
        If muisOpAttLink = True Then
            attLinkMouseDown = False
            ' A drag starts only while the pointer is over an attachment link, lAct is not "upup",
            ' and the file exists on disk.
            If lAct <> "upup" AndAlso System.IO.File.Exists(atchPdNm) Then
                Dim Files(0) As String
                Files(0) = atchPdNm
                ' Dragging an .eml file sets dragDropBetreft to 4 and keeps its path in flSe. Any
                ' other file sets 0 with flSe empty.
                If Files(0).EndsWith(".eml") Then
                    dragDropBetreft = 4
                    flSe.Clear()
                    flSe.Add(Files(0))
                Else
                    dragDropBetreft = 0
                    flSe.Clear()
                End If
                ' A FileDrop DataObject with the single path lets the file be dropped outside the
                ' program. The four bytes are attached as its "Preferred DropEffect" data.
                ddF = New DataObject(DataFormats.FileDrop, Files)
                Dim dropEffect As Byte() = New Byte() {5, 0, 0, 0}
                Dim dropStream As New MemoryStream(4)
                dropStream.Write(dropEffect, 0, dropEffect.Length)
                ddF.SetData("Preferred DropEffect", dropStream)

                dropNm = atchPdNm
                Try
                    ' DoDragDrop does not return until the drag ends. Errors during the drag are
                    ' ignored.
                    WB.DoDragDrop(ddF, DragDropEffects.Copy)
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub
    Public Sub WB_MouseOut(ByVal sender As Object, ByVal e As System.EventArgs)

        muisOpAttLink = False

        AttachStatus()

    End Sub
    Public Sub WB_MouseOver(ByVal sender As Object, ByVal e As System.EventArgs)

        muisOpAttLink = True

        ' Hovering brings this window forward when Activeerbaar allows it, and moves focus to the
        ' browser.
        If Activeerbaar(True) Then Activate()

        ZoMogelijkFocus(WB, True)

        AttachStatus()

        ' The back button is hidden only while the browser shows the print page, which is
        ' recognised by its document title.
        BackButton.Visible = WB.CoreWebView2.DocumentTitle <> "PaleMail print"

    End Sub
    Private Sub AttachStatus()

        ' While over a link, labels 2 and 3 are hidden and label 1 shows a hint. Otherwise label 1
        ' gets back the text kept in its Tag, and an error reading that Tag leaves the label as it
        ' is.
        StatusLbl2.Visible = Not muisOpAttLink
        StatusLbl3.Visible = Not muisOpAttLink
        Try
            StatusLbl1.Text = IIf(muisOpAttLink, "Click to open attachment...     Or drag and drop it...     ", StatusLbl1.Tag.ToString)
        Catch ex As Exception
        End Try
        StatusStrip1.Refresh()

    End Sub

    '-------------------------------------------------------------- OPENEN COMPOSE
    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles ReplyAllButton.Click, ReplySenderButton.Click, ForwardButton.Click, NewButton.Click

        Dim knop As Button = DirectCast(sender, Button)
        Dim fneind As String = ""

        ' Ctrl on its own (an exact ModifierKeys match, so Ctrl+Shift does not count) adds "-" for
        ' Forward, or for a Reply button showing "followup". Shift on its own adds "*" for a Reply
        ' button showing "reply".
        If sender Is ForwardButton OrElse (knop.Name.StartsWith("Reply") AndAlso knop.Text.StartsWith("followup")) Then
            If ModifierKeys = Keys.Control Then
                fneind = "-"
            End If
        End If
        If knop.Name.StartsWith("Reply") AndAlso knop.Text.StartsWith("reply") AndAlso ModifierKeys = Keys.Shift Then
            fneind = "*"
        End If
        ' Each click opens a new Form1. Its Name, for example "ComposeForm ReplyAllButton*",
        ' carries the button and the suffix, and its Tag gets the current message inFO1.
        newForm = New Form1
        With newForm
            .Name = "ComposeForm " & knop.Name & fneind

            Try
                .Tag = inFO1
            Catch ex As Exception
            End Try

            .Show()
            .Activate()
        End With

        beziG = False

    End Sub

    '################################################################################################

#End Region

#Region " Schrijfvenster"

    '###############################################################################################################
    Private Sub WB_NavigationCompleted(ByVal sender As Object, ByVal e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles WB.NavigationCompleted

        ' ----------- NavigationCompleted ----------
        lNavIdNavCompl = e.NavigationId ' voor het laden van een pdffile

        ' The wait cursor ends only for the navigation the user started (its id matches
        ' lNavIdUserInit), and only when the progress bar is hidden and this is not the splash
        ' form.
        If (PBar.Visible = False AndAlso Me.Name.Contains("splash") = False) AndAlso lNavIdNavCompl = lNavIdUserInit Then
            WachtCursorUit(Me)
            StatusLblExtra.Text = mailMsg
        End If
        ' Pages whose source contains "background-image:url" force a relayout, either by
        ' minimising and restoring a maximised window or by narrowing the window 1 pixel and
        ' widening it back.
        If e.IsSuccess AndAlso WB.CoreWebView2.Source.Contains("background-image:url") Then
            If WindowState = FormWindowState.Maximized Then
                SuspendLayout()
                WindowState = FormWindowState.Minimized
                Application.DoEvents()
                WindowState = FormWindowState.Maximized
                ResumeLayout()
            Else
                Width = Width - 1
                Application.DoEvents()
                Width = Width + 1
            End If
        End If

        If Me.Name = "SysForm" Then
            BackButton.Visible = WB.CoreWebView2.DocumentTitle <> "PaleMail print"
            ZoMogelijkFocus(GRID, False)
            ' Only the main window, once it is out of the intro and has a message loaded, starts
            ' the timer that listens for mouse movement.
            If inTro = False AndAlso (inFO1 IsNot Nothing Or inFO2 IsNot Nothing) Then
                MuisEventLuisterTimer.Enabled = True 'start het luisteren naar muismove/muisleave van de applicatie
            End If
        End If

    End Sub

    '-----------------------------------------------------------------
    Private Sub ComposeInstellen()

        'HEADER - opzet
        HeaderPanel.BackColor = Color.PaleTurquoise

        ' Each header field nests three levels deep: a text box inside a label inside a panel. The
        ' offsets of 1/0 and 2/3 leave a visible frame around each box.
        With ToLb
            .Parent = ToPb
            .Left = 1 : .Top = 0
        End With
        With ToTb
            .Parent = ToLb
            .Name = "ToTb"
            .Left = 2 : .Top = 3
        End With
        With CcLb
            .Parent = CcPb
            .Left = 1 : .Top = 0
        End With
        With CcTb
            .Parent = CcLb
            .Name = "CcTb"
            .Left = 2 : .Top = 3
        End With
        With BccLb
            .Parent = BccPb
            .Left = 1 : .Top = 0
        End With
        With BccTb
            .Parent = BccLb
            .Name = "BccTb"
            .Left = 2 : .Top = 3
        End With
        With SubjLb
            .Parent = SubjPb
            .Left = 1 : .Top = 0
        End With
        With SubjTb
            .Parent = SubjLb
            .Name = "SubjTb"
            .Left = 2 : .Top = 3
        End With
        ' aTb and fTb both start as NepTb. EditTb is docked at NepTb's bottom as a one-line entry
        ' box with address autocomplete taken from adresBron, which AdresBronAanvullen fills.
        aTb = NepTb       'attendeeTextbox
        fTb = aTb
        With EditTb
            .Parent = NepTb
            .Name = "EditTb"
            .Height = 13
            .Multiline = False
            .BackColor = Color.Ivory
            .Dock = DockStyle.Bottom
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.CustomSource
        End With
        With AttachList
            .Parent = AttachPb
            .Left = 1 : .Top = 1
            .Height = 34
        End With
        With AttachButton
            .Parent = AttachmentsLabel
            .Left = 5 : .Top = 4
            .Height = AttachmentsLabel.Height - 8
        End With
        With StreepjeLbl
            .Parent = AttachList
            .Text = ""
        End With
        TotaalHoogteInstellen()

        AdresBronAanvullen()
        EditTb.AutoCompleteCustomSource = adresBron

        ' Turns on the Enter handling in Tb_PreviewKeyDown.
        enterTab = True

    End Sub
    Private Sub HeaderIndelen(sender As Object, e As EventArgs) Handles ToPb.SizeChanged, SubjPb.SizeChanged, BccPb.SizeChanged, CcPb.SizeChanged, AttachPb.SizeChanged

        ' Each label is 2 pixels narrower and 1 shorter than its panel, and each text box 4
        ' narrower and 4 shorter. For example, a 300x21 panel gives a 298x20 label and a 296x17
        ' box.
        ToLb.Size = New Size(ToPb.Width - 2, ToPb.Height - 1) : ToTb.Size = New Size(ToPb.Width - 4, ToPb.Height - 4)
        CcLb.Size = New Size(CcPb.Width - 2, CcPb.Height - 1) : CcTb.Size = New Size(CcPb.Width - 4, CcPb.Height - 4)
        BccLb.Size = New Size(BccPb.Width - 2, BccPb.Height - 1) : BccTb.Size = New Size(BccPb.Width - 4, BccPb.Height - 4)
        SubjLb.Size = New Size(SubjPb.Width - 2, SubjPb.Height - 1) : SubjTb.Size = New Size(SubjPb.Width - 4, SubjPb.Height - 4)
        AttachList.Size = New Size(AttachPb.Width - 2, AttachPb.Height - 2)

        ' The caption labels on the left are stacked so each one lines up with its field. Each
        ' caption is offset by the previous panel's height, and the attachment caption also skips
        ' the subject label, the read-receipt box and 3 pixels.
        FromLabel.Top = FromList.Top : ToLabel.Top = FromLabel.Top + FromList.Height + 1 : CcLabel.Top = ToLabel.Top + ToPb.Height : BccLabel.Top = CcLabel.Top + CcPb.Height
        SubjLabel.Top = BccLabel.Top + BccPb.Height : AttachLabel.Top = SubjLabel.Top + SubjLabel.Height + KruisjeLeesbevestiging.Height + 3
        TotaalHoogteInstellen()

    End Sub
    Private Sub TotaalHoogteInstellen()
        If inTro = False Then
            ' The header height is the sum of the five field panels plus the read-receipt box plus
            ' 26. It is not adjusted during the intro.
            HeaderPanel.Height = ToPb.Height + CcPb.Height + BccPb.Height + SubjPb.Height + AttachPb.Height + KruisjeLeesbevestiging.Height + 26
        End If
    End Sub

    '---------------------------------------------------------------------------------------------------------

    Private Sub EditTb_TextChanged(sender As Object, e As EventArgs) Handles EditTb.TextChanged, EditTb.TekstGeplakt
        ' Typing or pasting a comma or semicolon counts as the end of an address, so the text is
        ' handed to AdressenVanEditTbNaarTb.
        If EditTb.Text.Contains(",") OrElse EditTb.Text.Contains(";") Then
            AdressenVanEditTbNaarTb()
        End If
    End Sub
    Private Sub HeaderItemHoogteAanpassen(sender As Object, e As EventArgs) Handles ToTb.TextChanged, CcTb.TextChanged, BccTb.TextChanged, SubjTb.TextChanged, ToTb.ControlAdded, ToTb.ControlRemoved, CcTb.ControlAdded, CcTb.ControlRemoved, BccTb.ControlAdded, BccTb.ControlRemoved
        Dim tb As TextBox = DirectCast(sender, TextBox)
        ' VbLabel is used only for measuring: its width is limited to the box's width before its
        ' height is read. The minimum height is 17.
        VbLabel.MaximumSize = New Size(tb.Width, 0) : VbLabel.Text = tb.Text
        Dim vHg As Integer = Math.Max(VbLabel.Height, 17)
        ' When EditTb sits inside this box, it fills an empty box. Otherwise it docks at the
        ' bottom and adds its 13-pixel row.
        If EditTb.Parent Is tb Then
            If tb.Text = "" Then
                EditTb.Dock = DockStyle.Fill
            Else
                EditTb.Dock = DockStyle.Bottom
                vHg += 13
            End If
        End If
        ' The box's parent's parent is its panel. Setting the panel's height fires SizeChanged,
        ' which runs HeaderIndelen again. For example, one line with EditTb and text gives 17+13,
        ' so the panel becomes 34.
        tb.Parent.Parent.Height = vHg + 4
    End Sub

    '---------------------------------------------------------------------------------------------------------

    Private Sub SaveButton_EnabledChanged(sender As Object, e As EventArgs) Handles SaveButton.EnabledChanged
        ' The Text check avoids refreshing the status strip when the label already reads "Compose
        ' mail".
        If SaveButton.Enabled AndAlso StatusLbl1.Text <> "Compose mail" Then
            StatusLbl1.Text = "Compose mail"
            StatusStrip1.Refresh()
        End If
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Private Function FromListInvullingEnIndex(ByVal keuzeTxt As String) As Integer

        With FromList
            Try
                ' Text that does not parse as a mail address returns -1 and changes nothing.
                ' Otherwise the index is selected, which fires SelectedIndexChanged, and the
                ' item's text is rewritten.
                Dim tAdr As New MailAddress(keuzeTxt)
                Dim ind As Integer = FromListIndexIs(tAdr)
                .SelectedIndex = ind
                FromListInstellen(tAdr, ind)
                Return ind
            Catch ex As Exception
            End Try
        End With
        Return -1

    End Function
    Private Function FromListIndexIs(ByVal tAdr As MailAddress) As Integer

        Dim adr As String = tAdr.Address
        With FromList
            ' The first item containing the bare address wins. When none matches, the result is 0,
            ' so an unknown address lands on the first account.
            For Each xS As String In .Items
                If xS.Contains(adr) Then
                    Return .Items.IndexOf(xS)
                End If
            Next
        End With
        Return 0

    End Function
    Private Sub FromListInstellen(ByVal tAdr As MailAddress, ByVal t As Integer)

        ' The address in its display form, with quotation marks removed, replaces the item only
        ' when it differs. The caret is then put at the end.
        Dim adr As String = tAdr.ToString.Replace(Chr(34), "")
        With FromList
            If adr <> .Items(t) Then
                .Items(t) = adr
                .Text = adr
                .SelectionStart = .Text.Length + 1
                .Refresh()
            End If
        End With

    End Sub

    Private Sub FromList_DropDown(sender As Object, e As EventArgs) Handles FromList.DropDown
        FromList.Cursor = Cursors.Hand
    End Sub
    Private Sub FromList_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromList.DropDownClosed
        With FromList
            .Cursor = Cursors.IBeam
            Try
                .Focus()
                .SelectionStart = .Text.Length
                .SelectionLength = 0
            Catch ex As Exception
            End Try
        End With
    End Sub
    Private Sub FromList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromList.SelectedIndexChanged
        With FromList
            Try
                .Focus()
                .SelectionStart = .Text.Length
                .SelectionLength = 0
            Catch ex As Exception
            End Try
        End With
        ' For a draft that already exists, changing the sender sets the draft's file path to that
        ' account's "OUT New" folder and moves the draft folder there.
        If bestaandConcept = True Then
            inFO1.GrRgl.FilePdData = dataPath & "My e-mail\E-mail accounts\" & accSett(2, FromList.SelectedIndex) & "\OUT New\"
            ConceptVerplaatsen()
        End If
    End Sub
    Private Sub FromList_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FromList.MouseMove
        ' The pointer shows a hand only over the rightmost strip, as wide as a scrollbar, where
        ' the drop-down button sits.
        FromList.Cursor = IIf(e.X > FromList.Width - SystemInformation.VerticalScrollBarWidth, Cursors.Hand, Cursors.IBeam)
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Private Sub Tb_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles FromList.PreviewKeyDown, ToTb.PreviewKeyDown, CcTb.PreviewKeyDown, BccTb.PreviewKeyDown, SubjTb.PreviewKeyDown

        ' With Enter, overSlaan makes the following KeyPress be swallowed, and IsInputKey keeps
        ' the key with this control. Enter in FromList calls Verder(1), which skips the sender
        ' check, and Enter anywhere else calls Verder(2), which also skips the To check.
        If enterTab = True Then
            If e.KeyData = Keys.Enter Then
                overSlaan = True
                e.IsInputKey = True
                If sender Is FromList Then
                    Verder(1)
                    FromList.SelectionStart = FromList.Text.Length + 1
                Else
                    Verder(2)
                End If
            ElseIf e.KeyData = Keys.Tab Then
                If sender Is FromList Then FromList.SelectionStart = FromList.Text.Length + 1

            ElseIf e.KeyData = Keys.Down Then
                ' Down on the last line of aTb, or Right at its end, moves into EditTb. This tests
                ' aTb, whichever field raised the event.
                If aTb.GetLineFromCharIndex(aTb.SelectionStart) = aTb.GetLineFromCharIndex(aTb.TextLength) Then
                    NaarEditTb(False)
                    e.IsInputKey = True
                End If
            ElseIf e.KeyData = Keys.Right Then
                If aTb.SelectionStart = aTb.TextLength Then
                    NaarEditTb(False)
                    e.IsInputKey = True
                End If
            End If
        End If

    End Sub
    Private Sub Tb_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FromList.KeyPress, ToTb.KeyPress, CcTb.KeyPress, BccTb.KeyPress, SubjTb.KeyPress
        ' The flag applies to one key press only, so it is reset right away.
        e.Handled = overSlaan
        overSlaan = False
    End Sub
    ''' <summary>
    ''' Focuses the first empty field in the order From, To, Subject. gaNaar skips earlier fields,
    ''' but Subject is always checked. When all are filled, focus goes to the body and a Tab is
    ''' sent. For example, Verder(2) with To empty and Subject filled goes to the body.
    ''' </summary>
    Private Sub Verder(Optional gaNaar As Integer = 0)
        If inTro = False Then
            If FromList.Text = "" AndAlso gaNaar <= 0 Then
                FromList.Focus()
            ElseIf ToTb.Text = "" AndAlso gaNaar <= 1 Then
                ToTb.Focus()
            ElseIf SubjTb.Text = "" Then
                SubjTb.Focus()
            Else
                WB.Focus() : ZendTab()
            End If
        End If
    End Sub
    Private Sub ZendTab()
        Try
            ' The window is activated first so that SendKeys reaches it and not another window.
            Activate() : SendKeys.Send("{TAB}") : WB.AutoScrollOffset = New Point(0, 0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------------
    Private Sub EditTb_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EditTb.MouseDown
        If EditTb.Parent Is aTb Then EditTb.Focus()
    End Sub
    Private Sub Tb_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToTb.MouseDown, CcTb.MouseDown, BccTb.MouseDown
        ' The first click on the box that holds fTb focuses fTb, then fTb is reset to NepTb, so
        ' this happens only once.
        If sender Is fTb.Parent Then fTb.Focus() : fTb = NepTb
    End Sub
    Private Sub NaarEditTb(Optional vanAtb As Boolean = False)
        If EditTb.Parent Is aTb AndAlso aTb.Focused Then
            EditTb.Focus()
        End If
    End Sub
    Private Sub NaarAtb()
        If EditTb.Parent Is aTb Then
            ' Focus returns from EditTb to aTb only when aTb already has text.
            If aTb.Text <> "" AndAlso EditTb.Focused Then
                aTb.Focus()
            End If
        End If
    End Sub

    '################################################################################

#End Region

End Class '------------------------------------------------------------------------------------
