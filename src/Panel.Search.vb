Partial Public Class Panel

#Region "Search"

    ''' <summary>
    ''' Example without KeepSigns: "Artist - Song (Live)" has every sign turned into a space, then
    ''' the spaces collapse to "Artist Song Live". With KeepSigns only control characters such as
    ''' tabs become spaces. Letters and digits of any script are kept, and an empty text returns an
    ''' empty string.
    ''' </summary>
    Private Function RemoveExtraChars(ByVal text As String, ByVal KeepSigns As Boolean) As String
        'Signs the bots' wildcard search can't take become spaces (KeepSigns keeps them, for the filter)
        Dim CleanText As String = ""
        For Each c As Char In text
            If Char.IsLetterOrDigit(c) Or (KeepSigns And Not Char.IsControl(c)) Then
                CleanText &= c
            Else
                CleanText &= " "
            End If
        Next
        'Each space becomes a wildcard, so no double spaces
        Do While InStr(CleanText, "  ") <> 0
            CleanText = Replace(CleanText, "  ", " ")
        Loop
        Return Trim(CleanText)
    End Function

    ''' <summary>
    ''' FirstTab ignores the search box. A given Title leaves Keywords empty, so that tab answers no
    ''' bot lines, because Add_Match skips tabs without keywords. With neither a title nor keywords,
    ''' the label comes from the loaded language.
    ''' </summary>
    Private Sub Add_Search_Tab(ByVal FirstTab As Boolean, ByVal Title As String)
        Dim Keywords As String = ""
        If Not FirstTab And Title = "" Then Keywords = ComboBox_search.Text
        If Title = "" Then Title = Keywords
        If Title = "" Then Title = CurrentLanguage.NewTabLabel

        'Three spaces leave room for the close button
        TabControl_Results.TabPages.Add(Title & "   ")
        ' The page and its TabPageSearch go in at the same index, which keeps both collections
        ' parallel. The page comes first, so a handler running in between finds the index beyond
        ' Search_Array's count, which TabControl_Results_SelectedIndexChanged checks.
        Search_Array.Add(New TabPageSearch)
        Search_Array(Search_Array.Count - 1).Keywords = Keywords
        Search_Array(Search_Array.Count - 1).Channel = CurrentChannel
        Search_Array(Search_Array.Count - 1).Filetype = Current_FileType

        ' The new tab is selected only after its entry is filled, so the selection handler shows
        ' that tab's empty filter; Draw_X then places the buttons on the new header too.
        TabControl_Results.SelectedIndex = TabControl_Results.TabCount - 1
        Draw_X()
    End Sub

    Public Sub Remove_Search_Tab()
        'The last tab stays
        If TabControl_Results.TabCount <= 1 Then Exit Sub

        ' Selection moves before anything is removed. Example with three tabs: closing index 2
        ' selects index 1; closing index 0 selects index 1, which becomes index 0 once the page is
        ' removed.
        Dim i As Integer = TabControl_Results.SelectedIndex
        Dim Page As TabPage = TabControl_Results.SelectedTab
        'Its neighbour is shown instead
        If i = TabControl_Results.TabCount - 1 Then
            TabControl_Results.SelectedIndex = i - 1
        Else
            TabControl_Results.SelectedIndex = i + 1
        End If
        ' The entry is disposed and removed at i before the page itself, so both collections stay
        ' aligned.
        Search_Array(i).Dispose()
        Search_Array.RemoveAt(i)
        TabControl_Results.TabPages.Remove(Page)
        Page.Dispose()
        Draw_X()
    End Sub

    Private Sub Draw_X()
        'Close button and search indicator back over their tab header
        For i As Integer = 0 To TabControl_Results.TabCount - 1
            Dim TabRect As Rectangle = TabControl_Results.GetTabRect(i)
            Search_Array(i).SearchIndicator.SetBounds(TabRect.Left + 1, TabControl_Results.Top + 6, 16, 9)
            Search_Array(i).ButtonCloseTab.SetBounds(TabRect.Right - 20, TabControl_Results.Top + 3, 16, 16)
            ' With one tab the button is greyed and disabled, which matches Remove_Search_Tab's
            ' refusal to close the last tab.
            If TabControl_Results.TabCount <= 1 Then
                Search_Array(i).ButtonCloseTab.BackgroundImage = My.Resources.CloseButtonGrayed
                Search_Array(i).ButtonCloseTab.Enabled = False
            Else
                Search_Array(i).ButtonCloseTab.BackgroundImage = My.Resources.CloseButton
                Search_Array(i).ButtonCloseTab.Enabled = True
            End If
        Next
    End Sub

    Private Sub Tab_Layout_Refresh()
        ' A height below the list's minimum takes the album art box's height, so the square art
        ' and the list start at the same height.
        If DL_height < ListView_download.MinimumSize.Height Then DL_height = PictureBox_AlbumArt.Height

        If CheckBox_DownloadTab.Checked Then
            'Download list under the results, album art beside it, the splitter between
            Dim ListBottom As Integer = TextBox_filter.Top - 6
            ListView_download.Parent = TabPage_search
            ListView_download.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            PictureBox_AlbumArt.Visible = CheckBox_AlbumArt.Checked
            If CheckBox_AlbumArt.Checked Then
                ' The art is a DL_height square at the results' right edge, and the list fills the
                ' width to its left with a 2 pixel gap; both end 6 pixels above the filter box.
                PictureBox_AlbumArt.SetBounds(TabControl_Results.Right - DL_height, ListBottom - DL_height, DL_height, DL_height)
                ListView_download.SetBounds(0, ListBottom - DL_height, PictureBox_AlbumArt.Left - 2, DL_height)
            Else
                ListView_download.SetBounds(0, ListBottom - DL_height, TabControl_Results.Width, DL_height)
            End If
            ' The 4 pixel splitter ends 1 pixel above the list, and the results end 1 pixel above
            ' the splitter, so the results shrink as DL_height grows.
            Panel_SplitSearch.SetBounds(0, ListView_download.Top - 5, TabControl_Results.Width, 4)
            Panel_SplitSearch.Visible = True
            TabControl_Results.Height = Panel_SplitSearch.Top - 1 - TabControl_Results.Top
        Else
            'Download list in the Downloads tab
            ListView_download.Parent = TabPage_download
            ListView_download.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' Here the list fills the Downloads tab down to 6 pixels above the open-folder button,
            ' and the results reach down to 6 pixels above the filter box.
            ListView_download.SetBounds(0, 0, TabPage_download.Width, Button_opendlfolder.Top - 6)
            Panel_SplitSearch.Visible = False
            PictureBox_AlbumArt.Visible = False
            TabControl_Results.Height = TextBox_filter.Top - 6 - TabControl_Results.Top
        End If
        ListView_download.BringToFront()
    End Sub

    ''' <summary>
    ''' Reads a bot's result line, "!Nick file  ::INFO:: size [quality]", with its file type;
    ''' Username and Title stay empty when the line is none.
    ''' </summary>
    Private Function Read_Match(ByVal Message As String) As Search_Results
        Dim Result As New Search_Results
        Result.Username = "" : Result.Title = "" : Result.Size = "" : Result.Quality = "" : Result.Queue = ""
        If Strings.Left(Message, 1) <> "!" Or InStr(Message, " ") = 0 Then Return Result

        ' Example: "!Bot Artist - Song.mp3  ::INFO:: 4.5MB 320kbps" gives Username "Bot",
        ' characters 2 to 4 before the space at 5; everything after that space becomes Message. "!
        ' file" gives an empty Username.
        Result.Username = Mid(Message, 2, InStr(Message, " ") - 2)
        Message = Mid(Message, InStr(Message, " ") + 1)
        If InStr(Message, "::INFO::") <> 0 Then
            Result.Title = Trim(Strings.Left(Message, InStr(Message, "::INFO::") - 1))
            ' The eight characters of "::INFO::" are skipped and the rest is split at its first
            ' space only: "4.5MB 320kbps" gives Size "4.5MB" and Quality "320kbps", and a lone
            ' size leaves Quality empty.
            Dim Info() As String = Split(Trim(Mid(Message, InStr(Message, "::INFO::") + 8)), " ", 2)
            Result.Size = Info(0)
            If Info.Length > 1 Then Result.Quality = Trim(Info(1))
        Else
            Result.Title = Trim(Message)
        End If

        ' The type comes from the title's last four characters in lower case, ".mp3" here, looked
        ' up in the four lists in order; with no match FileType keeps its default value.
        Dim Extension As String = LCase(Strings.Right(Result.Title, 4))
        If FileType_Music.Contains(Extension) Then
            Result.FileType = 1
        ElseIf FileType_Video.Contains(Extension) Then
            Result.FileType = 2
        ElseIf FileType_Image.Contains(Extension) Then
            Result.FileType = 3
        ElseIf FileType_Documents.Contains(Extension) Then
            Result.FileType = 4
        End If
        Return Result
    End Function

    ''' <summary>
    ''' IsCSE lines carry the bot's answer in their own text; other lines are chat messages whose
    ''' text follows the first " :". The parsed result is marked as a favourite or as requested and
    ''' is stored in each tab whose search it answers.
    ''' </summary>
    Private Sub Add_Match(ByVal line As String, ByVal IsCSE As Boolean)
        Dim Result As Search_Results
        Dim Message As String

        'A bot's answer: "!Nick file  ::INFO:: size"
        If IsCSE Then
            ' Line breaks are removed and everything before the first "!" is dropped, so
            ' Read_Match sees the line starting at the nick.
            Message = Trim(Replace(Replace(line, vbCr, ""), vbLf, ""))
            Message = Mid(Message, InStr(Message, "!"))
        Else
            Message = DecodeColorString(Mid(line, InStr(line, " :") + 2), Color.White)
        End If
        Result = Read_Match(Message)
        ' Appending "" turns a Nothing CSEQueueInfo into an empty string.
        If IsCSE Then Result.Queue = CSEQueueInfo & ""
        If Result.Username = "" Or Result.Title = "" Then Exit Sub

        'Blacklisted users are left out
        If ListBox_Blacklist.FindStringExact(Result.Username) <> -1 Then Exit Sub
        ' FindStringExact returns -1 when no item matches and ignores case, like the LCase
        ' comparisons elsewhere here; blacklisted users' results above were never stored, unlike
        ' those Refresh_User_Results marks later.
        Result.IsFavorite = ListBox_Favorites.FindStringExact(Result.Username) <> -1
        Result.Requested = find_song_match(Result.Title, Result.Username) <> -1

        'Every tab whose search this answers
        For Each Tab As TabPageSearch In Search_Array
            ' A tab with Filetype 0 takes every type; any other tab takes only a result of the
            ' same FileType.
            If Not Tab.IsSonglist And Tab.Keywords <> "" And (Tab.Filetype = 0 Or Tab.Filetype = Result.FileType) Then
                If Answers_Search(Tab, Result) Then
                    If IsCSE Then Result.Channel = CSEChannelInfo Else Result.Channel = Tab.Channel
                    ' Filter_Found uses the tab's current filter, so a result that arrives while
                    ' BackgroundWorker_Filter runs already carries the new filter's answer.
                    Result.Filter_Found = Filter_Match(Result, Tab.Filter)

                    'The first result replaces the in-progress row
                    If Tab.MatchesCount = 0 Then Tab.ListViewResults.Items.Clear()
                    ' MatchesCount is both the count and the next free index: the fourth result
                    ' goes to index 3 and is shown as row "4".
                    ReDim Preserve Tab.Results_Array(Tab.MatchesCount)
                    Tab.Results_Array(Tab.MatchesCount) = Result
                    ' Every result is stored, but only one that passes the filter gets a row;
                    ' Show_Results brings the others back when the filter changes.
                    If Result.Filter_Found Then Tab.ListViewResults.Items.Add(Result_Row(Result, Tab.MatchesCount))
                    Tab.MatchesCount += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Example: keywords "song live" match "Artist - Song (Live).mp3" regardless of case, but also
    ''' "Delivery Song.mp3", since each keyword only has to appear somewhere inside the title.
    ''' </summary>
    Private Function Answers_Search(ByVal Tab As TabPageSearch, ByVal Result As Search_Results) As Boolean
        'Every keyword in the file name, and not listed yet
        For Each Word As String In Split(Tab.Keywords, " ")
            If InStr(LCase(Result.Title), LCase(Word)) = 0 Then Return False
        Next
        ' A second answer with the same user and file name, ignoring case, is refused, so a tab
        ' lists each user's file once.
        For i As Integer = 0 To Tab.MatchesCount - 1
            If LCase(Tab.Results_Array(i).Username) = LCase(Result.Username) And LCase(Tab.Results_Array(i).Title) = LCase(Result.Title) Then Return False
        Next
        Return True
    End Function

    Private Function Filter_Match(ByVal Result As Search_Results, ByVal Filter As String) As Boolean
        'Every word of the filter in the user or the file name
        If Filter = "" Then Return True
        ' Words are looked for in the user and the title joined by a space: the filter "bot mp3"
        ' passes user "Bot" with the file "x.mp3".
        For Each Word As String In Split(Filter, " ")
            If InStr(LCase(Result.Username & " " & Result.Title), LCase(Word)) = 0 Then Return False
        Next
        Return True
    End Function

    Private Function Result_Row(ByVal Result As Search_Results, ByVal Index As Integer) As ListViewItem
        'Column 0 holds the result's number in Results_Array (plus one)
        Dim Row As New ListViewItem(CStr(Index + 1))
        Row.SubItems.Add(Result.Username)
        Row.SubItems.Add(Result.Title)
        Row.SubItems.Add(Result.Size)
        Row.SubItems.Add(Result.Quality)
        Row.SubItems.Add(Result.Queue)
        Row.ToolTipText = Result.Title
        If Result.IsFavorite Then Row.ImageIndex = 0
        If Result.Requested Then Row.ForeColor = Label_RequestedSample.ForeColor
        Return Row
    End Function

    Private Sub Show_Results(ByVal Tab As TabPageSearch)
        'Rows again from Results_Array: filtered, blacklisted left out
        If Tab.MatchesCount = 0 Then Exit Sub
        Tab.ListViewResults.Items.Clear()
        For i As Integer = 0 To Tab.MatchesCount - 1
            If Tab.Results_Array(i).Filter_Found And Not Tab.Results_Array(i).IsBlacklisted Then
                ' The array index, not the row's position, gives the number, so column 0 still
                ' points into Results_Array after rows are left out.
                Tab.ListViewResults.Items.Add(Result_Row(Tab.Results_Array(i), i))
            End If
        Next
    End Sub

    Private Sub Refresh_User_Results(ByVal User As String)
        'A user's results follow the favourites and the blacklist
        Dim IsFavorite As Boolean = ListBox_Favorites.FindStringExact(User) <> -1
        Dim IsBlacklisted As Boolean = ListBox_Blacklist.FindStringExact(User) <> -1
        For Each Tab As TabPageSearch In Search_Array
            Dim ShowAgain As Boolean = False
            For i As Integer = 0 To Tab.MatchesCount - 1
                If LCase(Tab.Results_Array(i).Username) = LCase(User) Then
                    ' Rows of a user leaving the blacklist were removed from the list, so that tab
                    ' is rebuilt from Results_Array instead of changed in place.
                    If Tab.Results_Array(i).IsBlacklisted And Not IsBlacklisted Then ShowAgain = True
                    Tab.Results_Array(i).IsFavorite = IsFavorite
                    Tab.Results_Array(i).IsBlacklisted = IsBlacklisted
                End If
            Next
            If ShowAgain Then
                Show_Results(Tab)
            ElseIf Tab.MatchesCount > 0 Then
                'Rows changed in place
                For i As Integer = Tab.ListViewResults.Items.Count - 1 To 0 Step -1
                    If LCase(Tab.ListViewResults.Items(i).SubItems(1).Text) = LCase(User) Then
                        If IsBlacklisted Then
                            Tab.ListViewResults.Items.RemoveAt(i)
                        ElseIf IsFavorite Then
                            Tab.ListViewResults.Items(i).ImageIndex = 0
                        Else
                            Tab.ListViewResults.Items(i).ImageIndex = -1
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub TabControl_Results_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl_Results.SelectedIndexChanged
        Dim i As Integer = TabControl_Results.SelectedIndex
        ' Search_Array is Nothing while the form is still being built; the index check below also
        ' covers a page whose entry is not added yet.
        If Search_Array Is Nothing Then Exit Sub
        If i >= 0 And i < Search_Array.Count Then
            'The filter box shows this tab's filter
            If Search_Array(i).Filter = "" Then
                TextBox_filter.Font = Font_Italic
                TextBox_filter.ForeColor = Color.Gray
                TextBox_filter.Text = CurrentLanguage.TextBox_filter
            Else
                TextBox_filter.Font = Font_Regular
                TextBox_filter.ForeColor = Color.Black
                TextBox_filter.Text = Search_Array(i).Filter
            End If

            'Download only with a result chosen in this tab
            Set_Button_Status(Button_download, Search_Array(i).MatchesCount > 0 And Search_Array(i).ListViewResults.SelectedItems.Count > 0)
        End If
        'Headers move with the selection
        Timer_DrawX.Start()
    End Sub

