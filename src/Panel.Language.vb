' Switches the program's visible texts to another language. It reads key=value lines from a text
' file into the shared CurrentLanguage record, then copies those texts onto this form's controls
' and onto Form_Startup, Form_Update and Form_News. Load_Language first pauses whichever of
' Timer_idle, Timer_download and Timer_DCCchat are enabled, and resumes exactly those once the
' controls have been updated. CurrentLanguage is blanked and refilled from the file, and
' PreviousLanguage, taken from it on entry, is what the code compares against to recognise texts
' produced by the old language. Texts that depend on runtime state, such as download statuses,
' placeholder rows in result lists, song list states and the server status, are replaced only when
' they still equal the old wording, so other data shown in those places stays as it is.
Imports Google.API.Search
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Class Panel
    Inherits Form

    ''' <summary>
    ''' Loads the language file named by LanguageName and applies it. The same name serves as the
    ''' file's base name, as Language_name and as the text of the language picker. For example,
    ''' "English" opens Dir_Languages &amp; "\English.txt" and leaves ComboBox_language showing
    ''' "English". Lists, tabs and download rows that already exist are updated in place rather than
    ''' rebuilt. The file type list is the exception: it is cleared and filled again when it already
    ''' has entries.
    ''' </summary>
    Private Sub Load_Language(ByVal LanguageName As String)
        ' Holds one raw line of the file at a time. ReadLine returns Nothing at the end of the
        ' file, and that is the only thing that ends the loop below.
        Dim LanguageString As String
        ' Taken from CurrentLanguage before the fields are blanked. Every "does the text still
        ' equal the old wording" test further down compares against this variable, so those tests
        ' expect it to hold the texts that are on screen when the call starts.
        Dim PreviousLanguage As Language
        Dim sReader As IO.StreamReader
        ' One flag per timer records whether that timer was enabled on entry. The end of the
        ' method then restarts only the timers it stopped, and timers that were already off stay
        ' off.
        Dim Timer_idle_running, Timer_download_running, Timer_DCCchat_running As Boolean

        ' Each flag turns True only in its matching If block below, so a timer found disabled
        ' keeps its flag False and is not started at the end.
        Timer_idle_running = False : Timer_download_running = False : Timer_DCCchat_running = False

        ' An enabled timer is stopped for the whole reload and its flag is set. A timer that is
        ' already disabled is not touched here or at the end.
        If Timer_idle.Enabled = True Then
            Timer_idle_running = True
            Timer_idle.Stop()
        End If
        ' Same pattern for the download timer, which is restarted only if this block ran.
        If Timer_download.Enabled = True Then
            Timer_download_running = True
            Timer_download.Stop()
        End If
        ' Same pattern for the DCC chat timer.
        If Timer_DCCchat.Enabled = True Then
            Timer_DCCchat_running = True
            Timer_DCCchat.Stop()
        End If

        ' This must run before the With block below, because the later comparisons with
        ' PreviousLanguage need the wording from before the blanking and the file read.
        PreviousLanguage = CurrentLanguage

        'Clear Current Language
        With CurrentLanguage
            ' Language_name is taken from the argument before the file is opened, so it holds the
            ' requested name whatever the file contains.
            .Language_name = LanguageName

            ' Blanking first means that a key missing from the file leaves its field empty instead
            ' of keeping the previous language's text. Controls filled from such a field then show
            ' an empty caption. The startup title is the exception, because it is only changed
            ' when its text is non-empty.
            .Startup_Title = ""
            .Startup_Welcome = ""
            .Startup_Description = ""
            .Startup_Language = ""
            .Startup_DownloadDir = ""
            .Button_okstartup = ""

            .TabPage_search = ""
            .TabPage_download = ""
            .TabPage_console = ""
            .TabPage_options = ""

            .SearchString = ""
            .Button_search = ""
            .Button_download = ""
            .ColumnHeader_search_user = ""
            .ColumnHeader_search_title = ""
            .ColumnHeader_search_size = ""
            .ColumnHeader_search_quality = ""
            .ColumnHeader_search_queue = ""
            .TextBox_filter = ""
            .NewTabLabel = ""
            .Label_CSEisOffline = ""
            .FileType_All = ""
            .FileType_Music = ""
            .FileType_Video = ""
            .FileType_Image = ""
            .FileType_Documents = ""
            .Search_in_progress = ""
            .No_results_found = ""

            .ColumnHeader_download_user = ""
            .ColumnHeader_download_title = ""
            .ColumnHeader_download_speed = ""
            .ColumnHeader_download_percent = ""
            .ColumnHeader_download_status = ""
            .Button_download_remove = ""
            .Button_opendlfolder = ""

            .Label_favorites = ""
            .Label_favoritesdesc = ""
            .Button_favorites_remove = ""

            .Label_blacklist = ""
            .Label_blacklistdesc = ""
            .Button_blacklist_remove = ""

            .Label_songlists = ""
            .ColumnHeader_User = ""
            .ColumnHeader_Status = ""
            .ColumnHeader_Songs = ""
            .ColumnHeader_Date = ""
            .ColumnHeader_Size = ""
            .ColumnHeader_Channel = ""
            .ColumnHeader_Description = ""
            .Button_songlists_view = ""
            .Button_songlists_view_download = ""
            .Button_songlists_update = ""
            .Button_songlists_remove = ""
            ' These two texts are matched against the status cell of every song list row near the
            ' end, so they serve as state markers as well as captions.
            .SongList_Online = ""
            .SongList_Offline = ""

            .CheckBox_ShowAllText = ""
            .CheckBox_dontscroll = ""
            .Label_CMD = ""
            .Button_sendconsolecommand = ""

            .Node_general = ""
            .Node_interface = ""
            .Node_servers = ""
            .Node_channels = ""
            .Node_log = ""
            .Node_about = ""
            .Label_general = ""
            .GroupBox_SearchMethod = ""
            .RadioButton_SearchNormal = ""
            .RadioButton_SearchCSE = ""
            .Label_searchhistorynumber = ""
            .Button_clearsearchhistory = ""
            .CheckBox_sortservers = ""
            .Label_downloaddir = ""
            .Button_downloaddir_browse = ""
            .CheckBox_clearsong = ""
            .CheckBox_externalplayer = ""
            .Button_externalplayer_browse = ""
            .Browse_Download_dir = ""
            .CheckBox_convertunderscore = ""
            .Button_restoredefault = ""
            .CheckBox_Log = ""
            .CheckBox_AutoUpdate = ""
            .Button_SearchForUpdate = ""
            .CheckBox_Resume = ""

            .Label_interface = ""
            .Label_language = ""
            .GroupBox_InterfaceColors = ""
            .Label_InterfaceColor = ""
            .Label_FontSample = ""
            .Label_RequestedSample = ""
            .Button_ColorSave = ""
            .Button_ColorLoad = ""
            .Button_RestoreColors = ""
            .CheckBox_playsounds = ""
            .CheckBox_quitconfirmation = ""
            .CheckBox_DownloadTab = ""
            .CheckBox_AlbumArt = ""

            .Label_servers = ""
            .Button_moveup_servers = ""
            .Button_movedown_servers = ""
            .Button_edit_servers = ""
            .ColumnHeader_servers_name = ""
            .ColumnHeader_servers_port = ""

            .Label_channels = ""
            .ColumnHeader_channels_name = ""
            .Button_moveup_channels = ""
            .Button_movedown_channels = ""
            .Button_edit_channels = ""

            .Label_Log = ""
            .ColumnHeader_log_date = ""
            .ColumnHeader_log_user = ""
            .ColumnHeader_log_event = ""
            .Button_FindLog = ""
            .Button_ClearLog = ""

            .Label_about = ""
            .Label_version = ""
            .Label_news = ""

            ' This field holds a file name inside Dir_News, not display text. Left blank, the news
            ' check near the end finds no file and the news box keeps its content.
            .RichTextBox_news = ""

            .ToolStripStatusLabel_server = ""
            ' The three connection texts are compared with the status bar label near the end to
            ' find out which state that label is showing.
            .ToolStripStatusLabel_serverstatus_Disconnected = ""
            .ToolStripStatusLabel_serverstatus_Connecting = ""
            .ToolStripStatusLabel_serverstatus_Connected = ""
            .ToolStripStatusLabel_Channel = ""

            .Channel_Unavailable = ""

            .Context_Download = ""
            .Context_MarkAsUnrequested = ""
            .Context_Add_Favorites = ""
            .Context_Remove_Favorites = ""
            .Context_Add_Blacklist = ""
            .Context_SongList = ""
            .Context_Play = ""
            .Context_PlayAll = ""
            .Context_RemoveAndDeleteFile = ""
            .Context_Connect_Next_Server = ""
            .Context_View_server_list = ""

            ' The download status texts double as state markers. Download entries carry them as
            ' their Status, and the loop over DL_Array further down converts each entry by
            ' matching its Status against the previous language's versions.
            .Download_unable_to_connect_passive = ""
            .Download_unable_to_connect = ""
            .Download_request_denied = ""
            .Download_requested = ""
            .Download_queued = ""
            .Download_downloading = ""
            .Download_completed = ""
            .Download_fileexists = ""
            .Download_user_offline = ""

            .Update_Title = ""
            .Update_Status = ""
            .TextBox_Update_SearchingForUpdate = ""
            .TextBox_Update_NewVersion = ""
            .TextBox_Update_NoUpdate = ""
            .TextBox_Update_Error = ""
            .TextBox_Update_Downloading = ""
            .TextBox_Update_ReadyToInstall = ""
            .Button_Update_SearchForUpdate = ""
            .Button_Update_Download = ""
            .Button_Update_Install = ""
            .Button_Update_Close = ""

            .News_Title = ""
            .Label_newversion = ""
            .Label_News_Whatsnew = ""

            ' No control in this method is set from the Log_ texts. They are only stored in
            ' CurrentLanguage.
            .Log_Search = ""
            .Log_File_Requested = ""
            .Log_File_Incoming = ""
            .Log_File_Completed = ""
            .Log_File_Unable_To_Connect = ""
            .Log_File_Exists = ""
            .Log_Server_Connecting = ""
            .Log_Server_Connected = ""
            .Log_Server_Disconnected = ""
            .Log_CSE_Connected = ""
            .Log_CSE_Offline = ""

            .Context_Download = ""
            ' The field and its file key are both spelled with three s characters, so a language
            ' file must write quit_confirmation_messsage for this text to be picked up.
            .Quit_Confirmation_Messsage = ""
            .Clear_History_Message = ""
            .Restore_Default_Message = ""
            .SongList = ""

        End With

        ' The path is Dir_Languages, a backslash, the language name and ".txt". The constructor
        ' opens the file at once, so a missing file throws here, after CurrentLanguage has been
        ' blanked and before any control is updated. Given only a path, StreamReader reads UTF-8
        ' and honours a byte order mark if one is present.
        sReader = New IO.StreamReader(Dir_Languages & "\" & LanguageName & ".txt")
        ' Priming read. For a file with no lines this returns Nothing at once, the loop body never
        ' runs, and every blanked field stays empty.
        LanguageString = sReader.ReadLine

        ' Each pass handles the line already read and fetches the next one at the bottom, so lines
        ' are processed strictly in file order.
        Do While LanguageString IsNot Nothing

            ' Trimming makes indented lines, and lines with trailing spaces, parse the same as
            ' bare ones. A line of only spaces becomes empty and is skipped by the next test.
            LanguageString = LanguageString.Trim

            ' Only non-empty lines that contain "=" are parsed, so headings, notes and any other
            ' text without "=" are ignored. InStr counts from 1 and returns 0 when "=" is absent.
            ' Both operands of And are evaluated, and neither can fail here.
            If LanguageString.Length > 0 And InStr(LanguageString, "=") <> 0 Then

                ' Everything after the first "=" becomes the text, trimmed. For "Button_Search =
                ' Search now" (26 characters, with "=" at position 15), Right takes the last 26 -
                ' 15 = 11 characters, " Search now", which trims to "Search now". Later "=" signs
                ' stay in the text, so "a=b=c" gives "b=c", and a line ending in "=" gives an
                ' empty text.
                Dim LanguageText As String = Trim(Microsoft.VisualBasic.Right(LanguageString, Len(LanguageString) - InStr(LanguageString, "=")))
                ' Everything before the first "=" is the key, lowercased and trimmed, so the match
                ' below ignores case and any spaces around the key. In the same example, Left
                ' takes 15 - 1 = 14 characters, "Button_Search ", which gives "button_search". A
                ' line that starts with "=" yields an empty key, which matches no branch.
                Dim LanguageKey As String = Trim(LCase(Microsoft.VisualBasic.Left(LanguageString, InStr(LanguageString, "=") - 1)))

                ' At most one branch runs per line. A key that matches none is dropped without
                ' error. A key that appears twice ends up with the value from the later line,
                ' because each match simply overwrites its field. Values keep their original case;
                ' only the keys were lowercased.
                If LanguageKey = "startup_title" Then
                    CurrentLanguage.Startup_Title = LanguageText

                ElseIf LanguageKey = "startup_welcome" Then
                    CurrentLanguage.Startup_Welcome = LanguageText

                ElseIf LanguageKey = "startup_description" Then
                    CurrentLanguage.Startup_Description = LanguageText

                ElseIf LanguageKey = "startup_language" Then
                    CurrentLanguage.Startup_Language = LanguageText

                ElseIf LanguageKey = "startup_downloaddir" Then
                    CurrentLanguage.Startup_DownloadDir = LanguageText

                ElseIf LanguageKey = "button_okstartup" Then
                    CurrentLanguage.Button_okstartup = LanguageText

                ElseIf LanguageKey = "tabpage_search" Then
                    CurrentLanguage.TabPage_search = LanguageText

                ElseIf LanguageKey = "tabpage_download" Then
                    CurrentLanguage.TabPage_download = LanguageText

                ElseIf LanguageKey = "tabpage_lists" Then
                    CurrentLanguage.TabPage_lists = LanguageText

                ElseIf LanguageKey = "tabpage_console" Then
                    CurrentLanguage.TabPage_console = LanguageText

                ElseIf LanguageKey = "tabpage_options" Then
                    CurrentLanguage.TabPage_options = LanguageText

                ElseIf LanguageKey = "searchstring" Then
                    ' This is the hint text that is put into the search box further down when the
                    ' box is empty or already showing a hint.
                    CurrentLanguage.SearchString = LanguageText

                ElseIf LanguageKey = "button_search" Then
                    CurrentLanguage.Button_search = LanguageText

                ElseIf LanguageKey = "button_download" Then
                    CurrentLanguage.Button_download = LanguageText

                ElseIf LanguageKey = "columnheader_search_user" Then
                    CurrentLanguage.ColumnHeader_search_user = LanguageText

                ElseIf LanguageKey = "columnheader_search_title" Then
                    CurrentLanguage.ColumnHeader_search_title = LanguageText

                ElseIf LanguageKey = "columnheader_search_size" Then
                    CurrentLanguage.ColumnHeader_search_size = LanguageText

                ElseIf LanguageKey = "columnheader_search_quality" Then
                    CurrentLanguage.ColumnHeader_search_quality = LanguageText

                ElseIf LanguageKey = "columnheader_search_queue" Then
                    CurrentLanguage.ColumnHeader_search_queue = LanguageText

                ElseIf LanguageKey = "textbox_filter" Then
                    CurrentLanguage.TextBox_filter = LanguageText

                ElseIf LanguageKey = "newtablabel" Then
                    ' This is the caption the code looks for on a single results tab further down.
                    ' That tab is recognised by comparing its trimmed caption with the previous
                    ' language's value of this key.
                    CurrentLanguage.NewTabLabel = LanguageText

                ElseIf LanguageKey = "label_cseisoffline" Then
                    CurrentLanguage.Label_CSEisOffline = LanguageText

                ElseIf LanguageKey = "filetype_all" Then
                    CurrentLanguage.FileType_All = LanguageText

                ElseIf LanguageKey = "filetype_music" Then
                    CurrentLanguage.FileType_Music = LanguageText

                ElseIf LanguageKey = "filetype_video" Then
                    CurrentLanguage.FileType_Video = LanguageText

                ElseIf LanguageKey = "filetype_image" Then
                    CurrentLanguage.FileType_Image = LanguageText

                ElseIf LanguageKey = "filetype_documents" Then
                    CurrentLanguage.FileType_Documents = LanguageText

                ElseIf LanguageKey = "search_in_progress" Then
                    ' A result list with exactly one row whose title cell equals the old text of
                    ' this key, or of no_results_found, gets the new text further down.
                    CurrentLanguage.Search_in_progress = LanguageText

                ElseIf LanguageKey = "no_results_found" Then
                    CurrentLanguage.No_results_found = LanguageText

                ElseIf LanguageKey = "columnheader_download_user" Then
                    CurrentLanguage.ColumnHeader_download_user = LanguageText

                ElseIf LanguageKey = "columnheader_download_title" Then
                    CurrentLanguage.ColumnHeader_download_title = LanguageText

                ElseIf LanguageKey = "columnheader_download_speed" Then
                    CurrentLanguage.ColumnHeader_download_speed = LanguageText

                ElseIf LanguageKey = "columnheader_download_percent" Then
                    CurrentLanguage.ColumnHeader_download_percent = LanguageText

                ElseIf LanguageKey = "columnheader_download_status" Then
                    CurrentLanguage.ColumnHeader_download_status = LanguageText

                ElseIf LanguageKey = "button_download_remove" Then
                    CurrentLanguage.Button_download_remove = LanguageText

                ElseIf LanguageKey = "button_opendlfolder" Then
                    CurrentLanguage.Button_opendlfolder = LanguageText

                ElseIf LanguageKey = "label_favorites" Then
                    CurrentLanguage.Label_favorites = LanguageText

                ElseIf LanguageKey = "label_favoritesdesc" Then
                    CurrentLanguage.Label_favoritesdesc = LanguageText

                ElseIf LanguageKey = "button_favorites_remove" Then
                    CurrentLanguage.Button_favorites_remove = LanguageText

                ElseIf LanguageKey = "label_blacklist" Then
                    CurrentLanguage.Label_blacklist = LanguageText

                ElseIf LanguageKey = "label_blacklistdesc" Then
                    CurrentLanguage.Label_blacklistdesc = LanguageText

                ElseIf LanguageKey = "button_blacklist_remove" Then
                    CurrentLanguage.Button_blacklist_remove = LanguageText

                ElseIf LanguageKey = "label_songlists" Then
                    CurrentLanguage.Label_songlists = LanguageText

                ElseIf LanguageKey = "columnheader_user" Then
                    CurrentLanguage.ColumnHeader_User = LanguageText

                ElseIf LanguageKey = "columnheader_status" Then
                    CurrentLanguage.ColumnHeader_Status = LanguageText

                ElseIf LanguageKey = "columnheader_songs" Then
                    CurrentLanguage.ColumnHeader_Songs = LanguageText

                ElseIf LanguageKey = "columnheader_date" Then
                    CurrentLanguage.ColumnHeader_Date = LanguageText

                ElseIf LanguageKey = "columnheader_size" Then
                    CurrentLanguage.ColumnHeader_Size = LanguageText

                ElseIf LanguageKey = "columnheader_channel" Then
                    CurrentLanguage.ColumnHeader_Channel = LanguageText

                ElseIf LanguageKey = "columnheader_description" Then
                    CurrentLanguage.ColumnHeader_Description = LanguageText

                ElseIf LanguageKey = "button_songlists_view" Then
                    CurrentLanguage.Button_songlists_view = LanguageText

                ElseIf LanguageKey = "button_songlists_view_download" Then
                    CurrentLanguage.Button_songlists_view_download = LanguageText

                ElseIf LanguageKey = "button_songlists_update" Then
                    CurrentLanguage.Button_songlists_update = LanguageText

                ElseIf LanguageKey = "button_songlists_remove" Then
                    CurrentLanguage.Button_songlists_remove = LanguageText

                ElseIf LanguageKey = "songlist_online" Then
                    CurrentLanguage.SongList_Online = LanguageText

                ElseIf LanguageKey = "songlist_offline" Then
                    CurrentLanguage.SongList_Offline = LanguageText

                ElseIf LanguageKey = "checkbox_showalltext" Then
                    CurrentLanguage.CheckBox_ShowAllText = LanguageText

                ElseIf LanguageKey = "checkbox_dontscroll" Then
                    CurrentLanguage.CheckBox_dontscroll = LanguageText

                ElseIf LanguageKey = "label_cmd" Then
                    CurrentLanguage.Label_CMD = LanguageText

                ElseIf LanguageKey = "button_sendconsolecommand" Then
                    CurrentLanguage.Button_sendconsolecommand = LanguageText

                ElseIf LanguageKey = "node_general" Then
                    CurrentLanguage.Node_general = LanguageText

                ElseIf LanguageKey = "node_interface" Then
                    CurrentLanguage.Node_interface = LanguageText

                ElseIf LanguageKey = "node_servers" Then
                    CurrentLanguage.Node_servers = LanguageText

                ElseIf LanguageKey = "node_channels" Then
                    CurrentLanguage.Node_channels = LanguageText

                ElseIf LanguageKey = "node_log" Then
                    CurrentLanguage.Node_log = LanguageText

                ElseIf LanguageKey = "node_about" Then
                    CurrentLanguage.Node_about = LanguageText

                ElseIf LanguageKey = "label_general" Then
                    CurrentLanguage.Label_general = LanguageText

                ElseIf LanguageKey = "groupbox_searchmethod" Then
                    CurrentLanguage.GroupBox_SearchMethod = LanguageText

                ElseIf LanguageKey = "radiobutton_searchnormal" Then
                    CurrentLanguage.RadioButton_SearchNormal = LanguageText

                ElseIf LanguageKey = "radiobutton_searchcse" Then
                    CurrentLanguage.RadioButton_SearchCSE = LanguageText

                ElseIf LanguageKey = "label_searchhistorynumber" Then
                    CurrentLanguage.Label_searchhistorynumber = LanguageText

                ElseIf LanguageKey = "button_clearsearchhistory" Then
                    CurrentLanguage.Button_clearsearchhistory = LanguageText

                ElseIf LanguageKey = "checkbox_sortservers" Then
                    CurrentLanguage.CheckBox_sortservers = LanguageText

                ElseIf LanguageKey = "label_downloaddir" Then
                    CurrentLanguage.Label_downloaddir = LanguageText

                ElseIf LanguageKey = "button_downloaddir_browse" Then
                    CurrentLanguage.Button_downloaddir_browse = LanguageText

                ElseIf LanguageKey = "checkbox_clearsong" Then
                    CurrentLanguage.CheckBox_clearsong = LanguageText

                ElseIf LanguageKey = "checkbox_externalplayer" Then
                    CurrentLanguage.CheckBox_externalplayer = LanguageText

                ElseIf LanguageKey = "button_externalplayer_browse" Then
                    CurrentLanguage.Button_externalplayer_browse = LanguageText

                ElseIf LanguageKey = "browse_download_dir" Then
                    CurrentLanguage.Browse_Download_dir = LanguageText

                ElseIf LanguageKey = "browse_external_player" Then
                    CurrentLanguage.Browse_External_player = LanguageText

                ElseIf LanguageKey = "checkbox_convertunderscore" Then
                    CurrentLanguage.CheckBox_convertunderscore = LanguageText

                ElseIf LanguageKey = "button_restoredefault" Then
                    CurrentLanguage.Button_restoredefault = LanguageText

                ElseIf LanguageKey = "checkbox_log" Then
                    CurrentLanguage.CheckBox_Log = LanguageText

                ElseIf LanguageKey = "checkbox_autoupdate" Then
                    CurrentLanguage.CheckBox_AutoUpdate = LanguageText

                ElseIf LanguageKey = "button_searchforupdate" Then
                    CurrentLanguage.Button_SearchForUpdate = LanguageText

                ElseIf LanguageKey = "checkbox_resume" Then
                    CurrentLanguage.CheckBox_Resume = LanguageText

                ElseIf LanguageKey = "label_interface" Then
                    CurrentLanguage.Label_interface = LanguageText

                ElseIf LanguageKey = "label_language" Then
                    CurrentLanguage.Label_language = LanguageText

                ElseIf LanguageKey = "groupbox_interfacecolors" Then
                    CurrentLanguage.GroupBox_InterfaceColors = LanguageText

                ElseIf LanguageKey = "label_interfacecolor" Then
                    CurrentLanguage.Label_InterfaceColor = LanguageText

                ElseIf LanguageKey = "label_fontsample" Then
                    CurrentLanguage.Label_FontSample = LanguageText

                ElseIf LanguageKey = "label_requestedsample" Then
                    CurrentLanguage.Label_RequestedSample = LanguageText

                ElseIf LanguageKey = "button_colorsave" Then
                    CurrentLanguage.Button_ColorSave = LanguageText

                ElseIf LanguageKey = "button_colorload" Then
                    CurrentLanguage.Button_ColorLoad = LanguageText

                ElseIf LanguageKey = "button_restorecolors" Then
                    CurrentLanguage.Button_RestoreColors = LanguageText

                ElseIf LanguageKey = "checkbox_playsounds" Then
                    CurrentLanguage.CheckBox_playsounds = LanguageText

                ElseIf LanguageKey = "checkbox_quitconfirmation" Then
                    CurrentLanguage.CheckBox_quitconfirmation = LanguageText

                ElseIf LanguageKey = "checkbox_downloadtab" Then
                    CurrentLanguage.CheckBox_DownloadTab = LanguageText

                ElseIf LanguageKey = "checkbox_albumart" Then
                    CurrentLanguage.CheckBox_AlbumArt = LanguageText

                ElseIf LanguageKey = "label_servers" Then
                    CurrentLanguage.Label_servers = LanguageText

                ElseIf LanguageKey = "button_moveup_servers" Then
                    CurrentLanguage.Button_moveup_servers = LanguageText

                ElseIf LanguageKey = "button_movedown_servers" Then
                    CurrentLanguage.Button_movedown_servers = LanguageText

                ElseIf LanguageKey = "button_edit_servers" Then
                    CurrentLanguage.Button_edit_servers = LanguageText

                ElseIf LanguageKey = "columnheader_servers_name" Then
                    CurrentLanguage.ColumnHeader_servers_name = LanguageText

                ElseIf LanguageKey = "columnheader_servers_port" Then
                    CurrentLanguage.ColumnHeader_servers_port = LanguageText

                ElseIf LanguageKey = "label_channels" Then
                    CurrentLanguage.Label_channels = LanguageText

                ElseIf LanguageKey = "columnheader_channels_name" Then
                    CurrentLanguage.ColumnHeader_channels_name = LanguageText

                ElseIf LanguageKey = "button_moveup_channels" Then
                    CurrentLanguage.Button_moveup_channels = LanguageText

                ElseIf LanguageKey = "button_movedown_channels" Then
                    CurrentLanguage.Button_movedown_channels = LanguageText

                ElseIf LanguageKey = "button_edit_channels" Then
                    CurrentLanguage.Button_edit_channels = LanguageText

                ElseIf LanguageKey = "label_log" Then
                    CurrentLanguage.Label_Log = LanguageText

                ElseIf LanguageKey = "columnheader_log_date" Then
                    CurrentLanguage.ColumnHeader_log_date = LanguageText

                ElseIf LanguageKey = "columnheader_log_user" Then
                    CurrentLanguage.ColumnHeader_log_user = LanguageText

                ElseIf LanguageKey = "columnheader_log_event" Then
                    CurrentLanguage.ColumnHeader_log_event = LanguageText

                ElseIf LanguageKey = "button_findlog" Then
                    CurrentLanguage.Button_FindLog = LanguageText

                ElseIf LanguageKey = "button_clearlog" Then
                    CurrentLanguage.Button_ClearLog = LanguageText

                ElseIf LanguageKey = "label_about" Then
                    CurrentLanguage.Label_about = LanguageText

                ElseIf LanguageKey = "label_version" Then
                    CurrentLanguage.Label_version = LanguageText

                ElseIf LanguageKey = "label_news" Then
                    CurrentLanguage.Label_news = LanguageText

                ElseIf LanguageKey = "richtextbox_news" Then
                    ' The value is a file name looked up in Dir_News, not text shown to the user.
                    CurrentLanguage.RichTextBox_news = LanguageText

                ElseIf LanguageKey = "toolstripstatuslabel_server" Then
                    CurrentLanguage.ToolStripStatusLabel_server = LanguageText

                ElseIf LanguageKey = "toolstripstatuslabel_serverstatus_disconnected" Then
                    CurrentLanguage.ToolStripStatusLabel_serverstatus_Disconnected = LanguageText

                ElseIf LanguageKey = "toolstripstatuslabel_serverstatus_connecting" Then
                    CurrentLanguage.ToolStripStatusLabel_serverstatus_Connecting = LanguageText

                ElseIf LanguageKey = "toolstripstatuslabel_serverstatus_connected" Then
                    CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected = LanguageText

                ElseIf LanguageKey = "toolstripstatuslabel_channel" Then
                    CurrentLanguage.ToolStripStatusLabel_Channel = LanguageText

                ElseIf LanguageKey = "channel_unavailable" Then
                    CurrentLanguage.Channel_Unavailable = LanguageText

                ElseIf LanguageKey = "context_download" Then
                    CurrentLanguage.Context_Download = LanguageText

                ElseIf LanguageKey = "context_markasunrequested" Then
                    CurrentLanguage.Context_MarkAsUnrequested = LanguageText

                ElseIf LanguageKey = "context_add_favorites" Then
                    CurrentLanguage.Context_Add_Favorites = LanguageText

                ElseIf LanguageKey = "context_remove_favorites" Then
                    CurrentLanguage.Context_Remove_Favorites = LanguageText

                ElseIf LanguageKey = "context_add_blacklist" Then
                    CurrentLanguage.Context_Add_Blacklist = LanguageText

                ElseIf LanguageKey = "context_songlist" Then
                    CurrentLanguage.Context_SongList = LanguageText

                ElseIf LanguageKey = "context_play" Then
                    CurrentLanguage.Context_Play = LanguageText

                ElseIf LanguageKey = "context_playall" Then
                    CurrentLanguage.Context_PlayAll = LanguageText

                ElseIf LanguageKey = "context_removeanddeletefile" Then
                    CurrentLanguage.Context_RemoveAndDeleteFile = LanguageText

                ElseIf LanguageKey = "context_connect_next_server" Then
                    CurrentLanguage.Context_Connect_Next_Server = LanguageText

                ElseIf LanguageKey = "context_view_server_list" Then
                    CurrentLanguage.Context_View_server_list = LanguageText

                ElseIf LanguageKey = "download_unable_to_connect_passive" Then
                    ' These nine status keys are the ones the DL_Array loop can translate. A
                    ' status text that has no key in the file becomes empty here, and no download
                    ' can match the new wording on the next change.
                    CurrentLanguage.Download_unable_to_connect_passive = LanguageText

                ElseIf LanguageKey = "download_unable_to_connect" Then
                    CurrentLanguage.Download_unable_to_connect = LanguageText

                ElseIf LanguageKey = "download_request_denied" Then
                    CurrentLanguage.Download_request_denied = LanguageText

                ElseIf LanguageKey = "download_requested" Then
                    CurrentLanguage.Download_requested = LanguageText

                ElseIf LanguageKey = "download_queued" Then
                    CurrentLanguage.Download_queued = LanguageText

                ElseIf LanguageKey = "download_downloading" Then
                    CurrentLanguage.Download_downloading = LanguageText

                ElseIf LanguageKey = "download_completed" Then
                    CurrentLanguage.Download_completed = LanguageText

                ElseIf LanguageKey = "download_fileexists" Then
                    CurrentLanguage.Download_fileexists = LanguageText

                ElseIf LanguageKey = "download_user_offline" Then
                    CurrentLanguage.Download_user_offline = LanguageText

                ElseIf LanguageKey = "update_title" Then
                    CurrentLanguage.Update_Title = LanguageText

                ElseIf LanguageKey = "update_status" Then
                    CurrentLanguage.Update_Status = LanguageText

                ElseIf LanguageKey = "textbox_update_searchingforupdate" Then
                    CurrentLanguage.TextBox_Update_SearchingForUpdate = LanguageText

                ElseIf LanguageKey = "textbox_update_newversion" Then
                    CurrentLanguage.TextBox_Update_NewVersion = LanguageText

                ElseIf LanguageKey = "textbox_update_noupdate" Then
                    CurrentLanguage.TextBox_Update_NoUpdate = LanguageText

                ElseIf LanguageKey = "textbox_update_error" Then
                    CurrentLanguage.TextBox_Update_Error = LanguageText

                ElseIf LanguageKey = "textbox_update_downloading" Then
                    CurrentLanguage.TextBox_Update_Downloading = LanguageText

                ElseIf LanguageKey = "textbox_update_readytoinstall" Then
                    CurrentLanguage.TextBox_Update_ReadyToInstall = LanguageText

                ElseIf LanguageKey = "button_update_searchforupdate" Then
                    CurrentLanguage.Button_Update_SearchForUpdate = LanguageText

                ElseIf LanguageKey = "button_update_download" Then
                    CurrentLanguage.Button_Update_Download = LanguageText

                ElseIf LanguageKey = "button_update_install" Then
                    CurrentLanguage.Button_Update_Install = LanguageText

                ElseIf LanguageKey = "button_update_close" Then
                    CurrentLanguage.Button_Update_Close = LanguageText

                ElseIf LanguageKey = "news_title" Then
                    CurrentLanguage.News_Title = LanguageText

                ElseIf LanguageKey = "label_newversion" Then
                    CurrentLanguage.Label_newversion = LanguageText

                ElseIf LanguageKey = "label_news_whatsnew" Then
                    CurrentLanguage.Label_News_Whatsnew = LanguageText

                ElseIf LanguageKey = "log_search" Then
                    CurrentLanguage.Log_Search = LanguageText

                ElseIf LanguageKey = "log_file_requested" Then
                    CurrentLanguage.Log_File_Requested = LanguageText

                ElseIf LanguageKey = "log_file_incoming" Then
                    CurrentLanguage.Log_File_Incoming = LanguageText

                ElseIf LanguageKey = "log_file_completed" Then
                    CurrentLanguage.Log_File_Completed = LanguageText

                ElseIf LanguageKey = "log_file_unable_to_connect" Then
                    CurrentLanguage.Log_File_Unable_To_Connect = LanguageText

                ElseIf LanguageKey = "log_file_exists" Then
                    CurrentLanguage.Log_File_Exists = LanguageText

                ElseIf LanguageKey = "log_server_connecting" Then
                    CurrentLanguage.Log_Server_Connecting = LanguageText

                ElseIf LanguageKey = "log_server_connected" Then
                    CurrentLanguage.Log_Server_Connected = LanguageText

                ElseIf LanguageKey = "log_server_disconnected" Then
                    CurrentLanguage.Log_Server_Disconnected = LanguageText

                ElseIf LanguageKey = "log_cse_connected" Then
                    CurrentLanguage.Log_CSE_Connected = LanguageText

                ElseIf LanguageKey = "log_cse_offline" Then
                    CurrentLanguage.Log_CSE_Offline = LanguageText

                ElseIf LanguageKey = "quit_confirmation_messsage" Then
                    CurrentLanguage.Quit_Confirmation_Messsage = LanguageText

                ElseIf LanguageKey = "clear_history_message" Then
                    CurrentLanguage.Clear_History_Message = LanguageText

                ElseIf LanguageKey = "restore_default_message" Then
                    CurrentLanguage.Restore_Default_Message = LanguageText

                ElseIf LanguageKey = "songlist" Then
                    CurrentLanguage.SongList = LanguageText

                End If

            End If

            ' Reading the next line at the end of the body keeps the Nothing test in the Do While
            ' header as the loop's only exit.
            LanguageString = sReader.ReadLine
        Loop

        ' The reader is released before any control is touched. Nothing after this point reads the
        ' file again.
        sReader.Close()
        sReader.Dispose()

        ' Keeps the language picker showing the name of the file that was just loaded.
        ComboBox_language.Text = LanguageName

        ' The startup window's title changes only when the file gave a non-empty startup_title;
        ' otherwise the window keeps its current title. The other startup captions are set even
        ' when they are empty.
        If CurrentLanguage.Startup_Title <> "" Then Form_Startup.Text = CurrentLanguage.Startup_Title
        Form_Startup.Startup_Welcome.Text = CurrentLanguage.Startup_Welcome
        Form_Startup.Startup_Description.Text = CurrentLanguage.Startup_Description
        Form_Startup.Startup_Language.Text = CurrentLanguage.Startup_Language
        Form_Startup.Startup_DownloadDir.Text = CurrentLanguage.Startup_DownloadDir
        Form_Startup.Button_okstartup.Text = CurrentLanguage.Button_okstartup

        ' Tab captions are set on every call, so a key missing from the file leaves that tab's
        ' header empty.
        TabPage_search.Text = CurrentLanguage.TabPage_search
        TabPage_download.Text = CurrentLanguage.TabPage_download
        TabPage_lists.Text = CurrentLanguage.TabPage_lists
        TabPage_console.Text = CurrentLanguage.TabPage_console
        TabPage_options.Text = CurrentLanguage.TabPage_options


        ' An empty box, or one whose font is italic, counts as showing the hint. It gets
        ' Font_Italic, gray text and the new hint. Text shown in a non-italic font is kept
        ' unchanged. Or evaluates both sides, but both sides only read properties.
        If ComboBox_search.Text = "" Or ComboBox_search.Font.Style = FontStyle.Italic Then
            ComboBox_search.Font = Font_Italic
            ComboBox_search.ForeColor = Color.Gray
            ComboBox_search.Text = CurrentLanguage.SearchString
        End If

        ' The file type list is rebuilt only when it already has entries. On a call made before it
        ' was first filled, it stays empty and Button_Search keeps its caption. Clearing the list
        ' also removes the selection, which is why the selection is set again right after the five
        ' adds.
        If ComboBox_FileType.Items.Count > 0 Then
            ComboBox_FileType.Items.Clear()
            ComboBox_FileType.Items.Add(CurrentLanguage.FileType_All)
            ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Music)
            ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Video)
            ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Image)
            ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Documents)
            ' The adds fix the index order: All 0, Music 1, Video 2, Image 3, Documents 4.
            ' Current_FileType selects by that index, so an index past the fifth entry throws
            ' here.
            ComboBox_FileType.SelectedIndex = Current_FileType
            ' Index 0 (all types) keeps the bare search caption. Any other type is appended after
            ' a space, so with Music selected and texts "Search" and "Music" the button reads
            ' "Search Music". ComboBox_FileType.Text is read after the selection was set, so it
            ' returns the newly translated entry.
            If Current_FileType = 0 Then
                Button_Search.Text = CurrentLanguage.Button_search
            Else
                Button_Search.Text = CurrentLanguage.Button_search & " " & ComboBox_FileType.Text
            End If
        End If

        Button_download.Text = CurrentLanguage.Button_download

        ' The filter box gets the language's text on every call, replacing whatever it showed
        ' before.
        TextBox_filter.Text = CurrentLanguage.TextBox_filter

        ' Only a results control with a single tab is checked, and only when that tab's caption,
        ' trimmed, equals the previous language's new-tab label. Renamed tabs, and controls with
        ' several tabs, keep their captions.
        If TabControl_Results.TabCount = 1 Then
            If Trim(TabControl_Results.SelectedTab.Text) = PreviousLanguage.NewTabLabel Then
                ' Three spaces are appended after the label. The Trim in the test above strips
                ' them again, so the next language change still recognises this tab. Draw_X is
                ' called only when the caption was changed.
                TabControl_Results.SelectedTab.Text = CurrentLanguage.NewTabLabel & "   "
                Draw_X()
            End If
        End If

        Dim i, j As Integer
        ' Each entry in Search_Array has its own results list. Columns 1 to 5 are renamed by
        ' position and column 0 keeps its header, so every such list needs at least six columns.
        For i = 0 To Search_Array.Count - 1
            Search_Array.Item(i).ListViewResults.Columns.Item(1).Text = CurrentLanguage.ColumnHeader_search_user
            Search_Array.Item(i).ListViewResults.Columns.Item(2).Text = CurrentLanguage.ColumnHeader_search_title
            Search_Array.Item(i).ListViewResults.Columns.Item(3).Text = CurrentLanguage.ColumnHeader_search_size
            Search_Array.Item(i).ListViewResults.Columns.Item(4).Text = CurrentLanguage.ColumnHeader_search_quality
            Search_Array.Item(i).ListViewResults.Columns.Item(5).Text = CurrentLanguage.ColumnHeader_search_queue

            ' A list with exactly one row may be holding a placeholder message rather than a
            ' result. Its title cell (sub-item 2) is compared with the previous in-progress and
            ' no-results texts and swapped for the matching new text. Lists with zero rows or
            ' several rows, and single rows with any other title, are left alone.
            If Search_Array.Item(i).ListViewResults.Items.Count = 1 Then

                If Search_Array.Item(i).ListViewResults.Items.Item(0).SubItems.Item(2).Text = PreviousLanguage.Search_in_progress Then
                    Search_Array.Item(i).ListViewResults.Items.Item(0).SubItems.Item(2).Text = CurrentLanguage.Search_in_progress
                ElseIf Search_Array.Item(i).ListViewResults.Items.Item(0).SubItems.Item(2).Text = PreviousLanguage.No_results_found Then
                    Search_Array.Item(i).ListViewResults.Items.Item(0).SubItems.Item(2).Text = CurrentLanguage.No_results_found
                End If
            End If
        Next

        ' The downloads label is the download tab's caption followed by a space and a colon, so a
        ' tab text of "Downloads" gives "Downloads :".
        Label_Downloads.Text = CurrentLanguage.TabPage_download & " :"
        Label_CSEisOffline.Text = CurrentLanguage.Label_CSEisOffline

        ' Headers are addressed by position: 0 user, 1 title, 2 speed, 3 percent and 4 status.
        ' Sub-item 4 in the loop below is therefore the status cell.
        ListView_download.Columns.Item(0).Text = CurrentLanguage.ColumnHeader_download_user
        ListView_download.Columns.Item(1).Text = CurrentLanguage.ColumnHeader_download_title
        ListView_download.Columns.Item(2).Text = CurrentLanguage.ColumnHeader_download_speed
        ListView_download.Columns.Item(3).Text = CurrentLanguage.ColumnHeader_download_percent
        ListView_download.Columns.Item(4).Text = CurrentLanguage.ColumnHeader_download_status

        Button_download_remove.Text = CurrentLanguage.Button_download_remove
        Button_opendlfolder.Text = CurrentLanguage.Button_opendlfolder

        ' DL_Array can be Nothing, and then the status loop is skipped entirely.
        If DL_Array IsNot Nothing Then
            Dim l As Integer

            ' Entry l of DL_Array is paired with row l of ListView_download, so the two must hold
            ' the same number of items in the same order. A missing row for some index throws
            ' here.
            For l = 0 To DL_Array.Length - 1

                ' The stored Status holds only the plain status text, while the row may show more,
                ' such as a queue position. That is why the stored value, not the cell text, is
                ' matched.
                Dim StatusText As String = DL_Array(l).Status

                ' Each known status is mapped from its old wording to the new one, both in the
                ' entry and in its list row. A Status that equals none of the nine old texts stays
                ' unchanged in both places.
                If StatusText = PreviousLanguage.Download_completed Then
                    DL_Array(l).Status = CurrentLanguage.Download_completed
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_completed
                ElseIf StatusText = PreviousLanguage.Download_downloading Then
                    DL_Array(l).Status = CurrentLanguage.Download_downloading
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_downloading
                ElseIf StatusText = PreviousLanguage.Download_fileexists Then
                    DL_Array(l).Status = CurrentLanguage.Download_fileexists
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_fileexists
                ElseIf StatusText = PreviousLanguage.Download_queued Then
                    DL_Array(l).Status = CurrentLanguage.Download_queued
                    ' For a queued download, the entry stores only the word while the row also
                    ' shows the position. With QueuePos 3, the row reads, for example, "Queued
                    ' #3". The cell is rebuilt from the new word and the current QueuePos.
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_queued & " #" & DL_Array(l).QueuePos
                ElseIf StatusText = PreviousLanguage.Download_request_denied Then
                    DL_Array(l).Status = CurrentLanguage.Download_request_denied
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_request_denied
                ElseIf StatusText = PreviousLanguage.Download_requested Then
                    DL_Array(l).Status = CurrentLanguage.Download_requested
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_requested
                ElseIf StatusText = PreviousLanguage.Download_unable_to_connect Then
                    DL_Array(l).Status = CurrentLanguage.Download_unable_to_connect
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_unable_to_connect
                ElseIf StatusText = PreviousLanguage.Download_unable_to_connect_passive Then
                    DL_Array(l).Status = CurrentLanguage.Download_unable_to_connect_passive
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_unable_to_connect_passive
                ElseIf StatusText = PreviousLanguage.Download_user_offline Then
                    DL_Array(l).Status = CurrentLanguage.Download_user_offline
                    ListView_download.Items(l).SubItems(4).Text = CurrentLanguage.Download_user_offline
                End If

            Next
        End If

        Label_favorites.Text = CurrentLanguage.Label_favorites
        Label_favoritesdesc.Text = CurrentLanguage.Label_favoritesdesc
        Button_favorites_remove.Text = CurrentLanguage.Button_favorites_remove

        Label_blacklist.Text = CurrentLanguage.Label_blacklist
        Label_blacklistdesc.Text = CurrentLanguage.Label_blacklistdesc
        Button_blacklist_remove.Text = CurrentLanguage.Button_blacklist_remove

        Label_songlists.Text = CurrentLanguage.Label_songlists
        ' The song list headers are set through their own ColumnHeader fields, not by index as for
        ' the download and log lists.
        ColumnHeader_User.Text = CurrentLanguage.ColumnHeader_User
        ColumnHeader_Status.Text = CurrentLanguage.ColumnHeader_Status
        ColumnHeader_Songs.Text = CurrentLanguage.ColumnHeader_Songs
        ColumnHeader_Date.Text = CurrentLanguage.ColumnHeader_Date
        ColumnHeader_Size.Text = CurrentLanguage.ColumnHeader_Size
        ColumnHeader_Channel.Text = CurrentLanguage.ColumnHeader_Channel
        ColumnHeader_Description.Text = CurrentLanguage.ColumnHeader_Description
        ' The view button shows one of two captions. If it still shows the previous plain view
        ' text, it gets the new plain view text. Any other caption, including the previous
        ' download variant, becomes the new download variant.
        If Button_songlists_view.Text = PreviousLanguage.Button_songlists_view Then
            Button_songlists_view.Text = CurrentLanguage.Button_songlists_view
        Else
            Button_songlists_view.Text = CurrentLanguage.Button_songlists_view_download
        End If

        Button_songlists_update.Text = CurrentLanguage.Button_songlists_update
        Button_songlists_remove.Text = CurrentLanguage.Button_songlists_remove


        Dim k As Integer
        ' Sub-item 1 (the Status column) of each song list row holds the online or offline text. Rows
        ' showing anything else are left unchanged, and every row must have at least two sub-items.
        For k = 0 To ListView_songlists.Items.Count - 1
            If ListView_songlists.Items.Item(k).SubItems.Item(1).Text = PreviousLanguage.SongList_Online Then
                ListView_songlists.Items.Item(k).SubItems.Item(1).Text = CurrentLanguage.SongList_Online
            ElseIf ListView_songlists.Items.Item(k).SubItems.Item(1).Text = PreviousLanguage.SongList_Offline Then
                ListView_songlists.Items.Item(k).SubItems.Item(1).Text = CurrentLanguage.SongList_Offline
            End If
        Next


        ' Console captions are copied directly; a key missing from the file leaves the caption
        ' empty.
        CheckBox_ShowAllText.Text = CurrentLanguage.CheckBox_ShowAllText
        CheckBox_dontscroll.Text = CurrentLanguage.CheckBox_dontscroll
        Label_CMD.Text = CurrentLanguage.Label_CMD
        Button_sendconsolecommand.Text = CurrentLanguage.Button_sendconsolecommand

        ' The options tree must have at least six top-level nodes, in the order general,
        ' interface, servers, channels, log and about, because they are renamed by position.
        TreeView_options.Nodes(0).Text = CurrentLanguage.Node_general
        TreeView_options.Nodes(1).Text = CurrentLanguage.Node_interface
        TreeView_options.Nodes(2).Text = CurrentLanguage.Node_servers
        TreeView_options.Nodes(3).Text = CurrentLanguage.Node_channels
        TreeView_options.Nodes(4).Text = CurrentLanguage.Node_log
        TreeView_options.Nodes(5).Text = CurrentLanguage.Node_about

        Label_general.Text = CurrentLanguage.Label_general
        GroupBox_SearchMethod.Text = CurrentLanguage.GroupBox_SearchMethod
        RadioButton_SearchNormal.Text = CurrentLanguage.RadioButton_SearchNormal
        RadioButton_SearchCSE.Text = CurrentLanguage.RadioButton_SearchCSE
        Label_searchhistorynumber.Text = CurrentLanguage.Label_searchhistorynumber
        Button_clearsearchhistory.Text = CurrentLanguage.Button_clearsearchhistory
        CheckBox_sortservers.Text = CurrentLanguage.CheckBox_sortservers
        Label_downloaddir.Text = CurrentLanguage.Label_downloaddir
        Button_downloaddir_browse.Text = CurrentLanguage.Button_downloaddir_browse
        CheckBox_clearsong.Text = CurrentLanguage.CheckBox_clearsong
        CheckBox_externalplayer.Text = CurrentLanguage.CheckBox_externalplayer
        Button_externalplayer_browse.Text = CurrentLanguage.Button_externalplayer_browse
        CheckBox_convertunderscore.Text = CurrentLanguage.CheckBox_convertunderscore
        Button_restoredefault.Text = CurrentLanguage.Button_restoredefault
        CheckBox_Log.Text = CurrentLanguage.CheckBox_Log
        CheckBox_AutoUpdate.Text = CurrentLanguage.CheckBox_AutoUpdate
        Button_SearchForUpdate.Text = CurrentLanguage.Button_SearchForUpdate
        CheckBox_Resume.Text = CurrentLanguage.CheckBox_Resume

        Label_Interface.Text = CurrentLanguage.Label_interface
        Label_language.Text = CurrentLanguage.Label_language
        GroupBox_InterfaceColors.Text = CurrentLanguage.GroupBox_InterfaceColors
        Label_InterfaceColor.Text = CurrentLanguage.Label_InterfaceColor
        Label_FontSample.Text = CurrentLanguage.Label_FontSample
        Label_RequestedSample.Text = CurrentLanguage.Label_RequestedSample
        Button_ColorSave.Text = CurrentLanguage.Button_ColorSave
        Button_ColorLoad.Text = CurrentLanguage.Button_ColorLoad
        Button_RestoreColors.Text = CurrentLanguage.Button_RestoreColors
        CheckBox_playsounds.Text = CurrentLanguage.CheckBox_playsounds
        CheckBox_quitconfirmation.Text = CurrentLanguage.CheckBox_quitconfirmation
        CheckBox_DownloadTab.Text = CurrentLanguage.CheckBox_DownloadTab
        CheckBox_AlbumArt.Text = CurrentLanguage.CheckBox_AlbumArt

        Label_servers.Text = CurrentLanguage.Label_servers
        Button_moveup_servers.Text = CurrentLanguage.Button_moveup_servers
        Button_movedown_servers.Text = CurrentLanguage.Button_movedown_servers
        Button_edit_servers.Text = CurrentLanguage.Button_edit_servers
        ColumnHeader_servers_name.Text = CurrentLanguage.ColumnHeader_servers_name
        ColumnHeader_servers_port.Text = CurrentLanguage.ColumnHeader_servers_port

        Label_channels.Text = CurrentLanguage.Label_channels
        ColumnHeader_channels_name.Text = CurrentLanguage.ColumnHeader_channels_name
        Button_moveup_channels.Text = CurrentLanguage.Button_moveup_channels
        Button_movedown_channels.Text = CurrentLanguage.Button_movedown_channels
        Button_edit_channels.Text = CurrentLanguage.Button_edit_channels

        Label_Log.Text = CurrentLanguage.Label_Log
        ' Log headers are set by position: 0 date, 1 user and 2 event.
        ListView_log.Columns.Item(0).Text = CurrentLanguage.ColumnHeader_log_date
        ListView_log.Columns.Item(1).Text = CurrentLanguage.ColumnHeader_log_user
        ListView_log.Columns.Item(2).Text = CurrentLanguage.ColumnHeader_log_event
        Button_FindLog.Text = CurrentLanguage.Button_FindLog
        Button_ClearLog.Text = CurrentLanguage.Button_ClearLog

        Label_about.Text = CurrentLanguage.Label_about
        ' The version label joins the language's word, a space, EvvibexVersion directly followed
        ' by EvvibexRevision, another space and EvvibexDate.
        Label_version.Text = CurrentLanguage.Label_version & " " & EvvibexVersion & EvvibexRevision & " " & EvvibexDate
        Label_news.Text = CurrentLanguage.Label_news

        ' The news content is loaded only when the named file exists in Dir_News; otherwise the
        ' box keeps whatever it showed. A blank name produces a path that ends in a backslash, and
        ' File.Exists reports that as missing.
        If IO.File.Exists(Dir_News & "\" & CurrentLanguage.RichTextBox_news) = True Then
            ' LoadFile with only a path reads the file as rich text format. The news file must
            ' therefore be RTF, and a plain text file makes this call throw.
            RichTextBox_news.LoadFile(Dir_News & "\" & CurrentLanguage.RichTextBox_news)
        End If

        ' The server caption is fixed text. The status label beside it is translated only by the
        ' matching below.
        ToolStripStatusLabel_server.Text = CurrentLanguage.ToolStripStatusLabel_server
        ' The server status label is translated only when it shows one of the previous language's
        ' three connection texts, and any other text is left unchanged. Connected is tested first,
        ' then connecting, then disconnected, so if two old texts were identical, the earlier test
        ' wins.
        If PreviousLanguage.ToolStripStatusLabel_serverstatus_Connected = ToolStripStatusLabel_serverstatus.Text Then
            ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connected
        ElseIf PreviousLanguage.ToolStripStatusLabel_serverstatus_Connecting = ToolStripStatusLabel_serverstatus.Text Then
            ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connecting
        ElseIf PreviousLanguage.ToolStripStatusLabel_serverstatus_Disconnected = ToolStripStatusLabel_serverstatus.Text Then
            ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Disconnected
        End If

        ' The channel label gets the language's text unconditionally, replacing whatever it
        ' showed.
        ToolStripStatusLabel_Channel.Text = CurrentLanguage.ToolStripStatusLabel_Channel

        ' The context menu items take the Context_ texts, except Remove, which reuses the text of
        ' the download list's remove button.
        ToolStripMenuItem_Download.Text = CurrentLanguage.Context_Download
        ToolStripMenuItem_MarkAsUnrequested.Text = CurrentLanguage.Context_MarkAsUnrequested
        ToolStripMenuItem_Play.Text = CurrentLanguage.Context_Play
        ToolStripMenuItem_PlayAll.Text = CurrentLanguage.Context_PlayAll
        ToolStripMenuItem_Remove.Text = CurrentLanguage.Button_download_remove
        ToolStripMenuItem_RemoveAndDeleteFile.Text = CurrentLanguage.Context_RemoveAndDeleteFile
        ToolStripMenuItem_ConnectToNextServer.Text = CurrentLanguage.Context_Connect_Next_Server
        ToolStripMenuItem_ViewServerList.Text = CurrentLanguage.Context_View_server_list

        ' Only the caption and the status group box of the update form are set in this method.
        Form_Update.Text = CurrentLanguage.Update_Title
        Form_Update.GroupBox_Status.Text = CurrentLanguage.Update_Status

        ' The news form's caption and both of its labels are set here.
        Form_News.Text = CurrentLanguage.News_Title
        Form_News.Label_newversion.Text = CurrentLanguage.Label_newversion
        Form_News.Label_News_Whatsnew.Text = CurrentLanguage.Label_News_Whatsnew

        ' Each timer is restarted only if it was enabled on entry, so the reload leaves every
        ' timer in the state it had before the call. The restarted timer counts a full interval
        ' from this point.
        If Timer_idle_running = True Then
            Timer_idle.Start()
        End If

        If Timer_download_running = True Then
            Timer_download.Start()
        End If

        If Timer_DCCchat_running = True Then
            Timer_DCCchat.Start()
        End If
    End Sub

End Class
