' Fetches one mail account's messages over POP3 on the BWmail background worker and saves each as
' an .eml file with an info line placed before the raw text. HaalBerichtenOpPop3 loads the
' account's PaleMsgIds.lst into oIdVar, walks the server list and asks OphalenPop3 for each
' message; OphalenPop3 reads the header, checks the blacklist and the ID list, records the new ID
' and retrieves the body. UI work goes to the UI thread as progress codes t*1000+997 (open a
' window) and t*1000+998 (add a grid row), and the worker polls mailTel or gridAanvullen until the
' handler changes them. Fields such as oIdVar, zwarT, reedS, isUitgBrt, laatsteHeader, mailTel and
' inFO2 carry each message's state between these methods, so they are reset and read in a fixed
' order per message. At the end the ID file is rewritten with only the entries still young enough
' to keep.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Partial Public Class Form1

    Inherits System.Windows.Forms.Form


#Region "INCOMING MAIL POP3-HIELP-PROC'S"

    ''' <summary>
    ''' Checks account t, whose settings are columns of accSett. With alleenJuistVerzBrt it looks
    ''' only at the newest messages, keeps only ones sent from the account's own address, and stops
    ''' after the first one saved. With naVirusOp set, messages whose MailID is below it are
    ''' skipped, and the message with that MailID is deleted and the session ended if laatsteHeader
    ''' contains its header.
    ''' </summary>
    Private Sub HaalBerichtenOpPop3(ByVal t As Int32, Optional ByVal alleenJuistVerzBrt As Boolean = False, Optional ByVal naVirusOp As Int32 = -1)
        ' Cancellation leaves before the ID file rewrite, so the file stays as it was.
        If BWmail.CancellationPending Then Exit Sub
        ' Always True here, so every ID-file branch below runs.
        Dim idFileBijhouden As Boolean = True
        gridAanvullen = False

        ' rwStuk1 is stamped once per call, so the saved files of one check differ only by the
        ' mailTel counter, e.g. "...\IN new\yyyyMMdd HHmmss fff 0003.eml".
        Dim rwPad1 As String = dataPath & "My e-mail\E-mail accounts\" & accSett(2, t) & "\",
            rwMap1 As String = "IN new", rwMap2 As String = "OUT new\sent",
            rwStuk1 As String = "\" & Format(Now, "yyyyMMdd HHmmss fff ")
        Dim oIDvarMislukt As Boolean = True, gridListGewijzigd As Boolean = False, wrIDnw As List(Of String) = New List(Of String)()
        If idFileBijhouden Then
            Dim i As Int32 = 0
            ' oIDvarMislukt starts True, so the ID file is read at least once. It is read up to five
            ' times while reading fails.
            While oIDvarMislukt AndAlso i < 5
                i += 1
                ' The reader appends to oIdVar; duplicates left by a retry after a partial read
                ' are dropped by the Distinct at the rewrite.
                IDfileUitlezen(rwPad1, oIdVar, oIDvarMislukt)
                System.Windows.Forms.Application.DoEvents()
            End While
        End If

        Dim verwijderen As Boolean = CBool(accSett(22, t))
        If IsOffline() Then
            mailMsg = "No internetconnection! Mailcheck cancelled...  "
            ' Jumps past POPuit because no POP3 object exists yet; the account is still stamped
            ' and the ID file still rewritten.
            bleekOffline = True : bwmailReedsVernieuwd = False : BWmail.CancelAsync() : GoTo IDfileBijwerken
        End If
        Dim MailNaarInlezen As New POP3

        If BWmail.CancellationPending Then Exit Sub
        Try
            MailNaarInlezen.Connect(accSett(5, t), accSett(6, t), accSett(7, t), accSett(8, t), accSett(9, t))
            ' This deadline is pushed 90 seconds ahead at each step of progress here, in
            ' OphalenPop3 and in the progress handler.
            If Not alleenJuistVerzBrt Then bwMailMagVernieuwdWordenNa = DateAdd(DateInterval.Second, 90, Now)
            ' Statistics()(0) is the server's message count; with none, the session is closed at
            ' once.
            If MailNaarInlezen.Statistics()(0) = 0 Then GoTo POPuit
            Dim extraNieuwste As Int32 = 0
BegOpnieuw:
            For Each msg As POP3Message In MailNaarInlezen.List
                If msg.ByteCount > 0 Then
                    ' Reset per message because OphalenPop3 sets it only after passing its early
                    ' returns.
                    isUitgBrt = False
                    If naVirusOp > -1 AndAlso msg.MailID = naVirusOp AndAlso laatsteHeader.Contains(MailNaarInlezen.GetHeader(msg, 0).ToString) Then MailNaarInlezen.Delete(msg) : MailNaarInlezen.Disconnect() : GoTo POPuit
                    If naVirusOp > -1 AndAlso msg.MailID < naVirusOp Then GoTo Over2
                    If alleenJuistVerzBrt AndAlso msg.MailID < MailNaarInlezen.Statistics()(0) - extraNieuwste Then GoTo Over2
                    zwarT = False : reedS = False
                    ' A cancelled check ends the session, so the deletions and the IDs of what was
                    ' saved are kept.
                    If BWmail.CancellationPending Then MailNaarInlezen.Disconnect() : GoTo POPuit
                    Dim tekst As String = "", idTel As Integer = oIdVar.Count
                    ' laatsteHeader holds the MailID and header only while OphalenPop3 runs; an
                    ' exception there is swallowed and leaves tekst empty, so the message is
                    ' skipped.
                    laatsteHeader = "" : Try : tekst = OphalenPop3(MailNaarInlezen, msg, idFileBijhouden, rwPad1, t, naVirusOp, alleenJuistVerzBrt, oIDvarMislukt) : Catch ex As Exception : End Try : laatsteHeader = ""
                    Try
                        If tekst <> "" Then
                            ' Only incoming messages are counted; sent ones go to OUT new\sent.
                            If Not isUitgBrt Then mailTel += 1
                            Dim rwMAP As String = IIf(isUitgBrt, rwMap2, rwMap1).ToString,
                                bPad As String = rwPad1 & rwMAP & rwStuk1 & Format(mailTel, "0000") & ".eml"
                            Try
                                inFO2 = HaalEmailInfo(BWmail, bPad, Not autoOpenNwMail, tekst)
                                If autoOpenNwMail Then
                                    If Not isUitgBrt Then
                                        BWmail.ReportProgress(t * 1000 + 997)
                                        Dim wachtTel As Integer = 0
                                        Do Until mailTel <= -1 OrElse wachtTel >= 100 : wachtTel += 1 : System.Threading.Thread.Sleep(20) : System.Windows.Forms.Application.DoEvents() : Loop
                                        mailTel = -mailTel - 1
                                    End If
                                End If
                                Dim HoofD As String = PaleInfoString(inFO2) & vbCrLf
                                ' The file is written only now, after the window request, with the
                                ' info line before the message text, overwriting any file of that
                                ' name.
                                Using wrMail1 As New StreamWriter(bPad, False, System.Text.Encoding.UTF8) : wrMail1.Write(HoofD & tekst) : End Using
                                If alleenJuistVerzBrt Then NodeAanpassenNwMail(t)
                                ' A grid row is added only when the folder shown in the grid is
                                ' the one just written to.
                                If Not geopNode Is Nothing AndAlso filePd <> "" AndAlso filePd.Equals(rwPad1 & rwMAP) Then
                                    nwGridList.Add(inFO2.GrRgl) : gridListGewijzigd = True : gridAanvullen = True
                                    ' In this mode the row is added directly, so no handshake is
                                    ' needed; otherwise code 998 asks the UI thread and the loop
                                    ' waits up to 2 s for gridAanvullen to turn False.
                                    If alleenJuistVerzBrt Then GridAanvullenMetNwRow() : gridAanvullen = False
                                    If Not alleenJuistVerzBrt Then
                                        BWmail.ReportProgress(t * 1000 + 998)
                                        Dim wachtTel As Integer = 0
                                        Do Until gridAanvullen = False OrElse wachtTel >= 100 : wachtTel += 1 : System.Threading.Thread.Sleep(20) : System.Windows.Forms.Application.DoEvents() : Loop
                                    End If
                                End If
                                If alleenJuistVerzBrt Then binnenGehaald = -1 : If msg.Retrieved Then MailNaarInlezen.Delete(msg)
                                If alleenJuistVerzBrt Then Exit For
                            Catch ex As Exception
                                ' Not saved: the message stays on the server, unrecorded and uncounted,
                                ' for a later check.
                                mailMsg &= ex.Message & "   " : msg.Retrieved = False : If Not isUitgBrt Then mailTel -= 1
                                ' RemoveAt by index works because OphalenPop3 adds the new ID at
                                ' the end of the list.
                                If oIdVar.Count > idTel Then oIdVar.RemoveAt(idTel)
                                If alleenJuistVerzBrt Then GoTo POPuit
                            End Try
                        Else
                            If alleenJuistVerzBrt Then
                                ' An empty result in this mode tries one more of the newest
                                ' messages, up to two extra, before giving up.
                                If extraNieuwste < 2 Then
                                    extraNieuwste += 1
                                    GoTo Over2
                                Else
                                    GoTo POPuit
                                End If
                            End If
                        End If
                        ' Blacklisted messages are always deleted. Retrieved or already-recorded
                        ' ones are deleted only when verwijderen is False. After a failed save,
                        ' Retrieved was reset, so that message stays.
                        If zwarT OrElse (Not verwijderen AndAlso reedS) OrElse (Not verwijderen AndAlso msg.Retrieved) Then
                            MailNaarInlezen.Delete(msg)
                        End If
                    Catch ex As Exception
                        mailMsg += ex.Message & "   "
                    End Try
                End If
Over2:
            Next
            ' Restarts the walk with the wider window until a message has been saved.
            If alleenJuistVerzBrt AndAlso binnenGehaald > -1 Then GoTo BegOpnieuw
            MailNaarInlezen.Disconnect()
        Catch ex1 As POP3Exception
            mailMsg += ex1.Message & "   "
        Catch ex2 As Exception
            mailMsg += ex2.Message & "   "
        End Try
' Reached by GoTo or by falling through; the POP3 object is closed on every path that created it.
POPuit:
        MailNaarInlezen.Close()
        If gridListGewijzigd Then GridListVastleggen()
IDfileBijwerken:
        ' The last accSett column records when the account was last checked, except for a
        ' single-message fetch.
        If Not alleenJuistVerzBrt Then accSett(UBound(accSett), t) = Now.ToString
        If idFileBijhouden Then
            ' If the file was never read but this session added IDs, reading is tried again so the
            ' old IDs are merged in before the rewrite.
            If oIDvarMislukt AndAlso oIdVar.Count > 0 Then ' TIJDELIJKE OPLOS TOT OPAFVANG MISLUKT
                Dim i As Int32 = 0
                While oIDvarMislukt AndAlso i < 5
                    i += 1
                    IDfileUitlezen(rwPad1, oIdVar, oIDvarMislukt)
                    System.Windows.Forms.Application.DoEvents()
                End While
            End If
            ' The ID file is rewritten whole from the list, not appended; a file that is there but
            ' could not be read is left as it is, since the list lacks its IDs.
            If oIDvarMislukt AndAlso My.Computer.FileSystem.FileExists(rwPad1 & "PaleMsgIds.lst") Then GoTo IDfileGelaten
            Try : wrID = New StreamWriter(rwPad1 & "PaleMsgIds.lst", False) : Catch : End Try

            ' Distinct drops exact duplicates; "id␛date" and "id␛date*" are different entries and
            ' both stay.
            wrIDnw = oIdVar.Distinct.ToList
            Try
                For Each id As String In wrIDnw
                    ' Each entry is "id␛date", where the date may end with "*" for a message first
                    ' seen when already over two months old.
                    Dim element2() As String = Split(id, Chr(27), , CompareMethod.Binary), MDatum As DateTime
                    If Not id.StartsWith(Chr(27)) AndAlso element2.Count > 1 Then
                        id = element2(0) : MDatum = DTnaarLocal(element2(1).Replace("*", ""), True)
                        ' Entries over 12 months old are dropped.
                        If MDatum < DateAdd(DateInterval.Month, -12, Now) Then GoTo VolgendeId
                        ' Starred entries are kept whatever their age below 12 months; an empty or
                        ' unreadable date counts as now.
                        If element2(1).EndsWith("*") Then GoTo VerderGaan
                        If element2(1) = "" Or MDatum = CDate(Nothing) Then MDatum = Now
                    End If
                    ' An unstarred entry is kept only while under two months old. Entries without
                    ' a date part, or starting with ␛, are never written. So an unstarred entry
                    ' dated three months ago goes, and a starred one dated five months ago stays.
                    If (Not id.StartsWith(Chr(27)) AndAlso element2.Count > 1) AndAlso MDatum > DateAdd(DateInterval.Month, -2, Now) Then
VerderGaan:
                        ' Whitespace is stripped from the id part only; the date part, with any
                        ' star, is reattached unchanged.
                        id = id.Replace(" ", "").Replace(vbTab, "").Replace(vbLf, "").Replace(vbCr, "") : id &= Chr(27) & element2(1)
                        wrID.WriteLine(id)
                    End If
VolgendeId:
                Next
            Catch : End Try
            SluitWrID()
        End If
IDfileGelaten:
        wrIDnw.Clear()
        ' oIdVar is shared, so it is emptied for the next account.
        oIdVar.Clear()
    End Sub

    ''' <summary>
    ''' Adds each line of the ID file to oIdVar as "id␛date" (or just the id with alleenCheckElem),
    ''' with spaces stripped from the id; lines without ␛ are added unchanged and empty ones
    ''' skipped. The flag turns False only after reading to the end; any exception, a missing file
    ''' included, sets it True.
    ''' </summary>
    Private Sub IDfileUitlezen(ByVal pN1 As String, ByRef oIdVar As List(Of String), ByRef oIDvarMislukt As Boolean, Optional ByVal alleenCheckElem As Boolean = False)
        Try
            rdID = New StreamReader(pN1 & "PaleMsgIds.lst", True)
            While Not rdID.EndOfStream
                Dim chkId As String = rdID.ReadLine, element2() As String = Split(chkId, Chr(27), , CompareMethod.Binary)
                If element2.Count > 1 Then chkId = If(alleenCheckElem, element2(0).Replace(" ", ""), element2(0).Replace(" ", "") & Chr(27) & element2(1))
                If chkId <> "" Then oIdVar.Add(chkId)
                System.Windows.Forms.Application.DoEvents()
            End While : oIDvarMislukt = False
        Catch : oIDvarMislukt = True : End Try
        SluitRdID()
    End Sub

    ''' <summary>
    ''' Appends a single entry to the ID file, ignoring write errors.
    ''' </summary>
    Private Sub IDfileAanvullen(ByVal s As String, ByVal pN1 As String)
        Try
            wrID = New StreamWriter(pN1 & "PaleMsgIds.lst", True) : wrID.WriteLine(s)
        Catch ex As Exception : End Try
        SluitWrID()
    End Sub

    ''' <summary>
    ''' Errors are swallowed so a reader that never opened can still be passed here.
    ''' </summary>
    Private Sub SluitRdID()
        Try : rdID.Close() : rdID.Dispose() : Catch : End Try
    End Sub

    Private Sub SluitWrID()
        Try : wrID.Close() : wrID.Dispose() : Catch : End Try
    End Sub

    ''' <summary>
    ''' Returns the text to save, or "" to skip the message. If fetching the header or body throws,
    ''' only the header is returned; an empty body deletes the message on the server and returns the
    ''' header plus a marker line. While the ID list could not be read, messages not already in it
    ''' are neither recorded nor retrieved.
    ''' </summary>
    Private Function OphalenPop3(ByVal inMail As POP3, ByVal msg As POP3Message, ByVal checkEerder As Boolean, ByVal pN1 As String, ByVal accIndex As Int32, naVirusOp As Int32, Optional ByVal alleenJuistVerzBrt As Boolean = False, Optional ByVal oIDvarMislukt As Boolean = False) As String
        Dim laatsteHeaderSB As New System.Text.StringBuilder
        If BWmail.CancellationPending Then Return ""
        Dim vndr, fromAdr, subjectHs, datumHs, msgId2, afzAdres As String
        Try
            If Not alleenJuistVerzBrt Then bwMailMagVernieuwdWordenNa = DateAdd(DateInterval.Second, 90, Now)
            laatsteHeaderSB.Append(inMail.GetHeader(msg, 0))
        Catch ex As Exception : mailMsg &= "VIRUS?  " & ex.Message & "   " : Return laatsteHeaderSB.ToString : End Try
        laatsteHeader = msg.MailID & Chr(29) & "PM@VIRUS@PM" & Chr(29) & laatsteHeaderSB.ToString
        netGeweest = accIndex
        vndr = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "from: ", vbCrLf, True, False, "", False, False)
        fromAdr = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "from: ", vbCrLf, True, False, "", False, True)
        subjectHs = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "subject: ", vbCrLf, True, False, "", False, True)
        datumHs = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "date: ", vbCrLf, True, False, "", False, False)
        ' With no Date header, the Received header is tried, then Delivery-Date.
        If datumHs = "" Then datumHs = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "received: [ .,;:'/\*\(\)-_+=\w\W" & vbTab & vbLf & vbVerticalTab & vbFormFeed & vbCr & """<>]{0,}?(;){1}", vbCrLf, True, False, "", False, False)
        If datumHs = "" Then datumHs = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "delivery-date: [ .,;:'/\*\(\)-_+=\w\W" & vbTab & vbLf & vbVerticalTab & vbFormFeed & vbCr & """<>]{0,}?(;){1}", vbCrLf, True, False, "", False, False)
        DTnaarLocal(datumHs, True)
        msgId2 = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "message-id: ", vbCrLf, True, False, "", False, True)
        ' If only the label came back, the block is taken again with the other flag.
        If LCase(Trim(msgId2)).Equals("message-id:") Then msgId2 = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "message-id: ", vbCrLf, True, False, "", True, True)
        If Trim(msgId2).Length < 12 Then msgId2 = ""
        ' Normalises the label, e.g. "message-id: <a@b>" becomes "Message-ID:" plus the text after
        ' its first 11 characters, " <a@b>".
        If msgId2 <> "" AndAlso Not msgId2.StartsWith("Message-ID:") Then msgId2 = "Message-ID:" & msgId2.Substring(11, Len(msgId2) - 11)
        afzAdres = EvtHeaderDecode(vndr, Nothing, 0, Nothing, "", Nothing, "", False, True)
        If afzAdres <> "" Then afzAdres = LCase(GoedMailAdres(afzAdres))
        ' Falls back to the From block taken with the other flag, and finally to the raw From text
        ' in lower case.
        If afzAdres = "" Then ' from
            vndr = BlokUitStr(laatsteHeaderSB.ToString, vbCrLf & "from: ", vbCrLf, True, False, "", True, False)
            afzAdres = EvtHeaderDecode(vndr, Nothing, 0, Nothing, "", Nothing, "", False, True)
            If afzAdres <> "" Then afzAdres = LCase(GoedMailAdres(afzAdres))
            If afzAdres = "" Then afzAdres = LCase(vndr)
        End If
        Dim MsgId3 As String = msgId2.Replace(" ", "").Replace(vbTab, "").Replace(vbLf, "").Replace(vbCr, "")
        Dim msgInfoIn As String = (fromAdr & "  " & subjectHs & "  " & datumHs).Replace(" ", "").Replace(vbLf, "").Replace(vbCr, "")
        ' The key is the whitespace-free Message-ID plus ␛ plus the date; without a Message-ID,
        ' From, Subject and Date run together without spaces stand in.
        Dim pMsgId As String = "" : If MsgId3 <> "" Then pMsgId = MsgId3 & Chr(27) & datumHs Else If msgInfoIn <> "" Then pMsgId = msgInfoIn & Chr(27) & datumHs
        ' zwarT makes the caller delete the message.
        If StaatOpZwarteLijst(afzAdres, True) = True Then zwarT = True : Return ""
        If checkEerder AndAlso pMsgId <> "" Then
            If oIdVar.Contains(pMsgId) OrElse oIdVar.Contains(pMsgId & "*") Then
                reedS = True
                ' An already-recorded message over 12 months old is deleted on the server and its
                ' entry removed in both forms. A date CDate cannot parse throws here, and the
                ' caller skips the message.
                If CDate(datumHs) < DateAdd(DateInterval.Month, -12, Now) Then
                    inMail.Delete(msg)
                    Try : oIdVar.Remove(pMsgId) : Catch : End Try
                    Try : oIdVar.Remove(pMsgId & "*") : Catch : End Try
                End If
            Else
                ' Unrecorded spam older than 12 months is deleted without being fetched.
                If CDate(datumHs) < DateAdd(DateInterval.Month, -12, Now) And InStr(subjectHs, "*SPAM?*") > 0 Then
                    inMail.Delete(msg)
                    Try : oIdVar.Remove(pMsgId) : Catch : End Try
                    Return ""
                End If
                ' The star marks a message over two months old at first sight, so the rewrite
                ' keeps its entry until it is 12 months old.
                If CDate(datumHs) < DateAdd(DateInterval.Month, -2, Now) Then pMsgId &= "*"
                If oIDvarMislukt Then Return ""
            End If
        End If
        If BWmail.CancellationPending Then Return ""
        If reedS Then Return ""

        ' A message counts as sent by this account when the sender address contains the account
        ' address in accSett(1, accIndex).
        isUitgBrt = afzAdres.Contains(accSett(1, accIndex))
        If alleenJuistVerzBrt Then If Not isUitgBrt Then Return ""
        ' In single-message mode the header must also contain paleMsgId.
        If alleenJuistVerzBrt AndAlso paleMsgId <> "" AndAlso Not laatsteHeaderSB.ToString.Contains(paleMsgId) Then Return ""
        If BWmail.CancellationPending Then Return ""
        ' Only the message that is retrieved now is recorded; one skipped above is read later.
        If checkEerder AndAlso pMsgId <> "" Then oIdVar.Add(pMsgId)

        Dim berichtSB As New System.Text.StringBuilder
        Try
            bwMailMagVernieuwdWordenNa = DateAdd(DateInterval.Second, 90, Now)
            berichtSB.Append(inMail.Retrieve(msg))
        Catch ex As Exception : mailMsg &= "VIRUS?  " & ex.Message & "   " : Return laatsteHeaderSB.ToString : End Try
        If berichtSB.Length = 0 Then
            If Not mailMsg.Contains("VIRUS?  ") Then mailMsg &= "VIRUS?   "
            inMail.Delete(msg)
            Return laatsteHeaderSB.ToString & vbCrLf & "VIRUS   VIRUS   VIRUS   ???"
        End If

        laatsteHeader = msg.MailID & Chr(29) & laatsteHeaderSB.ToString

        Return berichtSB.ToString
    End Function

#Region "BACKGROUND-WORKER-BWMAIL-EVENTS"

    ''' <summary>
    ''' Runs on the UI thread. Code x997 opens the new message's window, x998 adds the grid row, and
    ''' any other code updates the account's nodes and status; the account is e.g. 2998 \ 1000 = 2.
    ''' Each mailTel flip releases the worker's wait loop.
    ''' </summary>
    Private Sub BWmail_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BWmail.ProgressChanged
        bwMailMagVernieuwdWordenNa = DateAdd(DateInterval.Second, 90, Now)
        If autoOpenNwMail AndAlso e.ProgressPercentage Mod 1000 = 997 Then
            GaNieuwVensterOpenenAsync(inFO2) : mailTel = -mailTel - 1
            Return
        End If
        Dim accIndex As Int32 = e.ProgressPercentage \ 1000
        If e.ProgressPercentage Mod 1000 = 998 Then
            If gridAanvullen Then GridAanvullenMetNwRow() : gridAanvullen = False
            Return
        Else
            NodeAanpassenNwMail(accIndex)
            NwMailMessage(accIndex) : mailTel = -mailTel - 1
        End If
    End Sub

    ''' <summary>
    ''' Recounts the account node's first child and the first child of its second child; the two
    ''' counter arguments are passed in swapped order in the second call.
    ''' </summary>
    Private Sub NodeAanpassenNwMail(ByVal t As Int32)
        Dim rwNode As TreeNode = accNode.Nodes(t), oudAantal As Int32 = 0, nieuwAantal As Int32 = 0 : BijwerkenOutNewOfAndereNode(t, oudAantal, nieuwAantal, rwNode.FirstNode) : nieuwAantal = 0 : oudAantal = 0 : BijwerkenOutNewOfAndereNode(t, nieuwAantal, oudAantal, rwNode.Nodes(1).FirstNode) : rwNode = Nothing
    End Sub

    ''' <summary>
    ''' Builds the status line from mailTel, e.g. 3 gives "3 new messages", and plays a sound for
    ''' one or more when mailGeluid is set.
    ''' </summary>
    Private Sub NwMailMessage(ByVal accIndex As Int32, Optional ByVal wachtTijd As Integer = 0, Optional ByVal metGeluid As Boolean = False)
        Threading.Thread.CurrentThread.IsBackground = True
        If mailTel < 1 Then mailMsg &= "no new mail" : GoTo Verder
        If mailTel = 1 Then mailMsg &= "1 new message" : metGeluid = True : GoTo Verder
        mailMsg &= CStr(mailTel) & " new messages" : metGeluid = True
