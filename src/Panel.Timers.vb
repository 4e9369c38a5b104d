' Runs the form's recurring work from timer ticks. It copies bytes from active DCC download
' connections into their files and finishes completed downloads, reads lines from the CSE search
' chat connection, and checks or retries the server connection. It also paces file requests and
' polls queue positions. State is shared through form fields: DL_Array, whose entries line up by
' index with the rows of ListView_download; Search_Array, whose last entry is the current search
' tab; and the CSE* fields, which carry partial lines, pending searches and paused output from one
' tick to the next. The download and chat handlers stop their own timer while they work and start
' it again only when more work is expected, so ticks never overlap. PathInside keeps every file
' name the download code touches inside a given folder.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Collections
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class Panel
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Services every download whose status is the downloading text: it updates the speed, drains
    ''' the available bytes into the file, and runs the completion steps once the announced size is
    ''' reached. A download whose connection has dropped is marked as unable to connect.
    ''' </summary>
    Private Sub Timer_download_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_download.Tick
        Try

            ' Stopping first keeps a long drain from being re-entered by the next tick. The timer
            ' is started again only at the end while a row still shows the downloading status,
            ' after the list becomes empty, or after an exception.
            Timer_download.Stop()

            If Not DL_Array Is Nothing Then
                ' Entry i of DL_Array and row i of ListView_download describe the same download,
                ' so every ListView_download.Items(i) write below must keep that pairing.
                For i = 0 To DL_Array.Length - 1
                    ' The bound was taken before finished entries were cleared from the list.
                    If i > DL_Array.Length - 1 Then Exit For
                    ' Status is compared as display text in the current language, so only entries
                    ' showing exactly the downloading string are touched here.
                    If DL_Array(i).Status = CurrentLanguage.Download_downloading Then
                        If DL_Array(i).DCCconnexion.Connected = True Then
                            ' Seconds since the last speed sample; the speed is recomputed only
                            ' once at least two have passed.
                            Dim Speed_window As Double = DateAndTime.Now.Subtract(DL_Array(i).Download_speed_oldtime).TotalSeconds
                            If Speed_window >= 2 Then
                                ' Over a window of at least two seconds: 409600 new bytes in 2
                                ' seconds give 409600 / 2 / 1024 = 200 KB/s.
                                DL_Array(i).Download_speed = (DL_Array(i).Downloaded_size - DL_Array(i).Downloaded_size_oldsize) / Speed_window / 1024 'KB/s
                                DL_Array(i).Downloaded_size_oldsize = DL_Array(i).Downloaded_size
                                DL_Array(i).Download_speed_oldtime = DateAndTime.Now()
                                ' The Double speed is shown as it is, without rounding.
                                ListView_download.Items(i).SubItems(2).Text = DL_Array(i).Download_speed & " KB/s"
                            End If
                            ' Nothing is read, and completion is not checked, on a tick with no
                            ' pending data.
                            If DL_Array(i).DCCconnexion.GetStream.DataAvailable = True Then
                                Dim Reader_downloadstream As NetworkStream = DL_Array(i).DCCconnexion.GetStream
                                ' A VB array bound is the last index, so the buffer holds
                                ' ReceiveBufferSize + 1 bytes, while each Read asks for at most
                                ' ReceiveBufferSize.
                                Dim Read_buffer(DL_Array(i).DCCconnexion.ReceiveBufferSize) As Byte
                                ' Keeps reading while the socket reports data, and writes exactly
                                ' Bytes_read bytes of each read to File_output.
                                While DL_Array(i).DCCconnexion.GetStream.DataAvailable = True
                                    Dim Bytes_read As Integer
                                    Bytes_read = Reader_downloadstream.Read(Read_buffer, 0, DL_Array(i).DCCconnexion.ReceiveBufferSize)
                                    DL_Array(i).File_output.Write(Read_buffer, 0, Bytes_read)
                                    DL_Array(i).Downloaded_size += Bytes_read
                                    ' Percent is downloaded bytes over the announced size: 512000
                                    ' of 1024000 bytes gives 50.
                                    DL_Array(i).Percent_done = (DL_Array(i).Downloaded_size / DL_Array(i).Filesize * 100)
                                    DL_Array(i).Progressbar.Value = DL_Array(i).Percent_done
                                End While
                                ' A download counts as complete once the received bytes reach or
                                ' pass Filesize. The check runs only after a drain, so the last
                                ' bytes must arrive on a tick that finds data.
                                If DL_Array(i).Filesize <= DL_Array(i).Downloaded_size Then 'Download completed
                                    WriteToLog(CurrentLanguage.Log_File_Completed, DL_Array(i).Filename, DL_Array(i).Username)
                                    'close obsolete streams and ports
                                    DL_Array(i).DCCconnexion.Close()
                                    DL_Array(i).File_output.Close()
                                    DL_Array(i).File_output.Dispose()

                                    ' InStr returns 0 when no underscore is present, and comparing
                                    ' with Nothing compares with 0. Renaming needs the checkbox,
                                    ' an underscore in the name, and a file that is not a song
                                    ' list.
                                    If CheckBox_convertunderscore.Checked = True And InStr(DL_Array(i).Filename, "_") <> Nothing And DL_Array(i).IsSonglist = False Then
                                        ' RenameFile takes a bare new name, not a path. Filename
                                        ' is updated afterwards so later steps find the renamed
                                        ' file. Where a file already has the new name, the
                                        ' download keeps its underscores.
                                        Try
                                            ' PathInside throws if the name would leave the
                                            ' download folder. The empty Catch then leaves both
                                            ' the file and Filename unchanged.
                                            My.Computer.FileSystem.RenameFile(PathInside(TextBox_downloaddir.Text, DL_Array(i).Filename), Replace(DL_Array(i).Filename, "_", " "))
                                            DL_Array(i).Filename = Replace(DL_Array(i).Filename, "_", " ")
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    'next step - mark files
                                    ListView_download.Items(i).SubItems(2).Text = ""
                                    ' The completed status text is written both to the entry and
                                    ' to column 4 of its row.
                                    DL_Array(i).Status = CurrentLanguage.Download_completed
                                    DL_Array(i).Progressbar.ProgressBarColor = Color.Green
                                    ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status

                                    ' Every download from the same user that is still queued moves
                                    ' up one place, and its row shows the status followed by " #"
                                    ' and the new position.
                                    For ii = 0 To DL_Array.Length - 1
                                        If DL_Array(ii).Username = DL_Array(i).Username And DL_Array(ii).Status = CurrentLanguage.Download_queued Then
                                            DL_Array(ii).QueuePos -= 1
                                            ListView_download.Items(ii).SubItems(4).Text = DL_Array(ii).Status & " #" & DL_Array(ii).QueuePos

                                        End If
                                    Next

                                    ' Song-list downloads are not kept as ordinary files. They are
                                    ' stored per user and then parsed into a new search tab.
                                    If DL_Array(i).IsSonglist = True Then
                                        ' Song lists arrive in the temp folder and are stored as
                                        ' the lowercased user name plus "-.txt" in Dir_Songlists,
                                        ' replacing an older list.
                                        Dim TempFile As String = PathInside(System.Environment.ExpandEnvironmentVariables("%TEMP%"), DL_Array(i).Filename)
                                        Dim SongListTarget As String = PathInside(Dir_Songlists, LCase(DL_Array(i).Username) & "-.txt")
                                        ' The last four characters, lowercased, decide between a
                                        ' plain text list and a zip archive.
                                        If Strings.Right(LCase(DL_Array(i).Filename), 4) = ".txt" Then
                                            ' Copy overwrites the existing list, and the temp
                                            ' download is removed afterwards.
                                            System.IO.File.Copy(TempFile, SongListTarget, True)
                                            System.IO.File.Delete(TempFile)
                                        Else 'zip-file
                                            ' The archive is expected to unpack into a temp folder
                                            ' named like the file without ".zip", and only the
                                            ' first file in it is used. Failures here are
                                            ' swallowed, and the File.Exists check below then
                                            ' skips parsing, also of an older list.
                                            Dim TempFolder As String = PathInside(System.Environment.ExpandEnvironmentVariables("%TEMP%"), Replace(LCase(DL_Array(i).Filename), ".zip", ""))
                                            Try
                                                ' UnZip receives only the bare file name; the folder
                                                ' it unpacks into is read back through TempFolder.
                                                UnZip(DL_Array(i).Filename)
                                                Dim SongListFiles() As String = System.IO.Directory.GetFiles(TempFolder)
                                                System.IO.File.Copy(SongListFiles(0), SongListTarget, True)
                                                System.IO.File.Delete(TempFile)
                                                System.IO.Directory.Delete(TempFolder, True)
                                            Catch ex As Exception
                                                SongListTarget = Nothing
                                            End Try
                                        End If

                                        ' Parsing starts only when the song-list worker is idle
                                        ' and the stored list exists. If the worker is busy, the
                                        ' list is saved but no tab is opened for it.
                                        If Not BackgroundWorker_songlists.IsBusy And System.IO.File.Exists(SongListTarget) Then
                                            ' The new tab becomes the last Search_Array entry,
                                            ' which the next three lines mark as this user's song
                                            ' list with file type 0.
                                            Add_Search_Tab(False, DL_Array(i).Username & " " & CurrentLanguage.SongList)
                                            Search_Array(Search_Array.Count - 1).IsSonglist = True
                                            Search_Array(Search_Array.Count - 1).Username = DL_Array(i).Username
                                            Search_Array(Search_Array.Count - 1).Filetype = 0 'any
                                            ' SongListFile and SongListUserChannel must be set
                                            ' before RunWorkerAsync, because they are how the path
                                            ' and the lowercased channel reach the worker.
                                            SongListFile = SongListTarget
                                            SongListUserChannel = LCase(DL_Array(i).Channel)
                                            BackgroundWorker_songlists.RunWorkerAsync()
                                        End If

                                    End If

                                    ' Leave_Channel takes the index of the finished download.
                                    Leave_Channel(i)

                                    If CheckBox_playsounds.Checked = True Then
                                        ' The sound path is Dir_Sounds joined with Sound_Completed
                                        ' by a backslash.
                                        PlaySound(Dir_Sounds & "\" & Sound_Completed, 0, 1)
                                    End If

                                    If CheckBox_clearsong.Checked = True Then
                                        ' Removing a row shifts the later rows down by one. For i
                                        ' above 0, stepping back once makes Next land again on the
                                        ' row that moved into slot i.
                                        Remove_Download_Item(i, False)
                                        ' If the removal emptied the list, the loop cannot go on
                                        ' indexing DL_Array, so the timer is restarted and the
                                        ' tick ends here.
                                        If DL_Array Is Nothing Then
                                            Timer_download.Start()
                                            Exit Sub
                                        End If
                                        If i > 0 Then i -= 1
                                    End If
                                End If
                                'end of loop if download completed
                            End If
                            'end of fetching data from stream
                        Else 'even impossible to connect --> so close the port
                            ' The status still says downloading but the connection is gone, so the
                            ' download is marked as failed and its file and connection are closed.
                            WriteToLog(CurrentLanguage.Log_File_Unable_To_Connect, DL_Array(i).Filename, DL_Array(i).Username)
                            ' The file is closed but not deleted, so the partial data stays on
                            ' disk.
                            DL_Array(i).DCCconnexion.Close()
                            DL_Array(i).File_output.Close()
                            ListView_download.Items(i).SubItems(2).Text = ""
                            DL_Array(i).Status = CurrentLanguage.Download_unable_to_connect
                            DL_Array(i).Progressbar.ProgressBarColor = Color.Red
                            ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status

                            ' The failed download also leaves its channel, just as a completed one
                            ' does.
                            Leave_Channel(i)

                            If CheckBox_playsounds.Checked = True Then
                                PlaySound(Dir_Sounds & "\" & Sound_Unable_to_Connect, 0, 1)
                            End If
                        End If
                    End If
                Next

                ' The timer restarts only if a row still shows the downloading status. Otherwise
                ' it stays stopped until it is started again.
                If ListView_download.Items.Count > 0 Then
                    ' FindItemWithText with includeSubItems True and start index 0 searches every
                    ' row and column for text beginning with the downloading status.
                    If Not ListView_download.FindItemWithText(CurrentLanguage.Download_downloading, True, 0) Is Nothing Then
                        Timer_download.Start()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception during the pass restarts the timer, so downloads keep being serviced
            ' on later ticks.
            Timer_download.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves name against baseFolder and throws IOException unless the result lies strictly
    ''' inside that folder, comparing without regard to case. With base C:\dl, "a.mp3" gives
    ''' C:\dl\a.mp3; "..\a.mp3" gives C:\a.mp3 and throws; an empty name resolves to the folder
    ''' itself, fails the length test and throws.
    ''' </summary>
    Private Shared Function PathInside(ByVal baseFolder As String, ByVal name As String) As String
        Dim basePath As String = Path.GetFullPath(baseFolder & "\")
        ' The trailing separator keeps a sibling such as C:\dl2\x from passing the StartsWith test
        ' against C:\dl.
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath &= Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(baseFolder & "\" & name)
        If fullPath.Length <= basePath.Length Or Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Path is outside of " & basePath)
        End If
        Return fullPath
    End Function

    ''' <summary>
    ''' Parses the CSE chat output line by line: queue info, result lines, "Matches found" headers
    ''' that pause for a whois, the ready prompt that sends a pending search or ends one, and
    ''' session termination. When DCCchat is not connected the tick does nothing and the timer keeps
    ''' running.
    ''' </summary>
    Private Sub Timer_DCCchat_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_DCCchat.Tick

        If DCCchat.Connected = True Then
            Try
                Dim Tmp_Data As String
                ' Cleared on every tick, so a whois user name set earlier lasts only until the
                ' next tick.
                CSEUsernameWhois = ""
                Timer_DCCchat.Stop()
                ' An empty CSELastBuffer means new data is read from the socket. Otherwise the
                ' lines saved before a whois pause are replayed and the socket is not read on this
                ' tick.
                If CSELastBuffer = "" Then
                    Do While (DCCchat.GetStream.DataAvailable = True)
                        Dim CSEreader As NetworkStream = DCCchat.GetStream
                        Dim CSEread_buffer(DCCchat.ReceiveBufferSize) As Byte
                        Dim CSEBytes_read As Integer
                        CSEBytes_read = CSEreader.Read(CSEread_buffer, 0, DCCchat.ReceiveBufferSize)
                        Dim CSEDataSplit() As String
                        ' Bytes are decoded with the system default code page, and the unfinished
                        ' line kept from the previous read is put in front.
                        Tmp_Data = CSELastLine & System.Text.Encoding.Default.GetString(CSEread_buffer, 0, CSEBytes_read)
                        ' Replies are split into lines at LF, and blank lines are skipped. A line cut
                        ' off at the end of the read waits in CSELastLine for the next read.
                        CSELastLine = Mid(Tmp_Data, InStrRev(Tmp_Data, Chr(10)) + 1)
                        ' Only whole lines are processed. For "a LF b LF c", CSELastLine becomes
                        ' "c" and Tmp_Data keeps "a LF b LF". With no LF at all, everything waits
                        ' in CSELastLine.
                        Tmp_Data = Microsoft.VisualBasic.Left(Tmp_Data, InStrRev(Tmp_Data, Chr(10)))
                        CSEDataSplit = Split(Tmp_Data, Chr(10))
                        For Each CSESinglePackage As String In CSEDataSplit
                            If Trim(CSESinglePackage) <> "" Then
                                Dim CSESinglePackagePreDecoded As String = CSESinglePackage
                                ' Matching below runs on the decoded text. The raw line is kept in
                                ' PreDecoded because only that form can be found again in
                                ' Tmp_Data.
                                CSESinglePackage = DecodeColorString(CSESinglePackage & Chr(10), Color.Cyan, True)

                                ' Result, queue and match lines are parsed only while no search is
                                ' waiting to be sent.
                                If CSESearchPending = "" Then

                                    If InStr(CSESinglePackage, "Queue:") <> Nothing Then
                                        ' InStr positions are 1-based and Substring is 0-based.
                                        ' For "Queue: 2/10 - Mode:" the start is 7 and the end is
                                        ' 12, which gives "2/10 " and, after Trim, "2/10". If "-
                                        ' Mode:" is missing, the length is negative and
                                        ' CSEQueueInfo keeps its old value.
                                        Dim length_start As Integer = InStr(CSESinglePackage, "Queue:") + Len("Queue:")
                                        Dim length_end As Integer = InStr(CSESinglePackage, "- Mode:") - 1
                                        If (length_end - length_start) > 0 Then CSEQueueInfo = CSESinglePackage.Substring(length_start, length_end - length_start).Trim
                                    End If

                                    If InStr(CSESinglePackage, "Matches found in listfile for") <> Nothing Then
                                        ' The phrase is 29 characters long, so adding 30 skips it
                                        ' and the following space. The user name runs from there
                                        ' to the next space.
                                        Dim username_start As Integer = InStr(CSESinglePackage, "Matches found in listfile for") + 30
                                        Dim CSEusernameTemp As String = Mid(CSESinglePackage, username_start, InStr(username_start, CSESinglePackage, " ") - username_start)
                                        ' Keeps everything after this line's break, so the
                                        ' remaining lines can be replayed from CSELastBuffer after
                                        ' the whois reply; nothing is left when it was the last
                                        ' line. Timer_DCCchat is not restarted on this exit.
                                        CSELastBuffer = Mid(Tmp_Data, (InStr(Tmp_Data, CSESinglePackagePreDecoded) + Len(CSESinglePackagePreDecoded)) + 1)
                                        CSEUsernameWhois = LCase(CSEusernameTemp)
                                        Timer_DCCchat_pause.Start()
                                        ' The lowercased name in CSEUsernameWhois lets the whois
                                        ' reply be matched to this user while Timer_DCCchat_pause
                                        ' runs.
                                        irc_sendcommand("whois " & CSEusernameTemp)
                                        Exit Sub
                                    End If

                                    ' A line counts as a search result when it contains "!" and
                                    ' ".", is not a "please wait!" notice, and CSEChannelInfo is
                                    ' set.
                                    If InStr(LCase(CSESinglePackage), "please wait!") = Nothing And InStr(CSESinglePackage, "!") <> Nothing And InStr(LCase(CSESinglePackage), ".") <> Nothing And CSEChannelInfo <> "" Then
                                        Add_Match(CSESinglePackage, True)
                                    End If

                                End If

                                ' A line with both "CSEv" and "is Ready" is the prompt. It either
                                ' sends the pending search or marks the running search as
                                ' finished.
                                If InStr(CSESinglePackage, "CSEv") <> Nothing And InStr(CSESinglePackage, "is Ready") <> Nothing Then
                                    If CSESearchPending <> "" Then
                                        CSEisSearching = True
                                        Search_Array(Search_Array.Count - 1).SearchIndicator.Visible = True
                                        DCCchat_sendcommand(".search " & CSESearchPending)
                                        CSESearchPending = "" 'reset search-pending and return to standard search method
                                    Else
                                        CSEisSearching = False
                                        Search_Array(Search_Array.Count - 1).SearchIndicator.Visible = False
                                        ' If the only row of the current tab is still the
                                        ' in-progress placeholder, no results arrived, and the row
                                        ' says so.
                                        If Search_Array(Search_Array.Count - 1).ListViewResults.Items.Count = 1 Then
                                            If Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems(2).Text = CurrentLanguage.Search_in_progress Then
                                                Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems(2).Text = CurrentLanguage.No_results_found
                                            End If
                                        End If

                                        ''''''''''''''''''''''''''''''''''''''''''''''
                                        'Connect to FSERVE if not connected already!
                                        ''''''''''''''''''''''''''''''''''''''''''''''
                                        If ToolStripStatusLabel_serverstatus.Text <> CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected Then
                                            ' The first ready prompt while the status bar is not
                                            ' connected counts as a successful connection, so the
                                            ' pending server timeout is cancelled.
                                            Timer_serverconnect.Stop()
                                            WriteToLog(CurrentLanguage.Log_CSE_Connected, "", "")
                                            ToolStripStatusLabel_serverstatus.Image = Nothing
                                            ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected
                                            ToolStripStatusLabel_serverstatus.BackgroundImage = My.Resources.Resources.connected
                                            ' With sorting on, the current server is moved to the
                                            ' front of Server_Array before the list is redrawn.
                                            If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
                                            Init_ServerList(True) 'update only connected to prevent flickering because of update of whole list
                                            ToolStripStatusLabel_servername.Text = Server_Array(CurrentServerIndex).name & ":" & Server_Array(CurrentServerIndex).port
                                            ListView_servers.Items(CurrentServerIndex).Selected = True
                                        End If

                                        ' Search controls that were disabled become usable again
                                        ' once the prompt has been seen.
                                        If Button_Search.Enabled = False Then
                                            Button_Search.Enabled = True
                                            ComboBox_FileType.Enabled = True
                                            Button_Search.FlatStyle = FlatStyle.System
                                            Button_Search.BackgroundImage = My.Resources.Resources.button
                                            Button_Search.BackColor = Color.LightBlue
                                        End If
                                    End If
                                End If
                                ' After termination the old writer and client are closed, and
                                ' DCCchat becomes a new unconnected TcpClient, so later ticks skip
                                ' parsing until it connects.
                                If InStr(CSESinglePackage, "session has been terminated") <> Nothing Then
                                    CSEisSearching = False
                                    DCCchatWriter.Close()
                                    DCCchatWriter.Dispose()
                                    DCCchat.Close()
                                    DCCchat = New TcpClient
                                    Timer_DCCchat.Start()
                                    Exit Sub

                                End If
                            End If
                        Next
                    Loop
                Else 'restore the lastbuffer
                    Dim CSEDataSplit() As String
                    ' The saved buffer already holds only whole lines, so it is split directly at
                    ' LF.
                    CSEDataSplit = Split(CSELastBuffer, Chr(10))
                    For Each CSESinglePackage As String In CSEDataSplit
                        If Trim(CSESinglePackage) <> "" Then
                            Dim CSESinglePackagePreDecoded As String = CSESinglePackage
                            CSESinglePackage = DecodeColorString(CSESinglePackage & Chr(10), Color.Cyan, True)

                            If CSESearchPending = "" Then

                                If InStr(CSESinglePackage, "Queue:") <> Nothing Then
                                    Dim length_start As Integer = InStr(CSESinglePackage, "Queue:") + Len("Queue:")
                                    Dim length_end As Integer = InStr(CSESinglePackage, "- Mode:") - 1
                                    If (length_end - length_start) > 0 Then CSEQueueInfo = CSESinglePackage.Substring(length_start, length_end - length_start).Trim
                                End If

                                If InStr(CSESinglePackage, "Matches found in listfile for") <> Nothing Then
                                    Dim username_start As Integer = InStr(CSESinglePackage, "Matches found in listfile for") + 30
                                    Dim CSEusernameTemp As String = Mid(CSESinglePackage, username_start, InStr(username_start, CSESinglePackage, " ") - username_start)
                                    ' Lines up to and including this header are dropped from the
                                    ' buffer before pausing again for the next whois.
                                    CSELastBuffer = Mid(CSELastBuffer, (InStr(CSELastBuffer, CSESinglePackagePreDecoded) + Len(CSESinglePackagePreDecoded)) + 1)
                                    CSEUsernameWhois = LCase(CSEusernameTemp)
                                    Timer_DCCchat_pause.Start()
                                    irc_sendcommand("whois " & CSEusernameTemp)
                                    Exit Sub
                                End If
                                ' Each handled line is cut from the front of CSELastBuffer, so a
                                ' later pause keeps only unhandled lines. For "ab LF cd", line
                                ' "ab" gives 1 + 2 = 3, and Substring(3) leaves "cd". Line "cd"
                                ' gives 6, which is more than 5, so the buffer empties.
                                If (InStr(CSELastBuffer, CSESinglePackagePreDecoded) + Len(CSESinglePackagePreDecoded)) > Len(CSELastBuffer) Then
                                    CSELastBuffer = ""
                                Else
                                    CSELastBuffer = CSELastBuffer.Substring(InStr(CSELastBuffer, CSESinglePackagePreDecoded) + Len(CSESinglePackagePreDecoded))
                                End If

                                If InStr(LCase(CSESinglePackage), "please wait!") = Nothing And InStr(CSESinglePackage, "!") <> Nothing And InStr(LCase(CSESinglePackage), ".") <> Nothing And CSEChannelInfo <> "" Then
                                    Add_Match(CSESinglePackage, True)
                                End If

                            End If

                            If InStr(CSESinglePackage, "CSEv") <> Nothing And InStr(CSESinglePackage, "is Ready") <> Nothing Then
                                If CSESearchPending <> "" Then
                                    CSEisSearching = True
                                    Search_Array(Search_Array.Count - 1).SearchIndicator.Visible = True
                                    DCCchat_sendcommand(".search " & CSESearchPending)
                                    CSESearchPending = "" 'reset search-pending and return to standard search method
                                Else
                                    CSEisSearching = False
                                    Search_Array(Search_Array.Count - 1).SearchIndicator.Visible = False
                                    If Search_Array(Search_Array.Count - 1).ListViewResults.Items.Count = 1 Then
                                        If Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems(2).Text = CurrentLanguage.Search_in_progress Then
                                            Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems(2).Text = CurrentLanguage.No_results_found
                                        End If
                                    End If

                                    ''''''''''''''''''''''''''''''''''''''''''''''
                                    'Connect to FSERVE if not connected already!
                                    ''''''''''''''''''''''''''''''''''''''''''''''
                                    If ToolStripStatusLabel_serverstatus.Text <> CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected Then
                                        Timer_serverconnect.Stop()
                                        WriteToLog(CurrentLanguage.Log_CSE_Connected, "", "")
                                        ToolStripStatusLabel_serverstatus.Image = Nothing
                                        ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected
                                        ToolStripStatusLabel_serverstatus.BackgroundImage = My.Resources.Resources.connected
                                        If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
                                        Init_ServerList(True) 'update only connected to prevent flickering because of update of whole list
                                        ToolStripStatusLabel_servername.Text = Server_Array(CurrentServerIndex).name & ":" & Server_Array(CurrentServerIndex).port
                                        ListView_servers.Items(CurrentServerIndex).Selected = True
                                    End If

                                    If Button_Search.Enabled = False Then
                                        Button_Search.Enabled = True
                                        ComboBox_FileType.Enabled = True
                                        Button_Search.FlatStyle = FlatStyle.System
                                        Button_Search.BackgroundImage = My.Resources.Resources.button
                                        Button_Search.BackColor = Color.LightBlue
                                    End If
                                End If
                            End If
                            If InStr(CSESinglePackage, "session has been terminated") <> Nothing Then
                                CSEisSearching = False
                                DCCchatWriter.Close()
                                DCCchatWriter.Dispose()
                                DCCchat.Close()
                                DCCchat = New TcpClient
                                Timer_DCCchat.Start()
                                Exit Sub

                            End If
                        End If
                    Next
                End If
                ' A normal pass restarts the chat timer; the whois exits above leave it stopped.
                Timer_DCCchat.Start()
            Catch ex As Exception
                ' On any error the whois pause is cancelled and reading resumes on the next tick.
                Timer_DCCchat_pause.Stop()
                Timer_DCCchat.Start()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' One-shot check after a connection attempt. If the TCP link is up and the channel button
    ''' reads "CSE" but no ready prompt has stopped this timer, CSE is treated as offline and
    ''' searches fall back to the normal method. Otherwise the connection is closed and opened
    ''' again.
    ''' </summary>
    Private Sub Timer_serverconnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_serverconnect.Tick
        Timer_serverconnect.Stop()
        If TCPserver.Connected = True And ToolStripDropDownButton_Channel.Text = "CSE" Then
            If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
            Init_ServerList(True) 'update only connected to prevent flickering because of update of whole list
            Label_CSEisOffline.Visible = True
            RadioButton_SearchNormal.Checked = True
            ' Disabling the method group keeps the user on normal search while CSE is offline.
            GroupBox_SearchMethod.Enabled = False
            WriteToLog(CurrentLanguage.Log_CSE_Offline, "", "")
        Else
            Close_TCP()
            Connect_Server(True)
        End If
    End Sub

    ''' <summary>
    ''' The tick only stops the timer, so after each start it runs for exactly one interval.
    ''' </summary>
    Private Sub Timer_LastSearch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_LastSearch.Tick
        Timer_LastSearch.Stop()
    End Sub

    ''' <summary>
    ''' Sends at most one request per tick, for the first download that has a channel but has not
    ''' been requested yet. The timer stops itself only when no such download is left.
    ''' </summary>
    Private Sub Timer_LastRequest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_LastRequest.Tick
        If Not DL_Array Is Nothing Then
            For i = 0 To DL_Array.Length - 1
                If DL_Array(i).Requested = False And DL_Array(i).Channel <> "" Then
                    ' A song list is asked for with "@user" in the channel and skips the
                    ' AllowedRequest check.
                    If DL_Array(i).Filename = CurrentLanguage.SongList Then
                        irc_sendcommand("privmsg " & DL_Array(i).Channel & " :@" & DL_Array(i).Username)
                        DL_Array(i).Requested = True
                        DL_Array(i).Status = CurrentLanguage.Download_requested
                        ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
                        Exit Sub
                    End If
                    ' An ordinary file is requested with "!user filename" only when AllowedRequest
                    ' permits it for that user. Otherwise this entry is tried again on the next
                    ' tick, and the entries after it wait.
                    If AllowedRequest(DL_Array(i).Username) = True Then ' Request all few seconds only one file
                        irc_sendcommand("privmsg " & DL_Array(i).Channel & " :!" & DL_Array(i).Username & " " & DL_Array(i).Filename)
                        DL_Array(i).Requested = True
                        DL_Array(i).Status = CurrentLanguage.Download_requested
                        ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
                    End If
                    ' Leaving after the first candidate, whether or not it was sent, keeps
                    ' requests to one per tick.
                    Exit Sub
                End If
            Next
        End If
        Timer_LastRequest.Stop()
    End Sub

    ''' <summary>
    ''' One-shot delay: the timer stops itself and calls Draw_X once.
    ''' </summary>
    Private Sub Timer_DrawX_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_DrawX.Tick
        Timer_DrawX.Stop()
        Draw_X()
    End Sub

    Private Sub Timer_QueueInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_QueueInfo.Tick
        If Not DL_Array Is Nothing Then
            Dim Progressed_usernames As List(Of String) = New List(Of String)
            For i = 0 To DL_Array.Length - 1 'Retrieve download position
                If Not Progressed_usernames.Contains(DL_Array(i).Username) And DL_Array(i).Status = CurrentLanguage.Download_queued Then
                    Progressed_usernames.Add(DL_Array(i).Username)
                    Me.irc_sendcommand("privmsg " & DL_Array(i).Username & " :@" & DL_Array(i).Username & "-que")
                End If
            Next
            Progressed_usernames = Nothing
        End If
    End Sub

End Class
