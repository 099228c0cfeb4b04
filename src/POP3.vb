''' <summary>
''' A POP3 session (RFC 1939) over TCP, through SSL when the account asks for it. Every -ERR
''' answer of the server raises a POP3Exception with the server's line.
''' </summary>
Public Class POP3
    Private verbinding As System.Net.Sockets.TcpClient
    Private stroom As System.IO.Stream
    Private lezer As System.IO.StreamReader

    ''' <summary>
    ''' Connects, reads the greeting and logs in with USER and PASS. Form1 passes the account's
    ''' settings as text: the port as "110", ssl as "-1" or "0", which VB turns into 110 and
    ''' True/False.
    ''' </summary>
    Public Sub Connect(ByVal server As String, ByVal user As String, ByVal password As String, ByVal port As Integer, ByVal ssl As Boolean)
        verbinding = New System.Net.Sockets.TcpClient(server, port)
        stroom = verbinding.GetStream()
        If ssl Then
            Dim sslStroom As New System.Net.Security.SslStream(stroom)
            sslStroom.AuthenticateAsClient(server)
            stroom = sslStroom
        End If
        lezer = New System.IO.StreamReader(stroom, System.Text.Encoding.UTF8)
        Opdracht(Nothing)
        Opdracht("USER " & user)
        Opdracht("PASS " & password)
    End Sub

    ''' <summary>
    ''' STAT: item 0 is the number of messages, item 1 their total size in bytes.
    ''' </summary>
    Public Function Statistics() As Integer()
        Dim delen() As String = Split(Opdracht("STAT"), " ")
        Return New Integer() {CInt(delen(1)), CInt(delen(2))}
    End Function

    ''' <summary>
    ''' LIST: one POP3Message per message on the server, with its number and size.
    ''' </summary>
    Public Function List() As List(Of POP3Message)
        Dim lijst As New List(Of POP3Message)
        Opdracht("LIST")
        For Each regel As String In Split(LeesTotPunt(), vbCrLf)
            Dim delen() As String = Split(regel, " ")
            If delen.Length > 1 Then lijst.Add(New POP3Message With {.MailID = CInt(delen(0)), .ByteCount = CInt(delen(1))})
        Next
        Return lijst
    End Function

    ''' <summary>
    ''' TOP: the server's status line, the message's header and the first lines of its body. The
    ''' status line stays in front, so every header line follows a vbCrLf, as the callers'
    ''' searches for vbCrLf &amp; "from: " and the like need.
    ''' </summary>
    Public Function GetHeader(ByVal msg As POP3Message, ByVal lines As Integer) As String
        Return Opdracht("TOP " & msg.MailID & " " & lines) & vbCrLf & LeesTotPunt()
    End Function

    ''' <summary>
    ''' RETR: the whole message as the server stores it; also kept in msg.Message and marked in
    ''' msg.Retrieved.
    ''' </summary>
    Public Function Retrieve(ByVal msg As POP3Message) As String
        Opdracht("RETR " & msg.MailID)
        msg.Message = LeesTotPunt()
        msg.Retrieved = True
        Return msg.Message
    End Function

    ''' <summary>
    ''' DELE: the server removes the message when the session ends with Disconnect.
    ''' </summary>
    Public Sub Delete(ByVal msg As POP3Message)
        Opdracht("DELE " & msg.MailID)
    End Sub

    ''' <summary>
    ''' QUIT: ends the session, which makes the server carry out the deletions.
    ''' </summary>
    Public Sub Disconnect()
        Opdracht("QUIT")
    End Sub

    ''' <summary>
    ''' Closes the connection, also after Disconnect or a failed Connect.
    ''' </summary>
    Public Sub Close()
        If lezer IsNot Nothing Then lezer.Dispose()
        If stroom IsNot Nothing Then stroom.Dispose()
        If verbinding IsNot Nothing Then verbinding.Close()
        lezer = Nothing : stroom = Nothing : verbinding = Nothing
    End Sub

    ' Sends a command (Nothing sends none, for the greeting) and returns the server's "+OK" line.
    Private Function Opdracht(ByVal tekst As String) As String
        If tekst IsNot Nothing Then
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(tekst & vbCrLf)
            stroom.Write(bytes, 0, bytes.Length)
            stroom.Flush()
        End If
        Dim antwoord As String = LeesRegel()
        If Not antwoord.StartsWith("+OK") Then Throw New POP3Exception(antwoord)
        Return antwoord
    End Function

    ' Reads a multi-line answer up to its closing "." line. Each line keeps its vbCrLf and loses
    ' the extra "." that the server puts in front of lines that start with one.
    Private Function LeesTotPunt() As String
        Dim tekst As New System.Text.StringBuilder
        Dim regel As String = LeesRegel()
        While regel <> "."
            If regel.StartsWith(".") Then regel = regel.Substring(1)
            tekst.Append(regel).Append(vbCrLf)
            regel = LeesRegel()
        End While
        Return tekst.ToString
    End Function

    ' A connection that ends before the answer does is an error, not the end of the text.
    Private Function LeesRegel() As String
        Dim regel As String = lezer.ReadLine()
        If regel Is Nothing Then Throw New POP3Exception("The POP3 server closed the connection")
        Return regel
    End Function
End Class
