Partial Module Module1

    '############ Skins: kleuren en brushes ############
    ' Per skin 1..6 (de zes SkinLbl's): achtergrond, tekst en de tekstkleur van verzonden mail.
    Friend bKlSkin(6), fKlSkin(6), verzKlSkin(6) As Color
    Friend accKl, selBkl, selFkl As Color
    ' Achtergrond van het "(+)"-teken in de TREE; SkinInstellen zet hem op de skinachtergrond.
    Friend pKl As Color
    ' Het aantal nieuwe mails in de TREE.
    Friend newBkl As Color = Color.Chartreuse, newFkl As Color = Color.Maroon
    Friend accBr, selBr, newBr, bcBr As SolidBrush
    ' Geel voor de actieve node en de rechtsgeklikte rij; conceptBr voor concepten (de kleur van ComposeForm).
    Friend activBr As New SolidBrush(Color.Yellow), conceptBr As New SolidBrush(Color.PaleTurquoise)
    Friend fTbold As New Font(Control.DefaultFont, FontStyle.Bold)
    Friend trashImg As Image

    '############ Eigen titelbalk: verplaatsen en van formaat veranderen ############
    ' 0 niets (gemaximaliseerd), 1 verplaatsen; anders de gepakte randen: 2 links, 4 rechts, 8 boven, 16 onder.
    Friend moveMode As Integer
    Private muisStart As Point, rctStart As Rectangle
    Private Const WM_GETSYSMENU As Integer = &H313

    ''' <summary>
    ''' Zet skin skiN (1..6, anders 1) op frm: bKl en fKl van de skin gaan terug naar de aanroeper.
    ''' SkinLbl1 krijgt daarbij de tekstkleur van de form; de aanroeper zet hem terug.
    ''' </summary>
    Friend Sub SkinInstellen(ByVal frm As Form, ByRef bKl As Color, ByRef fKl As Color, ByRef skiN As Integer)
        If skiN < 1 OrElse skiN > UBound(bKlSkin) Then skiN = 1
        bKl = bKlSkin(skiN) : fKl = fKlSkin(skiN)
        VerKleuren(frm, bKl, fKl)
        pKl = bKl
        If bcBr IsNot Nothing Then bcBr.Dispose()
        bcBr = New SolidBrush(bKl)
        trashImg = CType(My.Resources.ResourceManager.GetObject("prullenbak" & skiN), Image)
    End Sub

    ''' <summary>
    ''' Vervangt overal op frm de huidige kleuren (frm.BackColor en frm.ForeColor) door bKl en fKl;
    ''' omgekeerd gekleurde labels blijven omgekeerd. Tekstvakken en de SkinLbl's houden hun kleuren.
    ''' </summary>
    Friend Sub VerKleuren(ByVal frm As Form, ByVal bKl As Color, ByVal fKl As Color)
        KleurOm(frm, frm.BackColor.ToArgb, frm.ForeColor.ToArgb, bKl, fKl)
    End Sub

    Private Sub KleurOm(ByVal c As Control, ByVal oudB As Integer, ByVal oudF As Integer, ByVal bKl As Color, ByVal fKl As Color)
        If c.Name.StartsWith("SkinLbl") OrElse TypeOf c Is TextBoxBase Then Exit Sub
        ' Eerst de kinderen: die lezen zo nog de oude (overgeërfde) kleuren van hun ouder.
        For Each k As Control In c.Controls
            KleurOm(k, oudB, oudF, bKl, fKl)
        Next
        If c.BackColor.ToArgb = oudB Then c.BackColor = bKl Else If c.BackColor.ToArgb = oudF Then c.BackColor = fKl
        If c.ForeColor.ToArgb = oudF Then c.ForeColor = fKl Else If c.ForeColor.ToArgb = oudB Then c.ForeColor = bKl
        If TypeOf c Is TreeView Then
            CType(c, TreeView).LineColor = fKl
        ElseIf TypeOf c Is DataGridView Then
            With CType(c, DataGridView)
                If .BackgroundColor.ToArgb = oudB Then .BackgroundColor = bKl
                If .DefaultCellStyle.BackColor.ToArgb = oudB Then .DefaultCellStyle.BackColor = bKl
                If .DefaultCellStyle.ForeColor.ToArgb = oudF Then .DefaultCellStyle.ForeColor = fKl
            End With
        End If
    End Sub

    ''' <summary>
    ''' Vult rcT (leeg: heel cTl), min de marges links/boven/rechts/onder, met een kleurverloop van kl1
    ''' naar kl2. moDus is een LinearGradientMode (0 horizontaal, 1 verticaal, 2 en 3 diagonaal);
    ''' focuS 1..100 legt kl2 op dat percentage en loopt daarna terug naar kl1, 0 is gewoon verloop.
    ''' </summary>
    Friend Sub Gradient(ByVal cTl As Control, ByVal g As Graphics, ByVal moDus As Drawing2D.LinearGradientMode, ByVal focuS As Integer, ByVal kl1 As Color, ByVal kl2 As Color, ByVal rcT As Rectangle,
                        Optional ByVal mL As Integer = 0, Optional ByVal mB As Integer = 0, Optional ByVal mR As Integer = 0, Optional ByVal mO As Integer = 0)
        If rcT.IsEmpty Then rcT = cTl.ClientRectangle
        rcT = Rectangle.FromLTRB(rcT.Left + mL, rcT.Top + mB, rcT.Right - mR, rcT.Bottom - mO)
        If rcT.Width < 1 OrElse rcT.Height < 1 Then Exit Sub
        Using br As New System.Drawing.Drawing2D.LinearGradientBrush(rcT, kl1, kl2, moDus)
            If focuS > 0 Then br.SetBlendTriangularShape(Math.Min(focuS, 100) / 100.0F)
            g.FillRectangle(br, rcT)
        End Using
    End Sub

    ''' <summary>
    ''' De CSS voor de sectie iD: de achtergrondafbeelding van account accIdx (Dialog1: accSett 25 aan,
    ''' 26 met de afbeelding als eerste veld, 27 de ":before"-regel), of "" zonder. De aanroeper zet
    ''' het tussen "#iD{" en "}"; de ":before"-regel van Dialog1 mist zelf zijn "}".
    ''' </summary>
    Friend Function AchtergrondRiedel(ByVal accIdx As Integer, ByVal iD As String) As String
        If accIdx < 0 OrElse accIdx > accUB OrElse Val(accSett(25, accIdx)) = 0 OrElse Split(accSett(26, accIdx), Chr(28))(0) = "" Then Return ""
        Return "position: relative; z-index: 0;   }   #" & iD & ":before " & accSett(27, accIdx)
    End Function

    '############ Punaises: pb.Tag "1" vast, "0" los; een vaste punaise heeft een Image ############

    ''' <summary>
    ''' Zet het beeld van de punaise bij zijn stand: vast blauw, los geen (alleen de achtergrond);
    ''' met de muis erop de schaduwversie (los grijs). De "OW"-punaises hebben hun eigen beelden.
    ''' </summary>
    Friend Sub KiesPin(ByVal pb As PictureBox, Optional ByVal muisErop As Boolean = True)
        Dim vasT As Boolean = CStr(pb.Tag) = "1", oud As Image = pb.Image
        If Not vasT AndAlso Not muisErop Then
            pb.Image = Nothing
        Else
            Dim o = My.Resources.ResourceManager.GetObject("Pin" & If(vasT, "DBlauw", "Grijs") & If(pb.Name.EndsWith("OW"), "OW", "") & If(muisErop, "Schaduw", ""))
            pb.Image = If(TypeOf o Is Icon, CType(o, Icon).ToBitmap, CType(o, Image))
        End If
        If oud IsNot Nothing Then oud.Dispose()
    End Sub

    ''' <summary>
    ''' Zet de punaise op de bewaarde stand (Register: "1" vast, anders los).
    ''' </summary>
    Friend Sub PbInstellen(ByVal pb As PictureBox, ByVal waarde As String)
        pb.Tag = If(Val(waarde) <> 0, "1", "0")
        KiesPin(pb, False)
    End Sub

    ''' <summary>
    ''' Haalt het muisbeeld weg: de punaise toont weer alleen zijn stand (en heeft dan altijd een Tag).
    ''' </summary>
    Friend Sub PbClear(ByVal pb As PictureBox)
        If pb.Tag Is Nothing Then pb.Tag = "0"
        KiesPin(pb, False)
    End Sub

    ''' <summary>
    ''' Zet de punaise vast of los (met geluid als pinGeluid).
    ''' </summary>
    Friend Sub TogglePb(ByVal pb As PictureBox)
        pb.Tag = If(CStr(pb.Tag) = "1", "0", "1")
        KiesPin(pb)
        If pinGeluid Then
            Try
                My.Computer.Audio.Play(If(CStr(pb.Tag) = "1", My.Resources.Pickup_Coin22, My.Resources.Pickup_Coin70), AudioPlayMode.Background)
            Catch ex As Exception
            End Try
        End If
    End Sub

    '############ TREE ############

    ''' <summary>
    ''' Het vak van "(+)"/"(‒)" links van de node met deze Bounds, in de inspringing.
    ''' </summary>
    Friend Function RctPlusje(ByVal rCt As Rectangle) As Rectangle
        Return New Rectangle(rCt.X - TREEsys.Indent, rCt.Y, TREEsys.Indent, rCt.Height)
    End Function

    ''' <summary>
    ''' Schuift de TREE zo dat nD in beeld is.
    ''' </summary>
    Friend Sub HoudZichtbaar(ByVal nD As TreeNode)
        If nD IsNot Nothing Then nD.EnsureVisible()
    End Sub

    '############ Eigen titelbalk ############

    ''' <summary>
    ''' Begin van slepen: onthoudt muis en Bounds en kiest moveMode; binnen 5 px van een rand of
    ''' hoek wordt het formaat veranderd, elders verplaatst. Niet bij een gemaximaliseerd venster.
    ''' </summary>
    Friend Sub MeMouseDown(ByVal frm As Form)
        muisStart = Cursor.Position : rctStart = frm.Bounds
        moveMode = 0
        If frm.WindowState <> FormWindowState.Normal Then Exit Sub
        Dim p = frm.PointToClient(muisStart)
        If p.X < 5 Then moveMode = 2 Else If p.X >= frm.ClientSize.Width - 5 Then moveMode = 4
        If p.Y < 5 Then moveMode += 8 Else If p.Y >= frm.ClientSize.Height - 5 Then moveMode += 16
        If moveMode = 0 Then moveMode = 1
    End Sub

    ''' <summary>
    ''' Elke SizeTimer-tik: verplaatst frm of verschuift de gepakte randen met de muis mee sinds
    ''' MeMouseDown, niet kleiner dan frm.MinimumSize.
    ''' </summary>
    Friend Sub SizeTimerTick(ByVal frm As Form, ByVal modus As Integer, ByVal muisPos As Point)
        Dim dX = muisPos.X - muisStart.X, dY = muisPos.Y - muisStart.Y
        If modus = 1 Then
            frm.Location = New Point(rctStart.X + dX, rctStart.Y + dY)
        ElseIf modus > 1 Then
            Dim l = rctStart.Left, b = rctStart.Top, r = rctStart.Right, o = rctStart.Bottom, mS = frm.MinimumSize
            If modus And 2 Then l = Math.Min(l + dX, r - mS.Width)
            If modus And 4 Then r = Math.Max(r + dX, l + mS.Width)
            If modus And 8 Then b = Math.Min(b + dY, o - mS.Height)
            If modus And 16 Then o = Math.Max(o + dY, b + mS.Height)
            frm.Bounds = Rectangle.FromLTRB(l, b, r, o)
        End If
    End Sub

    ''' <summary>
    ''' Muis op een titelbalklabel: sluiten (ExitLbl, exitBg) rood, een SkinLbl een rand, de andere
    ''' in de verzendkleur van skin skiN.
    ''' </summary>
    Friend Sub ExitLblMouseHover(ByVal sender As Object, ByVal exitBg As Label, ByVal skiN As Integer)
        Dim lB As Label = CType(sender, Label)
        If lB.Name.StartsWith("SkinLbl") Then
            lB.BorderStyle = BorderStyle.FixedSingle
        ElseIf lB Is exitBg OrElse lB.Name = "ExitLbl" Then
            lB.BackColor = Color.Red : lB.ForeColor = Color.White
        Else
            lB.ForeColor = verzKlSkin(Math.Max(1, Math.Min(skiN, UBound(verzKlSkin))))
        End If
    End Sub

    ''' <summary>
    ''' Muis van het label af: terug naar de titelbalkkleur en tekstkleur fKl (SkinLbl: zonder rand).
    ''' </summary>
    Friend Sub ExitLblMouseLeave(ByVal sender As Object, ByVal exitBg As Label, ByVal fKl As Color)
        Dim lB As Label = CType(sender, Label)
        If lB.Name.StartsWith("SkinLbl") Then
            lB.BorderStyle = BorderStyle.None
        Else
            If lB Is exitBg OrElse lB.Name = "ExitLbl" Then lB.BackColor = lB.Parent.BackColor
            lB.ForeColor = fKl
        End If
    End Sub

    '############ Vensters (user32 heeft hier geen WindowFromPoint, GetParent en SetCursorPos) ############

    ''' <summary>
    ''' Handle van het diepste zichtbare control onder pT in de vensters van dit programma (bij
    ''' overlap de actieve form, anders de laatst geopende), of IntPtr.Zero.
    ''' </summary>
    Friend Function WindowFromPoint(ByVal pT As Point) As IntPtr
        Dim c As Control = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.WindowState <> FormWindowState.Minimized AndAlso f.Bounds.Contains(pT) Then
                c = f
                If f Is Form.ActiveForm Then Exit For
            End If
        Next
        If c Is Nothing Then Return IntPtr.Zero
        Do
            Dim k = c.GetChildAtPoint(c.PointToClient(pT), GetChildAtPointSkip.Invisible)
            If k Is Nothing Then Return c.Handle
            c = k
        Loop
    End Function

    ''' <summary>
    ''' Handle van de ouder van het control met handle hWnd; IntPtr.Zero voor een venster.
    ''' </summary>
    Friend Function GetParent(ByVal hWnd As IntPtr) As IntPtr
        Dim c = Control.FromHandle(hWnd)
        If c Is Nothing OrElse c.Parent Is Nothing Then Return IntPtr.Zero
        Return c.Parent.Handle
    End Function

    Friend Sub SetCursorPos(ByVal x As Integer, ByVal y As Integer)
        Cursor.Position = New Point(x, y)
    End Sub

    ''' <summary>
    ''' WM_GETSYSMENU naar een form: het systeemmenu (herstellen, minimaliseren, maximaliseren,
    ''' sluiten) op het schermpunt in lParam (x laag, y hoog woord). Andere berichten gaan naar user32.
    ''' </summary>
    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim frm = TryCast(Control.FromHandle(hWnd), Form)
        If wMsg <> WM_GETSYSMENU OrElse frm Is Nothing Then Return SendMessageUser32(hWnd, wMsg, wParam, lParam)
        Dim mnU As New ContextMenuStrip
        mnU.Items.Add("Restore", Nothing, Sub() frm.WindowState = FormWindowState.Normal).Enabled = frm.WindowState <> FormWindowState.Normal
        mnU.Items.Add("Minimize", Nothing, Sub() frm.WindowState = FormWindowState.Minimized)
        mnU.Items.Add("Maximize", Nothing, Sub() frm.WindowState = FormWindowState.Maximized).Enabled = frm.WindowState <> FormWindowState.Maximized
        mnU.Items.Add(New ToolStripSeparator)
        mnU.Items.Add("Close", Nothing, Sub() frm.Close())
        AddHandler mnU.Closed, Sub() If Not frm.IsDisposed Then frm.BeginInvoke(New MethodInvoker(AddressOf mnU.Dispose))
        mnU.Show(New Point(lParam And &HFFFF, lParam >> 16))
        Return 0
    End Function
    Private Declare Function SendMessageUser32 Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

End Module
