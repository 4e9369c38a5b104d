Imports System.IO
Imports System.ComponentModel

Partial Public Class Panel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when automatic updates are ticked or the user forced a check, and at most once
    ''' every seven days unless forced. For example, a LastUpdateCheck three days old is later than
    ''' Now minus seven days and is skipped, while one eight days old passes. Exceptions are
    ''' swallowed, so a failure to start the check leaves the panel as it was.
    ''' </summary>
    Private Sub CheckForUpdate()
        If CheckBox_AutoUpdate.Checked Or ForceUpdate Then
            If LastUpdateCheck < Now.AddDays(-7) Or ForceUpdate Then
                ' The stamp is set before the check runs, so a failed check still counts as this
                ' week's check; Save_Configfile writes this value out.
                LastUpdateCheck = Now
                Try
                    'a check already running fills in the dialog when it completes
                    If Not BackgroundWorker_Update.IsBusy Then BackgroundWorker_Update.RunWorkerAsync()
                    ' Only a forced check shows the dialog; an automatic check works silently and
                    ' only sets UpdatePending or starts a download.
                    If ForceUpdate Then
                        Form_Update.Text = CurrentLanguage.Update_Title
                        Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_SearchingForUpdate
                        ' The dialog is put in a busy state with a marquee bar and a disabled,
                        ' grayed button; BackgroundWorker_Update_RunWorkerCompleted unlocks it and
                        ' sets its final text.
                        Form_Update.ProgressBar_Update.Value = 0
                        Form_Update.ProgressBar_Update.Style = ProgressBarStyle.Marquee
                        Form_Update.Button_Update.BackgroundImage = My.Resources.button_grayed
                        Form_Update.Button_Update.BackColor = Color.LightGray
                        Form_Update.Button_Update.Enabled = False
                        Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_SearchForUpdate
                        ' ShowDialog blocks here, but the modal loop still pumps messages, so the
                        ' worker's completion event can update this dialog while it is open.
                        Form_Update.ShowDialog()
                        'Install: the program closes once the dialog has returned
                        If Form_Update.DialogResult = Windows.Forms.DialogResult.OK Then Me.Close()
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and only fills the shared WebsiteVersion field.
    ''' RunWorkerCompleted, DownloadUpdateCompleted and Panel_FormClosed read that field later. Any
    ''' exception, including a failed download, leaves it Nothing.
    ''' </summary>
    Private Sub BackgroundWorker_Update_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_Update.DoWork
        Try
            WebsiteVersion = WC.DownloadString(UpdateServerPath & UpToDate_File)
            ' Only a bare file name is kept. Path.GetFileName drops everything up to the last
            ' separator, so a reply such as "sub\x.tmp" becomes "x.tmp", no longer equals the
            ' reply, and is discarded.
            If WebsiteVersion IsNot Nothing AndAlso Path.GetFileName(WebsiteVersion) <> WebsiteVersion Then
                WebsiteVersion = Nothing
            End If
        Catch ex As Exception
            WebsiteVersion = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once DoWork ends. It always unlocks the dialog button, then picks one
    ''' of three outcomes: failed check, newer version, or already current. The dialog text changes
    ''' only for a forced check.
    ''' </summary>
    Private Sub BackgroundWorker_Update_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_Update.RunWorkerCompleted
        Form_Update.ProgressBar_Update.Style = ProgressBarStyle.Blocks
        Form_Update.Button_Update.BackgroundImage = My.Resources.button
        Form_Update.Button_Update.BackColor = Color.LightBlue
        Form_Update.Button_Update.Enabled = True
        If WebsiteVersion Is Nothing Then
            If ForceUpdate Then
                Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_Error
                Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Close
            End If
        Else
            ' A reply containing "<" is treated as a failed check rather than as a file name.
            If InStr(WebsiteVersion, "<") = 0 Then
                ' The check tests whether the lowercased reply contains version, revision and "
                ' setup". For example, if the two values join to "vr", then "Vr Setup.tmp"
                ' lowercases to contain "vr setup" and counts as current. Only the reply is
                ' lowercased, so the version values must already be lowercase to match.
                If InStr(LCase(WebsiteVersion), EvvibexVersion & EvvibexRevision & " setup") = 0 Then
                    Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_NewVersion
                    Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Download
                    ' In automatic mode the installer is fetched into %TEMP%, with ".tmp" in the
                    ' reply replaced by ".exe". If that file already exists, the update is only
                    ' flagged and nothing is downloaded again.
                    If ForceUpdate = False Then
                        If File.Exists(Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe")) Then
                            UpdatePending = True
                        Else
                            Try
                                ' Completion of this asynchronous download raises
                                ' WC.DownloadFileCompleted, which is handled by
                                ' DownloadUpdateCompleted. An exception while starting it is
                                ' swallowed, and no update is flagged.
                                WC.DownloadFileAsync(New Uri(UpdateServerPath & WebsiteVersion), Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe"))
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Else
                    If ForceUpdate Then
                        Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_NoUpdate
                        Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Close
                    End If
                End If
            Else
                If ForceUpdate Then
                    Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_Error
                    Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Close
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the end of the installer download on WC. In forced mode it refreshes the dialog
    ''' according to whether the .exe now exists in %TEMP%. In automatic mode it flags the update
    ''' even if the download failed, because Panel_FormClosed checks for the file again before
    ''' running it.
    ''' </summary>
    Private Sub DownloadUpdateCompleted() Handles WC.DownloadFileCompleted
        If ForceUpdate Then
            Form_Update.ProgressBar_Update.Style = ProgressBarStyle.Blocks
            Form_Update.Button_Update.BackgroundImage = My.Resources.button
            Form_Update.Button_Update.BackColor = Color.LightBlue
            Form_Update.Button_Update.Enabled = True
            If File.Exists(Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe")) Then
                Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_ReadyToInstall
                Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Install
                ' A full, continuous bar marks the installer as ready.
                Form_Update.ProgressBar_Update.Style = ProgressBarStyle.Continuous
                Form_Update.ProgressBar_Update.Value = 100
            Else
                Form_Update.Label_Update.Text = CurrentLanguage.TextBox_Update_Error
                Form_Update.Button_Update.Text = CurrentLanguage.Button_Update_Close
            End If
        Else
            UpdatePending = True
        End If
    End Sub

    ''' <summary>
    ''' Writes every setting as a key=value line, replacing the previous Config.txt. Boolean values
    ''' joined with &amp; are written as "True" or "False". The method has no error handling, so an
    ''' I/O exception reaches the caller, which is Close_Application during closing.
    ''' </summary>
    Public Sub Save_Configfile()
        Dim History_Complete As String = ""
        Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Config.txt")
        SW.Flush()
        SW.WriteLine("version=" & EvvibexVersion)
        SW.WriteLine("autosortservers=" & CheckBox_sortservers.Checked)
        SW.WriteLine("searchhistorynumber=" & ComboBox_searchhistorynumber.Text)
        ' The history is joined with commas and the trailing comma is cut off. For example, items
        ' "a" and "b" give "a,b," and then "a,b". The empty case is handled separately because
        ' Left with a length of -1 would throw.
        For i As Integer = 0 To ComboBox_search.Items.Count - 1
            History_Complete = History_Complete + ComboBox_search.Items(i) + ","
        Next
        If ComboBox_search.Items.Count > 0 Then
            SW.WriteLine("searchhistory=" + Microsoft.VisualBasic.Left(History_Complete, Len(History_Complete) - 1))
        Else
            SW.WriteLine("searchhistory=")
        End If
        SW.WriteLine("language=" & ComboBox_language.SelectedItem.ToString)
        SW.WriteLine("downloaddir=" + TextBox_downloaddir.Text)
        SW.WriteLine("autoclearsong=" & CheckBox_clearsong.Checked)
        SW.WriteLine("useexternalplayer=" & CheckBox_externalplayer.Checked)
        SW.WriteLine("externalplayerpath=" + TextBox_externalplayer.Text)
        SW.WriteLine("playsounds=" & CheckBox_playsounds.Checked)
        SW.WriteLine("resume=" & CheckBox_Resume.Checked)
        SW.WriteLine("convertunderscore=" & CheckBox_convertunderscore.Checked)
        SW.WriteLine("quitconfirmation=" & CheckBox_quitconfirmation.Checked)
        SW.WriteLine("logging=" & CheckBox_Log.Checked)
        SW.WriteLine("autoupdate=" & CheckBox_AutoUpdate.Checked)
        ' CStr formats the date in the current culture.
        SW.WriteLine("lastupdatecheck=" + CStr(LastUpdateCheck))
        ' A minimized or maximized window is first restored to Normal, so Width, Height, Left and
        ' Top record the normal bounds. Only a maximized window is saved with state 2; a minimized
        ' one is saved as 0. Restoring the window changes the live form, which is acceptable
        ' because this runs while closing.
        Select Case WindowState
            Case FormWindowState.Normal
                SW.WriteLine("panel_width=" & Me.Width)
                SW.WriteLine("panel_height=" & Me.Height)
                SW.WriteLine("panel_windowstate=0")
            Case FormWindowState.Minimized
                WindowState = FormWindowState.Normal
                SW.WriteLine("panel_width=" & Me.Width)
                SW.WriteLine("panel_height=" & Me.Height)
                SW.WriteLine("panel_windowstate=0")
            Case FormWindowState.Maximized
                WindowState = FormWindowState.Normal
                SW.WriteLine("panel_width=" & Me.Width)
                SW.WriteLine("panel_height=" & Me.Height)
                SW.WriteLine("panel_windowstate=2")
        End Select
        SW.WriteLine("panel_left=" & Me.Left)
        SW.WriteLine("panel_top=" & Me.Top)
        SW.WriteLine("download_column0_width=" & ListView_download.Columns(0).Width)
        SW.WriteLine("download_column1_width=" & ListView_download.Columns(1).Width)
        SW.WriteLine("download_column2_width=" & ListView_download.Columns(2).Width)
        SW.WriteLine("download_column3_width=" & ListView_download.Columns(3).Width)
        SW.WriteLine("download_column4_width=" & ListView_download.Columns(4).Width)
        ' CSE is saved when it is selected, and also when the method choice is disabled.
        If RadioButton_SearchCSE.Checked = True Or GroupBox_SearchMethod.Enabled = False Then
            SW.WriteLine("search_method=CSE")
        Else
            SW.WriteLine("search_method=Normal")
        End If
        SW.WriteLine("show_dl_search_tab=" & CheckBox_DownloadTab.Checked)
        ' Each of the three colors is written only when it differs from the RGB value it is
        ' compared with. A color equal to that value leaves no line in the file.
        If Not Label_InterfaceColor.BackColor.ToArgb = Color.FromArgb(210, 206, 200).ToArgb Then SW.WriteLine("interface_color=" & Label_InterfaceColor.BackColor.ToArgb)
        If Not Label_FontSample.ForeColor.ToArgb = Color.FromArgb(81, 102, 249).ToArgb Then SW.WriteLine("font_color=" & Label_FontSample.ForeColor.ToArgb)
        If Not Label_RequestedSample.ForeColor.ToArgb = Color.FromArgb(14, 23, 137).ToArgb Then SW.WriteLine("requested_color=" & Label_RequestedSample.ForeColor.ToArgb)
        SW.WriteLine("display_albumart=" & CheckBox_AlbumArt.Checked)
        SW.WriteLine("albumart_height=" & DL_height)
        SW.WriteLine("filetype=" & Current_FileType)
        SW.WriteLine("nickname=" & Nickname)

        SW.Flush()
        SW.Close()
        SW.Dispose()
    End Sub

    ''' <summary>
    ''' One "name:port" line is written per server. The loop is bounded by the list view but reads
    ''' Server_Array, so the array must hold at least as many entries, in the same order.
    ''' </summary>
    Public Sub Save_Server_list()
        Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Servers.txt")
        SW.Flush()
        For i As Integer = 0 To ListView_servers.Items.Count - 1
            SW.WriteLine(Server_Array(i).name & ":" & Server_Array(i).port)
        Next
        SW.Flush()
        SW.Close()
        SW.Dispose()
    End Sub

    ''' <summary>
    ''' One channel name is written per line. The loop is bounded by the list view, so Channel_Array
    ''' must have at least that many entries, in the same order.
    ''' </summary>
    Public Sub Save_Channel_list()
        Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Channels.txt")
        SW.Flush()
        For i As Integer = 0 To ListView_channels.Items.Count - 1
            SW.WriteLine(Channel_Array(i).Name)
        Next
        SW.Flush()
        SW.Close()
        SW.Dispose()
    End Sub

    ''' <summary>
    ''' Runs only when resume is enabled; otherwise the existing Downloads.txt is left untouched.
    ''' Each unfinished entry is written as username, tab, file name. Statuses are compared with the
    ''' current language's texts, and an empty status also counts as unfinished.
    ''' </summary>
    Public Sub Save_Downloads()
        If CheckBox_Resume.Checked Then
            Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Downloads.txt")
            SW.Flush()
            If Not DL_Array Is Nothing Then
                For i As Integer = 0 To DL_Array.Length - 1
                    If DL_Array(i).Status = CurrentLanguage.Download_downloading Or DL_Array(i).Status = CurrentLanguage.Download_queued Or DL_Array(i).Status = CurrentLanguage.Download_requested Or DL_Array(i).Status = CurrentLanguage.Download_user_offline Or DL_Array(i).Status = "" Then
                        SW.WriteLine(DL_Array(i).Username & vbTab & DL_Array(i).Filename)
                    End If
                Next
            End If
            SW.Flush()
            SW.Close()
            SW.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Both lists are rewritten in full, one item per line. Favorites are written first and the
    ''' blacklist second, reusing the same variable for the second writer.
    ''' </summary>
    Public Sub Save_Favorites_Blacklist()
        Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Favorites.txt")
        SW.Flush()
        For i As Integer = 0 To ListBox_Favorites.Items.Count - 1
            SW.WriteLine(ListBox_Favorites.Items(i))
        Next
        SW.Flush()
        SW.Close()
        SW.Dispose()
        SW = New StreamWriter(Dir_Roaming & "\Evvibex\Blacklist.txt")
        SW.Flush()
        For i As Integer = 0 To ListBox_Blacklist.Items.Count - 1
            SW.WriteLine(ListBox_Blacklist.Items(i))
        Next
        SW.Flush()
        SW.Close()
        SW.Dispose()
    End Sub

    ''' <summary>
    ''' The confirmation prompt is skipped when it is turned off, when a forced update is waiting to
    ''' install, or when a restore to defaults is pending. Answering No cancels the close and keeps
    ''' the form open. Otherwise Close_Application saves everything before FormClosed runs.
    ''' </summary>
    Private Sub Panel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If CheckBox_quitconfirmation.Checked = False Or (UpdatePending And ForceUpdate) Or RestoreDefaultPending Then
            Close_Application()
        Else
            If MessageBox.Show(CurrentLanguage.Quit_Confirmation_Messsage, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Close_Application()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ReleaseMutex requires the calling thread to own EvvibexMutex. The pending installer is
    ''' started only if the file really exists in %TEMP%.
    ''' </summary>
    Private Sub Panel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EvvibexMutex.ReleaseMutex()
        EvvibexMutex.Close()
        If UpdatePending Then
            If File.Exists(Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe")) Then
                If ForceUpdate Then
                    ' The path is wrapped in quote characters so that a %TEMP% path containing
                    ' spaces stays one argument. A forced update runs the installer normally,
                    ' while an automatic one passes switches for a silent run with no message
                    ' boxes and no restart.
                    Shell(Chr(34) & Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe") & Chr(34), AppWinStyle.MinimizedFocus)
                Else
                    Shell(Chr(34) & Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(WebsiteVersion, ".tmp", ".exe") & Chr(34) & " /verysilent /suppressmsgboxes /norestart", AppWinStyle.MinimizedFocus)
                End If
            End If
        Else
            ' A restore to defaults runs only when no update is pending. It deletes the whole
            ' settings folder, including the files Close_Application has just written, so the next
            ' start finds no saved settings.
            If RestoreDefaultPending Then
                Directory.Delete(Dir_Roaming & "\Evvibex", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The order matters: all files are saved while the lists are still filled, then the downloads
    ''' are removed, and only then are the connections and WC released.
    ''' </summary>
    Public Sub Close_Application()
        Timer_idle.Stop()
        Save_Configfile()
        Save_Server_list()
        Save_Channel_list()
        Save_Downloads()
        Save_Favorites_Blacklist()
        If Not DL_Array Is Nothing Then
            ' DL_Array.Length is evaluated once when the loop starts. Index 0 is removed on every
            ' pass, which relies on each call removing the first entry so the next one shifts into
            ' its place.
            For i As Integer = 0 To DL_Array.Length - 1
                Remove_Download_Item(0, False)
            Next
        End If
        Close_TCP()
        WC.Dispose()
    End Sub

    Private Sub PictureBox_mag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_mag.Click
        ComboBox_search.Focus()
    End Sub

    ''' <summary>
    ''' The search box shows CurrentLanguage.SearchString in gray italic as a placeholder. Entering
    ''' the box clears that text and switches it to normal black text.
    ''' </summary>
    Private Sub ComboBox_search_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_search.Enter
        If ComboBox_search.Text = CurrentLanguage.SearchString Then
            ComboBox_search.Text = ""
            ComboBox_search.Font = Font_Regular
            ComboBox_search.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box empty puts the gray italic placeholder back.
    ''' </summary>
    Private Sub ComboBox_search_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_search.Leave
        If ComboBox_search.Text = "" Or ComboBox_search.Text = CurrentLanguage.SearchString Then
            ComboBox_search.Font = Font_Italic
            ComboBox_search.ForeColor = Color.Gray
            ComboBox_search.Text = CurrentLanguage.SearchString
        End If
    End Sub

    Private Sub ComboBox_search_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_search.SelectedIndexChanged
        If ComboBox_search.Text = "" Or ComboBox_search.Text = CurrentLanguage.SearchString Then
            ComboBox_search.Font = Font_Italic
            ComboBox_search.ForeColor = Color.Gray
            ComboBox_search.Text = CurrentLanguage.SearchString
        Else
            ComboBox_search.Font = Font_Regular
            ComboBox_search.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Reacts only when the user changes the box while it has focus, so changes made from code
    ''' leave Current_FileType alone. Index 0 keeps the plain button label. Any other index appends
    ''' the type, for example "Search" followed by the selected text.
    ''' </summary>
    Private Sub ComboBox_FileType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_FileType.SelectedIndexChanged
        If ComboBox_FileType.Focused Then
            Current_FileType = ComboBox_FileType.SelectedIndex
            If Current_FileType = 0 Then
                Button_Search.Text = CurrentLanguage.Button_search
            Else
                Button_Search.Text = CurrentLanguage.Button_search + " " + ComboBox_FileType.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the box is empty or shows the placeholder. Otherwise it opens a new
    ''' result tab, whose first row shows the in-progress text in the third column, and then sends
    ''' the search either through CSE or to the channel.
    ''' </summary>
    Private Sub Button_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Search.Click
        If ComboBox_search.Text.Length <> 0 And ComboBox_search.Text <> CurrentLanguage.SearchString Then
            If CheckBox_playsounds.Checked Then PlaySound(Dir_Sounds & "\" & Sound_Search, 0, 1)
            Button_Search.FlatStyle = FlatStyle.Standard
            Dim SearchText As String = RemoveExtraChars(ComboBox_search.Text, False)
            ComboBox_search.Text = SearchText
            WriteToLog(CurrentLanguage.Log_Search, SearchText, "")
            Add_Search_Tab(False, "")
            Search_Array(Search_Array.Count - 1).ListViewResults.Items.Add("")
            Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems.Add("")
            Search_Array(Search_Array.Count - 1).ListViewResults.Items(0).SubItems.Add(CurrentLanguage.Search_in_progress)
            ' Spaces become wildcards, so "foo bar" is sent as "*foo*bar*".
            SearchText = "*" + Replace(SearchText, " ", "*") + "*"
            If RadioButton_SearchCSE.Checked Then
                Search_Array(Search_Array.Count - 1).SearchIndicator.Visible = True
                ' Only one CSE search can wait at a time; a newer search overwrites
                ' CSESearchPending. Without a DCC chat connection, the search is queued and a
                ' whois for CSE_User is sent instead.
                If CSEisSearching Then
                    CSESearchPending = Search_Filter() + SearchText
                Else
                    If DCCchat.Connected Then
                        CSEisSearching = True
                        DCCchat_sendcommand(".search " & Search_Filter() + SearchText)
                    Else
                        CSESearchPending = Search_Filter() + SearchText
                        irc_sendcommand("whois " & CSE_User)
                    End If
                End If
            Else
                ' The delay before this search can be sent is the time left on Timer_LastSearch
                ' plus the time left on every tab's pending send timer. For example, a 10000 ms
                ' timer started 4000 ms ago leaves 6000; adding one tab's 6000 ms send timer
                ' started 1000 ms ago gives 11000. The search is then sent after 11000 ms, and its
                ' results close after 31000 ms.
                Dim LastSearchEnd As Integer = 0
                If Timer_LastSearch.Enabled Then
                    LastSearchEnd = Timer_LastSearch.Interval - CInt(Now.Subtract(Search_Start_Time).TotalMilliseconds)
                End If
                For i As Integer = 0 To Search_Array.Count - 1
                    If Search_Array(i).Timer_SendSearch.Enabled Then
                        LastSearchEnd = LastSearchEnd + Search_Array(i).Timer_SendSearch.Interval - CInt(Now.Subtract(Search_Array(i).Search_Start_Time).TotalMilliseconds)
                    End If
                Next
                ' Only a computed delay of exactly zero sends the search immediately.
                If LastSearchEnd = 0 Then
                    irc_sendcommand("privmsg " & CurrentChannel & " :@find " & SearchText)
                    Search_Array(Search_Array.Count - 1).Timer_EndResults.Start()
                    Search_Start_Time = Now
                    ' Stopping before starting resets the countdown, so the next search measures
                    ' its wait from now.
                    Timer_LastSearch.Stop()
                    Timer_LastSearch.Start()
                    Search_Array(Search_Array.Count - 1).Search_Start_Time = Now
                Else
                    Search_Array(Search_Array.Count - 1).Timer_SendSearch.Interval = LastSearchEnd
                    Search_Array(Search_Array.Count - 1).Timer_SendSearch.Start()
                    Search_Array(Search_Array.Count - 1).Timer_EndResults.Interval = Search_Array(Search_Array.Count - 1).Timer_SendSearch.Interval + 20000
                    Search_Array(Search_Array.Count - 1).Timer_EndResults.Start()
                    Search_Array(Search_Array.Count - 1).Search_Start_Time = Now
                End If
            End If
            ' A history size of 0 turns the history off. The keywords are moved to the top,
            ' dropping any exact duplicate, and the oldest entries are cut from the bottom. For
            ' example, with a limit of 3 and items a, b, c, searching "d" gives d, a, b, c, which
            ' is trimmed to d, a, b.
            If Not Convert.ToInt16(ComboBox_searchhistorynumber.Text) = 0 Then
                If Not ComboBox_search.FindStringExact(Search_Array(Search_Array.Count - 1).Keywords) = -1 Then
                    ComboBox_search.Items.RemoveAt(ComboBox_search.FindStringExact(Search_Array(Search_Array.Count - 1).Keywords))
                End If
                ComboBox_search.Items.Insert(0, Search_Array(Search_Array.Count - 1).Keywords)
                If ComboBox_search.Items.Count > Convert.ToInt16(ComboBox_searchhistorynumber.Text) Then
                    Dim ItemsToRemove As Integer = ComboBox_search.Items.Count - Convert.ToInt16(ComboBox_searchhistorynumber.Text)
                    For i As Integer = 1 To ItemsToRemove
                        ComboBox_search.Items.RemoveAt(ComboBox_search.Items.Count - 1)
                    Next
                End If
            End If
            ' After a search, the download button is disabled and the placeholder is restored.
            ' Focus moves to the search button, so the box no longer holds the caret.
            Button_download.Enabled = False
            Button_download.BackgroundImage = My.Resources.button_grayed
            Button_download.BackColor = Color.LightGray
            ComboBox_search.SelectedIndex = -1
            ComboBox_search.Font = Font_Italic
            ComboBox_search.ForeColor = Color.Gray
            ComboBox_search.Text = CurrentLanguage.SearchString
            Button_Search.Focus()
        End If
    End Sub

    Private Sub Button_download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_download.Click
        Add_Download()
    End Sub

End Class
