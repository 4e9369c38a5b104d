Partial Public Class Panel

#Region "Favorites & Blacklist"

    Private Sub Button_favorites_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_favorites_remove.Click
        ' When no row is selected SelectedIndex is -1, so the click does nothing.
        If ListBox_Favorites.SelectedIndex = -1 Then Exit Sub
        ' The name is read before RemoveAt, since after removal the selection no longer points at
        ' it.
        Dim User As String = ListBox_Favorites.SelectedItem
        ListBox_Favorites.Items.RemoveAt(ListBox_Favorites.SelectedIndex)
        ' The button stays enabled while any favorite remains; removing the last one greys it out.
        Set_Button_Status(Button_favorites_remove, ListBox_Favorites.Items.Count > 0)
        'His results lose their star
        Refresh_User_Results(User)
    End Sub

    ''' <summary>
    ''' Same order as the favorites handler: the name is read before removal and the refresh runs
    ''' once the user is already gone from the list.
    ''' </summary>
    Private Sub Button_blacklist_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_blacklist_remove.Click
        If ListBox_Blacklist.SelectedIndex = -1 Then Exit Sub
        Dim User As String = ListBox_Blacklist.SelectedItem
        ListBox_Blacklist.Items.RemoveAt(ListBox_Blacklist.SelectedIndex)
        Set_Button_Status(Button_blacklist_remove, ListBox_Blacklist.Items.Count > 0)
        'His results show again
        Refresh_User_Results(User)
    End Sub

    Private Sub ListBox_Favorites_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_Favorites.Enter
        'Remove works on the list that has the focus
        Set_Button_Status(Button_favorites_remove, ListBox_Favorites.Items.Count > 0)
        ' The other list's button is greyed even when that list has entries, so only one remove
        ' button is active after a list gains focus.
        Set_Button_Status(Button_blacklist_remove, False)
    End Sub

    Private Sub ListBox_Blacklist_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_Blacklist.Enter
        Set_Button_Status(Button_blacklist_remove, ListBox_Blacklist.Items.Count > 0)
        Set_Button_Status(Button_favorites_remove, False)
    End Sub

    ''' <summary>
    ''' Keeps Enabled and the look in step: enabled buttons get the normal image and light blue,
    ''' disabled ones the greyed image and light gray.
    ''' </summary>
    Private Sub Set_Button_Status(ByVal Button As Button, ByVal Enabled As Boolean)
        Button.Enabled = Enabled
        If Enabled Then
            Button.BackgroundImage = My.Resources.button
            Button.BackColor = Color.LightBlue
        Else
            Button.BackgroundImage = My.Resources.button_grayed
            Button.BackColor = Color.LightGray
        End If
    End Sub

#End Region

