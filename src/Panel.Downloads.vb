Partial Public Class Panel

#Region "Downloads"

    Public Sub Add_Download()
        ' This is the results tab on display. Search_Array is indexed in the same order as
        ' TabControl_Results' tabs.
        Dim Tab As TabPageSearch = Search_Array(TabControl_Results.SelectedIndex)
        If Tab.ListViewResults.SelectedItems.Count = 0 Then Exit Sub
        Dim Row As ListViewItem = Tab.ListViewResults.SelectedItems(0)
        'Column 0 holds the result's number in Results_Array (plus one)
        Dim r As Integer = CInt(Row.Text) - 1
        ' Add_Download_Entry grows DL_Array and the download list by one, so i is also the new
        ' row's index in ListView_download.
        Dim i As Integer = Add_Download_Entry(Tab.Results_Array(r).Username, Tab.Results_Array(r).Title, Tab.Results_Array(r).Channel)
        DL_Array(i).Filetype = Tab.Results_Array(r).FileType
        DL_Array(i).AlbumArt = Tab.Results_Array(r).AlbumArt

        'The allowance the bot announced holds for every file of that user
        For ii As Integer = 0 To i - 1
            ' Only earlier entries are read, and names are compared case-insensitively. The last
            ' matching entry's Allowed wins. With no earlier entry for that user, Allowed stays as
            ' the new entry had it.
            If LCase(DL_Array(ii).Username) = LCase(DL_Array(i).Username) Then DL_Array(i).Allowed = DL_Array(ii).Allowed
        Next

        'Mark the result as requested in its tab
        Tab.Results_Array(r).Requested = True
        Row.ForeColor = Label_RequestedSample.ForeColor

        WriteToLog(CurrentLanguage.Log_File_Requested, DL_Array(i).Filename, DL_Array(i).Username)
        If CheckBox_playsounds.Checked = True Then PlaySound(Dir_Sounds & "\" & Sound_Download, 0, 1)

        ' Names are compared in lower case, which is the form in which Channel_Joined_Array holds
        ' them.
        If Channel_Joined_Array.Contains(LCase(DL_Array(i).Channel)) Then
            'Now when the bot allows one more, else Timer_LastRequest_Tick sends it in turn
            If AllowedRequest(DL_Array(i).Username) = True Then
                ' The request reads "!user filename" in the channel. For example, user bot and
                ' file a.mp3 give "privmsg #chan :!bot a.mp3".
                irc_sendcommand("privmsg " & DL_Array(i).Channel & " :!" & DL_Array(i).Username & " " & DL_Array(i).Filename)
                ' The requested status makes AllowedRequest count this entry as pending when the
                ' same user's next file is added.
                DL_Array(i).Requested = True
                DL_Array(i).Status = CurrentLanguage.Download_requested
                ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
            End If
            ' The timer starts even when the request went out now, so later held-back files of any
            ' user are still sent in turn.
            Timer_LastRequest.Start()
        Else
            'A user met through CSE: the 366 branch of Timer_idle_Tick requests once joined
            CSE_JoiningChannel = True
            irc_sendcommand("join " & DL_Array(i).Channel)
        End If
    End Sub

    ''' <summary>
    ''' Adds an entry to DL_Array for the user's file, and its row as Init_Downloads lays it out;
    ''' returns its index.
    ''' </summary>
    Private Function Add_Download_Entry(ByVal User As String, ByVal Filename As String, ByVal Channel As String) As Integer
        'increase downloads array
        If DL_Array Is Nothing Then
            ' The first download makes an array of one element.
            ReDim DL_Array(0)
        Else
            ' ReDim Preserve to the current Length adds one slot at the end. For example, 3
            ' entries (0 to 2) become 4, and the new one is at index 3.
            ReDim Preserve DL_Array(DL_Array.Length)
        End If
        Dim i As Integer = DL_Array.Length - 1
        DL_Array(i) = New Download_File
        DL_Array(i).Channel = Channel
        DL_Array(i).Username = User
        DL_Array(i).Filename = Filename
        ' An empty status counts as waiting in Download_Unfinished, but not as pending in
        ' AllowedRequest.
        DL_Array(i).IsSonglist = False
        DL_Array(i).Status = ""
        DL_Array(i).Requested = False

        'The row as Init_Downloads lays it out
        ListView_download.Items.Add(DL_Array(i).Username)
        ' Five leading spaces keep the start of the name clear of the play button, which is placed
        ' at column 0's width.
        ListView_download.Items(i).SubItems.Add("     " & DL_Array(i).Filename)
        ' The bar is a control laid over column 3, not a subitem. Subitems 2 and 3 stay empty, and
        ' subitem 4 holds the status that other methods rewrite.
        ListView_AddProgressBar(ListView_download, i, 3, 0D)
        ListView_download.Items(i).SubItems.Add("")
        ListView_download.Items(i).SubItems.Add("")
        ListView_download.Items(i).SubItems.Add(DL_Array(i).Status)
        ' A play button is given only to a file whose last four characters, lower-cased, equal an
        ' extension in FileType_Music. ToolStripMenuItem_Play_Click uses the button as its test
        ' for music.
        For Each file_extension As String In FileType_Music
            If Strings.Right(LCase(DL_Array(i).Filename), 4) = file_extension Then
                DL_Array(i).PlayButton = New PlayButton
                ' The button is 17 by 17 and centred vertically in the row. For example, a
                ' 21-pixel row gives a top of Bounds.Top + 2.
                DL_Array(i).PlayButton.SetBounds(ListView_download.Columns(0).Width, _
                                                 ListView_download.Items(i).Bounds.Top + ((ListView_download.Items(i).Bounds.Height - 17) / 2), _
                                                 17, 17)
                Exit For
            End If
        Next
        ' Even rows are dark grey and odd rows black. Remove_Download_Item reapplies the same rule
        ' after a row is removed.
        If i Mod 2 = 0 Then
            ListView_download.Items(i).BackColor = Color.FromArgb(20, 20, 20)
        Else
            ListView_download.Items(i).BackColor = Color.Black
        End If

        Return i
    End Function

    ''' <summary>
    ''' This finds the entry for a file arriving from User, comparing names case-insensitively. The
    ''' order is an unfinished match, then a waiting song list, then the first finished match; it
    ''' returns -1 when none matches.
    ''' </summary>
    Private Function find_song_match(ByVal File As String, ByVal User As String) As Integer
        If DL_Array Is Nothing Then Return -1
        Dim Found As Integer = -1
        For i As Integer = 0 To DL_Array.Length - 1
            If LCase(DL_Array(i).Username) = LCase(User) And LCase(DL_Array(i).Filename) = LCase(File) Then
                'An entry still waiting for the file goes before a finished one of the same file
                If Download_Unfinished(i) Then Return i
                ' The first match is kept as the fallback, used only when no unfinished entry or
                ' waiting song list is found.
                If Found = -1 Then Found = i
            End If
        Next
        'A song list arrives under its own file name: the user's list entry still waiting for it
        'takes that name, before a list of the same name that arrived earlier
        If LCase(Strings.Right(File, 4)) = ".txt" Or LCase(Strings.Right(File, 4)) = ".zip" Then
            For i As Integer = 0 To DL_Array.Length - 1
                ' A waiting song-list entry still carries the name CurrentLanguage.SongList.
                ' Renaming it here lets later calls find it by the real name in the first loop.
                If LCase(DL_Array(i).Username) = LCase(User) And DL_Array(i).IsSonglist = True And DL_Array(i).Filename = CurrentLanguage.SongList Then
                    DL_Array(i).Filename = File
                    Return i
                End If
            Next
        End If
        Return Found
    End Function

    ''' <summary>
    ''' Whether entry i still waits for its file or receives it (the statuses Save_Downloads keeps).
    ''' </summary>
    Private Function Download_Unfinished(ByVal i As Integer) As Boolean
        ' Statuses are compared with the current language's strings. An empty status, as on a new
        ' entry, counts as unfinished.
        Return DL_Array(i).Status = "" Or DL_Array(i).Status = CurrentLanguage.Download_requested Or DL_Array(i).Status = CurrentLanguage.Download_queued Or DL_Array(i).Status = CurrentLanguage.Download_downloading Or DL_Array(i).Status = CurrentLanguage.Download_user_offline
    End Function

    ''' <summary>
    ''' This scans all of the user's entries, case-insensitively. For example, a bot allowing 3 with
    ''' 2 entries requested or downloading gives 2 &lt; 3, so the result is True.
    ''' </summary>
    Private Function AllowedRequest(ByVal User As String) As Boolean
        'Requests of that user not yet done, against the number the bot allows (one until it says)
        Dim Pending As Integer = 0
        Dim Allowed As Integer = 1
        For i As Integer = 0 To DL_Array.Length - 1
            If LCase(DL_Array(i).Username) = LCase(User) Then
                ' The last entry of the user with a positive Allowed sets the limit.
                If DL_Array(i).Allowed > 0 Then Allowed = DL_Array(i).Allowed
                ' Entries that are empty or offline are not counted here, unlike in
                ' Download_Unfinished.
                If DL_Array(i).Status = CurrentLanguage.Download_requested Or DL_Array(i).Status = CurrentLanguage.Download_queued Or DL_Array(i).Status = CurrentLanguage.Download_downloading Then Pending += 1
            End If
        Next
        Return Pending < Allowed
    End Function

    ''' <summary>
    ''' Integer division by 2^24, 2^16 and 2^8, each followed by Mod 256, takes the four bytes,
    ''' highest first.
    ''' </summary>
    Private Function NumberToIPAddress(ByVal Number As Long) As String
        'DCC gives the address as one 32-bit number: 2130706433 is 127.0.0.1
        Return ((Number \ 16777216) Mod 256) & "." & ((Number \ 65536) Mod 256) & "." & ((Number \ 256) Mod 256) & "." & (Number Mod 256)
    End Function

    ''' <summary>
    ''' This opens the DCC connection and a new output file for entry i. Otherwise it marks the
    ''' entry as existing or unreachable and leaves its channel.
    ''' </summary>
    Private Sub DCC_connect(ByVal i As Integer)
        Dim Target As String
        'Song lists go to the temp folder, where Timer_download_Tick looks for them
        If DL_Array(i).IsSonglist = True Then
            ' Song lists skip the existing-file check below.
            Target = PathInside(System.Environment.ExpandEnvironmentVariables("%TEMP%"), DL_Array(i).Filename)
        Else
            Target = PathInside(TextBox_downloaddir.Text, DL_Array(i).Filename)
            'A file shorter than the offer is an unfinished download: it is received again over it
            If IO.File.Exists(Target) AndAlso FileLen(Target) >= DL_Array(i).Filesize Then
                WriteToLog(CurrentLanguage.Log_File_Exists, DL_Array(i).Filename, DL_Array(i).Username)
                DL_Array(i).Status = CurrentLanguage.Download_fileexists
                ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
                ' Leave_Channel stays in the channel while another unfinished download needs it.
                Leave_Channel(i)
                Exit Sub
            End If
        End If

        Try
            ' If the connect fails, the bar turns red and the method returns before any output
            ' file is opened.
            DL_Array(i).DCCconnexion.Connect(DL_Array(i).IP_address, CInt(DL_Array(i).Port))
        Catch ex As Exception
            WriteToLog(CurrentLanguage.Log_File_Unable_To_Connect, DL_Array(i).Filename, DL_Array(i).Username)
            DL_Array(i).Status = CurrentLanguage.Download_unable_to_connect
            DL_Array(i).Progressbar.ProgressBarColor = Color.Red
            ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
            Leave_Channel(i)
            If CheckBox_playsounds.Checked = True Then PlaySound(Dir_Sounds & "\" & Sound_Unable_to_Connect, 0, 1)
            Exit Sub
        End Try

        ' FileMode.Create truncates a shorter partial file, so reception starts from byte 0,
        ' matching the counters reset below.
        DL_Array(i).File_output = New IO.FileStream(Target, IO.FileMode.Create)
        DL_Array(i).Downloaded_size = 0
        DL_Array(i).Downloaded_size_oldsize = 0
        DL_Array(i).Download_speed = 0
        DL_Array(i).Download_speed_oldtime = DateAndTime.Now
        DL_Array(i).Percent_done = 0
        DL_Array(i).Status = CurrentLanguage.Download_downloading
        ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
        If CheckBox_playsounds.Checked = True Then PlaySound(Dir_Sounds & "\" & Sound_Receive, 0, 1)
        Timer_download.Start()
    End Sub

    Private Sub Leave_Channel(ByVal i As Integer)
        ' The name is lower-cased so the tests against CurrentChannel and Channel_Joined_Array
        ' ignore case.
        Dim Channel As String = LCase(DL_Array(i).Channel)
        ' The channel searches go to is never left, and neither is a channel that was not joined.
        If Channel = LCase(CurrentChannel) Or Not Channel_Joined_Array.Contains(Channel) Then Exit Sub
        'Stay while another download still needs that channel
        For ii As Integer = 0 To DL_Array.Length - 1
            ' For example, two queued files from one channel part it only when Leave_Channel runs
            ' for the second.
            If ii <> i And LCase(DL_Array(ii).Channel) = Channel And Download_Unfinished(ii) Then Exit Sub
        Next
        irc_sendcommand("part " & DL_Array(i).Channel)
        ' The channel is removed under its lower-case name, the form Add_Download checks with
        ' Contains.
        Channel_Joined_Array.Remove(Channel)
    End Sub

    ''' <summary>
    ''' The connection and file are closed before the optional delete, because IO.File.Delete fails
    ''' on a file still held open by a FileStream.
    ''' </summary>
    Private Sub Remove_Download_Item(ByVal Index As Integer, ByVal DeleteFile As Boolean)
        If Not DL_Array(Index).DCCconnexion Is Nothing Then DL_Array(Index).DCCconnexion.Close()
        If Not DL_Array(Index).File_output Is Nothing Then DL_Array(Index).File_output.Close()
        If DeleteFile = True Then
            If IO.File.Exists(PathInside(TextBox_downloaddir.Text, DL_Array(Index).Filename)) Then IO.File.Delete(PathInside(TextBox_downloaddir.Text, DL_Array(Index).Filename))
        End If
        If Not DL_Array(Index).Progressbar Is Nothing Then DL_Array(Index).Progressbar.Dispose()
        If Not DL_Array(Index).PlayButton Is Nothing Then DL_Array(Index).PlayButton.Dispose()
        ' The row is removed here and the entry is shifted out below, so ListView rows and
        ' DL_Array keep matching indices.
        ListView_download.Items.RemoveAt(Index)

        'Row i stays DL_Array(i)
        For i As Integer = Index To DL_Array.Length - 2
            ' This shifts the entries down by one. For example, removing index 1 of 4 moves 2 to 1
            ' and 3 to 2, then the array shrinks to 3.
            DL_Array(i) = DL_Array(i + 1)
        Next
        If DL_Array.Length = 1 Then
            ' Removing the last entry leaves DL_Array as Nothing, which is the empty state the
            ' other methods test for.
            DL_Array = Nothing
        Else
            ReDim Preserve DL_Array(DL_Array.Length - 2)
        End If

        'om de twee regels groen-zwart af te wisselen
        For i As Integer = Index To ListView_download.Items.Count - 1
            ' Only rows from Index on have moved, so only they are recoloured.
            If i Mod 2 = 0 Then
                ListView_download.Items(i).BackColor = Color.FromArgb(20, 20, 20)
            Else
                ListView_download.Items(i).BackColor = Color.Black
            End If
        Next
        ' The bars and buttons of the rows below are placed again at their rows' new positions.
        ListView_PlaceControls(ListView_download)

        If ListView_download.SelectedItems.Count = 0 Then Set_Button_Status(Button_download_remove, False)
    End Sub

    Private Sub ListView_AddProgressBar(ByVal List As ListView, ByVal Row As Integer, ByVal Column As Integer, ByVal Value As Decimal)
        ' Value is a Decimal and is converted to Integer by the Value property, which clamps it to
        ' 0 to 100.
        Dim Bar As New CustomProgressBar
        Bar.Value = Value
        ' Tag holds the column index, which ListView_PlaceControls reads back.
        Bar.Tag = Column
        Bar.Parent = List
        ' DL_Array(Row) must already exist when this is called.
        DL_Array(Row).Progressbar = Bar
        ListView_PlaceControls(List)
    End Sub

    ''' <summary>
    ''' Puts every progress bar over its cell and every play button beside its file name.
    ''' </summary>
    Private Sub ListView_PlaceControls(ByVal List As ListView)
        ' With no downloads there is nothing to place.
        If DL_Array Is Nothing Then Exit Sub
        For i As Integer = 0 To DL_Array.Length - 1
            Dim Cell As Rectangle = List.Items(i).Bounds
            If Not DL_Array(i).Progressbar Is Nothing Then
                Dim Column As ColumnHeader = List.Columns(CInt(DL_Array(i).Progressbar.Tag))
                Dim Left As Integer = Cell.Left
                ' The column's x is the sum of the widths of the columns displayed before it, so
                ' reordered columns are followed. For example, display widths of 100, 200 and 80
                ' put display index 2 at Left + 300.
                For Each Header As ColumnHeader In List.Columns
                    If Header.DisplayIndex < Column.DisplayIndex Then Left += Header.Width
                Next
                ' The bar sits one pixel inside each edge of its cell. For example, an 80-wide
                ' column gives a 78-wide bar.
                DL_Array(i).Progressbar.SetBounds(Left + 1, Cell.Top + 1, Column.Width - 2, Cell.Height - 2)
            End If
            If Not DL_Array(i).PlayButton Is Nothing Then
                ' This uses the same placement as Add_Download_Entry, now from the row's current
                ' bounds.
                DL_Array(i).PlayButton.SetBounds(Cell.Left + List.Columns(0).Width, Cell.Top + ((Cell.Height - 17) / 2), 17, 17)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Changing a column width moves the cells, so every bar and button is placed again.
    ''' </summary>
    Private Sub ListView_download_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListView_download.ColumnWidthChanged
        ListView_PlaceControls(ListView_download)
    End Sub

    Private Sub ListView_download_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_download.Click
        If ListView_download.SelectedItems.Count > 0 Then
            Set_Button_Status(Button_download_remove, True)
            ' Album art is shown only when the option is on and the entry has art. Otherwise the
            ' picture box keeps its last image.
            If CheckBox_AlbumArt.Checked = True And Not DL_Array(ListView_download.SelectedIndices(0)).AlbumArt Is Nothing Then PictureBox_AlbumArt.Image = DL_Array(ListView_download.SelectedIndices(0)).AlbumArt
        End If
    End Sub

    Private Sub ListView_download_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_download.DoubleClick
        ' The row selected by the double click goes through the same checks as the Play menu item.
        ToolStripMenuItem_Play.PerformClick()
    End Sub

    Private Sub ListView_download_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView_download.MouseUp
        ' The row under the cursor, or Nothing outside any row.
        Dim Row As ListViewItem = ListView_download.GetItemAt(e.X, e.Y)
        If e.Button = Windows.Forms.MouseButtons.Right And Row IsNot Nothing Then
            ' Selecting the row lets the menu items act on it through SelectedIndices(0).
            Row.Selected = True
            Dim User As String = UCase(DL_Array(Row.Index).Username)
            ' FindStringExact ignores case, so a favourite is found whatever the case of the name.
            If ListBox_Favorites.FindStringExact(DL_Array(Row.Index).Username) = -1 Then
                ToolStripMenuItem_AddToFavorites2.Text = Replace(CurrentLanguage.Context_Add_Favorites, "[user]", User)
            Else
                ToolStripMenuItem_AddToFavorites2.Text = Replace(CurrentLanguage.Context_Remove_Favorites, "[user]", User)
            End If
            ToolStripMenuItem_AddToBlacklist2.Text = Replace(CurrentLanguage.Context_Add_Blacklist, "[user]", User)
            ToolStripMenuItem_SongList2.Text = Replace(CurrentLanguage.Context_SongList, "[user]", User)
            ContextMenuStrip_Downloads.Show(ListView_download, New System.Drawing.Point(e.X, e.Y))
        End If
    End Sub

    Private Sub ToolStripMenuItem_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Remove.Click
        ' False keeps the file on disk. The delete item passes True.
        If ListView_download.SelectedItems.Count > 0 Then Remove_Download_Item(ListView_download.SelectedIndices(0), False)
    End Sub

    Private Sub ToolStripMenuItem_RemoveAndDeleteFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_RemoveAndDeleteFile.Click
        If ListView_download.SelectedItems.Count > 0 Then Remove_Download_Item(ListView_download.SelectedIndices(0), True)
    End Sub

    Private Sub Button_download_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_download_remove.Click
        If ListView_download.SelectedItems.Count > 0 Then Remove_Download_Item(ListView_download.SelectedIndices(0), False)
    End Sub

    Private Sub ToolStripMenuItem_AddToFavorites2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_AddToFavorites2.Click
        Toggle_Favorite(DL_Array(ListView_download.SelectedIndices(0)).Username)
    End Sub

    Private Sub ToolStripMenuItem_AddToBlacklist2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_AddToBlacklist2.Click
        Add_To_Blacklist(DL_Array(ListView_download.SelectedIndices(0)).Username)
    End Sub

    Private Sub ToolStripMenuItem_Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Play.Click
        If ListView_download.SelectedItems.Count = 0 Then Exit Sub
        Dim i As Integer = ListView_download.SelectedIndices(0)
        'Music files have a play button
        If DL_Array(i).Status <> CurrentLanguage.Download_completed Or DL_Array(i).PlayButton Is Nothing Then Exit Sub
        Dim File As String = PathInside(TextBox_downloaddir.Text, DL_Array(i).Filename)
        CurrentMP3playingIndex = i
        If CheckBox_externalplayer.Checked = True Then
            ' The path is quoted so that a path with spaces reaches the player as one argument.
            Process.Start(TextBox_externalplayer.Text, Chr(34) & File & Chr(34))
        Else
            ' The built-in player is given a playlist of this one file.
            Playlist.clear()
            Playlist.appendItem(AxWindowsMediaPlayer.newMedia(File))
            AxWindowsMediaPlayer.currentPlaylist = Playlist
            AxWindowsMediaPlayer.Ctlcontrols.play()
        End If
    End Sub

    Private Sub ToolStripMenuItem_PlayAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_PlayAll.Click
        If DL_Array Is Nothing Then Exit Sub
        Dim Files As String = ""
        Playlist.clear()
        CurrentMP3playingIndex = -1
        For i As Integer = 0 To DL_Array.Length - 1
            ' The first playable entry becomes CurrentMP3playingIndex, and every playable entry is
            ' queued in list order.
            If DL_Array(i).Status = CurrentLanguage.Download_completed And Not DL_Array(i).PlayButton Is Nothing Then
                If CurrentMP3playingIndex = -1 Then CurrentMP3playingIndex = i
                ' Paths are quoted and separated by spaces, as in "a.mp3" "b.mp3". Trim removes
                ' the leading space.
                Files &= " " & Chr(34) & PathInside(TextBox_downloaddir.Text, DL_Array(i).Filename) & Chr(34)
                Playlist.appendItem(AxWindowsMediaPlayer.newMedia(PathInside(TextBox_downloaddir.Text, DL_Array(i).Filename)))
            End If
        Next
        ' With no completed music file, nothing is started.
        If CurrentMP3playingIndex = -1 Then Exit Sub
        If CheckBox_externalplayer.Checked = True Then
            Process.Start(TextBox_externalplayer.Text, Trim(Files))
        Else
            AxWindowsMediaPlayer.currentPlaylist = Playlist
            AxWindowsMediaPlayer.Ctlcontrols.play()
        End If
    End Sub

    ''' <summary>
    ''' The folder is quoted so a path with spaces opens as one folder.
    ''' </summary>
    Private Sub Button_opendlfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_opendlfolder.Click
        'The system's file browser
        Process.Start("explorer.exe", Chr(34) & TextBox_downloaddir.Text & Chr(34))
    End Sub

#End Region

End Class
