' Stand-in part (see Bots.vb): one file-serving bot of the IRC network. It serves the files of
' its folder in its channel: "@find" answers, "!Nick file" requests through a real queue and
' DCC SEND, "@Nick" sends its list, "@Nick-que" tells the queue, and it adverts its list.
Public Class FileBot

    Public Nick As String
    Public Channel As String
    Public Folder As String
    Public ZipList As Boolean
    Private Irc As IrcLink
    Private Advert As Timer

    Private Const MaxSends As Integer = 2 'sends at once, one per user
    Private Const Allowed As Integer = 2 'files one user may have queued or sending

    Private Class Request
        Public User As String
        Public File As FileInfo
    End Class
    Private Waiting As New List(Of Request)
    Private Sending As New List(Of Request)

    Public Sub New(ByVal nick As String, ByVal channel As String, ByVal folder As String)
        Me.Nick = nick
        Me.Channel = channel
        Me.Folder = Path.GetFullPath(folder)
        If Not Directory.Exists(Me.Folder) Then Throw New DirectoryNotFoundException(folder)
    End Sub

    Public Sub Start(ByVal server As String, ByVal port As Integer)
        Irc = New IrcLink(Nick, Channel, AddressOf OnPrivmsg)
        Irc.Start(server, port)
        Advert = New Timer(AddressOf Advertise, Nothing, 5000, 60000)
        Log(Nick, "serving " & Folder & " in " & Channel)
    End Sub

    Public Function Files() As FileInfo()
        Return New DirectoryInfo(Folder).GetFiles.OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase).ToArray
    End Function

    'Files whose names hold every word, and when extensions are given, have one of them
    Public Function Matches(ByVal words() As String, ByVal extensions() As String) As FileInfo()
        Return Files.Where(Function(f) words.All(Function(w) InStr(LCase(f.Name), w) <> 0) And
                               (extensions Is Nothing OrElse extensions.Contains(LCase(Mid(f.Extension, 2))))).ToArray
    End Function

    Private Sub OnPrivmsg(ByVal user As String, ByVal target As String, ByVal text As String)
        If LCase(target) = LCase(Channel) Then
            If LCase(Left(text, 6)) = "@find " Then
                Find(user, Mid(text, 7))
            ElseIf LCase(Left(text, Len(Nick) + 2)) = "!" & LCase(Nick) & " " Then
                Enqueue(user, Trim(Mid(text, Len(Nick) + 3)))
            ElseIf LCase(Trim(text)) = "@" & LCase(Nick) Then
                SendList(user)
            End If
        ElseIf LCase(target) = LCase(Nick) And LCase(Trim(text)) = "@" & LCase(Nick) & "-que" Then
            QueueStatus(user)
        End If
    End Sub

    Private Sub Find(ByVal user As String, ByVal text As String)
        Dim words() As String = SearchWords(text)
        If words.Length = 0 Then Exit Sub
        Dim found() As FileInfo = Matches(words, Nothing)
        Log(Nick, "@find " & text & " from " & user & ": " & found.Length & " match(es)")
        For Each f In found
            Irc.Privmsg(user, ResultLine(Nick, f))
        Next
    End Sub

    Private Sub Enqueue(ByVal user As String, ByVal name As String)
        Dim file As FileInfo = Files.FirstOrDefault(Function(f) LCase(f.Name) = LCase(Replace(name, """", "")))
        If file Is Nothing Then
            Irc.Notice(user, "Request Denied - I have no file named " & name)
            Exit Sub
        End If
        SyncLock Waiting
            Dim count As Integer = Waiting.Concat(Sending).Count(Function(r) LCase(r.User) = LCase(user))
            If count >= Allowed Then
                Irc.Notice(user, "Request Denied - You already have " & count & " of " & Allowed & " files in my queue")
                Exit Sub
            End If
            Waiting.Add(New Request With {.User = user, .File = file})
            Log(Nick, "queued " & file.Name & " for " & user & " at " & Waiting.Count)
            Irc.Notice(user, "Request Accepted - File: " & file.Name & " - Queue Position: " & Chr(3) & "04,01" & Waiting.Count & Chr(3) &
                       " - Allowed: " & (count + 1) & " of " & Allowed & " - Type @" & Nick & "-que for your queue status")
        End SyncLock
        Dispatch()
    End Sub

    'Starts the sends that the slots allow, in queue order
    Private Sub Dispatch()
        SyncLock Waiting
            For Each r In Waiting.ToArray
                If Sending.Count >= MaxSends Then Exit For
                If Not Sending.Any(Function(s) LCase(s.User) = LCase(r.User)) Then
                    Dim req As Request = r
                    Waiting.Remove(req)
                    Sending.Add(req)
                    Dim t As New Thread(Sub() SendQueued(req))
                    t.IsBackground = True
                    t.Start()
                End If
            Next
        End SyncLock
    End Sub

    Private Sub SendQueued(ByVal r As Request)
        Try
            DccSend(r.User, r.File.FullName, r.File.Name)
        Catch ex As Exception
            Log(Nick, "send of " & r.File.Name & " to " & r.User & " failed: " & ex.Message)
        End Try
        SyncLock Waiting
            Sending.Remove(r)
        End SyncLock
        Dispatch()
    End Sub

    'Offers the file by DCC SEND on a port of its own, then sends its bytes to whoever connects
    Private Sub DccSend(ByVal user As String, ByVal filePath As String, ByVal name As String)
        Dim address As IPAddress = Irc.LocalAddress
        Dim listener As New TcpListener(address, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim size As Long = New FileInfo(filePath).Length
        If InStr(name, " ") <> 0 Then name = """" & name & """"
        Irc.Privmsg(user, Chr(1) & "DCC SEND " & name & " " & DccNumber(address) & " " & port & " " & size & Chr(1))
        Log(Nick, "offered " & name & " (" & size & " bytes) to " & user & " on port " & port)
        Dim client As TcpClient = AcceptOne(listener, 120)
        If client Is Nothing Then
            Log(Nick, user & " did not connect for " & name)
            Exit Sub
        End If
        Using client
            Dim stream As NetworkStream = client.GetStream
            Using file As FileStream = System.IO.File.OpenRead(filePath)
                file.CopyTo(stream)
            End Using
            'All sent: wait until the receiver closes, reading and dropping any acks
            client.Client.Shutdown(SocketShutdown.Send)
            client.ReceiveTimeout = 60000
            Dim buffer(4095) As Byte
            Try
                While stream.Read(buffer, 0, buffer.Length) > 0
                End While
            Catch ex As IOException
            End Try
        End Using
        Log(Nick, "sent " & name & " to " & user)
    End Sub

    Private Sub SendList(ByVal user As String)
        Irc.Notice(user, "Request Accepted - List has been placed in the priority queue")
        Dim t As New Thread(Sub()
                                Try
                                    Dim listFile As String = WriteList()
                                    DccSend(user, listFile, Path.GetFileName(listFile))
                                Catch ex As Exception
                                    Log(Nick, "list for " & user & " failed: " & ex.Message)
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    'Writes the list, one result line per file, as Nick.txt, or inside Nick.zip with --zip
    Private Function WriteList() As String
        Dim dir As String = Path.Combine(Path.GetTempPath, "evvibex-bots-" & LCase(Nick))
        Directory.CreateDirectory(dir)
        Dim txt As String = Path.Combine(dir, Nick & ".txt")
        System.IO.File.WriteAllLines(txt, Files.Select(Function(f) ResultLine(Nick, f)))
        If Not ZipList Then Return txt
        Dim zip As String = Path.Combine(dir, Nick & ".zip")
        System.IO.File.Delete(zip)
        Using archive As Compression.ZipArchive = Compression.ZipFile.Open(zip, Compression.ZipArchiveMode.Create)
            Compression.ZipFileExtensions.CreateEntryFromFile(archive, txt, Nick & ".txt")
        End Using
        Return zip
    End Function

    'One line per waiting file of that user: its name and place in the queue
    Private Sub QueueStatus(ByVal user As String)
        Dim lines As New List(Of String)
        SyncLock Waiting
            For i As Integer = 0 To Waiting.Count - 1
                If LCase(Waiting(i).User) = LCase(user) Then
                    lines.Add("Queue Status: File: " & Chr(3) & "04,01" & Waiting(i).File.Name & Chr(3) &
                              " - Position: " & Chr(3) & "04,01" & (i + 1) & " of " & Waiting.Count & Chr(3))
                End If
            Next
        End SyncLock
        If lines.Count = 0 Then Irc.Notice(user, "You have no files waiting in my queue")
        For Each l In lines
            Irc.Privmsg(user, l)
        Next
    End Sub

    Private Sub Advertise(ByVal state As Object)
        Try
            Irc.Privmsg(Channel, "<" & Nick & "> Files of " & Path.GetFileName(Folder) & " Type: @" & Nick & " for my list of " &
                        Chr(2) & Files.Length.ToString("#,0", Globalization.CultureInfo.InvariantCulture) & Chr(2) &
                        " files - @find words to search them - @" & Nick & "-que for your queue status")
        Catch ex As Exception
            Log(Nick, "advert failed: " & ex.Message)
        End Try
    End Sub

End Class