#Region "Songlists"

    Private Sub ToolStripMenuItem_SongList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_SongList.Click
        ' The selected tab's index is used directly as the index into Search_Array.
        Dim Tab As TabPageSearch = Search_Array(TabControl_Results.SelectedIndex)
        'Column 0 holds the result's number in Results_Array
        Dim Result As Search_Results = Tab.Results_Array(CInt(Tab.ListViewResults.SelectedItems(0).Text) - 1)
        Request_SongList(Result.Username, Result.Channel)
    End Sub

    Private Sub ToolStripMenuItem_SongList2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_SongList2.Click
        ' The download list is created with MultiSelect off, so the first selected index is the
        ' only one.
        Dim i As Integer = ListView_download.SelectedIndices(0)
        Request_SongList(DL_Array(i).Username, DL_Array(i).Channel)
    End Sub

    ''' <summary>
    ''' Adds a download entry for the user's list and asks for it ("@user") in his channel when
    ''' that is joined; else a whois finds his channel and the 319 branch of Timer_idle_Tick asks.
    ''' </summary>
    Private Sub Request_SongList(ByVal User As String, ByVal Channel As String)
        ' The returned index addresses both the DL_Array entry and its row in ListView_download,
        ' as the status update below relies on.
        Dim i As Integer = Add_Download_Entry(User, CurrentLanguage.SongList, "")
        DL_Array(i).IsSonglist = True

        ' The lowercased name is looked up; an unjoined channel, or an empty one, takes the whois
        ' path.
        If Channel_Joined_Array.Contains(LCase(Channel)) Then
            DL_Array(i).Channel = Channel
            irc_sendcommand("privmsg " & Channel & " :@" & User)
            ' Requested and the status column are set only here, where the message was sent; on
            ' the whois path they stay unset.
            DL_Array(i).Requested = True
            DL_Array(i).Status = CurrentLanguage.Download_requested
            ListView_download.Items(i).SubItems(4).Text = DL_Array(i).Status
        Else
            irc_sendcommand("whois " & User)
        End If
    End Sub

    ''' <summary>
    ''' For user "Bob" this gives "bob-.txt" inside Dir_Songlists, so the lookup ignores the case of
    ''' the nick.
    ''' </summary>
    Private Function SongList_Path(ByVal User As String) As String
        'Stored as Timer_download_Tick stores it
        Return PathInside(Dir_Songlists, LCase(User) & "-.txt")
    End Function

    Private Sub UnZip(ByVal Filename As String)
        'Into the temp folder named like the file without ".zip", where Timer_download_Tick reads it
        Dim Temp As String = System.Environment.ExpandEnvironmentVariables("%TEMP%")
        Dim FZ As New ICSharpCode.SharpZipLib.Zip.FastZip
        ' The name is lowercased before every ".zip" is removed, so "List.ZIP" unpacks into a
        ' folder "list" and "a.zip.zip" into "a".
        FZ.ExtractZip(PathInside(Temp, Filename), PathInside(Temp, Replace(LCase(Filename), ".zip", "")), "")
    End Sub

    ''' <summary>
    ''' Runs on a worker thread started by Button_songlists_view_Click, reading SongListFile and
    ''' SongListUserChannel, which that click sets first; the array is handed to RunWorkerCompleted
    ''' through e.Result.
    ''' </summary>
    Private Sub BackgroundWorker_songlists_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_songlists.DoWork
        'The new tab is the last one; the list is read here, off the window's thread
        SongListFilterIndex = Search_Array.Count - 1
        Dim Results As New List(Of Search_Results)
        ' Encoding.Default reads the file with the system's ANSI code page.
        For Each SL_line As String In IO.File.ReadAllLines(SongListFile, System.Text.Encoding.Default)
            'One file a line, as a bot answers a search: "!Nick file  ::INFO:: size"
            Dim Result As Search_Results = Read_Match(SL_line)
            If Result.Title <> "" Then
                ' Every kept result carries the same channel, the user's when known or the current
                ' one.
                Result.Channel = SongListUserChannel
                Result.Filter_Found = True
                Results.Add(Result)
            End If
        Next
        e.Result = Results.ToArray
    End Sub

    Private Sub BackgroundWorker_songlists_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_songlists.RunWorkerCompleted
        ' The index saved in DoWork is used rather than the current last tab, so a tab added while
        ' the worker ran does not receive these results.
        Dim Tab As TabPageSearch = Search_Array(SongListFilterIndex)
        Tab.Results_Array = e.Result
        Tab.MatchesCount = Tab.Results_Array.Length
        For i As Integer = 0 To Tab.MatchesCount - 1
            ' These flags are set here on the window's thread because they read the favorites list
            ' and the downloads; each is true when its lookup gives anything but -1.
            Tab.Results_Array(i).IsFavorite = ListBox_Favorites.FindStringExact(Tab.Results_Array(i).Username) <> -1
            Tab.Results_Array(i).Requested = find_song_match(Tab.Results_Array(i).Title, Tab.Results_Array(i).Username) <> -1
        Next
        Show_Results(Tab)

        'The stored list in the Lists tab, with its date and size
        Dim FS As New IO.FileInfo(SongListFile)
        Dim Row As ListViewItem = Nothing
        ' FindItemWithText with start index 0 is only called on a non-empty list, because on an
        ' empty one that index is out of range; with prefix search off it needs an exact match in
        ' the first column.
        If ListView_songlists.Items.Count > 0 Then Row = ListView_songlists.FindItemWithText(LCase(Tab.Username), False, 0, False)
        If Row Is Nothing Then
            Row = ListView_songlists.Items.Add(LCase(Tab.Username))
            ' Six blank subitems create columns 1 to 6, so SubItems(3), (4) and (5) used here and
            ' by the buttons exist.
            Row.SubItems.AddRange(New String() {"", "", "", "", "", ""})
        End If
        Row.ForeColor = ListView_songlists.ForeColor
        Row.SubItems(3).Text = FS.LastWriteTime.Date
        ' CInt rounds half to even: 10,240 bytes shows "10 KB", 1,536 bytes (1.5) shows "2 KB" and
        ' 2,560 bytes (2.5) also "2 KB".
        Row.SubItems(4).Text = CInt(FS.Length / 1024) & " KB"
        UpdateSongListButtonStatus()
    End Sub

    Private Sub UpdateSongListButtonStatus()
        ' All three buttons follow whether a row is selected, so their handlers can read
        ' SelectedItems(0).
        Dim Chosen As Boolean = ListView_songlists.SelectedItems.Count > 0
        Set_Button_Status(Button_songlists_view, Chosen)
        Set_Button_Status(Button_songlists_update, Chosen)
        Set_Button_Status(Button_songlists_remove, Chosen)
        If Not Chosen Then Exit Sub
        'View opens a stored list, else fetches it
        If IO.File.Exists(SongList_Path(ListView_songlists.SelectedItems(0).Text)) Then
            Button_songlists_view.Text = CurrentLanguage.Button_songlists_view
        Else
            Button_songlists_view.Text = CurrentLanguage.Button_songlists_view_download
        End If
    End Sub

    Private Sub ListView_songlists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_songlists.SelectedIndexChanged
        UpdateSongListButtonStatus()
    End Sub

    Private Sub Button_songlists_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_songlists_view.Click
        Dim Row As ListViewItem = ListView_songlists.SelectedItems(0)
        If Not IO.File.Exists(SongList_Path(Row.Text)) Then
            'Only advertised: fetch it first
            Request_SongList(Row.Text, Row.SubItems(5).Text)
        ElseIf Not BackgroundWorker_songlists.IsBusy Then
            ' Reached only when the file exists and no list is being read; SongListFile,
            ' SongListUserChannel and SongListFilterIndex are shared with the worker, so a click
            ' while it is busy does nothing.
            Add_Search_Tab(False, Row.Text & " " & CurrentLanguage.SongList)
            Search_Array(Search_Array.Count - 1).IsSonglist = True
            Search_Array(Search_Array.Count - 1).Username = Row.Text
            Search_Array(Search_Array.Count - 1).Filetype = 0 'any
            ' Both values must be set before RunWorkerAsync, which reads them on the worker
            ' thread.
            SongListFile = SongList_Path(Row.Text)
            'The user's channel when known, else ours
            SongListUserChannel = LCase(Row.SubItems(5).Text)
            If SongListUserChannel = "" Then SongListUserChannel = LCase(CurrentChannel)
            BackgroundWorker_songlists.RunWorkerAsync()
            TabControl_main.SelectedTab = TabPage_search
        End If
    End Sub

    Private Sub Button_songlists_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_songlists_update.Click
        Dim Row As ListViewItem = ListView_songlists.SelectedItems(0)
        ' Fetches the list again whether or not a stored copy exists, using the channel in column
        ' 5.
        Request_SongList(Row.Text, Row.SubItems(5).Text)
    End Sub

    Private Sub Button_songlists_remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_songlists_remove.Click
        Dim Row As ListViewItem = ListView_songlists.SelectedItems(0)
        ' File.Delete does not throw for a missing file, so a row with no stored list can be
        ' removed too.
        IO.File.Delete(SongList_Path(Row.Text))
        Row.Remove()
        ' With the row gone nothing is selected, so this greys all three buttons.
        UpdateSongListButtonStatus()
    End Sub

#End Region

End Class
