Imports System.Net.Sockets

Partial Public Class Panel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Timer_idle polls this handler. It drains whatever the IRC server socket has buffered, splits
    ''' it into complete lines and acts on each line according to its content. The three kinds are
    ''' messages to our nickname, notices to our nickname, and everything else (numerics, PING,
    ''' errors and list announcements). It updates DL_Array, the song-list and download ListViews,
    ''' and the channel and search-mode controls. Any exception jumps to the Catch, which skips the
    ''' remaining lines of that read but keeps the partial line already saved in ServerLastLine.
    ''' </summary>
    Private Sub Timer_idle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_idle.Tick
        Try
            Dim i As Integer
            Dim i_download As Integer
            Dim i_bot As Integer
            Dim i_search As Integer
            Dim i_shift As Integer
            Dim Datastream As NetworkStream
            Dim outbuffer As Byte()
            Dim line As String
            Dim lines As Array
            Dim nbOfReceivedChars As Integer
            Dim message As String
            ' Nothing happens unless the client is connected and bytes are waiting, so an idle
            ' tick only checks two properties.
            If TCPserver.Connected = True Then
                If TCPserver.GetStream.DataAvailable = True Then
                    ' The timer stays stopped while the buffered data is processed. It is started
                    ' again after the loop or in the Catch; without a restart on both paths the
                    ' server would no longer be polled.
                    Timer_idle.Stop()
                    Datastream = TCPserver.GetStream
                    ' ReDim with an upper bound of ReceiveBufferSize gives ReceiveBufferSize + 1
                    ' bytes, so a read of ReceiveBufferSize bytes fits.
                    ReDim outbuffer(TCPserver.ReceiveBufferSize)
                    ' Reading continues until the socket reports nothing pending, so one tick
                    ' handles a whole burst of server output.
                    While TCPserver.GetStream.DataAvailable
                        ' Read returns how many bytes actually arrived, which may be fewer than
                        ' the buffer size; only that many bytes are decoded below.
                        nbOfReceivedChars = Datastream.Read(outbuffer, 0, TCPserver.ReceiveBufferSize)

                        ' nbOfReceivedChars contains the number of received characters
                        ' Now the server message is contained in outbuffer

                        ' Convert the received bytes into a string; a line cut off at its end waits for the next read
                        message = ServerLastLine & System.Text.Encoding.Default.GetString(outbuffer, 0, nbOfReceivedChars)
                        ' Everything after the last line feed is an incomplete line and is saved
                        ' for the next read. For example, "PING :a" & vbLf & "NOTI" leaves "NOTI"
                        ' in ServerLastLine. If the data holds no line feed at all, InStrRev
                        ' returns 0 and the whole message is carried over.
                        ServerLastLine = Mid(message, InStrRev(message, vbLf) + 1)
                        ' Only the text up to and including the last line feed is split. Because
                        ' that text ends with vbLf, Split yields a trailing empty element, and
                        ' with no line feed it yields a single empty string, so the loop below
                        ' also receives empty lines.
                        lines = Split(Microsoft.VisualBasic.Left(message, InStrRev(message, vbLf)), vbLf)

                        ' Now, analyze the message contained in outbuffer
                        For Each line In lines
                            ' A line is echoed to the console when it mentions our nickname, is a
                            ' server auth notice, or when the show-all box is ticked; lines that
                            ' are not shown are still parsed below.
                            If (InStr(line, Nickname) <> 0 Or InStr(line, "NOTICE AUTH :***") <> 0) Or CheckBox_ShowAllText.Checked = True Then DecodeColorString(line, Color.White, True)

                            ' This caps the console. Once it reaches 200,000 characters, the first
                            ' 20,000 are selected and replaced with an empty string. The earlier
                            ' SelectionStart, saved in i, is written back afterwards, and layout
                            ' is suspended so the control redraws once.
                            If RichTextBox_console.Text.Length >= 200000 Then
                                RichTextBox_console.SuspendLayout()
                                i = RichTextBox_console.SelectionStart
                                RichTextBox_console.SelectionStart = 0
                                RichTextBox_console.SelectionLength = 20000
                                RichTextBox_console.SelectedText = ""
                                RichTextBox_console.SelectionStart = i
                                RichTextBox_console.SelectionLength = 0
                                ' Scrolling to the caret is skipped when the user has asked not to
                                ' follow the output.
                                If CheckBox_dontscroll.Checked = False Then RichTextBox_console.ScrollToCaret()
                                RichTextBox_console.ResumeLayout()
                                GC.Collect()
                            End If

                            ' Lines sent privately to our nickname are handled here: search
                            ' results, file offers, chat offers, version queries and queue status
                            ' replies.
                            If InStr(LCase(line), "privmsg " & Nickname) <> 0 Then
                                ' Carriage returns are removed so that the last token of the line
                                ' ends at the message's own final character.
                                line = Replace(line, Chr(13), "")

                                ' A search result is a line containing "!" and, somewhere after
                                ' the privmsg target, a "." character. The three exclusions keep
                                ' file offers, chat offers and queue replies out of the match
                                ' list, even though those also contain dots.
                                If (InStr(line, "!") <> 0) And (InStr(InStr(LCase(line), "privmsg " & Nickname), line, ".") <> 0) And (InStr(LCase(line), "dcc send") = 0) And (InStr(LCase(line), "dcc chat") = 0) And (InStr(LCase(line), "queue status") = 0) Then
                                    'Add the match to the array
                                    Add_Match(line, False)
                                ElseIf InStr(LCase(line), "dcc send") <> 0 Then
                                    Dim User As String
                                    Dim Song As String
                                    Dim FileSize As Long
                                    Dim BotIPaddress As String
                                    Dim BotPort As String
                                    Dim r As Integer
                                    Dim r2 As Integer
                                    Dim r3 As Integer
                                    Dim r4 As Integer

                                    ' The sender's nickname is the text between the first ":" and
                                    ' the first "!" of the prefix, so ":Bot!id@host PRIVMSG me
                                    ' :..." gives "Bot". The same extraction is used throughout
                                    ' this handler.
                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)

                                    ' The offer is parsed from the right. r, r2 and r3 are the
                                    ' last three spaces, and r4 is the "dcc send" keyword before
                                    ' them. In "...DCC SEND track.mp3 12345 5000 4096" plus one
                                    ' closing character, the tokens are the filename, the address
                                    ' number, the port and the size.
                                    r = InStrRev(line, " ")
                                    r2 = InStrRev(line, " ", r - 1)
                                    r3 = InStrRev(line, " ", r2 - 1)
                                    r4 = InStrRev(LCase(line), "dcc send", r3 - 1)

                                    ' Whatever their names say, Song receives the last token (the
                                    ' size), FileSize the address number and BotIPaddress the
                                    ' filename. The length Len - r - 1 leaves out the line's final
                                    ' character.
                                    Song = Mid$(line, r + 1, Len(line) - r - 1)
                                    BotPort = Mid$(line, r2 + 1, r - r2 - 1)
                                    ' CLng throws on a non-numeric token, which sends control to
                                    ' the Catch and ends processing of this batch.
                                    FileSize = CLng(Mid$(line, r3 + 1, r2 - r3 - 1))
                                    ' r4 + 9 skips "dcc send" and the space after it, and quotes
                                    ' around a filename are stripped.
                                    BotIPaddress = Replace(Mid$(line, r4 + 9, r3 - r4 - 9), """", "")
                                    'FileSize = 0 means passive connection
                                    If FileSize = 0 Then
                                        ' For a passive offer the filename is read again, from
                                        ' just after "dcc send " up to the first "." plus three
                                        ' characters. "track.mp3 0 5000 4096" becomes "track.mp3";
                                        ' a name with an earlier dot or a longer extension is cut
                                        ' at that point.
                                        BotIPaddress = line.Substring(InStr(LCase(line), "dcc send") + 8)
                                        BotIPaddress = BotIPaddress.Substring(0, InStr(LCase(BotIPaddress), ".") + 3)
                                        ' find_song_match returns the DL_Array index of the
                                        ' download matching this name and sender, or -1. The same
                                        ' index is used as the row in ListView_download, so the
                                        ' array and the list must stay in the same order.
                                        i = find_song_match(BotIPaddress, User)
                                        If i <> -1 Then
                                            WriteToLog(CurrentLanguage.Log_File_Unable_To_Connect, BotIPaddress, User)
                                            ' The passive offer is not taken. The entry is logged
                                            ' and marked as unable to connect, its status column
                                            ' (sub-item 4) is updated, and Leave_Channel is called
                                            ' with its index.
                                            DL_Array(i).Status = CurrentLanguage.Download_unable_to_connect_passive
                                            ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
                                            Leave_Channel(i)

                                            If CheckBox_playsounds.Checked = True Then PlaySound(Dir_Sounds & "\" & Sound_Unable_to_Connect, 0, 1)
                                        Else
                                            ' An offer that matches no download in DL_Array is
                                            ' ignored.
                                            Continue For
                                        End If
                                    Else
                                        'Check if the file is valid 


                                        i_download = find_song_match(BotIPaddress, User)
                                        If i_download <> -1 Then
                                            'Create a new download
                                            WriteToLog(CurrentLanguage.Log_File_Incoming, BotIPaddress, User)
                                            ' The fields come from the right-hand tokens: the last
                                            ' token is the size and the one before it the port.
                                            ' The numeric address is converted with
                                            ' NumberToIPAddress before DCC_connect is called with
                                            ' a new TcpClient in place.
                                            DL_Array(i_download).Filesize = CLng(Song)
                                            DL_Array(i_download).Port = BotPort
                                            DL_Array(i_download).IP_address = NumberToIPAddress(FileSize)
                                            DL_Array(i_download).DCCconnexion = New System.Net.Sockets.TcpClient
                                            DCC_connect(i_download)
                                        Else
                                            Continue For
                                        End If
                                    End If


                                ElseIf InStr(LCase(line), "dcc chat") <> 0 Then
                                    'Connect to the bot here
                                    Dim User As String
                                    Dim I_IPAddress As Long
                                    Dim IPaddress As String
                                    Dim port As String
                                    Dim r As Integer
                                    Dim r2 As Integer

                                    ' Chat offers are acted on only when they come from CSE_User
                                    ' or CSE_User_Alternate, compared in lower case; offers from
                                    ' other senders are dropped.
                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)
                                    If LCase(User) = CSE_User Or LCase(User) = CSE_User_Alternate Then
                                        ' The last token, with its final character dropped and
                                        ' trimmed, is the port; the token before it is the numeric
                                        ' address. Both are stored in DCCchatIP and DCCchatPort
                                        ' before RunWorkerAsync starts the worker.
                                        r = InStrRev(line, " ")
                                        r2 = InStrRev(line, " ", r - 1)
                                        port = Trim(Mid$(line, r + 1, Len(line) - r - 1))
                                        I_IPAddress = CLng(Trim(Mid$(line, r2 + 1, r - r2 - 1)))
                                        DCCchatIP = NumberToIPAddress(I_IPAddress)
                                        DCCchatPort = port
                                        ' RunWorkerAsync throws InvalidOperationException if the
                                        ' worker is still busy, which would end this batch in the
                                        ' Catch.
                                        BackgroundWorker_DCCchat.RunWorkerAsync()
                                    End If
                                ElseIf InStr(line, Chr(1) & "VERSION" & Chr(1)) <> 0 Then
                                    Dim User As String

                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)
                                    ' A CTCP VERSION query is answered with a NOTICE whose text is
                                    ' wrapped in Chr(1), the CTCP delimiter.
                                    irc_sendcommand("notice " & User & " :" & Chr(1) & "VERSION Evvibex " & EvvibexVersion & EvvibexRevision & " Windows" & Chr(1))
                                ElseIf InStr(LCase(line), "queue status") <> 0 Then
                                    Dim User As String
                                    Dim Song As String
                                    Dim position_temp As String
                                    Dim position As String
                                    Dim i_song As Integer

                                    ' Queue status replies are read at fixed offsets. The filename
                                    ' starts 12 characters after the start of "file:" and is cut
                                    ' at its first "." plus three characters. The position starts
                                    ' 16 characters after the start of "position:" and ends at the
                                    ' next space.
                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)
                                    Song = line.Substring(InStr(LCase(line), "file:") + 11)
                                    Song = Trim(Song.Substring(0, InStr(LCase(Song), ".") + 3))
                                    i_song = find_song_match(Song, User)
                                    If i_song <> -1 Then
                                        ' The position is updated only for entries already in the
                                        ' queued state, and the row shows it as "status #n".
                                        If DL_Array(i_song).Status = CurrentLanguage.Download_queued Then
                                            position_temp = line.Substring(InStr(LCase(line), "position:") + 15)
                                            position = position_temp.Substring(0, InStr(position_temp, " ") - 1)

                                            DL_Array(i_song).QueuePos = CInt(position)
                                            ListView_download.Items(i_song).SubItems(4).Text = DL_Array(i_song).Status & " #" & position

                                            ' Stopping and starting Timer_QueueInfo makes its
                                            ' interval count again from this reply.
                                            Timer_QueueInfo.Stop()
                                            Timer_QueueInfo.Start()
                                        End If
                                    End If
                                End If

                            ElseIf InStr(LCase(line), "notice " & Nickname) <> 0 Then
                                line = Replace(line, Chr(13), "")
                                If InStr(line, "!") <> 0 Then
                                    Dim User As String
                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)
                                    ' Notices about removal from the queue also contain "request
                                    ' accepted", so they are excluded here.
                                    If (InStr(LCase(line), "request accepted")) <> 0 And (InStr(LCase(line), "removed from queue") = 0) Then
                                        'Check if the bot accepted us, or if we requested a list that is in prioriy mode
                                        If (InStr(LCase(line), "list has been placed in the priority queue") = 0) Then
                                            'find the song
                                            Dim Songname As String
                                            Dim QueuePosition As String
                                            Dim QueuePositionTemp As String
                                            Dim i_song As Integer


                                            ' The filename runs from just after "file: " to three
                                            ' characters past the last "." before "queue
                                            ' position:". It is lowercased and stripped of quotes.
                                            ' For "... File: Track.mp3 Queue Position: 3 ...",
                                            ' this gives "track.mp3".
                                            Songname = Replace$(Mid$(LCase(line), InStr(LCase(line), "file:") + 6, InStrRev(LCase(line), ".", InStr(LCase(line), "queue position:")) - InStr(LCase(line), "file:") - 2), """", "")
                                            ' When a colour code (Chr(3)) is present, the first
                                            ' six characters are dropped from the name.
                                            If InStr(Songname, Chr(3)) <> 0 Then Songname = Microsoft.VisualBasic.Right(Songname, Len(Songname) - 6)

                                            i_song = find_song_match(Songname, User)
                                            If i_song <> -1 Then
                                                ' Only a download still waiting for an answer,
                                                ' either requested or with no status yet, moves to
                                                ' the queued state. This way a repeated notice does
                                                ' not overwrite a later status.
                                                If DL_Array(i_song).Status = CurrentLanguage.Download_requested Or DL_Array(i_song).Status = "" Then
                                                    'Get the queue position
                                                    QueuePositionTemp = line.Substring(InStr(LCase(line), "queue position:") + 21)
                                                    QueuePosition = QueuePositionTemp.Substring(0, InStr(QueuePositionTemp, " ") - 1)
                                                    If InStr(QueuePosition, Chr(3)) <> 0 Then QueuePosition = QueuePositionTemp.Substring(0, InStr(QueuePositionTemp, Chr(3)) - 1)

                                                    DL_Array(i_song).QueuePos = CInt(QueuePosition)
                                                    DL_Array(i_song).Status = CurrentLanguage.Download_queued
                                                    ListView_download.Items(i_song).SubItems(4).Text = DL_Array(i_song).Status & " #" & QueuePosition


                                                    ' The bot's limit follows "allowed:" in the form "x
                                                    ' of N", and i_start lands three characters past
                                                    ' "of", on N. For "allowed: 1 of 3 slots", the
                                                    ' number up to the next space is 3. It is stored on
                                                    ' every DL_Array entry whose username matches the
                                                    ' sender, ignoring case.
                                                    If InStr(LCase(line), "allowed:") <> 0 Then
                                                        Dim allowed As Integer
                                                        Dim line_c As String
                                                        Dim i_start As Integer

                                                        ' The lowercased line is passed through
                                                        ' DecodeColorString, and the text it returns is what
                                                        ' the offsets below are computed on.
                                                        line_c = DecodeColorString(LCase(line), Color.White)
                                                        i_start = InStr(InStr(line_c, "allowed:") + 8, line_c, "of") + 3
                                                        allowed = CInt(Mid(line_c, i_start, InStr(i_start, line_c, " ") - i_start))

                                                        If Not DL_Array Is Nothing Then
                                                            For i_download = 0 To DL_Array.Length - 1
                                                                If LCase(DL_Array(i_download).Username) = LCase(User) Then DL_Array(i_download).Allowed = allowed
                                                            Next
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        Else
                                            'Request accepted for my list
                                            Dim i_song As Integer
                                            ' A list request is a DL_Array entry whose filename is
                                            ' CurrentLanguage.SongList, so it is looked up by that
                                            ' name; a list placed in the priority queue is shown
                                            ' as position 1.
                                            i_song = find_song_match(CurrentLanguage.SongList, User)

                                            If i_song <> -1 Then
                                                DL_Array(i_song).Status = CurrentLanguage.Download_queued
                                                ListView_download.Items(i_song).SubItems(4).Text = DL_Array(i_song).Status & " #1"
                                            End If

                                        End If

                                    ElseIf InStr(LCase(line), "request denied") <> 0 Then
                                        Dim unable_to_connect As Boolean
                                        unable_to_connect = False

                                        ' On a servers-only denial, every download from that
                                        ' sender is logged and marked as denied. The flag makes
                                        ' the sound play once after the loop rather than once per
                                        ' entry.
                                        If InStr(LCase(line), "servers only mode is active") <> 0 And Not DL_Array Is Nothing Then
                                            For i_download = 0 To DL_Array.Length - 1
                                                If LCase(DL_Array(i_download).Username) = LCase(User) Then
                                                    'Move the download to 'unable to connect'
                                                    WriteToLog(CurrentLanguage.Log_File_Unable_To_Connect, "", User)
                                                    DL_Array(i_download).Status = CurrentLanguage.Download_request_denied
                                                    ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status

                                                    unable_to_connect = True
                                                End If
                                            Next

                                            If CheckBox_playsounds.Checked = True And unable_to_connect = True Then PlaySound(Dir_Sounds & "\" & Sound_Unable_to_Connect, 0, 1)
                                        End If

                                    End If
                                End If
                            Else
                                line = Replace(line, Chr(13), "")
                                ' When either configured user announces a maintenance shutdown
                                ' while the CSE search mode is selected, the client switches to
                                ' normal search. It disables the mode choice until the 318 handler
                                ' below finds a user again.
                                If InStr(LCase(line), "shutting down for maintenance") <> 0 And RadioButton_SearchCSE.Checked = True Then
                                    Dim User As String
                                    User = Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1)

                                    If (LCase(User) = CSE_User Or LCase(User) = CSE_User_Alternate) Then
                                        'AutoHost shutdown
                                        Label_CSEisOffline.Visible = True
                                        RadioButton_SearchNormal.Checked = True
                                        GroupBox_SearchMethod.Enabled = False
                                        WriteToConsole(line & vbLf, Color.White, Color.Black)
                                        WriteToLog(CurrentLanguage.Log_CSE_Offline, "", "")
                                    End If
                                End If

                                ' Lines with "type:" and "for my list of" are list announcements.
                                ' Each new sender becomes a row in ListView_songlists unless it is
                                ' blacklisted or already listed; channelname holds the sender's
                                ' lowercased nickname.
                                If InStr(LCase(line), "type:") <> 0 And InStr(LCase(line), "for my list of") <> 0 Then
                                    'Create a channel from the CSE line if there wasn't already a channel with the same name
                                    Dim channelname As String
                                    Dim rawip As String
                                    Dim publicip As String
                                    Dim size As String
                                    Dim line_c As String


                                    channelname = LCase(Mid(line, InStr(line, ":") + 1, InStr(line, "!") - InStr(line, ":") - 1))

                                    If ListBox_Blacklist.FindStringExact(channelname) = -1 Then
                                        'Not blacklisted, check if a channel with the same name was already added
                                        If ListView_songlists.Items.Count > 0 Then
                                            ' FindItemWithText with isPrefixSearch set to False
                                            ' looks for the whole item text, so an existing "bot2"
                                            ' does not hide a new "bot".
                                            If ListView_songlists.FindItemWithText(channelname, False, 0, False) Is Nothing = False Then
                                                'Already added
                                                Continue For
                                            End If
                                        End If

                                        line_c = DecodeColorString(line, Color.White)
                                        ' rawip is the decoded text between "<nick>" and "type:".
                                        ' Len(channelname) + 3 skips the two angle brackets and
                                        ' one following space, so "<bot> abc Type:" yields "abc"
                                        ' after Trim.
                                        rawip = Trim(Mid(line_c, InStr(LCase(line_c), "<" & channelname & ">") + Len(channelname) + 3, InStr(LCase(line_c), "type:") - InStr(LCase(line_c), "<" & channelname & ">") - Len(channelname) - 3))

                                        ' size is the text between "for my list of " and the
                                        ' character before "files", with commas removed. Bold
                                        ' markers (Chr(2)) then become spaces and element 1 of the
                                        ' split is kept. For Chr(2) & "1,234" & Chr(2), this gives
                                        ' " 1234 ", which splits into "", "1234", "" and results
                                        ' in "1234".
                                        size = Trim(Replace(Mid(line, InStr(LCase(line), "for my list of") + 15, (InStr(InStr(LCase(line), "for my list of"), LCase(line), "files") - (InStr(LCase(line), "for my list of") + 15) - 1)), ",", ""))
                                        size = Replace(size, Chr(2), " ")
                                        size = Split(size, " ")(1)

                                        ' Sorting is switched off while the row is built, so the
                                        ' new item stays last and Items(Count - 1) refers to it
                                        ' for each sub-item added. Turning Ascending back on
                                        ' afterwards re-sorts the list.
                                        ListView_songlists.Sorting = SortOrder.None

                                        ' Sub-items follow column order: status, size, two empty
                                        ' columns, the channel and rawip. The channel is the text
                                        ' from "#" to the space before the second ":". The 319 and
                                        ' 401 handlers below rely on status being sub-item 1 and
                                        ' channel sub-item 5.
                                        ListView_songlists.Items.Add(LCase(channelname))
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).ForeColor = Color.Gray
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(CurrentLanguage.SongList_Online)
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(size)
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add("")
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add("")
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(Mid(line, InStr(line, "#"), InStr(InStr(line, ":") + 1, line, ":") - InStr(line, "#") - 1))
                                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(rawip)

                                        ListView_songlists.Sorting = SortOrder.Ascending

                                        ' After the re-sort, the selected row is scrolled back
                                        ' into view.
                                        If ListView_songlists.SelectedIndices.Count > 0 Then ListView_songlists.EnsureVisible(ListView_songlists.SelectedIndices(0))
                                    End If
                                End If

                                ' A server PING is recognised when "ping" opens the trimmed line
                                ' or starts at its second character, and the line is not a
                                ' PRIVMSG. It is echoed in IRC_Colors_Array(3) and answered by
                                ' replacing the first "ping", ignoring case, with "PONG", so "PING
                                ' :srv" becomes "PONG :srv".
                                If (LCase(Microsoft.VisualBasic.Left(Trim(line), 4)) = "ping" Or Microsoft.VisualBasic.Mid(LCase(line), 2, 4) = "ping") And InStr(LCase(line), "privmsg") = 0 Then
                                    DecodeColorString(vbCr & line, IRC_Colors_Array(3), True)
                                    irc_sendcommand(Replace(Trim(line), "ping", "PONG", 1, 1, CompareMethod.Text))
                                End If

                                ' When the server closes the link on us, the socket is closed and
                                ' Connect_Server(False) is called to connect again.
                                If InStr(line, "ERROR :Closing Link: " & Nickname) <> 0 Then
                                    'Probably due to banwords
                                    Close_TCP()
                                    Connect_Server(False)
                                End If

                                ' The password is the text starting 12 characters after the start
                                ' of "/quote pass", which skips that phrase and one space. It is
                                ' sent back as a PASS command.
                                If InStr(LCase(line), "to continue to connect you must type /quote pass") <> 0 Then
                                    Dim password As String
                                    password = Trim(Mid(line, InStr(LCase(line), "/quote pass") + 12))
                                    irc_sendcommand("PASS " & password)
                                End If

                                ' The 001 welcome reply completes registration. The server's own
                                ' name is the text between the first ":" and "001", trimmed, so
                                ' ":srv 001 me :Welcome" gives "srv".
                                If InStr(line, "001 " & Nickname) <> 0 Then
                                    WriteToLog(CurrentLanguage.Log_Server_Connected, Server_Array(CurrentServerIndex).name, "")

                                    CurrentServerName = Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.Mid$(line, InStr(line, ":") + 1, InStr(line, "001") - InStr(line, ":") - 1))
                                    ToolStripStatusLabel_servername.Text = Server_Array(CurrentServerIndex).name & ":" & Server_Array(CurrentServerIndex).Port
                                    ListView_servers.Items(CurrentServerIndex).Selected = True

                                    ' In the CSE search mode, a WHOIS is sent for CSE_User; the
                                    ' 319, 318 and 401 handlers below act on the answer. One
                                    ' channel from Channel_Array is also joined at random.
                                    If RadioButton_SearchCSE.Checked = True Then
                                        ToolStripDropDownButton_Channel.Enabled = False
                                        irc_sendcommand("whois " & CSE_User)
                                        Dim random_number As New Random
                                        Dim chosen_channel As String

                                        ' Random.Next(n) returns 0 to n - 1, so with Length - 1 as
                                        ' n the index ranges from 0 to Length - 2. For a
                                        ' one-element array, Next(0) returns 0.
                                        chosen_channel = Channel_Array(random_number.Next(Channel_Array.Length - 1)).Name
                                        irc_sendcommand("join " & chosen_channel)
                                    Else
                                        ' In normal mode the current server may be moved to the
                                        ' front of Server_Array before the server list is rebuilt,
                                        ' and CurrentChannel is joined.
                                        If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
                                        Init_ServerList(True)

                                        ToolStripDropDownButton_Channel.Enabled = True
                                        irc_sendcommand("join " & CurrentChannel)
                                    End If

                                    ' After registration, a WHOIS is sent once for each distinct
                                    ' non-empty username in DL_Array, so that the 319 and 401
                                    ' replies can locate each bot again. Names are compared in
                                    ' lower case; bots_outside_channel records the names already
                                    ' queried.
                                    If Not DL_Array Is Nothing Then
                                        Dim bots_outside_channel As New List(Of String)
                                        Dim in_this_channel As Boolean

                                        For i_download = 0 To DL_Array.Length - 1
                                            in_this_channel = False

                                            'Check if the user was already in the same channel as us
                                            For i_bot = 0 To bots_outside_channel.Count - 1
                                                If LCase(DL_Array(i_download).Username) = bots_outside_channel(i_bot) Then
                                                    in_this_channel = True
                                                    Exit For
                                                End If
                                            Next

                                            If in_this_channel = False And DL_Array(i_download).Username <> "" Then
                                                'Do a /whois on the bot
                                                irc_sendcommand("whois " & DL_Array(i_download).Username)
                                                bots_outside_channel.Add(LCase(DL_Array(i_download).Username))
                                            End If
                                        Next
                                        bots_outside_channel.Clear()
                                    End If
                                End If

                                ' A 366 reply ends a channel's name list and confirms the join.
                                ' The channel is the text from "#" to the space before the last
                                ' ":".
                                If InStr(line, "366 " & Nickname) <> 0 Then
                                    Dim find_channel As String
                                    find_channel = Mid(line, InStr(line, "#"), InStrRev(line, ":") - InStr(line, "#") - 1)
                                    ' A join made for downloads sends at most one request, then
                                    ' starts Timer_LastRequest. It goes to the first unrequested
                                    ' entry in this channel. A list entry gets "@user"; a file
                                    ' entry gets "!user filename" when AllowedRequest returns
                                    ' True. Exit For leaves any later entries unrequested here.
                                    If RadioButton_SearchCSE.Checked = True Or CSE_JoiningChannel = True Then
                                        'Start download
                                        CSE_JoiningChannel = False
                                        If Not DL_Array Is Nothing Then
                                            For i_download = 0 To DL_Array.Length - 1
                                                If LCase(DL_Array(i_download).Channel) = LCase(find_channel) And DL_Array(i_download).Requested = False Then
                                                    If DL_Array(i_download).Filename = CurrentLanguage.SongList Then
                                                        irc_sendcommand("privmsg " & DL_Array(i_download).Channel & " :@" & DL_Array(i_download).Username)
                                                        DL_Array(i_download).Requested = True
                                                        DL_Array(i_download).Status = CurrentLanguage.Download_requested
                                                        ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status
                                                        Timer_LastRequest.Start()
                                                        Exit For
                                                    ElseIf AllowedRequest(DL_Array(i_download).Username) = True Then
                                                        irc_sendcommand("privmsg " & DL_Array(i_download).Channel & " :!" & DL_Array(i_download).Username & " " & DL_Array(i_download).Filename)
                                                        DL_Array(i_download).Requested = True
                                                        DL_Array(i_download).Status = CurrentLanguage.Download_requested
                                                        ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status
                                                        Timer_LastRequest.Start()
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Else
                                        'Joined normally
                                        Timer_serverconnect.Stop()
                                        ' A normal join stops the connect timer, shows the
                                        ' connected status and enables searching. The channel is
                                        ' also selected in ListView_channels when it is listed
                                        ' there.
                                        ToolStripStatusLabel_serverstatus.Image = Nothing
                                        ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected
                                        ToolStripStatusLabel_serverstatus.BackgroundImage = My.Resources.connected
                                        Button_Search.Enabled = True
                                        ComboBox_FileType.Enabled = True
                                        Button_Search.FlatStyle = FlatStyle.System
                                        Button_Search.BackgroundImage = My.Resources.button
                                        Button_Search.BackColor = Color.LightBlue
                                        ToolStripDropDownButton_Channel.Text = find_channel
                                        ToolStripDropDownButton_Channel.Enabled = True
                                        If ListView_channels.FindItemWithText(find_channel) Is Nothing = False Then ListView_channels.Items(ListView_channels.FindItemWithText(find_channel).Index).Selected = True
                                    End If
                                    ' Joined channels are recorded in lower case, and the 319
                                    ' handler checks this list before joining a channel.
                                    Channel_Joined_Array.Add(LCase(find_channel))
                                End If

                                ' A 318 reply ends a WHOIS. The queried nick is the word after our
                                ' nickname, so ":srv 318 me bot :End" gives "bot": the substring
                                ' starts after "me " and stops before the next space.
                                If InStr(line, "318 " & Nickname) <> 0 Then
                                    Dim user As String
                                    user = line.Substring(InStr(line, Nickname) + Len(Nickname), InStr(line.Substring(InStr(line, Nickname) + Len(Nickname)), " ") - 1)

                                    ' This finishes the WHOIS chain for the two configured users.
                                    ' If a 319 set CSE_WhoisWithChannel, the CSE mode is enabled
                                    ' and the CTCP "!CSE" message is sent. If not, CSE_User leads
                                    ' to a WHOIS on CSE_User_Alternate, and the alternate falls
                                    ' back to normal search. The flag is cleared once it has been
                                    ' used.
                                    If LCase(user) = CSE_User Then
                                        If CSE_WhoisWithChannel = True Then
                                            ToolStripDropDownButton_Channel.Enabled = False
                                            ToolStripDropDownButton_Channel.Text = "CSE"
                                            Label_CSEisOffline.Visible = False
                                            RadioButton_SearchCSE.Checked = True
                                            GroupBox_SearchMethod.Enabled = True
                                            irc_sendcommand("privmsg " & LCase(user) & " :" & Chr(1) & "!CSE" & Chr(1))
                                            CSE_WhoisWithChannel = False
                                            ' Stopping and starting Timer_serverconnect makes its
                                            ' interval count again from this point.
                                            Timer_serverconnect.Stop()
                                            Timer_serverconnect.Start()
                                        Else
                                            irc_sendcommand("whois " & CSE_User_Alternate)
                                        End If
                                    ElseIf LCase(user) = CSE_User_Alternate Then
                                        If CSE_WhoisWithChannel = True Then
                                            ToolStripDropDownButton_Channel.Enabled = False
                                            ToolStripDropDownButton_Channel.Text = "CSE"
                                            Label_CSEisOffline.Visible = False
                                            RadioButton_SearchCSE.Checked = True
                                            GroupBox_SearchMethod.Enabled = True
                                            irc_sendcommand("privmsg " & LCase(user) & " :" & Chr(1) & "!CSE" & Chr(1))
                                            CSE_WhoisWithChannel = False
                                            Timer_serverconnect.Stop()
                                            Timer_serverconnect.Start()
                                        Else
                                            If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
                                            Init_ServerList(True)
                                            Label_CSEisOffline.Visible = True
                                            RadioButton_SearchNormal.Checked = True
                                            GroupBox_SearchMethod.Enabled = False
                                            WriteToLog(CurrentLanguage.Log_CSE_Offline, "", "")
                                        End If
                                    End If
                                End If

                                ' A 319 reply lists the channels a user is in. For the configured
                                ' users it only sets the flag that the 318 handler reads; for any
                                ' other user it picks the channel in which that bot is looked for.
                                If InStr(line, "319 " & Nickname) <> 0 Then
                                    Dim user As String
                                    user = line.Substring(InStr(line, Nickname) + Len(Nickname), InStr(line.Substring(InStr(line, Nickname) + Len(Nickname)), " ") - 1)

                                    If LCase(user) = CSE_User Or LCase(user) = CSE_User_Alternate Then
                                        CSE_WhoisWithChannel = True
                                    Else
                                        If InStr(line, "#") <> 0 Then
                                            ' A reply about a user other than CSEUsernameWhois,
                                            ' when that is set, is discarded. The channel info is
                                            ' cleared, the DCC chat timers are resumed and
                                            ' processing moves to the next line.
                                            If LCase(user) <> CSEUsernameWhois And CSEUsernameWhois <> "" Then
                                                CSEChannelInfo = ""
                                                Timer_DCCchat_pause.Stop()
                                                Timer_DCCchat.Start()
                                                Continue For
                                            End If

                                            Dim templist As New List(Of String)
                                            Dim usefullist As New List(Of String)
                                            Dim random As New Random

                                            ' The channel list after the last ":" has "@" and "+"
                                            ' removed and is split on spaces. Names containing
                                            ' "mp3" are preferred: one is picked at random from
                                            ' them, or from the whole list if none contains it.
                                            templist = Split(Replace(Replace(line.Substring(InStrRev(line, ":")), "@", ""), "+", ""), " ").ToList
                                            For Each item In templist
                                                If InStr(LCase(item), "mp3") <> 0 Then usefullist.Add(item.Trim)
                                            Next
                                            If usefullist.Count = 0 Then
                                                CSEChannelInfo = templist(random.Next(templist.Count))
                                            Else
                                                CSEChannelInfo = usefullist(random.Next(usefullist.Count))
                                            End If

                                            ' A matching song-list row is marked online, given the
                                            ' chosen channel in sub-item 5 and selected, after
                                            ' which UpdateSongListButtonStatus is called.
                                            If ListView_songlists.Items.Count > 0 Then
                                                Dim songlist_item As ListViewItem
                                                songlist_item = ListView_songlists.FindItemWithText(LCase(user), False, 0, False)
                                                If Not songlist_item Is Nothing Then
                                                    songlist_item.SubItems(1).Text = CurrentLanguage.SongList_Online
                                                    songlist_item.SubItems(5).Text = CSEChannelInfo
                                                    songlist_item.Selected = True
                                                    UpdateSongListButtonStatus()
                                                End If
                                            End If

                                            If Not DL_Array Is Nothing Then
                                                Dim user_in_queue As Boolean
                                                Dim join As Boolean
                                                user_in_queue = False

                                                ' Every download from this user is pointed at the
                                                ' chosen channel. If the user has none, nothing is
                                                ' joined. Otherwise the channel is joined unless
                                                ' Channel_Joined_Array already holds it; in that
                                                ' case the first eligible request is sent at once,
                                                ' as in the 366 handler.
                                                For i_download = 0 To DL_Array.Length - 1
                                                    If LCase(DL_Array(i_download).Username) = LCase(user) Then
                                                        'Assign the channel
                                                        DL_Array(i_download).Channel = CSEChannelInfo
                                                        user_in_queue = True
                                                    End If
                                                Next

                                                If user_in_queue = True Then
                                                    join = True
                                                    For Each item In Channel_Joined_Array
                                                        If LCase(item) = LCase(CSEChannelInfo) Then
                                                            join = False
                                                            Exit For
                                                        End If
                                                    Next
                                                    If join = True Then
                                                        ' CSE_JoiningChannel makes the 366 reply for this
                                                        ' join take the download path, even when the normal
                                                        ' search mode is selected.
                                                        CSE_JoiningChannel = True
                                                        irc_sendcommand("join " & CSEChannelInfo)
                                                    Else

                                                        For i_download = 0 To DL_Array.Length - 1
                                                            If LCase(DL_Array(i_download).Channel) = LCase(CSEChannelInfo) And DL_Array(i_download).Requested = False Then
                                                                If DL_Array(i_download).Filename = CurrentLanguage.SongList Then
                                                                    irc_sendcommand("privmsg " & DL_Array(i_download).Channel & " :@" & DL_Array(i_download).Username)
                                                                    DL_Array(i_download).Requested = True
                                                                    DL_Array(i_download).Status = CurrentLanguage.Download_requested
                                                                    ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status
                                                                    Timer_LastRequest.Start()
                                                                    Exit For
                                                                ElseIf AllowedRequest(DL_Array(i_download).Username) = True Then
                                                                    irc_sendcommand("privmsg " & DL_Array(i_download).Channel & " :!" & DL_Array(i_download).Username & " " & DL_Array(i_download).Filename)
                                                                    DL_Array(i_download).Requested = True
                                                                    DL_Array(i_download).Status = CurrentLanguage.Download_requested
                                                                    ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status
                                                                    Timer_LastRequest.Start()
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' A 319 without any "#" gives no channel to use.
                                            CSEChannelInfo = ""
                                        End If
                                        ' For users other than the configured ones, the DCC chat
                                        ' pause timer is stopped and Timer_DCCchat started,
                                        ' whichever branch ran above.
                                        Timer_DCCchat_pause.Stop()
                                        Timer_DCCchat.Start()
                                    End If
                                End If

                                ' A 401 reply means the queried nick is not on the server. For
                                ' CSE_User nothing is done here. For the alternate, the client
                                ' falls back to normal search. For any other user, the song-list
                                ' row goes offline and that user's downloads are marked as user
                                ' offline.
                                If InStr(line, "401 " & Nickname) <> 0 Then
                                    Dim user As String
                                    user = line.Substring(InStr(line, Nickname) + Len(Nickname), InStr(line.Substring(InStr(line, Nickname) + Len(Nickname)), " ") - 1)

                                    If LCase(user) = CSE_User Then
                                        'Nothing
                                    ElseIf LCase(user) = CSE_User_Alternate Then
                                        If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
                                        Init_ServerList(True)
                                        Label_CSEisOffline.Visible = True
                                        RadioButton_SearchNormal.Checked = True
                                        GroupBox_SearchMethod.Enabled = False
                                        WriteToLog(CurrentLanguage.Log_CSE_Offline, "", "")

                                    Else
                                        CSEChannelInfo = ""
                                        'Not in channel


                                        If ListView_songlists.Items.Count > 0 Then
                                            Dim songlist_item As ListViewItem
                                            songlist_item = ListView_songlists.FindItemWithText(LCase(user), False, 0, False)
                                            If Not songlist_item Is Nothing Then
                                                songlist_item.SubItems(1).Text = CurrentLanguage.SongList_Offline
                                                songlist_item.SubItems(5).Text = ""
                                            End If
                                        End If

                                        If Not DL_Array Is Nothing Then
                                            For i_download = 0 To DL_Array.Length - 1
                                                If LCase(DL_Array(i_download).Username) = LCase(user) Then
                                                    DL_Array(i_download).Status = CurrentLanguage.Download_user_offline
                                                    ListView_download.Items(i_download).SubItems(4).Text = DL_Array(i_download).Status
                                                End If
                                            Next
                                        End If
                                        Timer_DCCchat_pause.Stop()
                                        Timer_DCCchat.Start()
                                    End If
                                End If

                                ' Replies 431, 432 and 433 following the current server's name
                                ' reject our nickname. Init_Nickname(True) is called and Nickname
                                ' is then sent with NICK.
                                If InStr(LCase(line), LCase(Server_Array(CurrentServerIndex).name) & " 431") <> 0 Or InStr(LCase(line), LCase(Server_Array(CurrentServerIndex).name) & " 432") <> 0 Or InStr(LCase(line), LCase(Server_Array(CurrentServerIndex).name) & " 433") <> 0 Then
                                    Init_Nickname(True)
                                    irc_sendcommand("NICK " & Nickname)
                                End If

                                ' Join failures 471, 473, 474, 475 and 485 mark the current
                                ' channel unavailable and clear CSE_JoiningChannel. In normal
                                ' mode, the channel's menu entry is labelled, and the first
                                ' available channel is moved to the front of Channel_Array and
                                ' becomes CurrentChannel.
                                If InStr(line, "471 " & Nickname) <> 0 Or InStr(line, "473 " & Nickname) <> 0 Or InStr(line, "474 " & Nickname) <> 0 Or InStr(line, "475 " & Nickname) <> 0 Or InStr(line, "485 " & Nickname) <> 0 Then
                                    CSE_JoiningChannel = False
                                    Channel_Array(CurrentChannelIndex).IsUnavailable = True
                                    If RadioButton_SearchCSE.Checked = False Then
                                        ToolStripDropDownButton_Channel.DropDownItems(CurrentChannelIndex).Text &= " (" & CurrentLanguage.Channel_Unavailable & ")"

                                        ' With UBound(Channel_Array) - 1 as the upper limit, the
                                        ' last element of the array is not examined.
                                        For i_channel = 0 To Microsoft.VisualBasic.UBound(Channel_Array) - 1
                                            If Channel_Array(i_channel).IsUnavailable = False Then
                                                Dim search_in_channel As Boolean
                                                Dim oldname As String
                                                search_in_channel = True
                                                ' search_in_channel stays True only when no entry in
                                                ' Search_Array is tied to this channel. Only then is
                                                ' the join sent and the search controls grayed until
                                                ' the 366 reply enables them again.
                                                For i_search = 0 To Search_Array.Count - 1
                                                    If Search_Array(i_search).Channel = Channel_Array(i_channel).Name Then
                                                        search_in_channel = False
                                                        Exit For
                                                    End If
                                                Next

                                                CurrentChannelIndex = i_channel
                                                oldname = Channel_Array(CurrentChannelIndex).Name

                                                ' To move the chosen entry to index 0, each slot
                                                ' from CurrentChannelIndex down to 1 takes the value
                                                ' of the slot before it. Slot 0 then receives the
                                                ' saved name and is marked available. For index 2,
                                                ' slots 2 and 1 receive the old slots 1 and 0.
                                                For i_shift = 0 To CurrentChannelIndex - 1
                                                    Channel_Array(CurrentChannelIndex - i_shift) = Channel_Array(CurrentChannelIndex - i_shift - 1)
                                                Next

                                                CurrentChannelIndex = 0
                                                Channel_Array(CurrentChannelIndex).Name = oldname
                                                Channel_Array(CurrentChannelIndex).IsUnavailable = False

                                                ' CurrentChannel is set before the channel list is
                                                ' rebuilt and saved, so the saved list starts with
                                                ' the new channel.
                                                CurrentChannel = Channel_Array(CurrentChannelIndex).Name
                                                Init_ChannelList(True)
                                                Save_Channel_list()


                                                ' Timer_LastSearch and every running
                                                ' Timer_SendSearch are stopped before the channel
                                                ' changes.
                                                Timer_LastSearch.Stop()
                                                For i_search = 0 To Search_Array.Count - 1
                                                    If Search_Array(i_search).Timer_SendSearch.Enabled = True Then Search_Array(i_search).Timer_SendSearch.Stop()
                                                Next

                                                If search_in_channel = True Then
                                                    Button_Search.Enabled = False
                                                    ComboBox_FileType.Enabled = False
                                                    Button_Search.BackgroundImage = My.Resources.button_grayed
                                                    Button_Search.BackColor = Color.LightGray
                                                    Button_download.Enabled = False
                                                    Button_download.BackgroundImage = My.Resources.button_grayed
                                                    Button_download.BackColor = Color.LightGray
                                                    ToolStripDropDownButton_Channel.Enabled = False
                                                    irc_sendcommand("join " & CurrentChannel)
                                                End If

                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                        ' lines is released once this chunk's lines are handled; the While loop
                        ' then reads again if more bytes have arrived.
                        lines = Nothing
                    End While
                    ' Polling resumes only after the buffered data has been drained.
                    Timer_idle.Start()
                End If
            End If
        Catch ex As Exception
            ' Any exception restarts polling. The exception itself is discarded and the rest of
            ' that read is skipped.
            Timer_idle.Start()
        End Try
    End Sub
End Class
