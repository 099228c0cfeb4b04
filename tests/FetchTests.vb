''' <summary>
''' Runs the program's mail fetch end to end against local test servers. Each test fills the server,
''' either by SMTP sends (Sturen) or by MailZetten, and starts the main window on account "Werk". It
''' then triggers a check, either through the tree's context menu (NuOphalen) or by backdating the
''' account's last-check time so the timer fires. Finally it inspects the files saved in IN new, the
''' grid, the status bar, and what MailFiles reports is still on the server. Each saved mail opens
''' with a "PaleInfo:" line split by Chr(&amp;H1D); field 5 is the subject, 3 the sender and 2 the
''' attachment mark.
''' </summary>
Public Class FetchTests
    ''' <summary>
    ''' Formatted with the invariant culture so day and month names are English on any machine; the
    ''' time is converted to UTC because the offset is written as a fixed "+0000". Being Shared
    ''' ReadOnly, it is computed once and reused by every mail built here.
    ''' </summary>
    Private Shared ReadOnly Nu As String = Now.ToUniversalTime.ToString("ddd, d MMM yyyy HH:mm:ss +0000", Globalization.CultureInfo.InvariantCulture)

    ' Five kinds of mail as they come from outside; only the last carries a Message-ID.
    Private Shared Function Soorten() As String()
        ' The header block ends with a CRLF but no blank line, so each kind can still add its own
        ' Content-Type headers before the blank line that opens its body.
        Dim kop = Function(van As String, onderwerp As String) "From: " & van & vbCrLf & "To: tester@example.org" & vbCrLf &
                      "Subject: " & onderwerp & vbCrLf & "Date: " & Nu & vbCrLf & "MIME-Version: 1.0" & vbCrLf
        ' The fifth kind has RFC 2047 encoded-word sender and subject, one in UTF-8 base64 and one
        ' in ISO-8859-1 quoted-printable; FetchingAgainStoresNothingTwice expects their decoded
        ' forms in the saved info line.
        Return {
            kop("Anna <anna@example.org>", "Platte brief") & vbCrLf & "Een appel per dag." & vbCrLf,
            kop("bob@example.org", "Html brief") & "Content-Type: text/html; charset=utf-8" & vbCrLf & vbCrLf & "<p>Een <b>peer</b></p>" & vbCrLf,
            kop("carla@example.org", "Twee vormen") & "Content-Type: multipart/alternative; boundary=""A""" & vbCrLf & vbCrLf &
                "--A" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "Kiwi" & vbCrLf & "--A" & vbCrLf &
                "Content-Type: text/html" & vbCrLf & vbCrLf & "<p>Kiwi</p>" & vbCrLf & "--A--" & vbCrLf,
            kop("dirk@example.org", "Met bijlage") & "Content-Type: multipart/mixed; boundary=""G""" & vbCrLf & vbCrLf &
                "--G" & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & "Zie bijlage." & vbCrLf & "--G" & vbCrLf &
                "Content-Type: text/plain; name=""notes.txt""" & vbCrLf & "Content-Disposition: attachment; filename=""notes.txt""" & vbCrLf &
                "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "a2l3aQ==" & vbCrLf & "--G--" & vbCrLf,
            kop("=?UTF-8?B?w4lsaXNl?= <elise@example.org>", "=?ISO-8859-1?Q?Groeten_uit_Z=FCrich?=") &
                "Message-ID: <groeten.1@example.org>" & vbCrLf & vbCrLf & "Tot ziens." & vbCrLf}
    End Function

    ' The program with account "Werk" on the test servers, once the timer's first check at the start is done.
    Private Shared Function Starten(ParamArray velden() As String) As Form1
        ' Empties the test server's store so that mail left by an earlier test is not fetched.
        MaildirLegen()
        TestAccountZetten(1, "Werk")
        ' velden holds key/value pairs written into the SysAccount1 settings before the window
        ' starts; the tests that pass "22","-1" are the ones that expect the server to keep its
        ' copies. An odd count throws at velden(i + 1).
        For i As Integer = 0 To velden.Length - 1 Step 2
            SaveSetting(Application.ProductName, "SysAccount1", velden(i), velden(i + 1))
        Next
        Dim f As Form1 = StartHoofdvenster()
        ' The last row of accSett holds the time of the last check (the timer test backdates it),
        ' so a non-empty value plus Klaar means the start-up check has finished and will not
        ' overlap the test's own check.
        Wacht(Function() accSett(UBound(accSett), 0) <> "" AndAlso Klaar(f), 30)
        Return f
    End Function

    Private Shared Function Klaar(ByVal f As Form1) As Boolean
        ' Busy while either the form's mailBeziG flag is set or its mail BackgroundWorker still
        ' runs; both must be clear.
        Return Not CBool(Veld(f, "mailBeziG")) AndAlso Not CType(Veld(f, "_BWmail"), ComponentModel.BackgroundWorker).IsBusy
    End Function

    ' "check for new e-mail now!" in the context menu of "E-mail accounts" in the tree, as the mouse does it.
    Private Shared Sub NuOphalen(ByVal f As Form1)
        Dim tree As Control = Veld(f, "_TREE")
        Dim n As TreeNode = Knoop("My e-mail\E-mail accounts")
        ' Five pixels inside the node's left edge, at half its height, so the mouse handlers
        ' resolve this node.
        Dim p As New Drawing.Point(n.Bounds.Left + 5, n.Bounds.Top + n.Bounds.Height \ 2)
        Roep(f, "TREE_MouseMove", tree, New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        ' Move and right mouse-down go first, as with a real mouse, so the handlers see the
        ' pointer on this node before the menu opens.
        Roep(f, "TREE_MouseDown", tree, New MouseEventArgs(MouseButtons.Right, 1, p.X, p.Y, 0))
        f.ContextMenuStrip1.Show(tree, p)
        Dim r As Drawing.Rectangle = f.CheckForNewEmailNowToolStripMenuItem.Bounds
        ' Remembered before the click so that the wait can tell this check's status message from
        ' an earlier one.
        Dim vorige As Date = mailMsgTijd
        Roep(f, "ContextMenuStrip1_MouseClick", f.ContextMenuStrip1, New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0))
        ' The check ends with its message in the status bar.
        Wacht(Function() Klaar(f) AndAlso mailMsgTijd <> vorige, 30)
    End Sub

    Private Shared Function Opgehaald() As String()
        ' a.eml is the mail some tests write by hand; leaving it out keeps only mails the program
        ' fetched.
        Return Directory.GetFiles(Map("E-mail accounts", "Werk", "IN new"), "*.eml").Where(Function(b) Path.GetFileName(b) <> "a.eml").ToArray
    End Function

    Private Shared Sub Sturen(ByVal van As String, ByVal onderwerp As String)
        ' The Message-ID joins the subject without spaces and Now.Ticks, so two sends with the
        ' same subject still get distinct IDs.
        Assert.True(New SMTP().SendEMail(New MailAddress(van), "tester@example.org", onderwerp, "<p>Hallo</p>", "127.0.0.1",
                                         "<" & onderwerp.Replace(" ", "") & "." & Now.Ticks & "@example.org>", smtpPort:=SmtpPoort))
    End Sub

    <Fact>
    Public Sub SentMailArrivesInInNewAndTheOpenGrid()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
                  File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml"), "From: a@example.org" & vbCrLf & "Subject: Oud" & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                  Dim f As Form1 = Starten()
                  Dim n As TreeNode = Knoop("My e-mail\E-mail accounts\Werk\IN new")
                  Dim p As New Drawing.Point(n.Bounds.Left + 5, n.Bounds.Top + n.Bounds.Height \ 2)
                  Roep(f, "TREE_MouseMove", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
                  ' Opening IN new first means the fetched mails must reach a grid that is already
                  ' shown.
                  Roep(f, "TREE_MouseClick", Veld(f, "_TREE"), New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
                  Wacht(Function() f.GRID.RowCount = 1 AndAlso Not f.BW.IsBusy)
                  Sturen("afzender@example.org", "Een") : Sturen("afzender@example.org", "Twee")

                  NuOphalen(f)
                  ' Three rows means the old mail plus both fetched ones, added without reopening
                  ' the folder.
                  Wacht(Function() f.GRID.RowCount = 3)
                  ' Every cell of every row is flattened to text, and & "" turns Nothing into "",
                  ' so the test need not know which column holds the subject.
                  Dim onderwerpen = f.GRID.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) c.Value & "").ToList
                  Assert.Contains("Een", onderwerpen) : Assert.Contains("Twee", onderwerpen)
                  Dim brieven As String() = Opgehaald()
                  Assert.Equal(2, brieven.Length)
                  For Each b As String In brieven
                      Dim regels As String() = File.ReadAllLines(b)
                      Assert.StartsWith("PaleInfo:" & Chr(&H1D), regels(0))
                      ' Field 5 of the info line must equal the mail's own Subject header line.
                      Assert.Contains("Subject: " & Split(regels(0), Chr(&H1D))(5), regels)
                  Next
                  ' The tag is expected to match the three mails now in the folder.
                  Assert.Equal("3", n.Tag.ToString)
                  Assert.Contains("2 new messages in  « Werk »", f.StatusLblExtra.Text)
                  ' Without "leave a copy at the server" the server keeps nothing.
                  Assert.Empty(MailFiles())
              End Sub)
    End Sub

    <Fact>
    Public Sub FetchingAgainStoresNothingTwice()
        Apart(Sub()
                  Dim f As Form1 = Starten("22", "-1")
                  Dim brieven As String() = Soorten()
                  ' Puts the five kinds straight into the server store as m0 to m4.
                  For i As Integer = 0 To brieven.Length - 1 : MailZetten("m" & i, brieven(i)) : Next
                  ' The timer fetches once the interval (10 minutes) since the last check has passed.
                  For keer As Integer = 1 To 2
                      ' Eleven minutes back passes the interval, so the timer fetches; it is done
                      ' twice, and the second round must still leave exactly five files.
                      Dim vorige As String = Now.AddMinutes(-11).ToString
                      accSett(UBound(accSett), 0) = vorige
                      Wacht(Function() accSett(UBound(accSett), 0) <> vorige AndAlso Klaar(f), 30)
                      Assert.Equal(5, Opgehaald().Length)
                  Next
                  ' All five stay on the server because this account keeps copies, so the second
                  ' check saw the same mails again.
                  Assert.Equal(5, MailFiles().Length)
                  ' Keyed by subject, so a mail stored twice would also make ToDictionary throw on
                  ' the duplicate key.
                  Dim rijen = Opgehaald().Select(Function(b) Split(File.ReadAllLines(b)(0), Chr(&H1D))).ToDictionary(Function(v) v(5))
                  Assert.Equal({"Groeten uit Zürich", "Html brief", "Met bijlage", "Platte brief", "Twee vormen"}, rijen.Keys.OrderBy(Function(k) k).ToArray)
                  Assert.Equal("Anna <anna@example.org>", rijen("Platte brief")(3))
                  Assert.Equal("Élise <elise@example.org>", rijen("Groeten uit Zürich")(3))
                  ' The multipart/mixed mail carries the mark "1", while the multipart/alternative
                  ' one stays empty, so alternative parts are not counted as attachments.
                  Assert.Equal("1", rijen("Met bijlage")(2))
                  Assert.Equal("", rijen("Twee vormen")(2))
              End Sub)
    End Sub

    <Fact>
    Public Sub BlackListedSenderIsDeletedUnread()
        Apart(Sub()
                  Directory.CreateDirectory(Map("E-mail addressbook"))
                  ' One entry is a full address and one a bare domain; the second sender has that
                  ' domain only after a subdomain and is still expected to be deleted.
                  File.WriteAllLines(Map("E-mail addressbook", "BlackList.lst"), {"Spam <spam@example.org>", "@reclame.example"})
                  Dim f As Form1 = Starten("22", "-1")
                  Sturen("spam@example.org", "Koop nu") : Sturen("actie@post.reclame.example", "Korting") : Sturen("vriend@example.org", "Hoi")
                  NuOphalen(f)
                  Dim brief As String = File.ReadAllText(Assert.Single(Opgehaald()))
                  Assert.Contains("Subject: Hoi", brief)
                  ' A copy stays at the server, but not of black-listed mail.
                  Assert.Contains("Subject: Hoi", File.ReadAllText(Assert.Single(MailFiles())))
              End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordLeavesTheMessageAndNoFile()
        Apart(Sub()
                  ' Key 7 gets a value that the server rejects, as the -ERR below shows.
                  Dim f As Form1 = Starten("7", "fout")
                  Sturen("vriend@example.org", "Hoi")
                  NuOphalen(f)
                  Assert.Contains("-ERR", f.StatusLblExtra.Text)
                  Assert.Contains("no new mail in  « Werk »", f.StatusLblExtra.Text)
                  Assert.Empty(Opgehaald())
                  ' Nothing was fetched, so the one sent mail is still on the server.
                  Assert.Single(MailFiles())
                  ' A server that does not answer ends the check the same way, and the program goes on.
                  accSett(8, 0) = "1"
                  NuOphalen(f)
                  Assert.Contains("refused", f.StatusLblExtra.Text)
              End Sub)
    End Sub

    ' A mail that cannot be written (its folder takes no new files) is reported and left at the server,
    ' and the next check, once the folder takes files again, saves it.
    <Fact>
    Public Sub AMailThatCannotBeSavedStaysAtTheServerForTheNextCheck()
        Apart(Sub()
                  Dim f As Form1 = Starten()
                  ' chattr +i makes the folder immutable, so no file can be created in it.
                  Dim vast = Sub(aan As Boolean) Process.Start("chattr", If(aan, "+i ", "-i ") & """" & Map("E-mail accounts", "Werk", "IN new") & """").WaitForExit()
                  Sturen("vriend@example.org", "Hoi")
                  vast(True)
                  Try
                      NuOphalen(f)
                  Finally
                      vast(False)
                  End Try
                  Assert.Contains("no new mail in  « Werk »", f.StatusLblExtra.Text)
                  ' The unsaved mail is not deleted at the server.
                  Assert.Single(MailFiles())
                  NuOphalen(f)
                  Assert.Contains("Subject: Hoi", File.ReadAllText(Assert.Single(Opgehaald())))
                  Assert.Empty(MailFiles())
              End Sub)
    End Sub

    ' A check cancelled while it saves (as a tree rebuild does) ends the session: what was saved is
    ' deleted at the server and known, so the next check fetches only the rest.
    <Fact>
    Public Sub ACancelledCheckKeepsWhatItSavedAndTheNextFetchesTheRest()
        Apart(Sub()
                  Dim f As Form1 = Starten()
                  autoOpenNwMail = True
                  Sturen("anna@example.org", "Een") : Sturen("bob@example.org", "Twee")
                  Dim bw = CType(Veld(f, "_BWmail"), ComponentModel.BackgroundWorker)
                  ' Cancellation is requested on the first progress report whose percentage leaves
                  ' 997 after division by 1000, for example 997 or 1997; per the test's comment,
                  ' that report comes while mail is being saved.
                  AddHandler bw.ProgressChanged, Sub(s, e) If e.ProgressPercentage Mod 1000 = 997 Then bw.CancelAsync()
                  NuOphalen(f)
                  ' One mail is saved and one remains on the server; the second check must fetch
                  ' only the remaining one, giving two files and an empty server.
                  Assert.Single(Opgehaald())
                  Assert.Single(MailFiles())
                  NuOphalen(f)
                  Assert.Equal(2, Opgehaald().Length)
                  Assert.Empty(MailFiles())
              End Sub)
    End Sub

    ' A mail that arrives just before a sent one is passed over by the check for the sent copy, and
    ' fetched by the next check.
    <Fact>
    Public Sub TheCheckForTheSentCopyLeavesANewMailForTheNextCheck()
        Apart(Sub()
                  Dim f As Form1 = Starten()
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
                  Wacht(Function() f.NewButton.Visible)
                  ' The new mail reaches the server right after the sent copy (which a session there has
                  ' numbered), so it is the newest there.
                  Task.Run(Sub()
                               ' Polls every 10 ms until the sent mail lands, then opens and
                               ' closes an empty POP3 session before adding the new mail, so the
                               ' new mail is the newest on the server.
                               Do Until MailFiles().Length = 1 : Threading.Thread.Sleep(10) : Loop
                               Dim p As New POP3
                               p.Connect("127.0.0.1", Gebruiker, Wachtwoord, PopPoort, False) : p.Disconnect() : p.Close()
                               MailZetten("nieuw", "From: vriend@example.org" & vbCrLf & "Subject: Hoi" & vbCrLf & "Date: " & Nu & vbCrLf & vbCrLf & "Tekst" & vbCrLf)
                           End Sub)
                  f.NewButton.PerformClick()
                  Dim c As Form1 = Nothing
                  Wacht(Function()
                            ' The compose window is whichever visible Form1, other than SysForm,
                            ' shows "Compose mail" in its status bar.
                            c = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(x) x.Name <> "SysForm" AndAlso x.Visible AndAlso x.StatusLbl1.Text.StartsWith("Compose mail"))
                            Return c IsNot Nothing
                        End Function)
                  CType(Veld(c, "_ToTb"), TextBox).Text = "anna@example.org" : CType(Veld(c, "_SubjTb"), TextBox).Text = "Verstuurd"
                  c.SendButton.PerformClick()
                  ' The compose window closes once sending ends; the wait allows up to 60.
                  Wacht(Function() c.IsDisposed, 60)
                  Assert.Single(Directory.GetFiles(Map("E-mail accounts", "Werk", "OUT new", "sent"), "*.eml"))
                  NuOphalen(f)
                  ' The mail passed over by the check for the sent copy is fetched now.
                  Assert.Contains("Subject: Hoi", File.ReadAllText(Assert.Single(Opgehaald())))
              End Sub)
    End Sub
End Class
