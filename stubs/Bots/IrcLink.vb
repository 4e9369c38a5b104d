' Stand-in part (see Bots.vb): one IRC connection of a stand-in bot or of csev2. Registers,
' joins its channel after 001, answers PING, and hands each PRIVMSG to its owner.
Public Class IrcLink

    Public Nick As String
    Public Channel As String
    Private Client As TcpClient
    Private Writer As StreamWriter
    Private OnPrivmsg As Action(Of String, String, String)

    Public Sub New(ByVal nick As String, ByVal channel As String, ByVal handler As Action(Of String, String, String))
        Me.Nick = nick
        Me.Channel = channel
        OnPrivmsg = handler
    End Sub

    Public Sub Start(ByVal server As String, ByVal port As Integer)
        'The server may still be starting: try for ten seconds
        For i As Integer = 1 To 20
            Try
                Client = New TcpClient(server, port)
                Exit For
            Catch ex As SocketException
                If i = 20 Then Throw
                Thread.Sleep(500)
            End Try
        Next
        Writer = New StreamWriter(Client.GetStream, New UTF8Encoding(False))
        Send("NICK " & Nick)
        Send("USER " & LCase(Nick) & " 0 * :Evvibex stand-in " & Nick)
        Dim reader As New Thread(AddressOf ReadLoop)
        reader.IsBackground = True
        reader.Start()
    End Sub

    'The address this connection uses on this machine, the one DCC offers give
    Public ReadOnly Property LocalAddress As IPAddress
        Get
            Return CType(Client.Client.LocalEndPoint, IPEndPoint).Address
        End Get
    End Property

    Public Sub Send(ByVal line As String)
        SyncLock Writer
            Writer.Write(line & vbCrLf)
            Writer.Flush()
        End SyncLock
    End Sub

    Public Sub Notice(ByVal user As String, ByVal text As String)
        Send("NOTICE " & user & " :" & text)
    End Sub

    Public Sub Privmsg(ByVal target As String, ByVal text As String)
        Send("PRIVMSG " & target & " :" & text)
    End Sub

    Private Sub ReadLoop()
        Dim reader As New StreamReader(Client.GetStream, New UTF8Encoding(False))
        Dim line As String = ReadOne(reader)
        While Not line Is Nothing
            Dim prefix As String = ""
            Dim rest As String = line
            If Left(line, 1) = ":" And InStr(line, " ") <> 0 Then
                prefix = Mid(line, 2, InStr(line, " ") - 2)
                rest = Mid(line, InStr(line, " ") + 1)
            End If
            Dim command As String = UCase(Split(rest, " ")(0))
            Try
                Select Case command
                    Case "PING" : Send("PONG" & Mid(rest, 5))
                    Case "001" : Send("JOIN " & Channel)
                    Case "366" : Log(Nick, "joined " & Channel)
                    ' A refused nick (432, erroneous, or 433, in use) ends the whole process, and
                    ' every bot and csev2 on it stops with it. Under IRC, the client can instead
                    ' send another NICK and go on registering on the same connection.
                    Case "432", "433"
                        Log(Nick, "nick refused: " & line)
                        Environment.Exit(1)
                    Case "PRIVMSG"
                        Dim p As String = Mid(rest, 9)
                        If InStr(prefix, "!") <> 0 And InStr(p, " :") <> 0 Then
                            OnPrivmsg(Left(prefix, InStr(prefix, "!") - 1), Left(p, InStr(p, " ") - 1), Mid(p, InStr(p, " :") + 2))
                        End If
                End Select
            Catch ex As Exception
                Log(Nick, "error on """ & line & """: " & ex.Message)
            End Try
            line = ReadOne(reader)
        End While
        Log(Nick, "the server closed the connection")
        Environment.Exit(1)
    End Sub

    Private Function ReadOne(ByVal reader As StreamReader) As String
        Try
            Return reader.ReadLine
        Catch ex As IOException
            Return Nothing
        End Try
    End Function

End Class
