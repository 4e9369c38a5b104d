Public Class TabPageSearch
    Inherits UserControl


    ''' <summary>
    ''' Read once when the object is created, so later changes to the radio button do not update
    ''' this field.
    ''' </summary>
    Public CSEsearch As Boolean = Panel.RadioButton_SearchCSE.Checked
    Public Keywords As String = ""
    Public Channel As String = ""
    Public Filter As String = ""
    Public IsSonglist As Boolean = False
    Public Username As String = ""
    Public Filetype As Integer
    ''' <summary>
    ''' Starts with one element at index 0 rather than empty; Dispose sets it to Nothing.
    ''' </summary>
    Public Results_Array(0) As Search_Results
    Public MatchesCount As Integer = 0
    Public Search_Start_Time As Date


    Public WithEvents ListViewResults As ListViewNoFlicker
    Public WithEvents Timer_EndResults As Timer
    Public WithEvents Timer_SendSearch As Timer
    Public WithEvents ButtonCloseTab As PictureBox

    Public SearchIndicator As PictureBox
    Public ColumnHeaderCollection_search As ListView.ColumnHeaderCollection

    Sub New()

        'Set the background of the newest tab
        Panel.TabControl_Results.TabPages(Panel.TabControl_Results.TabCount - 1).BackColor = Color.White

        'Declare ListViewResults and bind to tab
        ListViewResults = New ListViewNoFlicker()
        ListViewResults.Parent = Panel.TabControl_Results.TabPages(Panel.TabControl_Results.TabPages.Count - 1)
        ' Fills the page, starting one pixel down and two pixels narrower; for example, a 600x400
        ' page gives bounds (0, 1, 598, 399).
        ListViewResults.SetBounds(0, 1, Panel.TabControl_Results.TabPages(Panel.TabControl_Results.TabPages.Count - 1).Width - 2, Panel.TabControl_Results.TabPages(Panel.TabControl_Results.TabPages.Count - 1).Height - 1)
        ListViewResults.View = View.Details
        ListViewResults.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListViewResults.BackColor = Color.Black
        ListViewResults.ForeColor = Panel.Label_FontSample.ForeColor
        ListViewResults.FullRowSelect = True
        ListViewResults.MultiSelect = False
        ListViewResults.HideSelection = False
        ListViewResults.SmallImageList = Panel.ImageListFavorites
        ListViewResults.Font = Panel.Font_Regular
        ' Anchoring to all four sides makes the list resize with its tab page.
        ListViewResults.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or (System.Windows.Forms.AnchorStyles.Right)
        ListViewResults.ShowItemToolTips = True

        ColumnHeaderCollection_search = ListViewResults.Columns
        ' With no language name loaded, the headers are fixed English text; otherwise they come
        ' from the current language. "F #" is the same either way.
        If Panel.CurrentLanguage.Language_name Is Nothing Then
            ColumnHeaderCollection_search.Add("F #", 60)
            ColumnHeaderCollection_search.Add("User", 90)
            ColumnHeaderCollection_search.Add("Title", 360)
            ColumnHeaderCollection_search.Add("Size", 70)
            ColumnHeaderCollection_search.Add("Quality", 70)
            ColumnHeaderCollection_search.Add("Queue", 60)
        Else
            ColumnHeaderCollection_search.Add("F #", 60)
            ColumnHeaderCollection_search.Add(Panel.CurrentLanguage.ColumnHeader_search_user, 90)
            ColumnHeaderCollection_search.Add(Panel.CurrentLanguage.ColumnHeader_search_title, 360)
            ColumnHeaderCollection_search.Add(Panel.CurrentLanguage.ColumnHeader_search_size, 70)
            ColumnHeaderCollection_search.Add(Panel.CurrentLanguage.ColumnHeader_search_quality, 70)
            ColumnHeaderCollection_search.Add(Panel.CurrentLanguage.ColumnHeader_search_queue, 60)
        End If
        ' Pins the display order to the order the columns were added.
        ColumnHeaderCollection_search(0).DisplayIndex = 0
        ColumnHeaderCollection_search(1).DisplayIndex = 1
        ColumnHeaderCollection_search(2).DisplayIndex = 2
        ColumnHeaderCollection_search(3).DisplayIndex = 3
        ColumnHeaderCollection_search(4).DisplayIndex = 4
        ColumnHeaderCollection_search(5).DisplayIndex = 5
        ' Size and Quality are right-aligned so their numbers line up.
        ColumnHeaderCollection_search(3).TextAlign = HorizontalAlignment.Right
        ColumnHeaderCollection_search(4).TextAlign = HorizontalAlignment.Right
        ' Title takes Panel's width minus the other five columns and a 56-pixel margin; a Panel
        ' 800 wide gives 800-60-90-70-70-60-56 = 394.
        ListViewResults.Columns(2).Width = Panel.Width - ListViewResults.Columns(0).Width - ListViewResults.Columns(1).Width - ListViewResults.Columns(3).Width - ListViewResults.Columns(4).Width - ListViewResults.Columns(5).Width - 56


        ' Header rectangle of the newest tab, used to place the indicator and the close button
        ' over it.
        Dim TabRect As Rectangle = Panel.TabControl_Results.GetTabRect(Panel.TabControl_Results.TabCount - 1)

        'Declare SearchIndicator
        SearchIndicator = New PictureBox()
        ' Parented to Panel.TabPage_search, not the results page, so its y position is measured
        ' from TabControl_Results.Top and it can sit on the tab strip.
        SearchIndicator.Parent = Panel.TabPage_search
        SearchIndicator.BackColor = Color.White
        SearchIndicator.SizeMode = PictureBoxSizeMode.Normal
        SearchIndicator.BringToFront()
        ' A 16x9 image one pixel inside the tab header's left edge.
        SearchIndicator.SetBounds(TabRect.Left + 1, Panel.TabControl_Results.Top + 6, 16, 9)
        SearchIndicator.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        SearchIndicator.Image = My.Resources.Searching
        SearchIndicator.Visible = False

        'Declare ButtonCloseTab
        ButtonCloseTab = New PictureBox()
        ButtonCloseTab.BackColor = Color.White
        ButtonCloseTab.SizeMode = PictureBoxSizeMode.Normal
        ButtonCloseTab.Parent = Panel.TabPage_search
        ButtonCloseTab.BringToFront()
        ButtonCloseTab.Cursor = Cursors.Hand
        ' A 16x16 button 20 pixels left of the tab's right edge; a tab ending at x=150 puts it at
        ' x=130.
        ButtonCloseTab.SetBounds(TabRect.Right - 20, Panel.TabControl_Results.Top + 3, 16, 16)
        ButtonCloseTab.BackgroundImageLayout = ImageLayout.Center
        ButtonCloseTab.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        ' When this is the only tab, the button is grayed and disabled, so the last results tab
        ' cannot be closed from it.
        If Panel.TabControl_Results.TabPages.Count <= 1 Then
            ButtonCloseTab.BackgroundImage = My.Resources.CloseButtonGrayed
            ButtonCloseTab.Enabled = False
        Else
            ButtonCloseTab.BackgroundImage = My.Resources.CloseButton
        End If

        'Declare Timer_EndResults
        Timer_EndResults = New Timer()
        Timer_EndResults.Interval = 20000 'Length of time to wait for results
        ' Neither timer is started here; each runs only once it is started.
        Timer_EndResults.Stop()

        'Declare Timer_SendSearch
        Timer_SendSearch = New Timer()
        ' Uses the same delay as Panel's cooldown timer.
        Timer_SendSearch.Interval = Panel.Timer_LastSearch.Interval
        Timer_SendSearch.Stop()

    End Sub

    ''' <summary>
    ''' The controls created in the constructor are parented to Panel's pages, not to this control,
    ''' so the base Dispose would not release them; they are disposed here.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Results_Array = Nothing
            ListViewResults.Dispose()                 'Dispose ListViewResults
            SearchIndicator.Dispose()
            ButtonCloseTab.Dispose()
            Timer_EndResults.Dispose()
            Timer_SendSearch.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Enables the download button and fetches album art. If the album-art worker is busy, it sets
    ''' a pending flag instead of starting a second run.
    ''' </summary>
    Public Sub ListViewResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewResults.Click
        If ListViewResults.Items.Count >= 1 Then
            ' The first row's Title column holds the status; either placeholder text there means
            ' there are no real results to act on.
            If ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.Search_in_progress And ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.No_results_found Then
                Panel.Button_download.Enabled = True
                Panel.Button_download.BackgroundImage = My.Resources.button
                Panel.Button_download.BackColor = Color.LightBlue
                If Not Panel.BackgroundWorker_AlbumArt.IsBusy Then
                    Panel.GetAlbumArt()
                Else
                    Panel.AlbumArt_pendingrequest = True
                End If
            End If
        End If
    End Sub

    Public Sub ListViewResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewResults.DoubleClick
        If ListViewResults.Items.Count >= 1 Then
            If ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.Search_in_progress And ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.No_results_found Then 'Only if text is not "searching for files" or "No files found"
                Panel.Add_Download()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs once: it stops itself on the first tick.
    ''' </summary>
    Public Sub Timer_EndResults_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_EndResults.Tick
        SearchIndicator.Visible = False
        Timer_EndResults.Stop()
        ' Only a single row still showing "in progress" is changed; once results have arrived, the
        ' list is left as it is.
        If ListViewResults.Items.Count = 1 Then
            If ListViewResults.Items(0).SubItems(2).Text = Panel.CurrentLanguage.Search_in_progress Then
                ListViewResults.Items(0).SubItems(2).Text = Panel.CurrentLanguage.No_results_found
            End If
        End If

    End Sub

    Public Sub Timer_SendSearch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_SendSearch.Tick
        ' Stopping first makes one start send exactly one search.
        Timer_SendSearch.Stop()
        ' CR and LF become spaces, the ends are trimmed, and each space becomes a wildcard; " foo
        ' bar" plus CRLF becomes "*foo*bar*". Two spaces in a row give "**".
        Dim strippedQuery As String = "*" & Keywords.Replace(vbCr, " ").Replace(vbLf, " ").Trim.Replace(" ", "*") & "*"
        ' Produces a line such as "privmsg #chan :@find *foo*bar*".
        Panel.irc_sendcommand("privmsg " & Channel & " :@find " & strippedQuery)
        ' Stopping before starting restarts the countdown from zero, even if it was already
        ' running.
        Panel.Timer_LastSearch.Stop()
        Panel.Timer_LastSearch.Start() 'Enforce a cooldown so user doesn't spam the bot with too many requests.
        Panel.Search_Start_Time = Now()

    End Sub

    Public Sub ButtonCloseTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCloseTab.Click
        ' Selects the page holding this list before calling Panel.Remove_Search_Tab, even if
        ' another tab was selected.
        Panel.TabControl_Results.SelectedTab = Me.ListViewResults.Parent
        Panel.Remove_Search_Tab()

    End Sub

    Public Sub ButtonCloseTab_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCloseTab.MouseEnter
        ' Hover image, which MouseLeave swaps back to the normal close image.
        ButtonCloseTab.BackgroundImage = My.Resources.CloseButtonOver
    End Sub

    Public Sub ButtonCloseTab_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCloseTab.MouseLeave
        ButtonCloseTab.BackgroundImage = My.Resources.CloseButton
    End Sub


    ''' <summary>
    ''' On a right-click over a row, puts the upper-cased user name from column 1 of the selected
    ''' row in place of "[user]" in three menu labels, then shows the results context menu.
    ''' </summary>
    Public Sub ListViewResults_MouseUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewResults.MouseUp
        If Not ListViewResults.Items.Count < 1 Then
            If ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.Search_in_progress And ListViewResults.Items(0).SubItems(2).Text <> Panel.CurrentLanguage.No_results_found Then 'Only if text is not "searching for files" or "No files found"
                If e.Button = Windows.Forms.MouseButtons.Right And ListViewResults.GetItemAt(e.X, e.Y) IsNot Nothing Then

                    ' FindStringExact returns -1 when the user is not in the favorites list, which
                    ' picks the "add" label; otherwise the "remove" label is shown.
                    If Panel.ListBox_Favorites.FindStringExact(ListViewResults.Items(ListViewResults.SelectedIndices(0)).SubItems(1).Text) = -1 Then
                        Panel.ToolStripMenuItem_AddToFavorites.Text = Replace(Panel.CurrentLanguage.Context_Add_Favorites, "[user]", UCase(ListViewResults.Items(ListViewResults.SelectedIndices(0)).SubItems(1).Text))
                    Else
                        Panel.ToolStripMenuItem_AddToFavorites.Text = Replace(Panel.CurrentLanguage.Context_Remove_Favorites, "[user]", UCase(ListViewResults.Items(ListViewResults.SelectedIndices(0)).SubItems(1).Text))
                    End If
                    Panel.ToolStripMenuItem_AddToBlacklist.Text = Replace(Panel.CurrentLanguage.Context_Add_Blacklist, "[user]", UCase(ListViewResults.Items(ListViewResults.SelectedIndices(0)).SubItems(1).Text))
                    Panel.ToolStripMenuItem_SongList.Text = Replace(Panel.CurrentLanguage.Context_SongList, "[user]", UCase(ListViewResults.Items(ListViewResults.SelectedIndices(0)).SubItems(1).Text))

                    ' The point is in list-view client coordinates, so the menu opens at the
                    ' cursor.
                    Panel.ContextMenuStrip_Results.Show(ListViewResults, New System.Drawing.Point(e.X, e.Y))
                End If
            End If
        End If
    End Sub

End Class