#End Region

#Region "Filter"

    ''' <summary>
    ''' The grey placeholder counts as no filter; typed text keeps its signs, with control
    ''' characters turned into spaces and runs of spaces collapsed.
    ''' </summary>
    Private Function Filter_Text() As String
        If TextBox_filter.Text = CurrentLanguage.TextBox_filter Then Return ""
        Return RemoveExtraChars(TextBox_filter.Text, True)
    End Function

    ''' <summary>
    ''' Both the clearing here and the restoring in Leave raise TextChanged; Filter_Text reads both
    ''' as an empty filter.
    ''' </summary>
    Private Sub TextBox_filter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_filter.Enter
        If TextBox_filter.Text = CurrentLanguage.TextBox_filter Then
            TextBox_filter.Text = ""
            TextBox_filter.Font = Font_Regular
            TextBox_filter.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TextBox_filter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_filter.Leave
        If TextBox_filter.Text = "" Then
            TextBox_filter.Font = Font_Italic
            TextBox_filter.ForeColor = Color.Gray
            TextBox_filter.Text = CurrentLanguage.TextBox_filter
        End If
    End Sub

    Private Sub TextBox_filter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_filter.TextChanged
        'Filter once the typing pauses (the designer sets the text before Search_Array exists)
        If Not Search_Array Is Nothing AndAlso Search_Array.Count > 0 Then
            ' Only text that gives a different filter from the stored one counts; Stop then Start
            ' restarts the interval, so each key pushes the tick back.
            If Filter_Text() <> Search_Array(TabControl_Results.SelectedIndex).Filter Then
                Timer_Filter.Stop()
                Timer_Filter.Start()
            End If
        End If
    End Sub

    Private Sub Timer_Filter_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Filter.Tick
        ' The timer is stopped first so it ticks once, and a busy worker means another try one
        ' interval later. The filter goes to the tab selected at the tick and is stored before the
        ' worker starts, because DoWork reads Tab.Filter.
        Timer_Filter.Stop()
        If BackgroundWorker_Filter.IsBusy Then
            Timer_Filter.Start()
        Else
            Search_Array(TabControl_Results.SelectedIndex).Filter = Filter_Text()
            BackgroundWorker_Filter.RunWorkerAsync(Search_Array(TabControl_Results.SelectedIndex))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, and Filter_Match there reads only its arguments. Count is taken
    ''' once, so results added meanwhile are left to Add_Match, which already used the same filter;
    ''' with no results Found is an empty array.
    ''' </summary>
    Private Sub BackgroundWorker_Filter_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_Filter.DoWork
        Dim Tab As TabPageSearch = e.Argument
        Dim Count As Integer = Tab.MatchesCount
        Dim Results() As Search_Results = Tab.Results_Array
        Dim Found(Count - 1) As Boolean
        For i As Integer = 0 To Count - 1
            Found(i) = Filter_Match(Results(i), Tab.Filter)
        Next
        e.Result = New Object() {Tab, Found}
    End Sub

    Private Sub BackgroundWorker_Filter_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_Filter.RunWorkerCompleted
        Dim Tab As TabPageSearch = e.Result(0)
        Dim Found() As Boolean = e.Result(1)
        'The tab may have been closed meanwhile
        If Not Search_Array.Contains(Tab) Then Exit Sub
        ' Found covers only the first Count results, the ones DoWork saw; Show_Results then
        ' rebuilds the rows.
        For i As Integer = 0 To Found.Length - 1
            Tab.Results_Array(i).Filter_Found = Found(i)
        Next
        Show_Results(Tab)
    End Sub

#End Region

#Region "Search history"

    Private Sub ComboBox_searchhistorynumber_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_searchhistorynumber.SelectedIndexChanged
        'Keep no more entries than chosen
        Do While ComboBox_search.Items.Count > Convert.ToInt16(ComboBox_searchhistorynumber.Text)
            ComboBox_search.Items.RemoveAt(ComboBox_search.Items.Count - 1)
        Loop
    End Sub

    Private Sub Button_clearsearchhistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_clearsearchhistory.Click
        If MessageBox.Show(CurrentLanguage.Clear_History_Message, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ComboBox_search.Items.Clear()
        End If
    End Sub

#End Region

#Region "Splitter"

    ''' <summary>
    ''' BackgroundWorker_splitter polls the mouse every 20 ms while SplitterIsMoving is true, and
    ''' the layout changes only once, in its completed handler after the release. IsBusy keeps a
    ''' second press from starting the worker again.
    ''' </summary>
    Private Sub Panel_SplitSearch_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_SplitSearch.MouseDown
        'Start of a drag: follow the mouse until the button is released
        SplitterIsMoving = True
        SplitterOriginY = Control.MousePosition.Y
        MouseY = SplitterOriginY
        If Not BackgroundWorker_splitter.IsBusy Then BackgroundWorker_splitter.RunWorkerAsync()
    End Sub

    Private Sub Panel_SplitSearch_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_SplitSearch.MouseUp
        ' The release position is recorded before the flag falls, so the completed handler sees
        ' the final MouseY.
        MouseY = Control.MousePosition.Y
        SplitterIsMoving = False
    End Sub

    Private Sub Panel_SplitSearch_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_SplitSearch.MouseLeave
        'A button released away from the splitter ends the drag too
        If Control.MouseButtons = Windows.Forms.MouseButtons.None Then SplitterIsMoving = False
    End Sub

    Private Sub BackgroundWorker_splitter_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_splitter.DoWork
        ' MouseY and SplitterIsMoving are fields shared with the UI thread; the loop ends on the
        ' next pass after the flag falls.
        Do While SplitterIsMoving
            MouseY = Control.MousePosition.Y
            System.Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Sub BackgroundWorker_splitter_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_splitter.RunWorkerCompleted
        'Up makes the download list taller; both lists keep their least height
        Dim MaxHeight As Integer = TextBox_filter.Top - 6 - TabControl_Results.Top - TabControl_Results.MinimumSize.Height - 6
        ' Example: DL_height 150, a press at Y 500 and a release at Y 440 give 150 + 500 - 440 =
        ' 210. MaxHeight is the room from the results' top to 6 pixels above the filter box, less
        ' the results' minimum height and a 6 pixel gap.
        DL_height = DL_height + SplitterOriginY - MouseY
        If DL_height > MaxHeight Then DL_height = MaxHeight
        If DL_height < ListView_download.MinimumSize.Height Then DL_height = ListView_download.MinimumSize.Height
        Tab_Layout_Refresh()
    End Sub

