' Stand-in part (see Bots.vb): the CSE search service of the IRC network (nick csev2). It sits
' in a channel of its own; on the CTCP "!CSE" it offers a DCC CHAT, and on the chat it answers
' ".search [-ext:mp3,wma ]words" from the folders of the stand-in bots of this process.
Public Class CseService

    Public Const CseNick As String = "csev2"
    Private Const IdleSeconds As Integer = 300 'a chat with no command for this long is ended
    Private Irc As IrcLink
    Private BotList As List(Of FileBot)

    Public Sub New(ByVal channel As String, ByVal bots As List(Of FileBot))
        Irc = New IrcLink(CseNick, channel, AddressOf OnPrivmsg)
        BotList = bots
    End Sub

    Public Sub Start(ByVal server As String, ByVal port As Integer)
        Irc.Start(server, port)
        Log(CseNick, "searching " & BotList.Count & " bot(s) in " & Irc.Channel)
    End Sub

    Private Sub OnPrivmsg(ByVal user As String, ByVal target As String, ByVal text As String)
        If LCase(target) = CseNick And UCase(Trim(text)) = Chr(1) & "!CSE" & Chr(1) Then
            Dim t As New Thread(Sub() Chat(user))
            t.IsBackground = True
            t.Start()
        End If
    End Sub

    'Offers a DCC CHAT, then serves searches on it until the user leaves, says .quit, or idles
    Private Sub Chat(ByVal user As String)
        Try
            Dim address As IPAddress = Irc.LocalAddress
            Dim listener As New TcpListener(address, 0)
            listener.Start()
            Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
            Irc.Privmsg(user, Chr(1) & "DCC CHAT chat " & DccNumber(address) & " " & port & Chr(1))
            Log(CseNick, "offered a chat to " & user & " on port " & port)
            Dim client As TcpClient = AcceptOne(listener, 60)
            If client Is Nothing Then
                Log(CseNick, user & " did not connect")
                Exit Sub
            End If
            Using client
                client.ReceiveTimeout = IdleSeconds * 1000
                Dim reader As New StreamReader(client.GetStream, New UTF8Encoding(False))
                Dim writer As New StreamWriter(client.GetStream, New UTF8Encoding(False))
                writer.NewLine = vbLf
                writer.WriteLine("CSEv2 is Ready")
                writer.Flush()
                Do
                    Dim line As String
                    Try
                        line = reader.ReadLine
                    Catch ex As IOException
                        Exit Do 'idle too long
                    End Try
                    If line Is Nothing Then
                        Log(CseNick, user & " left the chat")
                        Exit Sub
                    End If
                    line = Trim(line)
                    If LCase(line) = ".quit" Then Exit Do
                    If LCase(Left(line, 8)) = ".search " Then
                        Search(writer, user, Trim(Mid(line, 9)))
                    ElseIf line <> "" Then
                        writer.WriteLine("Unknown command, use .search words or .quit")
                    End If
                    writer.WriteLine("CSEv2 is Ready")
                    writer.Flush()
                Loop
                writer.WriteLine("Your session has been terminated")
                writer.Flush()
                Log(CseNick, "ended the chat with " & user)
            End Using
        Catch ex As Exception
            Log(CseNick, "chat with " & user & " failed: " & ex.Message)
        End Try
    End Sub

    'For each bot with matches: "Matches found in listfile for Nick (n)" and its result lines
    Private Sub Search(ByVal writer As StreamWriter, ByVal user As String, ByVal query As String)
        Dim extensions() As String = Nothing
        If LCase(Left(query, 5)) = "-ext:" Then
            Dim token As String = Split(query, " ")(0)
            extensions = Split(LCase(Mid(token, 6)), ",").Where(Function(x) x <> "").ToArray
            query = Trim(Mid(query, Len(token) + 1))
        End If
        Dim words() As String = SearchWords(query)
        Dim total As Integer = 0
        If words.Length > 0 Then
            For Each bot In BotList
                Dim found() As FileInfo = bot.Matches(words, extensions)
                If found.Length > 0 Then
                    writer.WriteLine("Matches found in listfile for " & bot.Nick & " (" & found.Length & ")")
                    For Each f In found
                        writer.WriteLine(ResultLine(bot.Nick, f))
                    Next
                    total += found.Length
                End If
            Next
        End If
        If total = 0 Then writer.WriteLine("No matches found")
        Log(CseNick, ".search " & query & " from " & user & ": " & total & " match(es)")
    End Sub

End Class
