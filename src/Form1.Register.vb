' Saves and restores the window position and size of each form in the VB registry settings under
' the product name, keyed by the form's Name. The form named "SysForm" also saves its splitter
' positions, grid column weights, pin settings, mail options, read-receipt texts and SMTP server
' list. Register(1) reads these records, and Register(2) writes the fixed-width record, the
' read-receipt record and three address list files. The resize and splitter handlers keep the
' button panel and the text/browser split in proportion, and they share rtbBrPerc with Register.
' The inTro flag stops most of these handlers while it is set.
Imports System.Text
Imports System.IO
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' openSluit chooses the action: 1 reads, 2 writes, and any other value does nothing. posPlus
    ''' adds 30 pixels per unit to both Left and Top, so windows restored with increasing values are
    ''' offset from one another.
    ''' </summary>
    Private Sub Register(openSluit As Byte, Optional posPlus As Integer = 0)
        Dim registerData As String = ""
        Dim arr() As String
        Select Case openSluit
            Case 1 'registerData Inlezen --------------------------------------------------------------------------------------------
                ' This single Catch absorbs any failure, such as a short string, a non-numeric
                ' field or a missing column. Fields applied before the failure stay applied, and
                ' the rest keep their current values.
                Try
                    ' Each form name has its own record under "SysDatF", because the key is
                    ' Me.Name.
                    registerData = GetSetting(Application.ProductName, "SysDatF", Me.Name)
                    If registerData = "" Then
                        ' This only builds a default string; the other two branches are skipped. A
                        ' form with no stored record therefore keeps its current position and
                        ' size.
                        registerData = "0" & Chr(28) & "0" & Chr(28) & CStr(Width) & Chr(28) & CStr(Height)
                    ElseIf IsOudSysteem(registerData) Then
                        ' In the fixed-width layout each numeric field takes 6 characters: Left at
                        ' 0, Top at 6, Width at 12 and Height at 18, the same order Register(2)
                        ' writes.
                        Left = CInt(registerData.Substring(0, 6)) + posPlus * 30
                        Top = CInt(registerData.Substring(6, 6)) + posPlus * 30
                        ' A window is treated as off-screen when its restored corner lies within
                        ' 30 pixels of the primary working area's right or bottom edge, or beyond
                        ' it.
                        If Left > Screen.PrimaryScreen.WorkingArea.Width - 30 OrElse Top > Screen.PrimaryScreen.WorkingArea.Height - 30 Then
                            ' overloopVoorPosPlus holds the first posPlus that overflowed. It is
                            ' kept on later overflows and reset to 0 as soon as a position fits.
                            If overloopVoorPosPlus = 0 Then overloopVoorPosPlus = posPlus
                        Else
                            overloopVoorPosPlus = 0
                        End If
                        If overloopVoorPosPlus > 0 Then
                            ' Suppose posPlus 5 overflowed first. Then posPlus 5 gives Left = Top
                            ' = 0, and posPlus 6 gives 30 and 30, so the cascade restarts at the
                            ' top-left corner.
                            Left = (posPlus - overloopVoorPosPlus) * 30
                            Top = Left
                        End If
                        ' Mono centres a CenterScreen form after Load; Windows keeps the place set here.
                        StartPosition = FormStartPosition.Manual
                        Width = CInt(registerData.Substring(12, 6))
                        Height = CInt(registerData.Substring(18, 6))
                        ' The steps below apply only to the main form; other forms store just the
                        ' 24-character base record.
                        If Name <> "SysForm" Then Exit Sub ' De navolgende alleen voor Hoofdform : Name = "SysForm" ----------------------------------
                        ' A record of 24 characters or fewer holds only the four base fields, so
                        ' the steps below are skipped for it.
                        If Len(registerData) < 25 Then Exit Sub
                        ' The reader skips some stored fields: SplitTREE at 24, SplitBOVENGRID at
                        ' 30, SplitONDERGRID at 42, and the six column widths at 72 to 107. The
                        ' lines below reset those widths to constants on every read instead.
                        SplitGRID.SplitterDistance = CInt(registerData.Substring(36, 6))
                        rtbBrPerc = CInt(registerData.Substring(48, 6))
                        GRID.Columns("afz").FillWeight = CInt(registerData.Substring(54, 6))
                        GRID.Columns("odw").FillWeight = CInt(registerData.Substring(60, 6))
                        GRID.Columns("aan").FillWeight = CInt(registerData.Substring(66, 6))
                        GRID.Columns("prio").Width = 30
                        GRID.Columns("bijl").Width = 40
                        GRID.Columns("leesbev").Width = 30
                        GRID.Columns("antw").Width = 30
                        GRID.Columns("read").Width = 5
                        GRID.Columns("dt").Width = 120
                        ' teL is only ever set to 1 here, never cleared, and only when the trimmed
                        ' field at offset 108 is "1".
                        If registerData.Substring(108, 6).Trim = "1" Then teL = 1
                        ' pinPB.. = Waarden 4-2-2016 sluiten op 0, als zou overgesteld moeten worden onderstaand verwijderen
                        ' pinPB.. = Hier ook veranderen voor de locatie van pinPb afhankelijk van sluiten op positie. 
                        PbInstellen(PinPb1, registerData.Substring(114, 6))
                        PbInstellen(PinPb2, registerData.Substring(120, 6))
                        PbInstellen(PinPb3OW, registerData.Substring(126, 6))
                        PbInstellen(PinPb4OW, registerData.Substring(132, 6))
                        ' Offsets 138 to 168 each hold a 6-character number, in the same order
                        ' Register(2) appends them.
                        skiN = CInt(registerData.Substring(138, 6))
                        emailDataAlleenMetControl = CInt(registerData.Substring(144, 6))
                        autoOpenNwMail = CInt(registerData.Substring(150, 6))
                        comPactDefault = CInt(registerData.Substring(156, 6))
                        pinGeluid = CInt(registerData.Substring(162, 6))
                        mailGeluid = CInt(registerData.Substring(168, 6))
                        ' Font name and size are 60-character padded fields. Trim removes the
                        ' padding, and empty values fall back to Arial 12.
                        defaultFontNaam = registerData.Substring(174, 60).Trim
                        defaultFontGrootte = registerData.Substring(234, 60).Trim
                        If defaultFontNaam = "" Then defaultFontNaam = "Arial"
                        If defaultFontGrootte = "" Then defaultFontGrootte = "12"
                        ' The SMTP server occupies a 100-character field at offset 294.
                        ingestGewSmtpServer = registerData.Substring(294, 100).Trim
                        Try
                            ' Booleans are written with CInt, so True is stored as "-1"; any
                            ' nonzero value reads back as True. The inner Try leaves laagNaarHoog
                            ' unchanged on a bad value without losing the two fields after it.
                            laagNaarHoog = (CInt(registerData.Substring(394, 6)) <> 0)
                        Catch ex As Exception
                        End Try
                        laatsteAttachDir = registerData.Substring(400, 100).Trim
                        ' Register(2) appends " " & vorDirPdf & " " after offset 500 with no fixed
                        ' length, so the trimmed remainder of the string is the path.
                        vorDirPdf = registerData.Substring(500).Trim
                    Else 'nwSysteem
                        MsgBox("nieuw systeem")
                        ' The Chr(28)-delimited layout uses this order: 0-3 position and size, 4
                        ' SplitGRID, 5 rtbBrPerc, 6-8 fill weights, 9 teL, 10-13 pins, 14-19
                        ' options, 20-21 font, 22 SMTP server, 23 laagNaarHoog, 24 attach dir, 25
                        ' PDF dir.
                        arr = Split(registerData, Chr(28))
                        Left = CInt(arr(0)) + posPlus * 30
                        Top = CInt(arr(1)) + posPlus * 30
                        If Left > Screen.PrimaryScreen.WorkingArea.Width - 30 OrElse Top > Screen.PrimaryScreen.WorkingArea.Height - 30 Then
                            If overloopVoorPosPlus = 0 Then overloopVoorPosPlus = posPlus
                        Else
                            overloopVoorPosPlus = 0
                        End If
                        If overloopVoorPosPlus > 0 Then
                            Left = (posPlus - overloopVoorPosPlus) * 30
                            Top = Left
                        End If
                        MsgBox("present 5017")
                        Width = CInt(arr(2))
                        Height = CInt(arr(3))
                        If Name <> "SysForm" Then Exit Sub ' De navolgende alleen voor Hoofdform : Name = "SysForm" ----------------------------------
                        ' With fewer than five items, only the four base fields are present.
                        If UBound(arr) < 4 Then Exit Sub
                        SplitGRID.SplitterDistance = CInt(arr(4))
                        rtbBrPerc = CInt(arr(5))
                        MsgBox("present 5026")
                        GRID.Columns("afz").FillWeight = CInt(arr(6))
                        GRID.Columns("odw").FillWeight = CInt(arr(7))
                        GRID.Columns("aan").FillWeight = CInt(arr(8))
                        GRID.Columns("prio").Width = 30
                        GRID.Columns("bijl").Width = 40
                        GRID.Columns("leesbev").Width = 30
                        GRID.Columns("antw").Width = 30
                        GRID.Columns("read").Width = 5
                        GRID.Columns("dt").Width = 120
                        MsgBox("present 5038")
                        ' Unlike the fixed-width branch, this comparison is made without trimming.
                        If arr(9) = "1" Then teL = 1
                        ' pinPB.. = Waarden 4-2-2016 sluiten op 0, als zou overgesteld moeten worden onderstaand verwijderen
                        ' pinPB.. = Hier ook veranderen voor de locatie van pinPb afhankelijk van sluiten op positie. 
                        PbInstellen(PinPb1, arr(10))
                        PbInstellen(PinPb2, arr(11))
                        PbInstellen(PinPb3OW, arr(12))
                        PbInstellen(PinPb4OW, arr(13))
                        skiN = CInt(arr(14))
                        emailDataAlleenMetControl = CInt(arr(15))
                        MsgBox("present 5048")
                        autoOpenNwMail = CInt(arr(16))
                        comPactDefault = CInt(arr(17))
                        pinGeluid = CInt(arr(18))
                        mailGeluid = CInt(arr(19))
                        defaultFontNaam = arr(20)
                        defaultFontGrootte = arr(21)
                        MsgBox("present 5057")
                        If defaultFontNaam = "" Then defaultFontNaam = "Arial"
                        If defaultFontGrootte = "" Then defaultFontGrootte = "12"
                        ingestGewSmtpServer = arr(22)
                        Try
                            laagNaarHoog = (CInt(arr(23)) <> 0)
                        Catch ex As Exception
                        End Try
                        MsgBox("REGISTER LEZEN - NIEUW SYSTEEM  " & laagNaarHoog)
                        laatsteAttachDir = arr(24).Trim
                        MsgBox("REGISTER LEZEN - NIEUW SYSTEEM  " & laatsteAttachDir)
                        vorDirPdf = arr(25).Trim
                        MsgBox("REGISTER LEZEN - NIEUW SYSTEEM  " & vorDirPdf)
                    End If
                Catch
                End Try
                ' This section runs even when reading "SysDatF" failed, because it lies outside
                ' that Try.
                If Name = "SysForm" Then ' Enkel voor registerData lezen van Hoofdform op Form.Load
                    Try                                                                                                         '  LEESBEV -----------------------------
                        registerData = GetSetting(Application.ProductName, "SysLeesbev", Me.Name)
                        If registerData = "" Then
                            leesBevTekst = ""
                            leesBevOdwTekst = ""
                        ElseIf IsOudSysteem(registerData) Then
                            ' The read-receipt record is a 6-character flag, then the receipt text
                            ' and the notification text separated by Chr(27), as Register(2)
                            ' writes it.
                            leesBevAan = (CInt(registerData.Substring(0, 6)) <> 0)
                            leesBevTekst = registerData.Substring(6).Trim
                            Dim arr2() As String = Split(leesBevTekst, Chr(27))
                            ' Without a Chr(27), the whole text stays in leesBevTekst, and
                            ' leesBevOdwTekst keeps its previous value.
                            If arr2.Count > 1 Then
                                leesBevTekst = arr2(0)
                                leesBevOdwTekst = arr2(1)
                            End If
                        Else 'nwSysteem
                            arr = Split(registerData, Chr(28))
                            leesBevAan = (CInt(arr(0)) <> 0)
                            leesBevTekst = arr(1)
                            Dim arr2() As String = Split(leesBevTekst, Chr(27))
                            If arr2.Count > 1 Then
                                leesBevTekst = arr2(0)
                                leesBevOdwTekst = arr2(1)
                            End If
                        End If
                        ' Empty texts, whether from a missing record or an empty part, receive
                        ' these English defaults.
                        If leesBevTekst = "" Then leesBevTekst = "Your message below was received In good order."
                        If leesBevOdwTekst = "" Then leesBevOdwTekst = "notification Of receipt"
                    Catch ex As Exception
                    End Try

                    Try                                                                                                         '  GewoneSmtpServers
                        registerData = GetSetting(Application.ProductName, "SysServers", Me.Name)
                        If registerData <> "" Then
                            ' Server names are separated by Chr(28). Empty items, such as one left
                            ' by a trailing separator, are skipped. Entries are appended to
                            ' whatever gewoneSmtpServer already holds.
                            For Each it As String In Split(registerData, Chr(28))
                                If it <> "" Then gewoneSmtpServer.Add(it)
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                    ' This is called after the server list has been loaded, even when nothing was
                    ' stored or reading failed.
                    KlaarzettenDefaultSmtp()
                End If
            Case 2 'registerData Wegschrijven ----------------------------------------------------------------------------------------
                ' The four pins are cleared before their Tag values are written into the record
                ' below.
                PbClear(PinPb1)
                PbClear(PinPb2)
                PbClear(PinPb3OW)
                PbClear(PinPb4OW)
                ' Mid(value & Space(6), 1, 6) pads to six characters and cuts longer text: Left
                ' 1234 becomes "1234  ", and 1234567 becomes "123456". The order here is the
                ' offset table the reader depends on.
                registerData = Mid(CStr(Left) & Space(6), 1, 6) & Mid(CStr(Top) & Space(6), 1, 6) & Mid(CStr(Width) & Space(6), 1, 6) & Mid(CStr(Height) & Space(6), 1, 6)
                If Name = "SysForm" Then ' De navolgende enkel weg te schrijven spliPosities van Hoofdform ---------------------------------------------------------
                    ' The main-form fields follow the base 24 characters: SplitTREE at 24,
                    ' SplitBOVENGRID 30, SplitGRID 36, SplitONDERGRID 42, rtbBrPerc 48, fill
                    ' weights 54-71, column widths 72-107.
                    registerData = registerData & Mid(CStr(SplitTREE.SplitterDistance) & Space(6), 1, 6) &
                    Mid(CStr(SplitBOVENGRID.SplitterDistance) & Space(6), 1, 6) &
                    Mid(CStr(SplitGRID.SplitterDistance) & Space(6), 1, 6) &
                    Mid(CStr(SplitONDERGRID.SplitterDistance) & Space(6), 1, 6) &
                    Mid(CStr(rtbBrPerc) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("afz").FillWeight) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("odw").FillWeight) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("aan").FillWeight) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("prio").Width) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("bijl").Width) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("leesbev").Width) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("antw").Width) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("read").Width) & Space(6), 1, 6) &
                    Mid(CStr(GRID.Columns("dt").Width) & Space(6), 1, 6)

                    ' This continues at offset 108 with teL, the pin Tags, the options, the two
                    ' 60-character font fields, the 100-character SMTP field, laagNaarHoog, the
                    ' attach directory and the open-ended PDF path.
                    registerData = registerData & Mid(CStr(teL) & Space(6), 1, 6) &
                    Mid(PinPb1.Tag.ToString & Space(6), 1, 6) & Mid(PinPb2.Tag.ToString & Space(6), 1, 6) &
                    Mid(PinPb3OW.Tag.ToString & Space(6), 1, 6) & Mid(PinPb4OW.Tag.ToString & Space(6), 1, 6) &
                    Mid(skiN.ToString & Space(6), 1, 6) & Mid(CInt(emailDataAlleenMetControl).ToString & Space(6), 1, 6) &
                    Mid(CInt(autoOpenNwMail).ToString & Space(6), 1, 6) &
                    Mid(CInt(comPactDefault).ToString & Space(6), 1, 6) &
                    Mid(CInt(pinGeluid).ToString & Space(6), 1, 6) & Mid(CInt(mailGeluid).ToString & Space(6), 1, 6) &
                    Mid(defaultFontNaam & Space(60), 1, 60) & Mid(defaultFontGrootte & Space(60), 1, 60) &
                    Mid(ingestGewSmtpServer & Space(100), 1, 100) & Mid(CInt(laagNaarHoog).ToString & Space(6), 1, 6) &
                    Mid(laatsteAttachDir & Space(100), 1, 100) & " " & vorDirPdf & " "
                End If
                ' The record is saved in the fixed-width layout, which IsOudSysteem-based reading
                ' then handles on the next start.
                SaveSetting(Application.ProductName, "SysDatF", Me.Name, registerData)

                If Name = "SysForm" Then ' Enkel op Hoofdform de leesbevestiging wegschrijven -------------------------------------------
                    ' The flag is padded to 6 characters, then the two texts are joined with
                    ' Chr(27), matching what the old-format reader splits.
                    registerData = Mid(CInt(leesBevAan).ToString & Space(6), 1, 6) & leesBevTekst & Chr(27) & leesBevOdwTekst
                    SaveSetting(Application.ProductName, "SysLeesbev", Me.Name, registerData)
                End If

                ' AdresBronAanvullen runs before adresBron is written out below.
                AdresBronAanvullen()
                Try
                    ' FileMode.Create replaces any existing file. Each list is written in UTF-8,
                    ' one address per line, and an empty list gives a file with one blank line. A
                    ' failure is absorbed and the next list is still attempted.
                    fS = New FileStream(dataPath & "My e-mail\E-mail addressbook\WhiteList.lst", FileMode.Create, FileAccess.Write)
                    wR = New StreamWriter(fS, System.Text.Encoding.UTF8)
                    If adresBron.Count > 0 Then
                        For Each adres As String In adresBron
                            wR.WriteLine(adres)
                        Next
                    Else
                        wR.WriteLine("")
                    End If
                    wR.Close()
                Catch ex As Exception
                End Try
                Try
                    fS = New FileStream(dataPath & "My e-mail\E-mail addressbook\GrayList.lst", FileMode.Create, FileAccess.Write)
                    wR = New StreamWriter(fS, System.Text.Encoding.UTF8)
                    If grijzeLijst.Count > 0 Then
                        For Each adres In grijzeLijst
                            wR.WriteLine(adres)
                        Next
                    Else
                        wR.WriteLine("")
                    End If
                    wR.Close()
                Catch ex As Exception
                End Try
                Try
                    fS = New FileStream(dataPath & "My e-mail\E-mail addressbook\BlackList.lst", FileMode.Create, FileAccess.Write)
                    wR = New StreamWriter(fS, System.Text.Encoding.UTF8)
                    If zwarteLijst.Count > 0 Then
                        For Each adres In zwarteLijst
                            wR.WriteLine(adres)
                        Next
                    Else
                        wR.WriteLine("")
                    End If
                    wR.Close()
                Catch ex As Exception
                End Try

                ' fS and wR are shared fields, so these closes act on whatever they last
                ' referenced. That matters when a list block threw before its own Close.
                Try
                    wR.Close()
                Catch ex As Exception
                End Try
                Try
                    fS.Close()
                Catch ex As Exception
                End Try
        End Select
    End Sub

    Private Sub SplitRTBenWB_Resize(sender As Object, e As EventArgs) Handles SplitRTBenWB.Resize
        ' Layout handlers do nothing while inTro is set.
        If inTro Then Exit Sub

        ' A stored share below 25 percent is treated as unset and replaced by 50.
        If rtbBrPerc < 25 Then rtbBrPerc = 50
        ' For example, with rtbBrPerc 40 and SplitONDERGRID 1000 wide, integer division gives a
        ' splitter distance of 400.
        SplitRTBenWB.SplitterDistance = (rtbBrPerc * SplitONDERGRID.Width) \ 100
        RTB.Refresh()
    End Sub

    Private Sub SplitGRID_SizeChanged(sender As Object, e As EventArgs) Handles SplitGRID.SizeChanged
        If inTro Then Exit Sub

        PanelMetAlleKnoppen.SuspendLayout()
        ' Layout is suspended so the buttons are rearranged in one pass.
        KnoppenVerdelen()
        PanelMetAlleKnoppen.ResumeLayout()
    End Sub

    Private Sub Form1_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If inTro Then Exit Sub

        ' Only a normal window is clamped; maximized and minimized states are left alone.
        If WindowState = Windows.Forms.FormWindowState.Normal Then
            If hfdScherm IsNot Nothing Then
                ' On a screen 1920 wide the limit is 95 * 1920 \ 100 = 1824, so a width of 1850 is
                ' reduced to 1536. That new width is under the limit, so the SizeChanged event it
                ' raises does not shrink it again.
                If Me.Width > 95 * hfdScherm.Bounds.Width \ 100 Then
                    Me.Width = 80 * hfdScherm.Bounds.Width \ 100
                End If
                If Me.Height > 95 * hfdScherm.Bounds.Height \ 100 Then
                    Me.Height = 80 * hfdScherm.Bounds.Height \ 100
                End If
            End If
        End If
        PanelMetAlleKnoppen.SuspendLayout()
        KnoppenVerdelen()
        PanelMetAlleKnoppen.ResumeLayout()
    End Sub

    Private Sub SplitterMoving(sender As Object, e As SplitterCancelEventArgs) _
    Handles SplitTREE.SplitterMoving, SplitGRID.SplitterMoving, SplitRTBenWB.SplitterMoving
        ' PinTimer is stopped while any of these three splitters is dragged; the matching
        ' SplitterMoved handlers start it again.
        PinTimer.Enabled = False
    End Sub

    Private Sub SplitRTBenWB_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitRTBenWB.SplitterMoved
        If inTro Then Exit Sub
        LblTEXTview.Left = SplitRTBenWB.SplitterDistance + 10
        ' The share is measured against SplitGRID.Width, while the resize handler applies it to
        ' SplitONDERGRID.Width. For example, a distance of 400 on an 800-wide SplitGRID stores 50,
        ' and CInt rounds fractions.
        rtbBrPerc = CInt(100 * SplitRTBenWB.SplitterDistance / SplitGRID.Width)
        PinTimer.Enabled = True
    End Sub

    Private Sub SplitGRID_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitGRID.SplitterMoved
        ' Unlike the other two moved handlers, this one restarts PinTimer even while inTro is set.
        PinTimer.Enabled = True
    End Sub

    Private Sub SplitTREE_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitTREE.SplitterMoved
        If inTro Then Exit Sub

        PinTimer.Enabled = True
    End Sub

End Class
