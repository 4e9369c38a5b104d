''' <summary>
''' Plain data records used across the program: a channel entry, a download and its transfer state,
''' the full set of interface text for one language, a search result row and a server entry. Each is
''' a Structure whose Dim fields are public and start at their type's default: Strings are Nothing,
''' numbers are zero, Booleans are False and DateTime is DateTime.MinValue. As value types, records
''' are copied on assignment and when read out of a collection, so changing such a copy leaves the
''' stored record unchanged. Object fields such as sockets, streams and bitmaps are copied only as
''' references, so every copy still shares the same object.
''' </summary>
Public Structure Channel_list
    Dim Name As String
    ''' <summary>
    ''' Defaults to False, so a newly made entry counts as available until code sets this.
    ''' </summary>
    Dim IsUnavailable As Boolean
End Structure

''' <summary>
''' One download's state from request through transfer. The progress bar, connection, output stream,
''' album art and play button are references, so all copies of a record point at the same objects,
''' and closing or disposing one through any copy affects them all.
''' </summary>
Public Structure Download_File
    Dim Channel As String
    Dim Username As String
    Dim Filename As String
    Dim Filetype As Integer
    Dim Status As String
    Dim QueuePos As Integer
    Dim Allowed As Integer
    Dim Requested As String
    Dim IP_address As String
    ''' <summary>
    ''' Kept as text, so it must be converted before it can be used as a number.
    ''' </summary>
    Dim Port As String
    ''' <summary>
    ''' Long rather than Integer, so sizes past 2,147,483,647 bytes still fit. Download_speed is
    ''' only an Integer.
    ''' </summary>
    Dim Filesize As Long
    ''' <summary>
    ''' False by default, so a record counts as an ordinary file unless this is set.
    ''' </summary>
    Dim IsSonglist As Boolean

    Dim Downloaded_size As Long
    ''' <summary>
    ''' Holds a size beside Downloaded_size, so the two can be compared without losing the older
    ''' value.
    ''' </summary>
    Dim Downloaded_size_oldsize As Long
    Dim Download_speed As Integer
    ''' <summary>
    ''' Until assigned this is DateTime.MinValue, so an elapsed time measured from it before the
    ''' first assignment comes out enormous.
    ''' </summary>
    Dim Download_speed_oldtime As DateTime
    ''' <summary>
    ''' Decimal, so fractions of a percent such as 37.5 are kept instead of being cut to whole
    ''' numbers.
    ''' </summary>
    Dim Percent_done As Decimal
    Dim Progressbar As CustomProgressBar
    Dim DCCconnexion As System.Net.Sockets.TcpClient
    Dim File_output As System.IO.FileStream

    Dim AlbumArt As Bitmap
    Dim PlayButton As PlayButton
End Structure

''' <summary>
''' Holds every displayed string for one language, with one field per control caption, column
''' header, status, log entry or message. Any field that is never filled stays Nothing, so whatever
''' shows it gets no text.
''' </summary>
Public Structure Language

    ''' <summary>
    ''' Names the language this record of strings belongs to.
    ''' </summary>
    Dim Language_name As String

    'Startup Form
    Dim Startup_Title As String
    Dim Startup_Welcome As String
    Dim Startup_Description As String
    Dim Startup_Language As String
    Dim Startup_DownloadDir As String
    Dim Button_okstartup As String

    'Main Form
    Dim TabPage_search As String
    Dim TabPage_download As String
    Dim TabPage_lists As String
    Dim TabPage_console As String
    Dim TabPage_options As String

    Dim SearchString As String
    Dim GroupBox_server_status As String
    Dim Button_search As String
    Dim Button_download As String
    Dim ColumnHeader_search_user As String
    Dim ColumnHeader_search_title As String
    Dim ColumnHeader_search_size As String
    Dim ColumnHeader_search_quality As String
    Dim ColumnHeader_search_queue As String
    Dim TextBox_filter As String
    Dim NewTabLabel As String
    Dim Label_CSEisOffline As String
    Dim FileType_All As String
    Dim FileType_Music As String
    Dim FileType_Video As String
    Dim FileType_Image As String
    Dim FileType_Documents As String
    Dim Search_in_progress As String
    Dim No_results_found As String

    Dim ColumnHeader_download_user As String
    Dim ColumnHeader_download_title As String
    Dim ColumnHeader_download_speed As String
    Dim ColumnHeader_download_percent As String
    Dim ColumnHeader_download_status As String
    Dim Button_download_remove As String
    Dim Button_opendlfolder As String

    Dim Label_favorites As String
    Dim Label_favoritesdesc As String
    Dim Button_favorites_remove As String
    Dim Label_blacklist As String
    Dim Label_blacklistdesc As String
    Dim Button_blacklist_remove As String

    Dim Label_songlists As String
    Dim ColumnHeader_User As String
    Dim ColumnHeader_Status As String
    Dim ColumnHeader_Songs As String
    Dim ColumnHeader_Date As String
    Dim ColumnHeader_Size As String
    Dim ColumnHeader_Channel As String
    Dim ColumnHeader_Description As String
    Dim Button_songlists_view As String
    Dim Button_songlists_view_download As String
    Dim Button_songlists_update As String
    Dim Button_songlists_remove As String
    Dim SongList_Online As String
    Dim SongList_Offline As String

    Dim CheckBox_ShowAllText As String
    Dim CheckBox_dontscroll As String
    Dim Label_CMD As String
    Dim Button_sendconsolecommand As String


    Dim Node_general As String
    Dim Node_interface As String
    Dim Node_servers As String
    Dim Node_channels As String
    Dim Node_log As String
    Dim Node_about As String

    Dim Label_general As String
    Dim GroupBox_SearchMethod As String
    Dim RadioButton_SearchNormal As String
    Dim RadioButton_SearchCSE As String
    Dim Label_searchhistorynumber As String
    Dim Button_clearsearchhistory As String
    Dim CheckBox_sortservers As String
    Dim Label_downloaddir As String
    Dim Button_downloaddir_browse As String
    Dim CheckBox_clearsong As String
    Dim CheckBox_externalplayer As String
    Dim Button_externalplayer_browse As String
    Dim Browse_Download_dir As String
    Dim Browse_External_player As String
    Dim CheckBox_convertunderscore As String
    Dim Button_restoredefault As String
    Dim CheckBox_Log As String
    Dim CheckBox_AutoUpdate As String
    Dim Button_SearchForUpdate As String
    Dim CheckBox_Resume As String

    Dim Label_interface As String
    Dim Label_language As String
    Dim GroupBox_InterfaceColors As String
    Dim Label_InterfaceColor As String
    Dim Label_FontSample As String
    Dim Label_RequestedSample As String
    Dim Button_ColorSave As String
    Dim Button_ColorLoad As String
    Dim Button_RestoreColors As String
    Dim CheckBox_playsounds As String
    Dim CheckBox_quitconfirmation As String
    Dim CheckBox_DownloadTab As String
    Dim CheckBox_AlbumArt As String

    Dim Label_servers As String
    Dim Button_moveup_servers As String
    Dim Button_movedown_servers As String
    Dim Button_edit_servers As String
    Dim ColumnHeader_servers_name As String
    Dim ColumnHeader_servers_port As String

    Dim Label_channels As String
    Dim ColumnHeader_channels_name As String
    Dim Button_moveup_channels As String
    Dim Button_movedown_channels As String
    Dim Button_edit_channels As String

    Dim Label_Log As String
    Dim ColumnHeader_log_date As String
    Dim ColumnHeader_log_user As String
    Dim ColumnHeader_log_event As String
    Dim Button_FindLog As String
    Dim Button_ClearLog As String

    Dim Label_about As String
    Dim Label_version As String
    Dim Label_news As String
    Dim RichTextBox_news As String

    Dim ToolStripStatusLabel_server As String
    Dim ToolStripStatusLabel_serverstatus_Disconnected As String
    Dim ToolStripStatusLabel_serverstatus_Connecting As String
    Dim ToolStripStatusLabel_serverstatus_Connected As String
    Dim ToolStripStatusLabel_Channel As String
    Dim Channel_Unavailable As String

    'Search Results contextual menu
    Dim Context_Download As String
    Dim Context_MarkAsUnrequested As String
    Dim Context_Add_Favorites As String
    Dim Context_Remove_Favorites As String
    Dim Context_Add_Blacklist As String
    Dim Context_SongList As String
    Dim Context_Play As String
    Dim Context_PlayAll As String
    Dim Context_RemoveAndDeleteFile As String
    Dim Context_Connect_Next_Server As String
    Dim Context_View_server_list As String

    'Download messages
    Dim Download_unable_to_connect_passive As String
    Dim Download_unable_to_connect As String
    Dim Download_request_denied As String
    Dim Download_requested As String
    Dim Download_queued As String
    Dim Download_downloading As String
    Dim Download_completed As String
    Dim Download_fileexists As String
    Dim Download_user_offline As String

    'Update form
    Dim Update_Title As String
    Dim Update_Status As String
    Dim TextBox_Update_SearchingForUpdate As String
    Dim TextBox_Update_NewVersion As String
    Dim TextBox_Update_NoUpdate As String
    Dim TextBox_Update_Error As String
    Dim TextBox_Update_Downloading As String
    Dim TextBox_Update_ReadyToInstall As String
    Dim Button_Update_SearchForUpdate As String
    Dim Button_Update_Download As String
    Dim Button_Update_Install As String
    Dim Button_Update_Close As String

    'News form
    Dim News_Title As String
    Dim Label_newversion As String
    Dim Label_News_Whatsnew As String

    'Events log
    Dim Log_Search As String
    Dim Log_File_Requested As String
    Dim Log_File_Incoming As String
    Dim Log_File_Completed As String
    Dim Log_File_Unable_To_Connect As String
    Dim Log_File_Exists As String
    Dim Log_Server_Connecting As String
    Dim Log_Server_Connected As String
    Dim Log_Server_Disconnected As String
    Dim Log_CSE_Connected As String
    Dim Log_CSE_Offline As String

    'Messages
    Dim Quit_Confirmation_Messsage As String
    Dim Clear_History_Message As String
    Dim Restore_Default_Message As String
    Dim SongList As String

End Structure

''' <summary>
''' One row of search output. Size, Quality and Queue are text, while Download_File keeps QueuePos
''' as Integer and Filesize as Long, so carrying a result into a download needs a conversion from
''' text to number.
''' </summary>
Public Structure Search_Results
    Dim Username As String
    Dim Title As String
    Dim Size As String
    Dim Quality As String
    Dim Queue As String
    Dim Channel As String
    Dim Filter_Found As Boolean 'actual results which fit the filter
    ''' <summary>
    ''' A Boolean here, but a String in Download_File, so the two fields cannot be assigned to each
    ''' other directly.
    ''' </summary>
    Dim Requested As Boolean
    Dim IsFavorite As Boolean
    Dim IsBlacklisted As Boolean
    ''' <summary>
    ''' A reference, so copying the row shares the same Bitmap rather than duplicating the image.
    ''' </summary>
    Dim AlbumArt As Bitmap
    Dim FileType As Integer
End Structure

''' <summary>
''' Server name and port are both kept as text, so the port must be converted before it can be used
''' as a number.
''' </summary>
Public Structure Server_list
    Dim name As String
    Dim port As String
End Structure