#End Region

#Region "Results menu"

    Private Sub ToolStripMenuItem_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Download.Click
        Add_Download()
    End Sub

    Private Sub ToolStripMenuItem_MarkAsUnrequested_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_MarkAsUnrequested.Click
        ' Column 0 of the selected row, minus one, is its index in Results_Array; the row takes
        ' back the list's current font color.
        Dim Tab As TabPageSearch = Search_Array(TabControl_Results.SelectedIndex)
        Dim Row As ListViewItem = Tab.ListViewResults.SelectedItems(0)
        Tab.Results_Array(CInt(Row.Text) - 1).Requested = False
        Row.ForeColor = Tab.ListViewResults.ForeColor
    End Sub

    Private Sub ToolStripMenuItem_AddToFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_AddToFavorites.Click
        Toggle_Favorite(Search_Array(TabControl_Results.SelectedIndex).ListViewResults.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub Toggle_Favorite(ByVal User As String)
        'The menu offers remove for a favourite
        If ListBox_Favorites.FindStringExact(User) = -1 Then
            ListBox_Favorites.Items.Add(User)
        Else
            ListBox_Favorites.Items.RemoveAt(ListBox_Favorites.FindStringExact(User))
        End If
        Refresh_User_Results(User)
    End Sub

    Private Sub ToolStripMenuItem_AddToBlacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_AddToBlacklist.Click
        Add_To_Blacklist(Search_Array(TabControl_Results.SelectedIndex).ListViewResults.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub Add_To_Blacklist(ByVal User As String)
        ' A user already listed is not added twice, and Refresh_User_Results runs either way.
        If ListBox_Blacklist.FindStringExact(User) = -1 Then ListBox_Blacklist.Items.Add(User)
        Refresh_User_Results(User)
    End Sub

#End Region

End Class