Verder:
        mailMsg = Format(Now, "d-M-yyyy HH:mm  ") & mailMsg & " in  « " & accSett(2, accIndex) & " »    "
        Dim mailmsgsecs As Int64 = DateDiff(DateInterval.Second, mailMsgTijd, Now)
' Waits until at least 2 seconds have passed since the previous status message; with wachtTijd 0
' it spins with DoEvents.
HetVolgende: If mailmsgsecs < 2 Then Threading.Thread.Sleep(wachtTijd) : mailmsgsecs = DateDiff(DateInterval.Second, mailMsgTijd, Now) : System.Windows.Forms.Application.DoEvents() : GoTo HetVolgende
        mailMsgTijd = Now
        ' The label is overwritten only when BW is idle or the label is empty.
        If Not BW.IsBusy Or StatusLblExtra.Text.Trim = "" Then StatusLblExtra.Text = mailMsg
        If metGeluid AndAlso mailGeluid Then My.Computer.Audio.Play(My.Resources.Pickup_Coin13, AudioPlayMode.Background)
    End Sub

    ''' <summary>
    ''' With no row given, it takes inFO2's row and clears inFO2, so each saved message adds at most
    ''' one row.
    ''' </summary>
    Private Sub GridAanvullenMetNwRow(Optional ByVal grRglNw As GridRegel = Nothing)
        If grRglNw Is Nothing Then grRglNw = inFO2.GrRgl : inFO2 = Nothing
        Dim gs As DataGridView = GRIDsys : gridAutoSel = True
        If gs.RowCount = 0 Then gs.RowCount = 1 Else gs.Rows.Add(1)
        GridPerRegel(grRglNw, gs.Rows.Count - 1)
        GridScrollInstellen() : If gs.RowCount = 1 Then gs.Rows(0).Selected = False
        gridAutoSel = False : gs.Refresh() : gs = Nothing : AantalFilesBijwerken()

    End Sub

    Private Sub BWmail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWmail.RunWorkerCompleted
        ' Resets the counter and busy flags so the next check starts from zero. netGeweest (the
        ' account the loop just did, which OphalenPop3 sets) is skipped in that loop only.
        bwMailMagVernieuwdWordenNa = DateAdd(DateInterval.Second, 90, Now) : mailTel = 0 : alleMailVoorrang = False : mailBeziG = False : netGeweest = -1
    End Sub

    ''' <summary>
    ''' Ctrl+F on the form named SysForm stamps the time in ZoekTb.Tag, focuses it, and flashes it
    ''' twice, blocking the UI for about 1.1 s.
    ''' </summary>
    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Me.Name = "SysForm" Then
            If e.KeyData.ToString = "F, Control" Then

                With Me.ZoekTb
                    .Tag = Now : .Focus()
                    For i = 0 To 1 : .BackColor = Color.DodgerBlue : .Refresh() : Threading.Thread.Sleep(350) : .BackColor = SystemColors.Window : .Refresh() : Threading.Thread.Sleep(200) : Next
                End With

            End If
        End If
    End Sub

#End Region

#End Region

End Class
