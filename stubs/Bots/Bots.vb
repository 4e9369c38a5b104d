' Stand-in for the IRC network's file-serving bots and its CSE search service (nick csev2),
' which can't be had here. One process joins the IRC server as one bot per --bot (each serving
' the files of its folder in its channel) and, with --cse, as csev2 in a channel of its own.
'   mono Bots.exe [--server HOST] [--port N] --bot NAME CHANNEL FOLDER [--bot ...] [--cse CHANNEL] [--zip]
Module Bots

    Public BotList As New List(Of FileBot)

    Sub Main(ByVal args() As String)
        Dim server As String = "127.0.0.1"
        Dim port As Integer = 6667
        Dim cseChannel As String = ""
        Dim zipList As Boolean = False
        Dim i As Integer = 0
        Try
            While i < args.Length
                Select Case LCase(args(i))
                    Case "--server" : server = args(i + 1) : i += 2
                    Case "--port" : port = CInt(args(i + 1)) : i += 2
                    Case "--bot" : BotList.Add(New FileBot(args(i + 1), args(i + 2), args(i + 3))) : i += 4
                    Case "--cse" : cseChannel = args(i + 1) : i += 2
                    Case "--zip" : zipList = True : i += 1
                    Case Else : Throw New ArgumentException(args(i))
                End Select
            End While
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Console.Error.WriteLine("usage: Bots.exe [--server HOST] [--port N] --bot NAME CHANNEL FOLDER [--bot ...] [--cse CHANNEL] [--zip]")
            Environment.Exit(2)
        End Try

        For Each bot In BotList
            bot.ZipList = zipList
            bot.Start(server, port)
        Next
        If cseChannel <> "" Then
            Dim cse As New CseService(cseChannel, BotList)
            cse.Start(server, port)
        End If
        Thread.Sleep(Timeout.Infinite)
    End Sub

    'Search words from "*two*words*" (and spaces), without the empty ones
    Public Function SearchWords(ByVal text As String) As String()
        Return Split(Replace(LCase(text), " ", "*"), "*").Where(Function(w) w <> "").ToArray
    End Function

    'A result line as the bots' search answers, lists and CSE results give it: "!Nick file  ::INFO:: 3.4MB"
    Public Function ResultLine(ByVal nick As String, ByVal file As FileInfo) As String
        Return "!" & nick & " " & file.Name & "  ::INFO:: " & SizeText(file.Length)
    End Function

    Public Function SizeText(ByVal size As Long) As String
        If size >= 1048576 Then Return (size / 1048576).ToString("0.0", Globalization.CultureInfo.InvariantCulture) & "MB"
        Return CLng(Math.Ceiling(size / 1024)) & "KB"
    End Function

    'DCC's 32-bit number for an IPv4 address, e.g. 127.0.0.1 gives 2130706433
    Public Function DccNumber(ByVal address As IPAddress) As Long
        Dim b() As Byte = address.GetAddressBytes
        Return CLng(b(0)) * 16777216 + CLng(b(1)) * 65536 + CLng(b(2)) * 256 + CLng(b(3))
    End Function

    'Waits up to the given seconds for one connection on the listener, then stops it
    Public Function AcceptOne(ByVal listener As TcpListener, ByVal seconds As Integer) As TcpClient
        Dim deadline As DateTime = Now.AddSeconds(seconds)
        While Not listener.Pending
            If Now > deadline Then
                listener.Stop()
                Return Nothing
            End If
            Thread.Sleep(100)
        End While
        AcceptOne = listener.AcceptTcpClient
        listener.Stop()
    End Function

    Public Sub Log(ByVal nick As String, ByVal text As String)
        Console.WriteLine(Format(Now, "HH:mm:ss") & " " & nick & ": " & text)
    End Sub

End Module
