''' <summary>
''' Tests the compose window end to end: a new mail with Cc, Bcc, attachments, priority and
''' signature; reply, reply-all and forward; a saved concept reopened and sent; refused or failed
''' sends; and a read receipt. Each test runs inside Apart and starts the main window through
''' Hoofdvenster, which waits for the first mail check before the test acts. Opstellen, Heropenen or
''' Schrijfvenster then yields the compose form, and the private helpers below act on it. Non-public
''' fields and handlers are reached by reflection through Vak, Veld and Roep. Verzonden reads a sent
''' mail back from "OUT new\sent" and parses it with MimeKit, after dropping the program's own first
''' line.
''' </summary>
Public Class ComposeTests
    ''' <summary>
    ''' A multipart/mixed mail with a plain-text part and a base64 attachment named lijst.txt, two
    ''' To addresses and one Cc. The read receipt test adds a Return-Receipt-To header by inserting
    ''' it in front of "Subject:".
    ''' </summary>
    Private Const Prijzen As String = "From: Anna <anna@example.org>" & vbCrLf & "To: tester@example.org, dirk@example.org" & vbCrLf &
        "Cc: bob@example.org" & vbCrLf & "Subject: Prijzen" & vbCrLf & "Date: Wed, 3 Jan 2024 10:00:00 +0000" & vbCrLf &
        "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/mixed; boundary=""GRENS""" & vbCrLf & vbCrLf & "--GRENS" & vbCrLf &
        "Content-Type: text/plain; charset=utf-8" & vbCrLf & vbCrLf & "Zie de prijslijst in de bijlage." & vbCrLf & "--GRENS" & vbCrLf &
        "Content-Type: text/plain; name=""lijst.txt""" & vbCrLf & "Content-Disposition: attachment; filename=""lijst.txt""" & vbCrLf &
        "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "a2l3aSBraXdpIGtpd2k=" & vbCrLf & "--GRENS--" & vbCrLf

    <Fact>
    Public Sub NewMailIsSentWithCcBccAttachmentAndPriority()
        Apart(Sub()
                  ' Clears the mail store before anything is sent, so that the final
                  ' Assert.Empty(MailFiles()) and the single file Verzonden expects depend only on
                  ' this test.
                  MaildirLegen()
                  Dim bijlage As String = Path.Combine(Thuis, "offerte.pdf")
                  File.WriteAllText(bijlage, "%PDF-1.4 proef")
                  Dim handtekening As String = Path.Combine(Thuis, "handtekening.html")
                  File.WriteAllText(handtekening, "<html><head><style>.naam {font-weight:bold}</style></head><body bgcolor=""#ffffcc"">Groet, <span class=""naam"">Tester</span></body></html>")
                  ' Passing the signature path makes Hoofdvenster store it in the account settings
                  ' before the window starts, so the compose window picks it up.
                  Dim hoofd As Form1 = Hoofdvenster(handtekening)
                  Dim c As Form1 = Opstellen(hoofd, hoofd.NewButton)
                  Assert.Equal("Tester <tester@example.org>", c.FromList.Text)
                  ' One text with a valid address and a piece of text that is not an address, to
                  ' see how the field splits them.
                  Adres(c, "ToTb", "Anna <anna@example.org>, geen adres;")
                  ' Only the valid address is moved into ToTb, with a ";" after it.
                  Assert.Equal("Anna <anna@example.org>;", Vak(c, "ToTb").Text)
                  Assert.Equal("geen adres", Vak(c, "EditTb").Text)
                  Vak(c, "EditTb").Text = ""
                  Adres(c, "CcTb", "bob@example.org;")
                  Adres(c, "BccTb", "carla@example.org;")
                  ' The user takes the ";" off in the box itself.
                  Vak(c, "BccTb").Text = "carla@example.org"
                  Vak(c, "SubjTb").Text = "Offerte"
                  Typ(c, "<p>Hierbij de offerte.</p>")
                  Bijvoegen(c, bijlage)
                  Dim extra As String = Path.Combine(Thuis, "extra.txt")
                  File.WriteAllText(extra, "weg")
                  Slepen(c, extra)
                  ' The third row is a total: 17 bytes is the 14 characters of "%PDF-1.4 proef"
                  ' plus the 3 of "weg".
                  Assert.Equal({"14 bytes", "3 bytes", "17 bytes"}, c.AttachList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray)
                  c.AttachList.Items(1).Selected = True
                  Dim menu As ContextMenuStrip = c.ContextMenuStrip2
                  ' The menu is shown first so that its items get real Bounds; without this, the
                  ' point computed below would not fall on the item.
                  menu.Show(c.AttachList, New Drawing.Point(5, 5))
                  Dim r As Drawing.Rectangle = menu.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "remove selected item").Bounds
                  ' The handler is given a mouse point inside the bounds of "remove selected
                  ' item", not the item itself, so the point must lie within those bounds.
                  Roep(c, "ContextMenuStrip2_MouseClick", menu, New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0))
                  ' After removing Items(1), Assert.Single shows that one item is left, the PDF,
                  ' and that no total row stays in Items.
                  Assert.Equal(bijlage, Assert.Single(c.AttachList.Items.Cast(Of ListViewItem)).Text)
                  c.KruisjePrio.Checked = True
                  c.SendButton.PerformClick()
                  ' A successful send closes the compose window; the 60 lets the SMTP exchange
                  ' take longer than the default wait.
                  Wacht(Function() c.IsDisposed, 60)

                  Dim m As MimeKit.MimeMessage = Verzonden()
                  Assert.Equal("Offerte", m.Subject)
                  ' To holds only the address that reached ToTb, formatted by MimeKit with the
                  ' display name quoted.
                  Assert.Equal("""Anna"" <anna@example.org>", m.To.ToString)
                  Assert.Equal("bob@example.org", m.Cc.ToString)
                  Assert.Equal("anna@example.org, bob@example.org, carla@example.org, tester@example.org", m.Headers("X-RcptTo"))
                  Assert.Equal(MimeKit.MessageImportance.High, m.Importance)
                  Assert.Contains("<p>Hierbij de offerte.</p></section>", m.HtmlBody)
                  ' The account's signature, its body's colour as the style of its section.
                  Dim id As String = Text.RegularExpressions.Regex.Match(m.HtmlBody, "<section id=""(palehtek\d+)"" bgcolor=""#ffffcc"">Groet, <span class=""naam"">Tester</span></section>").Groups(1).Value
                  Assert.NotEqual("", id)
                  ' The signature's own style block is kept, followed by a new rule that gives
                  ' that section id the signature's background colour.
                  Assert.Matches("<style>.naam {font-weight:bold}</style>\s*<style> #" & id & " +\{ +background-color:#ffffcc; +\} +</style>", m.HtmlBody)
                  Dim a As MimeKit.MimePart = Assert.Single(m.Attachments.OfType(Of MimeKit.MimePart))
                  Assert.Equal("offerte.pdf", a.FileName)
                  Assert.Equal("application/pdf", a.ContentType.MimeType)
                  ' Nothing may be left over after a successful send.
                  Assert.Empty(MailFiles())
              End Sub)
    End Sub

    <Fact>
    Public Sub ReplyReplyAllAndForwardFillTheFieldsFromTheMail()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  ' The mail is written before the main window starts, so the first mail check
                  ' finds it in "IN new".
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "m.eml"), Prijzen)
                  Dim hoofd As Form1 = Hoofdvenster()

                  Dim c As Form1 = Opstellen(hoofd, hoofd.ReplySenderButton)
                  ' Reply sender: only From goes into To, Cc stays empty, "RE: " is put before the
                  ' subject, the quoted text is kept and the attachment is dropped.
                  Assert.Equal({"Anna <anna@example.org>;", "", "RE: Prijzen"}, {Vak(c, "ToTb").Text, Vak(c, "CcTb").Text, Vak(c, "SubjTb").Text})
                  Assert.Contains("Zie de prijslijst in de bijlage.", Tekst(c).Text)
                  Assert.Equal(0, c.AttachList.Items.Count)
                  c.Close()

                  c = Opstellen(hoofd, hoofd.ReplyAllButton)
                  ' Reply-all adds the other To address but leaves out the account's own address,
                  ' and keeps the Cc address in Cc.
                  Assert.Equal({"Anna <anna@example.org>; dirk@example.org;", "bob@example.org;", "RE: Prijzen"},
                               {Vak(c, "ToTb").Text, Vak(c, "CcTb").Text, Vak(c, "SubjTb").Text})
                  c.Close()

                  c = Opstellen(hoofd, hoofd.ForwardButton)
                  Assert.Equal({"", "FW: Prijzen"}, {Vak(c, "ToTb").Text, Vak(c, "SubjTb").Text})
                  Assert.Contains("Zie de prijslijst in de bijlage.", Tekst(c).Text)
                  ' Forward leaves To empty and carries the attachment as a file on disk, whose
                  ' path is the item's Text.
                  Dim item As ListViewItem = Assert.Single(c.AttachList.Items.Cast(Of ListViewItem))
                  Assert.Equal("kiwi kiwi kiwi", File.ReadAllText(item.Text))
                  ' Backslashes are turned into "/" so GetFileName finds the name whichever
                  ' separator the path uses.
                  Assert.Equal("lijst.txt", Path.GetFileName(item.Text.Replace("\", "/")))
              End Sub)
    End Sub

    <Fact>
    Public Sub SavedConceptReopensWithItsFieldsAndIsSent()
        Apart(Sub()
                  MaildirLegen()
                  Dim bijlage As String = Path.Combine(Thuis, "plan.txt")
                  File.WriteAllText(bijlage, "stap een")
                  Dim hoofd As Form1 = Hoofdvenster()
                  Dim c As Form1 = Opstellen(hoofd, hoofd.NewButton)
                  Adres(c, "ToTb", "anna@example.org;")
                  Vak(c, "SubjTb").Text = "Plan"
                  Typ(c, "<p>Het plan.</p>")
                  Bijvoegen(c, bijlage)
                  c.KruisjePrio.Checked = True
                  c.SaveButton.PerformClick()
                  Wacht(Function() c.StatusLbl1.Text = "concept saved")
                  ' Saving creates a folder in "OUT new" named with a "_paleconcept.eml" suffix,
                  ' and copies the attachment into it.
                  Dim concept As String = Assert.Single(Directory.GetDirectories(Map("E-mail accounts", "Werk", "OUT new"), "*_paleconcept.eml"))
                  Assert.Equal("stap een", File.ReadAllText(Path.Combine(concept, "plan.txt")))
                  c.Close()
                  Wacht(Function() c.IsDisposed)

                  ' Reopens the concept through the grid's context menu, as a user would.
                  c = Heropenen(hoofd)
                  Assert.Equal({"anna@example.org;", "Plan"}, {Vak(c, "ToTb").Text, Vak(c, "SubjTb").Text})
                  Assert.True(c.KruisjePrio.Checked)
                  Assert.False(c.KruisjeLeesbevestiging.Checked)
                  Assert.Contains("<p>Het plan.</p>", Tekst(c).Text)
                  ' The reopened attachment points at the copy inside the concept folder, not at
                  ' the original file.
                  Assert.Equal(Path.Combine(concept, "plan.txt"), Assert.Single(c.AttachList.Items.Cast(Of ListViewItem)).Text.Replace("\", "/"))
                  c.SendButton.PerformClick()
                  Wacht(Function() c.IsDisposed, 60)

                  Dim m As MimeKit.MimeMessage = Verzonden()
                  Assert.Equal("Plan", m.Subject)
                  Assert.Equal(MimeKit.MessageImportance.High, m.Importance)
                  Assert.Contains("<p>Het plan.</p>", m.HtmlBody)
                  Assert.Equal("plan.txt", Assert.Single(m.Attachments.OfType(Of MimeKit.MimePart)).FileName)
                  ' Sending the reopened concept removes its folder.
                  Assert.False(Directory.Exists(concept))
              End Sub)
    End Sub

    <Fact>
    Public Sub SendingWithoutFromOrRecipientsIsRefusedAndAFailedSendKeepsTheMail()
        Apart(Sub()
                  MaildirLegen()
                  Dim hoofd As Form1 = Hoofdvenster()
                  Dim c As Form1 = Opstellen(hoofd, hoofd.NewButton)
                  Dim meldingen As New List(Of String)
                  AddHandler c.StatusLbl1.TextChanged, Sub() meldingen.Add(c.StatusLbl1.Text)
                  Vak(c, "SubjTb").Text = "Leeg"

                  c.SendButton.PerformClick()
                  Wacht(Function() c.StatusLbl1.Text = "Compose mail...")
                  Assert.Contains("""to"" and ""cc"" and ""bcc"" are all empty...   ", meldingen)
                  ' A refused send leaves the button enabled, so the user can correct the mail and
                  ' try again.
                  Assert.True(c.SendButton.Enabled)

                  ' No subject and an emptied editor.
                  Vak(c, "SubjTb").Text = "" : Tekst(c).Text = ""
                  meldingen.Clear()
                  c.SendButton.PerformClick()
                  Wacht(Function() c.StatusLbl1.Text = "Compose mail...")
                  Assert.Contains("message is empty (no text, no subject)...   ", meldingen)
                  Vak(c, "SubjTb").Text = "Leeg"

                  Dim van As String = c.FromList.Text
                  c.FromList.Text = ""
                  Adres(c, "ToTb", "anna@example.org;")
                  meldingen.Clear()
                  c.SendButton.PerformClick()
                  Wacht(Function() c.StatusLbl1.Text = "Compose mail...")
                  Assert.Contains("""from"" is empty...   ", meldingen)

                  ' A From of no account (typed, which on Windows leaves no item selected) has no concept
                  ' folder: saving says so and the mail stays.
                  c.FromList.SelectedIndex = -1 : c.FromList.Text = "ander@example.org"
                  ' BijMsgBox answers the next message box with OK. The function it returns gives
                  ' that box's text, and gives Nothing until the box has appeared.
                  Dim melding As Func(Of String) = BijMsgBox("OK")
                  c.SaveButton.PerformClick()
                  Wacht(Function() melding() IsNot Nothing)
                  Even()
                  Assert.False(c.IsDisposed)
                  Assert.NotEqual("concept saved", c.StatusLbl1.Text)

                  ' The account's SMTP server does not answer: the server's message, and the mail stays.
                  c.FromList.Text = van
                  accSett(14, 0) = "1"
                  c.SendButton.PerformClick()
                  ' The failed attempt is over once SendButton is enabled again; a success would
                  ' have closed the window instead.
                  Wacht(Function() c.SendButton.Enabled, 30)
                  Assert.StartsWith("transmission failed, message not sent:  (", c.StatusLbl1.Text)
                  Assert.False(c.IsDisposed)
                  ' The typed recipients survive the failure.
                  Assert.Equal("anna@example.org;", Vak(c, "ToTb").Text)
                  Assert.Empty(MailFiles())
              End Sub)
    End Sub

    <Fact>
    Public Sub ReadReceiptIsOfferedAndSentLikeAMail()
        Apart(Sub()
                  MaildirLegen()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  ' The receipt header makes the program offer a read receipt as soon as the mail
                  ' is selected.
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "m.eml"), Prijzen.Replace("Subject:", "Return-Receipt-To: anna@example.org" & vbCrLf & "Subject:"))
                  Dim hoofd As Form1 = Hoofdvenster()
                  KlikMap(hoofd, "My e-mail\E-mail accounts\Werk\IN new")
                  hoofd.GRID.CurrentCell = hoofd.GRID.Rows(0).Cells("afz")
                  ' No button is clicked: selecting the row opens the receipt's compose window by
                  ' itself.
                  Dim c As Form1 = Schrijfvenster()
                  Assert.Equal({"Leesbevestiging", "Anna <anna@example.org>;", "notification Of receipt: Prijzen"}, {c.Name, Vak(c, "ToTb").Text, Vak(c, "SubjTb").Text})
                  Assert.Contains("Your message below was received In good order.", Tekst(c).Text)
                  c.SendButton.PerformClick()
                  Wacht(Function() c.IsDisposed, 60)
                  Assert.Equal("notification Of receipt: Prijzen", Verzonden().Subject)
                  ' The grid's leesbev cell records that the receipt was sent.
                  Assert.StartsWith("sent notif ", CStr(hoofd.GRID.Rows(0).Cells("leesbev").Value))
              End Sub)
    End Sub

    ' The main window with the account "Werk" on the test servers (with this signature file), once its
    ' first mail check is done.
    Private Shared Function Hoofdvenster(Optional ByVal handtekening As String = "") As Form1
        TestAccountZetten(1, "Werk")
        If handtekening <> "" Then
            ' Stores the signature path, and "-1" in the next setting, in the application's saved
            ' settings for the first account.
            SaveSetting(Application.ProductName, "SysAccount1", "17", handtekening)
            SaveSetting(Application.ProductName, "SysAccount1", "18", "-1")
        End If
        Dim f As Form1 = StartHoofdvenster()
        ' The first check is over once PaleMsgIds.lst exists and the form's mailBeziG flag is
        ' False; tests that act earlier would race it.
        Wacht(Function() File.Exists(Map("E-mail accounts", "Werk", "PaleMsgIds.lst")) AndAlso Not CBool(Veld(f, "mailBeziG")), 30)
        Return f
    End Function


    ' The compose window once it stands.
    Private Shared Function Schrijfvenster() As Form1
        Dim c As Form1 = Nothing
        Wacht(Function()
                  ' Finds the compose form by its status text, skipping SysForm and any form that
                  ' is not yet visible.
                  c = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(x) x.Name <> "SysForm" AndAlso x.Visible AndAlso x.StatusLbl1.Text.StartsWith("Compose mail"))
                  Return c IsNot Nothing
              End Function)
        ' Lets the new form finish its pending window messages before the caller uses its fields.
        Even()
        Return c
    End Function

    ' Opens "IN new" and its first mail when there is one, then clicks knop; gives the compose window.
    Private Shared Function Opstellen(ByVal f As Form1, ByVal knop As Button) As Form1
        KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
        ' With an empty folder, no row is selected and the button is clicked straight away.
        If f.GRID.RowCount > 0 Then
            f.GRID.CurrentCell = f.GRID.Rows(0).Cells("afz")
            ' Waits until the mail is loaded and the background worker is idle, so reply and
            ' forward use this mail's contents.
            Wacht(Function() f.PrintButton.Visible AndAlso Not f.BW.IsBusy)
        End If
        Wacht(Function() knop.Visible)
        knop.PerformClick()
        Return Schrijfvenster()
    End Function

    ' Opens "OUT new" and its concept with "open in edit/send-window" from the grid's context menu.
    Private Shared Function Heropenen(ByVal f As Form1) As Form1
        KlikMap(f, "My e-mail\E-mail accounts\Werk\OUT new")
        ' The folder must hold exactly the one concept, loaded, before its row is picked.
        Wacht(Function() f.GRID.RowCount = 1 AndAlso Not f.BW.IsBusy)
        Dim r As Drawing.Rectangle = f.GRID.GetCellDisplayRectangle(f.GRID.Columns("afz").Index, 0, False)
        Dim m As New MouseEventArgs(MouseButtons.Right, 1, r.X + 5, r.Y + r.Height \ 2, 0)
        ' Move then a right-button down, at the row's afz cell, so the grid handlers see row 0 as
        ' the row under the mouse before the menu is used.
        Roep(f, "GRID_MouseMove", f.GRID, m)
        Roep(f, "GRID_MouseDown", f.GRID, m)
        f.ContextMenuStrip1.Show(f.GRID, m.Location)
        ' Only the visible item counts, because the same menu also holds entries that are hidden
        ' for this folder.
        Dim item As ToolStripItem = f.ContextMenuStrip1.Items.Cast(Of ToolStripItem).Single(Function(i) i.Visible AndAlso i.Text = "open in edit/send-window")
        Roep(f, "ContextMenuStrip1_MouseClick", f.ContextMenuStrip1, New MouseEventArgs(MouseButtons.Left, 1, item.Bounds.X + 5, item.Bounds.Y + 5, 0))
        Return Schrijfvenster()
    End Function

    Private Shared Function Vak(ByVal c As Form1, ByVal naam As String) As TextBox
        ' Reads a non-public instance property by name. A wrong name makes GetProperty return
        ' Nothing, and the call then fails with a NullReferenceException.
        Return CType(GetType(Form1).GetProperty(naam, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(c), TextBox)
    End Function

    ' Types addresses in the box that an address field hosts once it has the focus.
    Private Shared Sub Adres(ByVal c As Form1, ByVal veldNaam As String, ByVal tekst As String)
        ' The address fields host EditTb only while they have focus, so the form is activated and
        ' the field focused before any text is written.
        c.Activate()
        Vak(c, veldNaam).Focus()
        Even(100)
        Vak(c, "EditTb").Text = tekst
        Even(100)
    End Sub

    ' The editable box that the web view shows the editor page's textarea in.
    Private Shared Function Tekst(ByVal c As Form1) As TextBox
        ' Uses the first TextBox among the web view control's children.
        Return CType(Veld(c, "_WB"), Control).Controls.OfType(Of TextBox).First
    End Function

    ' Types html into the editor box, before the end of its last section.
    Private Shared Sub Typ(ByVal c As Form1, ByVal html As String)
        Dim e As TextBox = Tekst(c)
        ' The text is typed before the last "</section>"; if the editor holds no section,
        ' LastIndexOf gives -1 and setting SelectionStart fails.
        e.SelectionStart = e.Text.LastIndexOf("</section>")
        e.SelectedText = html
    End Sub

    ' "select attachment(s)", the file typed in the file dialog, "Open".
    Private Shared Sub Bijvoegen(ByVal c As Form1, ByVal pad As String)
        ' The handler is registered before AttachButton is clicked, because the file dialog is
        ' modal and would block the click otherwise.
        BijVenster(Of Form)(Sub(d)
                                Dim alle As New List(Of Control)
                                Dim verzamel As Action(Of Control) = Sub(x)
                                                                         alle.Add(x)
                                                                         For Each k As Control In x.Controls : verzamel(k) : Next
                                                                     End Sub
                                verzamel(d)
                                ' Of all controls collected recursively, the file name box is the
                                ' plain ComboBox in DropDown style.
                                alle.OfType(Of ComboBox).First(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown AndAlso x.GetType Is GetType(ComboBox)).Text = pad
                                alle.OfType(Of Button).First(Function(x) x.Text.Replace("&", "") = "Open").PerformClick()
                            End Sub, Function(d) d.GetType.Name = "DialogForm")
        c.AttachButton.PerformClick()
        Even()
    End Sub

    ' Drops the file on the attachment list, as from a file manager.
    Private Shared Sub Slepen(ByVal c As Form1, ByVal pad As String)
        ' A point near the bottom edge of the list, in screen coordinates as DragEventArgs carries
        ' them.
        Dim p As Drawing.Point = c.AttachList.PointToScreen(New Drawing.Point(5, c.AttachList.Height - 2))
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {pad}), 0, p.X, p.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        ' One DragEventArgs goes through all three handlers, so the Effect set on enter or over is
        ' still there for the drop.
        For Each stap As String In {"AttachList_DragEnter", "AttachList_DragOver", "AttachList_DragDrop"}
            Roep(c, stap, c.AttachList, e)
        Next
    End Sub

    ' The one mail in "OUT new\sent", as aiosmtpd received it (the program writes its own line above it).
    Private Shared Function Verzonden() As MimeKit.MimeMessage
        Dim brief As String = File.ReadAllText(Assert.Single(Directory.GetFiles(Map("E-mail accounts", "Werk", "OUT new", "sent"), "*.eml")))
        Assert.StartsWith("PaleInfo:", brief)
        ' Everything after the first line feed is parsed. If there were no line feed, IndexOf
        ' would give -1, and -1 + 1 = 0 would keep the whole text.
        Return MimeKit.MimeMessage.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes(brief.Substring(brief.IndexOf(vbLf) + 1))))
    End Function
End Class
