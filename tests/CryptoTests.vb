''' <summary>
''' Encrypted mail, behind its purchase check. The tests start on a computer without activation and
''' never pass the check: the encryption itself is called through Form1's EncryptAsync/DecryptAsync.
''' </summary>
Public Class CryptoTests
    Private Const Kop As String = "To: tester@example.org" & vbCrLf & "Date: Mon, 1 Jan 2024 10:00:00 +0000" & vbCrLf

    ' "encrypt" in a compose window, and opening an encrypted mail in a window of its own, both
    ' compose the request to the vendor; its subject data is this computer's mark, encrypted.
    <Fact>
    Public Sub WithoutActivationEncryptAndOpenComposeTheRequest()
        Apart(Sub()
                  Dim f As Form1 = Hoofdvenster("From: anna@example.org" & vbCrLf & Kop & "Subject: PaleEncrypted message! " & vbCrLf & vbCrLf & "QUJDREVG" & vbCrLf)
                  MapOpenen(f)
                  f.NewButton.PerformClick()
                  Dim c As Form1 = Venster("ComposeForm NewButton")
                  Tb(c, "_SubjTb").Text = "Hallo" : Tb(c, "_ToTb").Text = "bob@example.org"
                  c.CryptButton.PerformClick()
                  Dim r As Form1 = Venster("CryptoRequest")
                  Assert.True(c.IsDisposed)
                  Assert.Equal("info@mailvendor.example", Tb(r, "_ToTb").Text)
                  Assert.Matches("^request \w+ cryptofunctionality$", Tb(r, "_SubjTb").Text)
                  Assert.Equal("Tester <tester@example.org>", r.FromList.Text)
                  Dim info As EmailInfo = Veld(r, "inFO1")
                  Assert.Equal(PcKenmerk(True), PcKenmerk(True))
                  Assert.Equal(SH256Hash(PcKenmerk(True)), DecodeerVBstringTOstring(info.GrRgl.SubjectData, "{ENCRYPTION_KEY_PLACEHOLDER}"))
                  Assert.StartsWith(info.GrRgl.SubjectData & "<BR>PAYMENT REFERENCE: ", info.PlainText)
                  r.Close()

                  ' a double click on the mail opens it in a window of its own
                  Dim cel = f.GRID.GetCellDisplayRectangle(f.GRID.Columns("odw").Index, 0, False)
                  Roep(f, "GRID_MouseMove", f.GRID, New MouseEventArgs(MouseButtons.None, 0, cel.X + 5, cel.Y + 5, 0))
                  Roep(f, "GRID_DoubleClick", f.GRID, EventArgs.Empty)
                  r = Venster("CryptoRequest")
                  Assert.Equal("info@mailvendor.example", Tb(r, "_ToTb").Text)
                  Assert.False(Application.OpenForms.OfType(Of Form1).Any(Function(x) x.Name = "MailForm" AndAlso x.Visible))
                  Assert.False(cryptoPass)
                  Assert.Equal("", GetSetting(Application.ProductName, "SysCrypto", "ActivationCode", ""))
              End Sub)
    End Sub

    ' An activation mail with a made-up code: asked, refused with the message, marked
    ' WrongActivationCode, and not asked again when the folder opens again.
    <Fact>
    Public Sub ActivationMailWithAWrongCodeIsRefusedAndMarked()
        Apart(Sub()
                  Dim code = Convert.ToBase64String(Enumerable.Repeat(CByte(7), 256).ToArray)
                  Dim f As Form1 = Hoofdvenster("From: Vendor <info@mailvendor.example>" & vbCrLf & Kop & "Subject: Crypto Activationcode " & code & vbCrLf & vbCrLf & "Code." & vbCrLf)
                  Dim boxen = BijMsgBoxen("Yes", "OK")
                  MapOpenen(f)
                  Wacht(Function() boxen.Count = 2)
                  Assert.Contains(" received a mail with an ActivationCode", boxen(0))
                  Assert.Contains(" could not activate its crypto-funtionality", boxen(1))
                  Even()
                  Assert.StartsWith("WrongActivationCode  -  ", CStr(f.GRID.Rows(0).Cells("read").Value))
                  Assert.Contains("WrongActivationCode", File.ReadAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml")))
                  Assert.False(cryptoPass)
                  Assert.Equal("", GetSetting(Application.ProductName, "SysCrypto", "ActivationCode", ""))

                  Dim opnieuw = BijMsgBoxen("No")
                  KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new\read")
                  Even(1000)
                  MapOpenen(f)
                  Even(2000)
                  Assert.Empty(opnieuw)
                  Assert.StartsWith("WrongActivationCode", CStr(f.GRID.Rows(0).Cells("read").Value))
              End Sub)
    End Sub

    ' The key dialog as the encrypt button opens it: a typed, pasted or dropped text, or a dropped
    ' file's content, is the key.
    <Fact>
    Public Sub KeyDialogTakesTypedPastedAndDroppedKeys()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f = StartHoofdvenster()
                  Dim bestand = Path.Combine(Thuis, "sleutel.jpg")
                  File.WriteAllText(bestand, "inhoud van het bestand")
                  Assert.Equal("Mijn sleutel 1", Sleutel(f, "1", Sub(d, tb) Process.Start("xdotool", "type --delay 20 ""Mijn sleutel 1""").WaitForExit()))
                  Dim titel As String = Nothing
                  Assert.Equal("geplakt-ñ", Sleutel(f, "1decrypt", Sub(d, tb)
                                                                     titel = d.Text
                                                                     Clipboard.SetText("geplakt-ñ")
                                                                     Process.Start("xdotool", "key ctrl+v").WaitForExit()
                                                                 End Sub))
                  Assert.EndsWith("-  decryption", titel)
                  Assert.Equal("gesleept é", Sleutel(f, "1", Sub(d, tb) Slepen(tb, New DataObject(DataFormats.StringFormat, "gesleept é"))))
                  Assert.Equal("inhoud van het bestand", Sleutel(f, "1", Sub(d, tb) Slepen(tb, New DataObject(DataFormats.FileDrop, {bestand}))))
                  Assert.Equal("inhoud van het bestand", Sleutel(f, "1", Sub(d, tb) tb.Text = bestand))
                  ' a file held open by another cannot be read: its name is the key, not the file dropped before it
                  Dim vast = Path.Combine(Thuis, "vast.jpg")
                  File.WriteAllText(vast, "vast")
                  Using bezet As New FileStream(vast, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                      Assert.Equal(vast, Sleutel(f, "1", Sub(d, tb)
                                                           Slepen(tb, New DataObject(DataFormats.FileDrop, {bestand}))
                                                           Slepen(tb, New DataObject(DataFormats.FileDrop, {vast}))
                                                       End Sub))
                  End Using
              End Sub)
    End Sub

    ' Behind the check: subject, non-ASCII HTML and an attachment through EncryptAsync as the
    ' encrypt button writes them, and back through DecryptAsync as the mail window reads them;
    ' a wrong key gives nothing but the "Wrong key!" message.
    <Fact>
    Public Sub EncryptedMailRoundTripsWithTheRightKeyOnly()
        Apart(Sub()
                  TestAccountZetten(1, "Werk")
                  Dim f = StartHoofdvenster()
                  Dim subj = "Grüße uit Zürich", html = "<html><body><p>Café — 東京, naïve façade; één ½ €</p></body></html>"
                  Dim bytes = Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 256)).ToArray
                  Dim inhoud = Convert.ToBase64String(bytes), pass = "sleutel ÿ"
                  Dim blok = f.EncryptAsync(subj & Chr(28) & html.Substring(0, 29), pass, 1, 70).Result & Chr(28) & html.Substring(29) &
                      Chr(29) & f.EncryptAsync("foto.bin" & Chr(27) & "PALEid.1@example.org" & Chr(28) & inhoud.Substring(0, 29), pass, 1, 70).Result & Chr(28) & inhoud.Substring(29)
                  Dim mail = f.EncryptAsync("TestMailEncryptedBlok: " & blok, pass, 2, 0).Result
                  Assert.DoesNotContain("Grüße", mail)
                  ' the body as sent: quoted by the editor's getData (JSON), and broken into lines
                  Dim body = """" & String.Join(vbCrLf, Enumerable.Range(0, (mail.Length + 75) \ 76).Select(Function(i) Mid(mail, i * 76 + 1, 76))) & """"

                  Dim open = f.DecryptAsync(body, pass, 2, False, 0).Result
                  Assert.StartsWith("TestMailEncryptedBlok: ", open)
                  Dim blokken = Split(open.Substring(23), ChrW(&H1D))
                  Assert.Equal(2, blokken.Length)
                  Dim deel = Split(blokken(0), ChrW(&H1C), 2)
                  Dim hoofd = Split(f.DecryptAsync(deel(0), pass, 1, True, 70).Result, ChrW(&H1C), 2)
                  Assert.Equal(subj, hoofd(0))
                  Assert.Equal(html, hoofd(1) & deel(1))
                  deel = Split(blokken(1), ChrW(&H1C), 2)
                  Dim bijlage = Split(f.DecryptAsync(deel(0), pass, 1, False, 70).Result, ChrW(&H1C))
                  Assert.Equal({"foto.bin", "PALEid.1@example.org"}, Split(bijlage(0), ChrW(&H1B)))
                  Assert.Equal(bytes, Convert.FromBase64String(bijlage(1) & deel(1)))

                  Assert.Equal("", f.DecryptAsync(body, "sleutel y", 2, False, 0).Result)
                  Dim boxen = BijMsgBoxen("OK")
                  Assert.Equal("", f.DecryptAsync(Split(blokken(0), ChrW(&H1C))(0), "sleutel y", 1, True, 70).Result)
                  Assert.StartsWith("Wrong key!", Assert.Single(boxen))
                  ' the inner layer has its own key (Corr 70): the outer Corr does not open it
                  Assert.Equal("", f.DecryptAsync(Split(blokken(0), ChrW(&H1C))(0), pass, 1, False, 0).Result)
              End Sub)
    End Sub

    ' The main window with the account "Werk" whose IN new holds this mail.
    Private Shared Function Hoofdvenster(ByVal mail As String) As Form1
        Directory.CreateDirectory(Map("E-mail accounts", "Werk", "IN new"))
        File.WriteAllText(Map("E-mail accounts", "Werk", "IN new", "a.eml"), mail)
        TestAccountZetten(1, "Werk")
        Return StartHoofdvenster()
    End Function

    ' Opens IN new, as the user clicks it; that shows its (first) mail.
    Private Shared Sub MapOpenen(ByVal f As Form1)
        KlikMap(f, "My e-mail\E-mail accounts\Werk\IN new")
        Wacht(Function() f.GRID.RowCount = 1 AndAlso Not f.BW.IsBusy)
    End Sub

    Private Shared Function Venster(ByVal naam As String) As Form1
        Dim v As Form1 = Nothing
        Wacht(Function()
                  v = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(x) x.Name = naam AndAlso x.Visible)
                  Return v IsNot Nothing
              End Function)
        Even(1000)
        Return v
    End Function

    Private Shared Function Tb(ByVal f As Form, ByVal naam As String) As TextBox
        Return CType(Veld(f, naam), TextBox)
    End Function

    ' The key the dialog gives its caller (SleutelDialoog, as the encrypt button calls it), after
    ' doe has acted on its key box and OK is clicked; Nothing when it does not answer OK.
    Private Shared Function Sleutel(ByVal f As Form1, ByVal tg As String, ByVal doe As Action(Of WwDialog, TextBox)) As String
        BijVenster(Of WwDialog)(Sub(d)
                                    Dim tb1 = Tb(d, "_Tb1")
                                    tb1.Focus()
                                    doe(d, tb1)
                                    Even()
                                    d.OK_Button.PerformClick()
                                End Sub)
        Dim args As Object() = {Nothing, "Pale Mail  -  encryption", tg}
        Dim res As DialogResult = Roep(f, "SleutelDialoog", args)
        Return If(res = DialogResult.OK, CStr(args(0)).Substring(1), Nothing)
    End Function

    ' A drag over the box and a drop in it, as the mouse does.
    Private Shared Sub Slepen(ByVal tb As TextBox, ByVal data As DataObject)
        Dim e As New DragEventArgs(data, 0, 10, 10, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Roep(tb, "OnDragEnter", e) : Roep(tb, "OnDragOver", e) : Roep(tb, "OnDragDrop", e)
    End Sub

    ' Answers the message boxes that show, in turn, with these buttons; collects their texts.
    Private Shared Function BijMsgBoxen(ParamArray knoppen() As String) As List(Of String)
        Dim teksten As New List(Of String)
        Dim klok As New Timer With {.Interval = 100}
        AddHandler klok.Tick, Sub()
                                  Dim f = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.GetType.Name = "MessageBoxForm")
                                  If f Is Nothing Then Return
                                  teksten.Add(CStr(Veld(f, "msgbox_text")))
                                  If teksten.Count = knoppen.Length Then klok.Stop()
                                  f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = knoppen(teksten.Count - 1)).PerformClick()
                              End Sub
        klok.Start()
        Return teksten
    End Function

End Class
