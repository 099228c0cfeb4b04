Partial Module Module1

    ' True only when this computer holds the vendor's activation for the crypto functionality.
    Friend cryptoPass As Boolean

    ''' <summary>
    ''' The vendor's public RSA key (XML). Only a code that it verifies as the vendor's signature
    ''' over SH256Hash(PcKenmerk(True)) activates the crypto functionality. The key is not in the
    ''' source, so here no code is accepted.
    ''' </summary>
    Private Const leverancierSleutel As String = ""

    ''' <summary>
    ''' SHA-256 of the UTF-8 text, as 64 hex digits.
    ''' </summary>
    Friend Function SH256Hash(tekst As String) As String
        Using sha = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(tekst))).Replace("-", "")
        End Using
    End Function

    ''' <summary>
    ''' This computer's mark: the processor id, and when volledig also the BIOS and board serials
    ''' (Module2, WMI). Where WMI does not answer (Linux/Mono), the machine-id file stands in for
    ''' the processor and the computer name for BIOS and board, so the mark stays the same here.
    ''' </summary>
    Friend Function PcKenmerk(volledig As Boolean) As String
        Dim kenmerk As String
        Try
            kenmerk = CpuId()
        Catch
            kenmerk = Environment.MachineName
            For Each idBestand In {"/etc/machine-id", "/var/lib/dbus/machine-id"}
                If IO.File.Exists(idBestand) Then kenmerk = IO.File.ReadAllText(idBestand).Trim : Exit For
            Next
        End Try
        If volledig Then
            Try
                kenmerk &= "|" & BiosId() & "|" & SystemSerialNumber()
            Catch
                kenmerk &= "|" & Environment.MachineName
            End Try
        End If
        Return kenmerk
    End Function

    ''' <summary>
    ''' Encrypts tekst with the key: AES-256 with a key from Rfc2898DeriveBytes (SHA256) over the
    ''' key and Corr (so each layer, 70 inside and 0 outside, has its own key), a random salt and
    ''' IV, and an HMAC-SHA256 behind them by which a wrong key is recognised. The result is Base64,
    ''' so it holds none of the separators 1B, 1C and 1D the callers split on.
    ''' </summary>
    Friend Function PaleCodeer(tekst As String, sleutel As String, corr As Integer) As String
        Dim zout(15) As Byte
        Using rng As New RNGCryptoServiceProvider : rng.GetBytes(zout) : End Using
        Dim sl = New Rfc2898DeriveBytes(sleutel & ChrW(&H1B) & corr, zout, 10000, HashAlgorithmName.SHA256).GetBytes(64)
        Using alg = Aes.Create()
            alg.Key = sl.Take(32).ToArray
            Dim data = Text.Encoding.UTF8.GetBytes(tekst)
            Dim kop = zout.Concat(alg.IV).Concat(alg.CreateEncryptor.TransformFinalBlock(data, 0, data.Length)).ToArray
            Return Convert.ToBase64String(kop.Concat(New HMACSHA256(sl.Skip(32).ToArray).ComputeHash(kop)).ToArray)
        End Using
    End Function

    ''' <summary>
    ''' Reverses PaleCodeer with the same key and Corr. A wrong key (or a damaged text) gives "",
    ''' after the 'Wrong key!' message when prompT is set.
    ''' </summary>
    Friend Function PaleDecodeer(code As String, sleutel As String, prompT As Boolean, corr As Integer) As String
        Try
            Dim b = Convert.FromBase64String(code)
            Dim sl = New Rfc2898DeriveBytes(sleutel & ChrW(&H1B) & corr, b.Take(16).ToArray, 10000, HashAlgorithmName.SHA256).GetBytes(64)
            Dim kop = b.Take(b.Length - 32).ToArray
            If b.Length >= 80 AndAlso New HMACSHA256(sl.Skip(32).ToArray).ComputeHash(kop).SequenceEqual(b.Skip(kop.Length)) Then
                Using alg = Aes.Create()
                    alg.Key = sl.Take(32).ToArray : alg.IV = b.Skip(16).Take(16).ToArray
                    Return Text.Encoding.UTF8.GetString(alg.CreateDecryptor.TransformFinalBlock(kop, 32, kop.Length - 32))
                End Using
            End If
        Catch
        End Try
        If prompT Then MsgBox("Wrong key!" & vbCr & vbCr & "The message cannot be decrypted...", MsgBoxStyle.Critical, Application.ProductName & "  -  decoding")
        Return ""
    End Function

    ''' <summary>
    ''' The outer layer: the whole encrypted block that goes into the mail body (and the request
    ''' subject), encrypted as PaleCodeer does without a Corr.
    ''' </summary>
    Friend Function CodeerVBstringTOstring(tekst As String, sleutel As String) As String
        Return PaleCodeer(tekst, sleutel, 0)
    End Function

    ''' <summary>
    ''' Reverses CodeerVBstringTOstring. Its input is the plain text of a received mail body, so
    ''' line breaks and spaces the mail added are dropped first; a wrong key gives "".
    ''' </summary>
    Friend Function DecodeerVBstringTOstring(code As String, sleutel As String) As String
        Return PaleDecodeer(Text.RegularExpressions.Regex.Replace(code, "[^A-Za-z0-9+/=]", ""), sleutel, False, 0)
    End Function

    ''' <summary>
    ''' True when code is the vendor's signature over this computer's hash.
    ''' </summary>
    Private Function IsLeveranciersCode(code As String) As Boolean
        Try
            Using rsa As New RSACryptoServiceProvider
                rsa.FromXmlString(leverancierSleutel)
                Return rsa.VerifyData(Text.Encoding.UTF8.GetBytes(SH256Hash(PcKenmerk(True))), "SHA256", Convert.FromBase64String(code.Trim))
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the stored activation code and sets cryptoPass only when it is (still) the vendor's
    ''' code for this computer.
    ''' </summary>
    Friend Sub LeesCryptoPass()
        cryptoPass = IsLeveranciersCode(GetSetting(Application.ProductName, "SysCrypto", "ActivationCode", ""))
    End Sub

    ''' <summary>
    ''' Opens a compose window for the activation request: "#" after the button name makes
    ''' Form1_Loadasync fill in the vendor's address, the subject from SH256Hash(PcKenmerk(True)),
    ''' the payment reference and the request text. vanAdres picks the sending account.
    ''' </summary>
    Friend Sub CryptoPassAanvragen(vanAdres As String)
        newForm = New Form1
        With newForm
            .Name = "ComposeForm NewButton#"
            .Tag = New EmailInfo With {.GrRgl = New GridRegel With {.FromData = vanAdres}}
            .Show()
            .Activate()
        End With
    End Sub

    ''' <summary>
    ''' Checks the activation code from the vendor's mail against this computer; only the vendor's
    ''' code is stored and turns cryptoPass on.
    ''' </summary>
    Friend Async Function InstalleerCryptoAsync(code As String) As Task(Of Boolean)
        Dim goed = Await Task.Run(Function() IsLeveranciersCode(code))
        If goed Then
            SaveSetting(Application.ProductName, "SysCrypto", "ActivationCode", code.Trim)
            cryptoPass = True
        End If
        Return goed
    End Function

End Module
