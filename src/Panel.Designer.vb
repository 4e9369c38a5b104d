Partial Class Panel
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Panel))
        Dim Node_general As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("General")
        Dim Node_interface As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Interface")
        Dim Node_servers As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Servers")
        Dim Node_channels As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Channels")
        Dim Node_log As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log")
        Dim Node_about As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("About")
        Me.TabControl_main = New System.Windows.Forms.TabControl
        Me.TabPage_search = New System.Windows.Forms.TabPage
        Me.Panel_SplitSearch = New System.Windows.Forms.Panel
        Me.PictureBox_AlbumArt = New System.Windows.Forms.PictureBox
        Me.TabControl_Results = New System.Windows.Forms.TabControl
        Me.Button_Search = New System.Windows.Forms.Button
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox
        Me.ComboBox_FileType = New System.Windows.Forms.ComboBox
        Me.PictureBox_mag = New System.Windows.Forms.PictureBox
        Me.Label_CSEisOffline = New System.Windows.Forms.Label
        Me.ComboBox_search = New System.Windows.Forms.ComboBox
        Me.TextBox_filter = New System.Windows.Forms.TextBox
        Me.Button_download = New System.Windows.Forms.Button
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.RectangleShape_search = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.TabPage_download = New System.Windows.Forms.TabPage
        Me.PictureBox_Download = New System.Windows.Forms.PictureBox
        Me.Label_Downloads = New System.Windows.Forms.Label
        Me.AxWindowsMediaPlayer = New AxWMPLib.AxWindowsMediaPlayer
        Me.Button_opendlfolder = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button_download_remove = New System.Windows.Forms.Button
        Me.TabPage_lists = New System.Windows.Forms.TabPage
        Me.Label_blacklistdesc = New System.Windows.Forms.Label
        Me.Label_favoritesdesc = New System.Windows.Forms.Label
        Me.Button_songlists_update = New System.Windows.Forms.Button
        Me.Button_songlists_view = New System.Windows.Forms.Button
        Me.Button_songlists_remove = New System.Windows.Forms.Button
        Me.Label_songlists = New System.Windows.Forms.Label
        Me.ListView_songlists = New System.Windows.Forms.ListView
        Me.ColumnHeader_User = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Status = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Songs = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Date = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Size = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Channel = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_Description = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Button_blacklist_remove = New System.Windows.Forms.Button
        Me.Button_favorites_remove = New System.Windows.Forms.Button
        Me.ListBox_Blacklist = New System.Windows.Forms.ListBox
        Me.ListBox_Favorites = New System.Windows.Forms.ListBox
        Me.Label_blacklist = New System.Windows.Forms.Label
        Me.Label_favorites = New System.Windows.Forms.Label
        Me.TabPage_console = New System.Windows.Forms.TabPage
        Me.CheckBox_ShowAllText = New System.Windows.Forms.CheckBox
        Me.Label_CMD = New System.Windows.Forms.Label
        Me.CheckBox_dontscroll = New System.Windows.Forms.CheckBox
        Me.RichTextBox_console = New System.Windows.Forms.RichTextBox
        Me.Console_typetext = New System.Windows.Forms.TextBox
        Me.Button_sendconsolecommand = New System.Windows.Forms.Button
        Me.TabPage_options = New System.Windows.Forms.TabPage
        Me.TreeView_options = New System.Windows.Forms.TreeView
        Me.Panel_about = New System.Windows.Forms.Panel
        Me.Label_about = New System.Windows.Forms.Label
        Me.LinkLabel_Homepage = New System.Windows.Forms.LinkLabel
        Me.RichTextBox_news = New System.Windows.Forms.RichTextBox
        Me.Label_news = New System.Windows.Forms.Label
        Me.Label_version = New System.Windows.Forms.Label
        Me.PictureBox_about = New System.Windows.Forms.PictureBox
        Me.Panel_channels = New System.Windows.Forms.Panel
        Me.Button_edit_channels = New System.Windows.Forms.Button
        Me.Button_movedown_channels = New System.Windows.Forms.Button
        Me.Button_moveup_channels = New System.Windows.Forms.Button
        Me.Label_channels = New System.Windows.Forms.Label
        Me.ListView_channels = New System.Windows.Forms.ListView
        Me.ColumnHeader_channels_name = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Panel_servers = New System.Windows.Forms.Panel
        Me.Button_Connect = New System.Windows.Forms.Button
        Me.Button_edit_servers = New System.Windows.Forms.Button
        Me.Button_movedown_servers = New System.Windows.Forms.Button
        Me.Button_moveup_servers = New System.Windows.Forms.Button
        Me.ListView_servers = New System.Windows.Forms.ListView
        Me.ColumnHeader_servers_name = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader_servers_port = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Label_servers = New System.Windows.Forms.Label
        Me.Panel_Interface = New System.Windows.Forms.Panel
        Me.CheckBox_AlbumArt = New System.Windows.Forms.CheckBox
        Me.GroupBox_InterfaceColors = New System.Windows.Forms.GroupBox
        Me.Button_ColorLoad = New System.Windows.Forms.Button
        Me.Button_ColorSave = New System.Windows.Forms.Button
        Me.Button_RestoreColors = New System.Windows.Forms.Button
        Me.Label_InterfaceColor = New System.Windows.Forms.Label
        Me.Label_FontSample = New System.Windows.Forms.Label
        Me.Label_RequestedSample = New System.Windows.Forms.Label
        Me.CheckBox_DownloadTab = New System.Windows.Forms.CheckBox
        Me.CheckBox_quitconfirmation = New System.Windows.Forms.CheckBox
        Me.CheckBox_playsounds = New System.Windows.Forms.CheckBox
        Me.Label_language = New System.Windows.Forms.Label
        Me.ComboBox_language = New System.Windows.Forms.ComboBox
        Me.Label_Interface = New System.Windows.Forms.Label
        Me.Panel_general = New System.Windows.Forms.Panel
        Me.CheckBox_Resume = New System.Windows.Forms.CheckBox
        Me.CheckBox_Log = New System.Windows.Forms.CheckBox
        Me.Button_SearchForUpdate = New System.Windows.Forms.Button
        Me.CheckBox_AutoUpdate = New System.Windows.Forms.CheckBox
        Me.GroupBox_SearchMethod = New System.Windows.Forms.GroupBox
        Me.RadioButton_SearchCSE = New System.Windows.Forms.RadioButton
        Me.RadioButton_SearchNormal = New System.Windows.Forms.RadioButton
        Me.Button_restoredefault = New System.Windows.Forms.Button
        Me.CheckBox_convertunderscore = New System.Windows.Forms.CheckBox
        Me.Button_clearsearchhistory = New System.Windows.Forms.Button
        Me.ComboBox_searchhistorynumber = New System.Windows.Forms.ComboBox
        Me.Button_externalplayer_browse = New System.Windows.Forms.Button
        Me.TextBox_externalplayer = New System.Windows.Forms.TextBox
        Me.CheckBox_externalplayer = New System.Windows.Forms.CheckBox
        Me.CheckBox_clearsong = New System.Windows.Forms.CheckBox
        Me.TextBox_downloaddir = New System.Windows.Forms.TextBox
        Me.Label_downloaddir = New System.Windows.Forms.Label
        Me.Button_downloaddir_browse = New System.Windows.Forms.Button
        Me.Label_searchhistorynumber = New System.Windows.Forms.Label
        Me.CheckBox_sortservers = New System.Windows.Forms.CheckBox
        Me.Label_general = New System.Windows.Forms.Label
        Me.Panel_Log = New System.Windows.Forms.Panel
        Me.Button_FindLog = New System.Windows.Forms.Button
        Me.TextBox_FindLog = New System.Windows.Forms.TextBox
        Me.Button_ClearLog = New System.Windows.Forms.Button
        Me.Label_Log = New System.Windows.Forms.Label
        Me.Timer_idle = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_download = New System.Windows.Forms.Timer(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel_server = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel_servername = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel_serverstatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel_Channel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripDropDownButton_Channel = New System.Windows.Forms.ToolStripDropDownButton
        Me.Timer_serverconnect = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_LastSearch = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip_Results = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_Download = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_MarkAsUnrequested = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem_AddToFavorites = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_AddToBlacklist = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_SongList = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip_Downloads = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_Play = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_PlayAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem_Remove = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_RemoveAndDeleteFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem_AddToFavorites2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_AddToBlacklist2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_SongList2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageListFavorites = New System.Windows.Forms.ImageList(Me.components)
        Me.BackgroundWorker_DCCchat = New System.ComponentModel.BackgroundWorker
        Me.Timer_DCCchat = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_LastRequest = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_DrawX = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_QueueInfo = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip_Server = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_ConnectToNextServer = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_ViewServerList = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorker_AlbumArt = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker_splitter = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker_songlists = New System.ComponentModel.BackgroundWorker
        Me.Timer_Filter = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker_Filter = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker_Update = New System.ComponentModel.BackgroundWorker
        Me.Timer_DCCchat_pause = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_ConnectDelayed = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl_main.SuspendLayout()
        Me.TabPage_search.SuspendLayout()
        CType(Me.PictureBox_AlbumArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_mag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_download.SuspendLayout()
        CType(Me.PictureBox_Download, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWindowsMediaPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_lists.SuspendLayout()
        Me.TabPage_console.SuspendLayout()
        Me.TabPage_options.SuspendLayout()
        Me.Panel_about.SuspendLayout()
        CType(Me.PictureBox_about, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_channels.SuspendLayout()
        Me.Panel_servers.SuspendLayout()
        Me.Panel_Interface.SuspendLayout()
        Me.GroupBox_InterfaceColors.SuspendLayout()
        Me.Panel_general.SuspendLayout()
        Me.GroupBox_SearchMethod.SuspendLayout()
        Me.Panel_Log.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip_Results.SuspendLayout()
        Me.ContextMenuStrip_Downloads.SuspendLayout()
        Me.ContextMenuStrip_Server.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl_main
        '
        Me.TabControl_main.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl_main.Controls.Add(Me.TabPage_search)
        Me.TabControl_main.Controls.Add(Me.TabPage_download)
        Me.TabControl_main.Controls.Add(Me.TabPage_lists)
        Me.TabControl_main.Controls.Add(Me.TabPage_console)
        Me.TabControl_main.Controls.Add(Me.TabPage_options)
        Me.TabControl_main.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl_main.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.TabControl_main.HotTrack = True
        Me.TabControl_main.ImageList = Me.ImageList1
        Me.TabControl_main.ItemSize = New System.Drawing.Size(46, 25)
        Me.TabControl_main.Location = New System.Drawing.Point(0, 2)
        Me.TabControl_main.Name = "TabControl_main"
        Me.TabControl_main.Padding = New System.Drawing.Point(20, 3)
        Me.TabControl_main.SelectedIndex = 0
        Me.TabControl_main.Size = New System.Drawing.Size(986, 639)
        Me.TabControl_main.TabIndex = 0
        '
        'TabPage_search
        '
        Me.TabPage_search.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage_search.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage_search.Controls.Add(Me.Panel_SplitSearch)
        Me.TabPage_search.Controls.Add(Me.PictureBox_AlbumArt)
        Me.TabPage_search.Controls.Add(Me.TabControl_Results)
        Me.TabPage_search.Controls.Add(Me.Button_Search)
        Me.TabPage_search.Controls.Add(Me.PictureBox_Logo)
        Me.TabPage_search.Controls.Add(Me.ComboBox_FileType)
        Me.TabPage_search.Controls.Add(Me.PictureBox_mag)
        Me.TabPage_search.Controls.Add(Me.Label_CSEisOffline)
        Me.TabPage_search.Controls.Add(Me.ComboBox_search)
        Me.TabPage_search.Controls.Add(Me.TextBox_filter)
        Me.TabPage_search.Controls.Add(Me.Button_download)
        Me.TabPage_search.Controls.Add(Me.ShapeContainer1)
        Me.TabPage_search.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage_search.ForeColor = System.Drawing.Color.Black
        Me.TabPage_search.ImageIndex = 0
        Me.TabPage_search.Location = New System.Drawing.Point(4, 29)
        Me.TabPage_search.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage_search.Name = "TabPage_search"
        Me.TabPage_search.Size = New System.Drawing.Size(978, 606)
        Me.TabPage_search.TabIndex = 0
        Me.TabPage_search.Text = "Search"
        '
        'Panel_SplitSearch
        '
        Me.Panel_SplitSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_SplitSearch.BackColor = System.Drawing.Color.Transparent
        Me.Panel_SplitSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel_SplitSearch.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.Panel_SplitSearch.Location = New System.Drawing.Point(-1, 575)
        Me.Panel_SplitSearch.Name = "Panel_SplitSearch"
        Me.Panel_SplitSearch.Size = New System.Drawing.Size(979, 4)
        Me.Panel_SplitSearch.TabIndex = 11
        Me.Panel_SplitSearch.Visible = False
        '
        'PictureBox_AlbumArt
        '
        Me.PictureBox_AlbumArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_AlbumArt.BackColor = System.Drawing.Color.Black
        Me.PictureBox_AlbumArt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_AlbumArt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_AlbumArt.Image = My.Resources.Resources.no_album_art
        Me.PictureBox_AlbumArt.Location = New System.Drawing.Point(34, 3)
        Me.PictureBox_AlbumArt.Name = "PictureBox_AlbumArt"
        Me.PictureBox_AlbumArt.Size = New System.Drawing.Size(175, 175)
        Me.PictureBox_AlbumArt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_AlbumArt.TabIndex = 17
        Me.PictureBox_AlbumArt.TabStop = False
        Me.PictureBox_AlbumArt.Visible = False
        '
        'TabControl_Results
        '
        Me.TabControl_Results.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl_Results.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.TabControl_Results.ItemSize = New System.Drawing.Size(0, 20)
        Me.TabControl_Results.Location = New System.Drawing.Point(0, 53)
        Me.TabControl_Results.MinimumSize = New System.Drawing.Size(1, 100)
        Me.TabControl_Results.Name = "TabControl_Results"
        Me.TabControl_Results.Padding = New System.Drawing.Point(20, 3)
        Me.TabControl_Results.SelectedIndex = 0
        Me.TabControl_Results.Size = New System.Drawing.Size(975, 516)
        Me.TabControl_Results.TabIndex = 13
        '
        'Button_Search
        '
        Me.Button_Search.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button_Search.BackColor = System.Drawing.Color.LightGray
        Me.Button_Search.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_Search.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Search.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Search.Enabled = False
        Me.Button_Search.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Search.Location = New System.Drawing.Point(566, 18)
        Me.Button_Search.Name = "Button_Search"
        Me.Button_Search.Size = New System.Drawing.Size(144, 28)
        Me.Button_Search.TabIndex = 12
        Me.Button_Search.Text = "Search"
        Me.Button_Search.UseVisualStyleBackColor = False
        '
        'PictureBox_Logo
        '
        Me.PictureBox_Logo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Logo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Logo.Image = My.Resources.Resources.Evvibexlogo
        Me.PictureBox_Logo.Location = New System.Drawing.Point(793, -6)
        Me.PictureBox_Logo.Name = "PictureBox_Logo"
        Me.PictureBox_Logo.Size = New System.Drawing.Size(194, 61)
        Me.PictureBox_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Logo.TabIndex = 9
        Me.PictureBox_Logo.TabStop = False
        '
        'ComboBox_FileType
        '
        Me.ComboBox_FileType.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ComboBox_FileType.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox_FileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_FileType.DropDownWidth = 131
        Me.ComboBox_FileType.Enabled = False
        Me.ComboBox_FileType.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.ComboBox_FileType.FormattingEnabled = True
        Me.ComboBox_FileType.ItemHeight = 18
        Me.ComboBox_FileType.Location = New System.Drawing.Point(566, 19)
        Me.ComboBox_FileType.Name = "ComboBox_FileType"
        Me.ComboBox_FileType.Size = New System.Drawing.Size(159, 26)
        Me.ComboBox_FileType.TabIndex = 18
        '
        'PictureBox_mag
        '
        Me.PictureBox_mag.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox_mag.BackColor = System.Drawing.Color.White
        Me.PictureBox_mag.Image = My.Resources.Resources.search
        Me.PictureBox_mag.Location = New System.Drawing.Point(263, 20)
        Me.PictureBox_mag.Name = "PictureBox_mag"
        Me.PictureBox_mag.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox_mag.TabIndex = 16
        Me.PictureBox_mag.TabStop = False
        '
        'Label_CSEisOffline
        '
        Me.Label_CSEisOffline.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_CSEisOffline.BackColor = System.Drawing.Color.Transparent
        Me.Label_CSEisOffline.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Label_CSEisOffline.ForeColor = System.Drawing.Color.Red
        Me.Label_CSEisOffline.Location = New System.Drawing.Point(161, 3)
        Me.Label_CSEisOffline.Name = "Label_CSEisOffline"
        Me.Label_CSEisOffline.Size = New System.Drawing.Size(664, 13)
        Me.Label_CSEisOffline.TabIndex = 15
        Me.Label_CSEisOffline.Text = "CSE search is temporary unavalable, switching to Normal mode for this session..." & _
            ""
        Me.Label_CSEisOffline.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label_CSEisOffline.Visible = False
        '
        'ComboBox_search
        '
        Me.ComboBox_search.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ComboBox_search.BackColor = System.Drawing.Color.White
        Me.ComboBox_search.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_search.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_search.ForeColor = System.Drawing.Color.Gray
        Me.ComboBox_search.FormattingEnabled = True
        Me.ComboBox_search.ItemHeight = 15
        Me.ComboBox_search.Location = New System.Drawing.Point(288, 21)
        Me.ComboBox_search.Name = "ComboBox_search"
        Me.ComboBox_search.Size = New System.Drawing.Size(277, 23)
        Me.ComboBox_search.TabIndex = 1
        Me.ComboBox_search.Text = "Type in artist or song name..."
        '
        'TextBox_filter
        '
        Me.TextBox_filter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_filter.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_filter.ForeColor = System.Drawing.Color.Gray
        Me.TextBox_filter.Location = New System.Drawing.Point(-4, 575)
        Me.TextBox_filter.Name = "TextBox_filter"
        Me.TextBox_filter.Size = New System.Drawing.Size(255, 23)
        Me.TextBox_filter.TabIndex = 10
        Me.TextBox_filter.Text = "Filter your search..."
        '
        'Button_download
        '
        Me.Button_download.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_download.AutoSize = True
        Me.Button_download.BackColor = System.Drawing.Color.LightGray
        Me.Button_download.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_download.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_download.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_download.Enabled = False
        Me.Button_download.FlatAppearance.BorderSize = 2
        Me.Button_download.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_download.Location = New System.Drawing.Point(745, 575)
        Me.Button_download.Name = "Button_download"
        Me.Button_download.Size = New System.Drawing.Size(230, 27)
        Me.Button_download.TabIndex = 6
        Me.Button_download.Text = "Download"
        Me.Button_download.UseVisualStyleBackColor = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape_search})
        Me.ShapeContainer1.Size = New System.Drawing.Size(978, 606)
        Me.ShapeContainer1.TabIndex = 14
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape_search
        '
        Me.RectangleShape_search.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RectangleShape_search.BackColor = System.Drawing.Color.White
        Me.RectangleShape_search.BorderColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.RectangleShape_search.FillColor = System.Drawing.Color.White
        Me.RectangleShape_search.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.RectangleShape_search.Location = New System.Drawing.Point(262, 19)
        Me.RectangleShape_search.Name = "RectangleShape1"
        Me.RectangleShape_search.Size = New System.Drawing.Size(303, 25)
        '
        'TabPage_download
        '
        Me.TabPage_download.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage_download.Controls.Add(Me.PictureBox_Download)
        Me.TabPage_download.Controls.Add(Me.Label_Downloads)
        Me.TabPage_download.Controls.Add(Me.AxWindowsMediaPlayer)
        Me.TabPage_download.Controls.Add(Me.Button_opendlfolder)
        Me.TabPage_download.Controls.Add(Me.Button_download_remove)
        Me.TabPage_download.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage_download.ForeColor = System.Drawing.Color.Black
        Me.TabPage_download.ImageIndex = 1
        Me.TabPage_download.Location = New System.Drawing.Point(4, 29)
        Me.TabPage_download.Name = "TabPage_download"
        Me.TabPage_download.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_download.Size = New System.Drawing.Size(978, 606)
        Me.TabPage_download.TabIndex = 1
        Me.TabPage_download.Text = "Download"
        '
        'PictureBox_Download
        '
        Me.PictureBox_Download.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_Download.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Download.Image = My.Resources.Resources.download
        Me.PictureBox_Download.Location = New System.Drawing.Point(759, 0)
        Me.PictureBox_Download.Name = "PictureBox_Download"
        Me.PictureBox_Download.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox_Download.TabIndex = 10
        Me.PictureBox_Download.TabStop = False
        Me.PictureBox_Download.Visible = False
        '
        'Label_Downloads
        '
        Me.Label_Downloads.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_Downloads.AutoSize = True
        Me.Label_Downloads.BackColor = System.Drawing.Color.Transparent
        Me.Label_Downloads.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label_Downloads.Location = New System.Drawing.Point(789, -15)
        Me.Label_Downloads.Name = "Label_Downloads"
        Me.Label_Downloads.Size = New System.Drawing.Size(84, 18)
        Me.Label_Downloads.TabIndex = 9
        Me.Label_Downloads.Text = "Downloads :"
        Me.Label_Downloads.Visible = False
        '
        'AxWindowsMediaPlayer
        '
        Me.AxWindowsMediaPlayer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.AxWindowsMediaPlayer.Enabled = True
        Me.AxWindowsMediaPlayer.Location = New System.Drawing.Point(385, 557)
        Me.AxWindowsMediaPlayer.Name = "AxWindowsMediaPlayer"
        Me.AxWindowsMediaPlayer.OcxState = CType(resources.GetObject("AxWindowsMediaPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWindowsMediaPlayer.Size = New System.Drawing.Size(213, 45)
        Me.AxWindowsMediaPlayer.TabIndex = 5
        Me.AxWindowsMediaPlayer.Visible = False
        '
        'Button_opendlfolder
        '
        Me.Button_opendlfolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_opendlfolder.BackColor = System.Drawing.Color.LightBlue
        Me.Button_opendlfolder.BackgroundImage = My.Resources.Resources.button
        Me.Button_opendlfolder.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_opendlfolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_opendlfolder.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_opendlfolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_opendlfolder.ImageIndex = 4
        Me.Button_opendlfolder.ImageList = Me.ImageList1
        Me.Button_opendlfolder.Location = New System.Drawing.Point(3, 575)
        Me.Button_opendlfolder.Name = "Button_opendlfolder"
        Me.Button_opendlfolder.Size = New System.Drawing.Size(230, 27)
        Me.Button_opendlfolder.TabIndex = 6
        Me.Button_opendlfolder.Text = "Open Download Folder"
        Me.Button_opendlfolder.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Search.png")
        Me.ImageList1.Images.SetKeyName(1, "Download.png")
        Me.ImageList1.Images.SetKeyName(2, "Console.png")
        Me.ImageList1.Images.SetKeyName(3, "Options.png")
        Me.ImageList1.Images.SetKeyName(4, "folder_music.png")
        Me.ImageList1.Images.SetKeyName(5, "songlist.png")
        '
        'Button_download_remove
        '
        Me.Button_download_remove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_download_remove.AutoSize = True
        Me.Button_download_remove.BackColor = System.Drawing.Color.LightGray
        Me.Button_download_remove.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_download_remove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_download_remove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_download_remove.Enabled = False
        Me.Button_download_remove.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_download_remove.Location = New System.Drawing.Point(745, 575)
        Me.Button_download_remove.Name = "Button_download_remove"
        Me.Button_download_remove.Size = New System.Drawing.Size(230, 27)
        Me.Button_download_remove.TabIndex = 2
        Me.Button_download_remove.Text = "Remove Song"
        Me.Button_download_remove.UseVisualStyleBackColor = False
        '
        'TabPage_lists
        '
        Me.TabPage_lists.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage_lists.Controls.Add(Me.Label_blacklistdesc)
        Me.TabPage_lists.Controls.Add(Me.Label_favoritesdesc)
        Me.TabPage_lists.Controls.Add(Me.Button_songlists_update)
        Me.TabPage_lists.Controls.Add(Me.Button_songlists_view)
        Me.TabPage_lists.Controls.Add(Me.Button_songlists_remove)
        Me.TabPage_lists.Controls.Add(Me.Label_songlists)
        Me.TabPage_lists.Controls.Add(Me.ListView_songlists)
        Me.TabPage_lists.Controls.Add(Me.Button_blacklist_remove)
        Me.TabPage_lists.Controls.Add(Me.Button_favorites_remove)
        Me.TabPage_lists.Controls.Add(Me.ListBox_Blacklist)
        Me.TabPage_lists.Controls.Add(Me.ListBox_Favorites)
        Me.TabPage_lists.Controls.Add(Me.Label_blacklist)
        Me.TabPage_lists.Controls.Add(Me.Label_favorites)
        Me.TabPage_lists.ForeColor = System.Drawing.Color.Black
        Me.TabPage_lists.ImageIndex = 5
        Me.TabPage_lists.Location = New System.Drawing.Point(4, 29)
        Me.TabPage_lists.Name = "TabPage_lists"
        Me.TabPage_lists.Size = New System.Drawing.Size(978, 606)
        Me.TabPage_lists.TabIndex = 4
        Me.TabPage_lists.Text = "Lists"
        '
        'Label_blacklistdesc
        '
        Me.Label_blacklistdesc.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label_blacklistdesc.BackColor = System.Drawing.Color.Transparent
        Me.Label_blacklistdesc.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Label_blacklistdesc.Location = New System.Drawing.Point(496, 365)
        Me.Label_blacklistdesc.Name = "Label_blacklistdesc"
        Me.Label_blacklistdesc.Size = New System.Drawing.Size(228, 55)
        Me.Label_blacklistdesc.TabIndex = 30
        Me.Label_blacklistdesc.Text = "The following users will be automatically removed from results while searching fo" & _
            "r a song."
        '
        'Label_favoritesdesc
        '
        Me.Label_favoritesdesc.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label_favoritesdesc.BackColor = System.Drawing.Color.Transparent
        Me.Label_favoritesdesc.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Label_favoritesdesc.Location = New System.Drawing.Point(245, 365)
        Me.Label_favoritesdesc.Name = "Label_favoritesdesc"
        Me.Label_favoritesdesc.Size = New System.Drawing.Size(228, 55)
        Me.Label_favoritesdesc.TabIndex = 29
        Me.Label_favoritesdesc.Text = "The following users will be identified by a star while searching for a song."
        '
        'Button_songlists_update
        '
        Me.Button_songlists_update.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_songlists_update.BackColor = System.Drawing.Color.LightGray
        Me.Button_songlists_update.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_songlists_update.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_songlists_update.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_songlists_update.Enabled = False
        Me.Button_songlists_update.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_songlists_update.ForeColor = System.Drawing.Color.Black
        Me.Button_songlists_update.Location = New System.Drawing.Point(109, 290)
        Me.Button_songlists_update.Name = "Button_songlists_update"
        Me.Button_songlists_update.Size = New System.Drawing.Size(100, 27)
        Me.Button_songlists_update.TabIndex = 28
        Me.Button_songlists_update.Text = "Update"
        Me.Button_songlists_update.UseVisualStyleBackColor = False
        '
        'Button_songlists_view
        '
        Me.Button_songlists_view.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_songlists_view.BackColor = System.Drawing.Color.LightGray
        Me.Button_songlists_view.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_songlists_view.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_songlists_view.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_songlists_view.Enabled = False
        Me.Button_songlists_view.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_songlists_view.ForeColor = System.Drawing.Color.Black
        Me.Button_songlists_view.Location = New System.Drawing.Point(3, 290)
        Me.Button_songlists_view.Name = "Button_songlists_view"
        Me.Button_songlists_view.Size = New System.Drawing.Size(100, 27)
        Me.Button_songlists_view.TabIndex = 27
        Me.Button_songlists_view.Text = "View"
        Me.Button_songlists_view.UseVisualStyleBackColor = False
        '
        'Button_songlists_remove
        '
        Me.Button_songlists_remove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_songlists_remove.BackColor = System.Drawing.Color.LightGray
        Me.Button_songlists_remove.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_songlists_remove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_songlists_remove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_songlists_remove.Enabled = False
        Me.Button_songlists_remove.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_songlists_remove.ForeColor = System.Drawing.Color.Black
        Me.Button_songlists_remove.Location = New System.Drawing.Point(215, 290)
        Me.Button_songlists_remove.Name = "Button_songlists_remove"
        Me.Button_songlists_remove.Size = New System.Drawing.Size(100, 27)
        Me.Button_songlists_remove.TabIndex = 26
        Me.Button_songlists_remove.Text = "Remove"
        Me.Button_songlists_remove.UseVisualStyleBackColor = False
        '
        'Label_songlists
        '
        Me.Label_songlists.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_songlists.BackColor = System.Drawing.Color.Silver
        Me.Label_songlists.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_songlists.ForeColor = System.Drawing.Color.Black
        Me.Label_songlists.Image = My.Resources.Resources.songlist
        Me.Label_songlists.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label_songlists.Location = New System.Drawing.Point(0, 0)
        Me.Label_songlists.Name = "Label_songlists"
        Me.Label_songlists.Size = New System.Drawing.Size(978, 28)
        Me.Label_songlists.TabIndex = 25
        Me.Label_songlists.Text = "Songs Lists"
        Me.Label_songlists.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListView_songlists
        '
        Me.ListView_songlists.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView_songlists.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_User, Me.ColumnHeader_Status, Me.ColumnHeader_Songs, Me.ColumnHeader_Date, Me.ColumnHeader_Size, Me.ColumnHeader_Channel, Me.ColumnHeader_Description})
        Me.ListView_songlists.FullRowSelect = True
        Me.ListView_songlists.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView_songlists.HideSelection = False
        Me.ListView_songlists.Location = New System.Drawing.Point(0, 28)
        Me.ListView_songlists.MultiSelect = False
        Me.ListView_songlists.Name = "ListView_songlists"
        Me.ListView_songlists.ShowItemToolTips = True
        Me.ListView_songlists.Size = New System.Drawing.Size(978, 256)
        Me.ListView_songlists.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView_songlists.TabIndex = 24
        Me.ListView_songlists.UseCompatibleStateImageBehavior = False
        Me.ListView_songlists.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_User
        '
        Me.ColumnHeader_User.Text = "User"
        Me.ColumnHeader_User.Width = 114
        '
        'ColumnHeader_Status
        '
        Me.ColumnHeader_Status.Text = "User status"
        Me.ColumnHeader_Status.Width = 102
        '
        'ColumnHeader_Songs
        '
        Me.ColumnHeader_Songs.Text = "Songs"
        Me.ColumnHeader_Songs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader_Songs.Width = 106
        '
        'ColumnHeader_Date
        '
        Me.ColumnHeader_Date.DisplayIndex = 4
        Me.ColumnHeader_Date.Text = "Date"
        Me.ColumnHeader_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader_Date.Width = 139
        '
        'ColumnHeader_Size
        '
        Me.ColumnHeader_Size.DisplayIndex = 5
        Me.ColumnHeader_Size.Text = "Size"
        Me.ColumnHeader_Size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader_Size.Width = 92
        '
        'ColumnHeader_Channel
        '
        Me.ColumnHeader_Channel.DisplayIndex = 6
        Me.ColumnHeader_Channel.Text = "Channel"
        Me.ColumnHeader_Channel.Width = 0
        '
        'ColumnHeader_Description
        '
        Me.ColumnHeader_Description.DisplayIndex = 3
        Me.ColumnHeader_Description.Text = "Description"
        Me.ColumnHeader_Description.Width = 402
        '
        'Button_blacklist_remove
        '
        Me.Button_blacklist_remove.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button_blacklist_remove.BackColor = System.Drawing.Color.LightBlue
        Me.Button_blacklist_remove.BackgroundImage = My.Resources.Resources.button
        Me.Button_blacklist_remove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_blacklist_remove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_blacklist_remove.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_blacklist_remove.ForeColor = System.Drawing.Color.Black
        Me.Button_blacklist_remove.Location = New System.Drawing.Point(496, 568)
        Me.Button_blacklist_remove.Name = "Button_blacklist_remove"
        Me.Button_blacklist_remove.Size = New System.Drawing.Size(75, 27)
        Me.Button_blacklist_remove.TabIndex = 23
        Me.Button_blacklist_remove.Text = "Remove"
        Me.Button_blacklist_remove.UseVisualStyleBackColor = False
        '
        'Button_favorites_remove
        '
        Me.Button_favorites_remove.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button_favorites_remove.BackColor = System.Drawing.Color.LightBlue
        Me.Button_favorites_remove.BackgroundImage = My.Resources.Resources.button
        Me.Button_favorites_remove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_favorites_remove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_favorites_remove.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_favorites_remove.ForeColor = System.Drawing.Color.Black
        Me.Button_favorites_remove.Location = New System.Drawing.Point(245, 568)
        Me.Button_favorites_remove.Name = "Button_favorites_remove"
        Me.Button_favorites_remove.Size = New System.Drawing.Size(75, 27)
        Me.Button_favorites_remove.TabIndex = 22
        Me.Button_favorites_remove.Text = "Remove"
        Me.Button_favorites_remove.UseVisualStyleBackColor = False
        '
        'ListBox_Blacklist
        '
        Me.ListBox_Blacklist.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ListBox_Blacklist.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ListBox_Blacklist.ForeColor = System.Drawing.Color.Red
        Me.ListBox_Blacklist.FormattingEnabled = True
        Me.ListBox_Blacklist.ItemHeight = 15
        Me.ListBox_Blacklist.Location = New System.Drawing.Point(496, 423)
        Me.ListBox_Blacklist.Name = "ListBox_Blacklist"
        Me.ListBox_Blacklist.ScrollAlwaysVisible = True
        Me.ListBox_Blacklist.Size = New System.Drawing.Size(228, 139)
        Me.ListBox_Blacklist.Sorted = True
        Me.ListBox_Blacklist.TabIndex = 21
        '
        'ListBox_Favorites
        '
        Me.ListBox_Favorites.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ListBox_Favorites.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ListBox_Favorites.ForeColor = System.Drawing.Color.Green
        Me.ListBox_Favorites.FormattingEnabled = True
        Me.ListBox_Favorites.ItemHeight = 15
        Me.ListBox_Favorites.Location = New System.Drawing.Point(245, 423)
        Me.ListBox_Favorites.Name = "ListBox_Favorites"
        Me.ListBox_Favorites.ScrollAlwaysVisible = True
        Me.ListBox_Favorites.Size = New System.Drawing.Size(228, 139)
        Me.ListBox_Favorites.Sorted = True
        Me.ListBox_Favorites.TabIndex = 20
        '
        'Label_blacklist
        '
        Me.Label_blacklist.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label_blacklist.BackColor = System.Drawing.Color.Silver
        Me.Label_blacklist.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_blacklist.ForeColor = System.Drawing.Color.Black
        Me.Label_blacklist.Image = My.Resources.Resources.blacklist
        Me.Label_blacklist.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label_blacklist.Location = New System.Drawing.Point(496, 330)
        Me.Label_blacklist.Name = "Label_blacklist"
        Me.Label_blacklist.Size = New System.Drawing.Size(228, 28)
        Me.Label_blacklist.TabIndex = 19
        Me.Label_blacklist.Text = "Blacklist"
        Me.Label_blacklist.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_favorites
        '
        Me.Label_favorites.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label_favorites.BackColor = System.Drawing.Color.Silver
        Me.Label_favorites.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_favorites.ForeColor = System.Drawing.Color.Black
        Me.Label_favorites.Image = My.Resources.Resources.star
        Me.Label_favorites.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label_favorites.Location = New System.Drawing.Point(245, 330)
        Me.Label_favorites.Name = "Label_favorites"
        Me.Label_favorites.Size = New System.Drawing.Size(228, 28)
        Me.Label_favorites.TabIndex = 18
        Me.Label_favorites.Text = "Favorites"
        Me.Label_favorites.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage_console
        '
        Me.TabPage_console.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage_console.Controls.Add(Me.CheckBox_ShowAllText)
        Me.TabPage_console.Controls.Add(Me.Label_CMD)
        Me.TabPage_console.Controls.Add(Me.CheckBox_dontscroll)
        Me.TabPage_console.Controls.Add(Me.RichTextBox_console)
        Me.TabPage_console.Controls.Add(Me.Console_typetext)
        Me.TabPage_console.Controls.Add(Me.Button_sendconsolecommand)
        Me.TabPage_console.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage_console.ForeColor = System.Drawing.Color.Black
        Me.TabPage_console.ImageIndex = 2
        Me.TabPage_console.Location = New System.Drawing.Point(4, 29)
        Me.TabPage_console.Name = "TabPage_console"
        Me.TabPage_console.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_console.Size = New System.Drawing.Size(978, 606)
        Me.TabPage_console.TabIndex = 2
        Me.TabPage_console.Text = "Console"
        '
        'CheckBox_ShowAllText
        '
        Me.CheckBox_ShowAllText.AutoSize = True
        Me.CheckBox_ShowAllText.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_ShowAllText.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.CheckBox_ShowAllText.Location = New System.Drawing.Point(3, 6)
        Me.CheckBox_ShowAllText.Name = "CheckBox_ShowAllText"
        Me.CheckBox_ShowAllText.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox_ShowAllText.TabIndex = 6
        Me.CheckBox_ShowAllText.Text = "Show all text"
        Me.CheckBox_ShowAllText.UseVisualStyleBackColor = False
        '
        'Label_CMD
        '
        Me.Label_CMD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label_CMD.AutoSize = True
        Me.Label_CMD.BackColor = System.Drawing.Color.Transparent
        Me.Label_CMD.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Label_CMD.Location = New System.Drawing.Point(3, 577)
        Me.Label_CMD.Name = "Label_CMD"
        Me.Label_CMD.Size = New System.Drawing.Size(93, 17)
        Me.Label_CMD.TabIndex = 5
        Me.Label_CMD.Text = "IRC command :"
        '
        'CheckBox_dontscroll
        '
        Me.CheckBox_dontscroll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox_dontscroll.AutoSize = True
        Me.CheckBox_dontscroll.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_dontscroll.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox_dontscroll.Font = New System.Drawing.Font("Calibri", 8.0!)
        Me.CheckBox_dontscroll.Location = New System.Drawing.Point(876, 6)
        Me.CheckBox_dontscroll.Name = "CheckBox_dontscroll"
        Me.CheckBox_dontscroll.Size = New System.Drawing.Size(99, 17)
        Me.CheckBox_dontscroll.TabIndex = 4
        Me.CheckBox_dontscroll.Text = "Pause scrollbar"
        Me.CheckBox_dontscroll.UseVisualStyleBackColor = False
        '
        'RichTextBox_console
        '
        Me.RichTextBox_console.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_console.BackColor = System.Drawing.Color.Black
        Me.RichTextBox_console.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox_console.ForeColor = System.Drawing.Color.White
        Me.RichTextBox_console.Location = New System.Drawing.Point(0, 26)
        Me.RichTextBox_console.MaxLength = 0
        Me.RichTextBox_console.Name = "RichTextBox_console"
        Me.RichTextBox_console.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox_console.Size = New System.Drawing.Size(975, 539)
        Me.RichTextBox_console.TabIndex = 2
        Me.RichTextBox_console.Text = ""
        '
        'Console_typetext
        '
        Me.Console_typetext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Console_typetext.BackColor = System.Drawing.SystemColors.Window
        Me.Console_typetext.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Console_typetext.Location = New System.Drawing.Point(113, 573)
        Me.Console_typetext.Name = "Console_typetext"
        Me.Console_typetext.Size = New System.Drawing.Size(778, 24)
        Me.Console_typetext.TabIndex = 1
        '
        'Button_sendconsolecommand
        '
        Me.Button_sendconsolecommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_sendconsolecommand.BackColor = System.Drawing.Color.LightBlue
        Me.Button_sendconsolecommand.BackgroundImage = My.Resources.Resources.button
        Me.Button_sendconsolecommand.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_sendconsolecommand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_sendconsolecommand.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_sendconsolecommand.Location = New System.Drawing.Point(897, 571)
        Me.Button_sendconsolecommand.Name = "Button_sendconsolecommand"
        Me.Button_sendconsolecommand.Size = New System.Drawing.Size(78, 27)
        Me.Button_sendconsolecommand.TabIndex = 3
        Me.Button_sendconsolecommand.Text = "Send"
        Me.Button_sendconsolecommand.UseVisualStyleBackColor = False
        '
        'TabPage_options
        '
        Me.TabPage_options.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.TabPage_options.Controls.Add(Me.TreeView_options)
        Me.TabPage_options.Controls.Add(Me.Panel_about)
        Me.TabPage_options.Controls.Add(Me.Panel_channels)
        Me.TabPage_options.Controls.Add(Me.Panel_servers)
        Me.TabPage_options.Controls.Add(Me.Panel_Interface)
        Me.TabPage_options.Controls.Add(Me.Panel_general)
        Me.TabPage_options.Controls.Add(Me.Panel_Log)
        Me.TabPage_options.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage_options.ForeColor = System.Drawing.Color.Black
        Me.TabPage_options.ImageIndex = 3
        Me.TabPage_options.Location = New System.Drawing.Point(4, 29)
        Me.TabPage_options.Name = "TabPage_options"
        Me.TabPage_options.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_options.Size = New System.Drawing.Size(978, 606)
        Me.TabPage_options.TabIndex = 3
        Me.TabPage_options.Text = "Options"
        '
        'TreeView_options
        '
        Me.TreeView_options.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TreeView_options.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.TreeView_options.FullRowSelect = True
        Me.TreeView_options.HideSelection = False
        Me.TreeView_options.HotTracking = True
        Me.TreeView_options.ItemHeight = 22
        Me.TreeView_options.Location = New System.Drawing.Point(1, 26)
        Me.TreeView_options.Name = "TreeView_options"
        Node_general.Name = "Node_general"
        Node_general.Text = "General"
        Node_interface.Name = "Node_interface"
        Node_interface.Text = "Interface"
        Node_servers.Name = "Node_servers"
        Node_servers.Text = "Servers"
        Node_channels.Name = "Node_channels"
        Node_channels.Text = "Channels"
        Node_log.Name = "Node_log"
        Node_log.Text = "Log"
        Node_about.Name = "Node_about"
        Node_about.Text = "About"
        Me.TreeView_options.Nodes.AddRange(New System.Windows.Forms.TreeNode() {Node_general, Node_interface, Node_servers, Node_channels, Node_log, Node_about})
        Me.TreeView_options.ShowLines = False
        Me.TreeView_options.ShowPlusMinus = False
        Me.TreeView_options.ShowRootLines = False
        Me.TreeView_options.Size = New System.Drawing.Size(160, 549)
        Me.TreeView_options.TabIndex = 0
        '
        'Panel_about
        '
        Me.Panel_about.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_about.AutoScroll = True
        Me.Panel_about.BackColor = System.Drawing.Color.Transparent
        Me.Panel_about.Controls.Add(Me.Label_about)
        Me.Panel_about.Controls.Add(Me.LinkLabel_Homepage)
        Me.Panel_about.Controls.Add(Me.RichTextBox_news)
        Me.Panel_about.Controls.Add(Me.Label_news)
        Me.Panel_about.Controls.Add(Me.Label_version)
        Me.Panel_about.Controls.Add(Me.PictureBox_about)
        Me.Panel_about.ForeColor = System.Drawing.Color.Black
        Me.Panel_about.Location = New System.Drawing.Point(167, 6)
        Me.Panel_about.Name = "Panel_about"
        Me.Panel_about.Size = New System.Drawing.Size(808, 594)
        Me.Panel_about.TabIndex = 4
        Me.Panel_about.Visible = False
        '
        'Label_about
        '
        Me.Label_about.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_about.BackColor = System.Drawing.Color.Silver
        Me.Label_about.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_about.Location = New System.Drawing.Point(23, 20)
        Me.Label_about.Name = "Label_about"
        Me.Label_about.Size = New System.Drawing.Size(760, 28)
        Me.Label_about.TabIndex = 0
        Me.Label_about.Text = "About"
        Me.Label_about.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LinkLabel_Homepage
        '
        Me.LinkLabel_Homepage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel_Homepage.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.LinkLabel_Homepage.Location = New System.Drawing.Point(549, 120)
        Me.LinkLabel_Homepage.Name = "LinkLabel_Homepage"
        Me.LinkLabel_Homepage.Size = New System.Drawing.Size(252, 13)
        Me.LinkLabel_Homepage.TabIndex = 15
        Me.LinkLabel_Homepage.TabStop = True
        Me.LinkLabel_Homepage.Text = "http://www.homepage.example"
        Me.LinkLabel_Homepage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RichTextBox_news
        '
        Me.RichTextBox_news.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_news.BackColor = System.Drawing.Color.White
        Me.RichTextBox_news.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.RichTextBox_news.Location = New System.Drawing.Point(25, 142)
        Me.RichTextBox_news.Name = "RichTextBox_news"
        Me.RichTextBox_news.ReadOnly = True
        Me.RichTextBox_news.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox_news.Size = New System.Drawing.Size(758, 427)
        Me.RichTextBox_news.TabIndex = 14
        Me.RichTextBox_news.Text = ""
        '
        'Label_news
        '
        Me.Label_news.AutoSize = True
        Me.Label_news.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label_news.Location = New System.Drawing.Point(26, 122)
        Me.Label_news.Name = "Label_news"
        Me.Label_news.Size = New System.Drawing.Size(88, 17)
        Me.Label_news.TabIndex = 13
        Me.Label_news.Text = "What's New ?"
        '
        'Label_version
        '
        Me.Label_version.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_version.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_version.Location = New System.Drawing.Point(552, 106)
        Me.Label_version.Name = "Label_version"
        Me.Label_version.Size = New System.Drawing.Size(249, 14)
        Me.Label_version.TabIndex = 11
        Me.Label_version.Text = "Version :"
        Me.Label_version.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox_about
        '
        Me.PictureBox_about.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_about.Image = My.Resources.Resources.Evvibexlogo
        Me.PictureBox_about.Location = New System.Drawing.Point(552, 37)
        Me.PictureBox_about.Name = "PictureBox_about"
        Me.PictureBox_about.Size = New System.Drawing.Size(249, 83)
        Me.PictureBox_about.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_about.TabIndex = 10
        Me.PictureBox_about.TabStop = False
        '
        'Panel_channels
        '
        Me.Panel_channels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_channels.AutoScroll = True
        Me.Panel_channels.BackColor = System.Drawing.Color.Transparent
        Me.Panel_channels.Controls.Add(Me.Button_edit_channels)
        Me.Panel_channels.Controls.Add(Me.Button_movedown_channels)
        Me.Panel_channels.Controls.Add(Me.Button_moveup_channels)
        Me.Panel_channels.Controls.Add(Me.Label_channels)
        Me.Panel_channels.Controls.Add(Me.ListView_channels)
        Me.Panel_channels.ForeColor = System.Drawing.Color.Black
        Me.Panel_channels.Location = New System.Drawing.Point(167, 6)
        Me.Panel_channels.Name = "Panel_channels"
        Me.Panel_channels.Size = New System.Drawing.Size(808, 594)
        Me.Panel_channels.TabIndex = 3
        Me.Panel_channels.Visible = False
        '
        'Button_edit_channels
        '
        Me.Button_edit_channels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_edit_channels.BackColor = System.Drawing.Color.LightBlue
        Me.Button_edit_channels.BackgroundImage = CType(resources.GetObject("Button_edit_channels.BackgroundImage"), System.Drawing.Image)
        Me.Button_edit_channels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_edit_channels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_edit_channels.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_edit_channels.Location = New System.Drawing.Point(708, 119)
        Me.Button_edit_channels.Name = "Button_edit_channels"
        Me.Button_edit_channels.Size = New System.Drawing.Size(75, 27)
        Me.Button_edit_channels.TabIndex = 6
        Me.Button_edit_channels.Text = "Edit..."
        Me.Button_edit_channels.UseVisualStyleBackColor = False
        '
        'Button_movedown_channels
        '
        Me.Button_movedown_channels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_movedown_channels.BackColor = System.Drawing.Color.LightBlue
        Me.Button_movedown_channels.BackgroundImage = CType(resources.GetObject("Button_movedown_channels.BackgroundImage"), System.Drawing.Image)
        Me.Button_movedown_channels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_movedown_channels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_movedown_channels.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_movedown_channels.Location = New System.Drawing.Point(708, 89)
        Me.Button_movedown_channels.Name = "Button_movedown_channels"
        Me.Button_movedown_channels.Size = New System.Drawing.Size(75, 27)
        Me.Button_movedown_channels.TabIndex = 3
        Me.Button_movedown_channels.Text = "Move Down"
        Me.Button_movedown_channels.UseVisualStyleBackColor = False
        '
        'Button_moveup_channels
        '
        Me.Button_moveup_channels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_moveup_channels.BackColor = System.Drawing.Color.LightBlue
        Me.Button_moveup_channels.BackgroundImage = CType(resources.GetObject("Button_moveup_channels.BackgroundImage"), System.Drawing.Image)
        Me.Button_moveup_channels.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_moveup_channels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_moveup_channels.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_moveup_channels.Location = New System.Drawing.Point(708, 60)
        Me.Button_moveup_channels.Name = "Button_moveup_channels"
        Me.Button_moveup_channels.Size = New System.Drawing.Size(75, 27)
        Me.Button_moveup_channels.TabIndex = 2
        Me.Button_moveup_channels.Text = "Move Up"
        Me.Button_moveup_channels.UseVisualStyleBackColor = False
        '
        'Label_channels
        '
        Me.Label_channels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_channels.BackColor = System.Drawing.Color.Silver
        Me.Label_channels.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_channels.Location = New System.Drawing.Point(23, 20)
        Me.Label_channels.Name = "Label_channels"
        Me.Label_channels.Size = New System.Drawing.Size(760, 28)
        Me.Label_channels.TabIndex = 0
        Me.Label_channels.Text = "Channels"
        Me.Label_channels.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListView_channels
        '
        Me.ListView_channels.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView_channels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView_channels.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_channels_name})
        Me.ListView_channels.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ListView_channels.FullRowSelect = True
        Me.ListView_channels.GridLines = True
        Me.ListView_channels.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView_channels.HideSelection = False
        Me.ListView_channels.Location = New System.Drawing.Point(23, 60)
        Me.ListView_channels.MultiSelect = False
        Me.ListView_channels.Name = "ListView_channels"
        Me.ListView_channels.Size = New System.Drawing.Size(679, 509)
        Me.ListView_channels.TabIndex = 1
        Me.ListView_channels.UseCompatibleStateImageBehavior = False
        Me.ListView_channels.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_channels_name
        '
        Me.ColumnHeader_channels_name.Text = "Name"
        Me.ColumnHeader_channels_name.Width = 645
        '
        'Panel_servers
        '
        Me.Panel_servers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_servers.AutoScroll = True
        Me.Panel_servers.BackColor = System.Drawing.Color.Transparent
        Me.Panel_servers.Controls.Add(Me.Button_Connect)
        Me.Panel_servers.Controls.Add(Me.Button_edit_servers)
        Me.Panel_servers.Controls.Add(Me.Button_movedown_servers)
        Me.Panel_servers.Controls.Add(Me.Button_moveup_servers)
        Me.Panel_servers.Controls.Add(Me.ListView_servers)
        Me.Panel_servers.Controls.Add(Me.Label_servers)
        Me.Panel_servers.ForeColor = System.Drawing.Color.Black
        Me.Panel_servers.Location = New System.Drawing.Point(167, 6)
        Me.Panel_servers.Name = "Panel_servers"
        Me.Panel_servers.Size = New System.Drawing.Size(808, 594)
        Me.Panel_servers.TabIndex = 2
        Me.Panel_servers.Visible = False
        '
        'Button_Connect
        '
        Me.Button_Connect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Connect.BackColor = System.Drawing.Color.LightGray
        Me.Button_Connect.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_Connect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Connect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Connect.Enabled = False
        Me.Button_Connect.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_Connect.Location = New System.Drawing.Point(708, 60)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(75, 27)
        Me.Button_Connect.TabIndex = 5
        Me.Button_Connect.Text = "Connect"
        Me.Button_Connect.UseVisualStyleBackColor = False
        '
        'Button_edit_servers
        '
        Me.Button_edit_servers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_edit_servers.BackColor = System.Drawing.Color.LightBlue
        Me.Button_edit_servers.BackgroundImage = CType(resources.GetObject("Button_edit_servers.BackgroundImage"), System.Drawing.Image)
        Me.Button_edit_servers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_edit_servers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_edit_servers.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_edit_servers.Location = New System.Drawing.Point(708, 148)
        Me.Button_edit_servers.Name = "Button_edit_servers"
        Me.Button_edit_servers.Size = New System.Drawing.Size(75, 27)
        Me.Button_edit_servers.TabIndex = 4
        Me.Button_edit_servers.Text = "Edit..."
        Me.Button_edit_servers.UseVisualStyleBackColor = False
        '
        'Button_movedown_servers
        '
        Me.Button_movedown_servers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_movedown_servers.BackColor = System.Drawing.Color.LightBlue
        Me.Button_movedown_servers.BackgroundImage = CType(resources.GetObject("Button_movedown_servers.BackgroundImage"), System.Drawing.Image)
        Me.Button_movedown_servers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_movedown_servers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_movedown_servers.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_movedown_servers.Location = New System.Drawing.Point(708, 118)
        Me.Button_movedown_servers.Name = "Button_movedown_servers"
        Me.Button_movedown_servers.Size = New System.Drawing.Size(75, 27)
        Me.Button_movedown_servers.TabIndex = 3
        Me.Button_movedown_servers.Text = "Move Down"
        Me.Button_movedown_servers.UseVisualStyleBackColor = False
        '
        'Button_moveup_servers
        '
        Me.Button_moveup_servers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_moveup_servers.BackColor = System.Drawing.Color.LightBlue
        Me.Button_moveup_servers.BackgroundImage = CType(resources.GetObject("Button_moveup_servers.BackgroundImage"), System.Drawing.Image)
        Me.Button_moveup_servers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_moveup_servers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_moveup_servers.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_moveup_servers.Location = New System.Drawing.Point(708, 89)
        Me.Button_moveup_servers.Name = "Button_moveup_servers"
        Me.Button_moveup_servers.Size = New System.Drawing.Size(75, 27)
        Me.Button_moveup_servers.TabIndex = 2
        Me.Button_moveup_servers.Text = "Move Up"
        Me.Button_moveup_servers.UseVisualStyleBackColor = False
        '
        'ListView_servers
        '
        Me.ListView_servers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView_servers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_servers_name, Me.ColumnHeader_servers_port})
        Me.ListView_servers.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ListView_servers.FullRowSelect = True
        Me.ListView_servers.GridLines = True
        Me.ListView_servers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView_servers.HideSelection = False
        Me.ListView_servers.Location = New System.Drawing.Point(23, 60)
        Me.ListView_servers.MultiSelect = False
        Me.ListView_servers.Name = "ListView_servers"
        Me.ListView_servers.Size = New System.Drawing.Size(679, 509)
        Me.ListView_servers.TabIndex = 1
        Me.ListView_servers.UseCompatibleStateImageBehavior = False
        Me.ListView_servers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_servers_name
        '
        Me.ColumnHeader_servers_name.Text = "Name"
        Me.ColumnHeader_servers_name.Width = 505
        '
        'ColumnHeader_servers_port
        '
        Me.ColumnHeader_servers_port.Text = "Port"
        Me.ColumnHeader_servers_port.Width = 140
        '
        'Label_servers
        '
        Me.Label_servers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_servers.BackColor = System.Drawing.Color.Silver
        Me.Label_servers.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_servers.Location = New System.Drawing.Point(23, 20)
        Me.Label_servers.Name = "Label_servers"
        Me.Label_servers.Size = New System.Drawing.Size(760, 28)
        Me.Label_servers.TabIndex = 0
        Me.Label_servers.Text = "Servers"
        Me.Label_servers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel_Interface
        '
        Me.Panel_Interface.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Interface.AutoScroll = True
        Me.Panel_Interface.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Interface.Controls.Add(Me.CheckBox_AlbumArt)
        Me.Panel_Interface.Controls.Add(Me.GroupBox_InterfaceColors)
        Me.Panel_Interface.Controls.Add(Me.CheckBox_DownloadTab)
        Me.Panel_Interface.Controls.Add(Me.CheckBox_quitconfirmation)
        Me.Panel_Interface.Controls.Add(Me.CheckBox_playsounds)
        Me.Panel_Interface.Controls.Add(Me.Label_language)
        Me.Panel_Interface.Controls.Add(Me.ComboBox_language)
        Me.Panel_Interface.Controls.Add(Me.Label_Interface)
        Me.Panel_Interface.Location = New System.Drawing.Point(167, 6)
        Me.Panel_Interface.Name = "Panel_Interface"
        Me.Panel_Interface.Size = New System.Drawing.Size(808, 594)
        Me.Panel_Interface.TabIndex = 6
        Me.Panel_Interface.Visible = False
        '
        'CheckBox_AlbumArt
        '
        Me.CheckBox_AlbumArt.AutoSize = True
        Me.CheckBox_AlbumArt.Checked = True
        Me.CheckBox_AlbumArt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AlbumArt.Location = New System.Drawing.Point(44, 379)
        Me.CheckBox_AlbumArt.Name = "CheckBox_AlbumArt"
        Me.CheckBox_AlbumArt.Size = New System.Drawing.Size(134, 22)
        Me.CheckBox_AlbumArt.TabIndex = 36
        Me.CheckBox_AlbumArt.Text = "Display album art"
        Me.CheckBox_AlbumArt.UseVisualStyleBackColor = True
        '
        'GroupBox_InterfaceColors
        '
        Me.GroupBox_InterfaceColors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_InterfaceColors.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Button_ColorLoad)
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Button_ColorSave)
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Button_RestoreColors)
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Label_InterfaceColor)
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Label_FontSample)
        Me.GroupBox_InterfaceColors.Controls.Add(Me.Label_RequestedSample)
        Me.GroupBox_InterfaceColors.Location = New System.Drawing.Point(23, 115)
        Me.GroupBox_InterfaceColors.Name = "GroupBox_InterfaceColors"
        Me.GroupBox_InterfaceColors.Size = New System.Drawing.Size(760, 160)
        Me.GroupBox_InterfaceColors.TabIndex = 35
        Me.GroupBox_InterfaceColors.TabStop = False
        Me.GroupBox_InterfaceColors.Text = "Colors"
        '
        'Button_ColorLoad
        '
        Me.Button_ColorLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_ColorLoad.BackColor = System.Drawing.Color.LightBlue
        Me.Button_ColorLoad.BackgroundImage = CType(resources.GetObject("Button_ColorLoad.BackgroundImage"), System.Drawing.Image)
        Me.Button_ColorLoad.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_ColorLoad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_ColorLoad.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_ColorLoad.Location = New System.Drawing.Point(161, 118)
        Me.Button_ColorLoad.Name = "Button_ColorLoad"
        Me.Button_ColorLoad.Size = New System.Drawing.Size(140, 27)
        Me.Button_ColorLoad.TabIndex = 38
        Me.Button_ColorLoad.Text = "Load..."
        Me.Button_ColorLoad.UseVisualStyleBackColor = False
        '
        'Button_ColorSave
        '
        Me.Button_ColorSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_ColorSave.BackColor = System.Drawing.Color.LightBlue
        Me.Button_ColorSave.BackgroundImage = CType(resources.GetObject("Button_ColorSave.BackgroundImage"), System.Drawing.Image)
        Me.Button_ColorSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_ColorSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_ColorSave.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_ColorSave.Location = New System.Drawing.Point(15, 118)
        Me.Button_ColorSave.Name = "Button_ColorSave"
        Me.Button_ColorSave.Size = New System.Drawing.Size(140, 27)
        Me.Button_ColorSave.TabIndex = 37
        Me.Button_ColorSave.Text = "Save..."
        Me.Button_ColorSave.UseVisualStyleBackColor = False
        '
        'Button_RestoreColors
        '
        Me.Button_RestoreColors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_RestoreColors.AutoSize = True
        Me.Button_RestoreColors.BackColor = System.Drawing.Color.LightBlue
        Me.Button_RestoreColors.BackgroundImage = CType(resources.GetObject("Button_RestoreColors.BackgroundImage"), System.Drawing.Image)
        Me.Button_RestoreColors.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_RestoreColors.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_RestoreColors.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_RestoreColors.Location = New System.Drawing.Point(307, 118)
        Me.Button_RestoreColors.Name = "Button_RestoreColors"
        Me.Button_RestoreColors.Size = New System.Drawing.Size(140, 27)
        Me.Button_RestoreColors.TabIndex = 36
        Me.Button_RestoreColors.Text = "Restore default"
        Me.Button_RestoreColors.UseVisualStyleBackColor = False
        '
        'Label_InterfaceColor
        '
        Me.Label_InterfaceColor.AutoSize = True
        Me.Label_InterfaceColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label_InterfaceColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_InterfaceColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_InterfaceColor.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Label_InterfaceColor.ForeColor = System.Drawing.Color.Black
        Me.Label_InterfaceColor.Location = New System.Drawing.Point(15, 25)
        Me.Label_InterfaceColor.Name = "Label_InterfaceColor"
        Me.Label_InterfaceColor.Size = New System.Drawing.Size(93, 19)
        Me.Label_InterfaceColor.TabIndex = 35
        Me.Label_InterfaceColor.Text = "Interface color"
        '
        'Label_FontSample
        '
        Me.Label_FontSample.AutoSize = True
        Me.Label_FontSample.BackColor = System.Drawing.Color.Black
        Me.Label_FontSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_FontSample.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_FontSample.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Label_FontSample.ForeColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Label_FontSample.Location = New System.Drawing.Point(15, 55)
        Me.Label_FontSample.Name = "Label_FontSample"
        Me.Label_FontSample.Size = New System.Drawing.Size(224, 16)
        Me.Label_FontSample.TabIndex = 32
        Me.Label_FontSample.Text = "Results / Download listviews font color"
        '
        'Label_RequestedSample
        '
        Me.Label_RequestedSample.AutoSize = True
        Me.Label_RequestedSample.BackColor = System.Drawing.Color.Black
        Me.Label_RequestedSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_RequestedSample.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label_RequestedSample.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Label_RequestedSample.ForeColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(23, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.Label_RequestedSample.Location = New System.Drawing.Point(15, 84)
        Me.Label_RequestedSample.Name = "Label_RequestedSample"
        Me.Label_RequestedSample.Size = New System.Drawing.Size(283, 16)
        Me.Label_RequestedSample.TabIndex = 34
        Me.Label_RequestedSample.Text = "Results / Download listviews requested font color"
        '
        'CheckBox_DownloadTab
        '
        Me.CheckBox_DownloadTab.AutoSize = True
        Me.CheckBox_DownloadTab.Checked = True
        Me.CheckBox_DownloadTab.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_DownloadTab.Location = New System.Drawing.Point(24, 351)
        Me.CheckBox_DownloadTab.Name = "CheckBox_DownloadTab"
        Me.CheckBox_DownloadTab.Size = New System.Drawing.Size(215, 22)
        Me.CheckBox_DownloadTab.TabIndex = 29
        Me.CheckBox_DownloadTab.Text = "Show Downloads in Search tab"
        Me.CheckBox_DownloadTab.UseVisualStyleBackColor = True
        '
        'CheckBox_quitconfirmation
        '
        Me.CheckBox_quitconfirmation.AutoSize = True
        Me.CheckBox_quitconfirmation.Checked = True
        Me.CheckBox_quitconfirmation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_quitconfirmation.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_quitconfirmation.Location = New System.Drawing.Point(24, 324)
        Me.CheckBox_quitconfirmation.Name = "CheckBox_quitconfirmation"
        Me.CheckBox_quitconfirmation.Size = New System.Drawing.Size(165, 21)
        Me.CheckBox_quitconfirmation.TabIndex = 28
        Me.CheckBox_quitconfirmation.Text = "Enable quit confirmation"
        Me.CheckBox_quitconfirmation.UseVisualStyleBackColor = True
        '
        'CheckBox_playsounds
        '
        Me.CheckBox_playsounds.AutoSize = True
        Me.CheckBox_playsounds.Checked = True
        Me.CheckBox_playsounds.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_playsounds.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_playsounds.Location = New System.Drawing.Point(24, 296)
        Me.CheckBox_playsounds.Name = "CheckBox_playsounds"
        Me.CheckBox_playsounds.Size = New System.Drawing.Size(145, 21)
        Me.CheckBox_playsounds.TabIndex = 27
        Me.CheckBox_playsounds.Text = "Play interface sounds"
        Me.CheckBox_playsounds.UseVisualStyleBackColor = True
        '
        'Label_language
        '
        Me.Label_language.AutoSize = True
        Me.Label_language.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Label_language.Location = New System.Drawing.Point(23, 60)
        Me.Label_language.Name = "Label_language"
        Me.Label_language.Size = New System.Drawing.Size(70, 17)
        Me.Label_language.TabIndex = 26
        Me.Label_language.Text = "Language :"
        '
        'ComboBox_language
        '
        Me.ComboBox_language.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_language.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ComboBox_language.FormattingEnabled = True
        Me.ComboBox_language.Location = New System.Drawing.Point(24, 81)
        Me.ComboBox_language.Name = "ComboBox_language"
        Me.ComboBox_language.Size = New System.Drawing.Size(139, 23)
        Me.ComboBox_language.TabIndex = 25
        '
        'Label_Interface
        '
        Me.Label_Interface.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Interface.BackColor = System.Drawing.Color.Silver
        Me.Label_Interface.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_Interface.Location = New System.Drawing.Point(23, 20)
        Me.Label_Interface.Name = "Label_Interface"
        Me.Label_Interface.Size = New System.Drawing.Size(760, 28)
        Me.Label_Interface.TabIndex = 1
        Me.Label_Interface.Text = "Interface"
        Me.Label_Interface.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel_general
        '
        Me.Panel_general.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_general.AutoScroll = True
        Me.Panel_general.BackColor = System.Drawing.Color.Transparent
        Me.Panel_general.Controls.Add(Me.CheckBox_Resume)
        Me.Panel_general.Controls.Add(Me.CheckBox_Log)
        Me.Panel_general.Controls.Add(Me.Button_SearchForUpdate)
        Me.Panel_general.Controls.Add(Me.CheckBox_AutoUpdate)
        Me.Panel_general.Controls.Add(Me.GroupBox_SearchMethod)
        Me.Panel_general.Controls.Add(Me.Button_restoredefault)
        Me.Panel_general.Controls.Add(Me.CheckBox_convertunderscore)
        Me.Panel_general.Controls.Add(Me.Button_clearsearchhistory)
        Me.Panel_general.Controls.Add(Me.ComboBox_searchhistorynumber)
        Me.Panel_general.Controls.Add(Me.Button_externalplayer_browse)
        Me.Panel_general.Controls.Add(Me.TextBox_externalplayer)
        Me.Panel_general.Controls.Add(Me.CheckBox_externalplayer)
        Me.Panel_general.Controls.Add(Me.CheckBox_clearsong)
        Me.Panel_general.Controls.Add(Me.TextBox_downloaddir)
        Me.Panel_general.Controls.Add(Me.Label_downloaddir)
        Me.Panel_general.Controls.Add(Me.Button_downloaddir_browse)
        Me.Panel_general.Controls.Add(Me.Label_searchhistorynumber)
        Me.Panel_general.Controls.Add(Me.CheckBox_sortservers)
        Me.Panel_general.Controls.Add(Me.Label_general)
        Me.Panel_general.ForeColor = System.Drawing.Color.Black
        Me.Panel_general.Location = New System.Drawing.Point(167, 6)
        Me.Panel_general.Name = "Panel_general"
        Me.Panel_general.Size = New System.Drawing.Size(808, 594)
        Me.Panel_general.TabIndex = 1
        '
        'CheckBox_Resume
        '
        Me.CheckBox_Resume.AutoSize = True
        Me.CheckBox_Resume.Checked = True
        Me.CheckBox_Resume.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Resume.Location = New System.Drawing.Point(26, 335)
        Me.CheckBox_Resume.Name = "CheckBox_Resume"
        Me.CheckBox_Resume.Size = New System.Drawing.Size(180, 22)
        Me.CheckBox_Resume.TabIndex = 23
        Me.CheckBox_Resume.Text = "Resume incomplete files"
        Me.CheckBox_Resume.UseVisualStyleBackColor = True
        '
        'CheckBox_Log
        '
        Me.CheckBox_Log.AutoSize = True
        Me.CheckBox_Log.Checked = True
        Me.CheckBox_Log.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Log.Location = New System.Drawing.Point(26, 418)
        Me.CheckBox_Log.Name = "CheckBox_Log"
        Me.CheckBox_Log.Size = New System.Drawing.Size(162, 22)
        Me.CheckBox_Log.TabIndex = 22
        Me.CheckBox_Log.Text = "Enable events logging"
        Me.CheckBox_Log.UseVisualStyleBackColor = True
        '
        'Button_SearchForUpdate
        '
        Me.Button_SearchForUpdate.BackColor = System.Drawing.Color.LightBlue
        Me.Button_SearchForUpdate.BackgroundImage = My.Resources.Resources.button
        Me.Button_SearchForUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_SearchForUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_SearchForUpdate.Location = New System.Drawing.Point(44, 464)
        Me.Button_SearchForUpdate.Name = "Button_SearchForUpdate"
        Me.Button_SearchForUpdate.Size = New System.Drawing.Size(235, 27)
        Me.Button_SearchForUpdate.TabIndex = 21
        Me.Button_SearchForUpdate.Text = "Search for update..."
        Me.Button_SearchForUpdate.UseVisualStyleBackColor = False
        '
        'CheckBox_AutoUpdate
        '
        Me.CheckBox_AutoUpdate.AutoSize = True
        Me.CheckBox_AutoUpdate.Checked = True
        Me.CheckBox_AutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AutoUpdate.Location = New System.Drawing.Point(26, 446)
        Me.CheckBox_AutoUpdate.Name = "CheckBox_AutoUpdate"
        Me.CheckBox_AutoUpdate.Size = New System.Drawing.Size(152, 22)
        Me.CheckBox_AutoUpdate.TabIndex = 20
        Me.CheckBox_AutoUpdate.Text = "Enable Auto-Update"
        Me.CheckBox_AutoUpdate.UseVisualStyleBackColor = True
        '
        'GroupBox_SearchMethod
        '
        Me.GroupBox_SearchMethod.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox_SearchMethod.Controls.Add(Me.RadioButton_SearchCSE)
        Me.GroupBox_SearchMethod.Controls.Add(Me.RadioButton_SearchNormal)
        Me.GroupBox_SearchMethod.Location = New System.Drawing.Point(23, 59)
        Me.GroupBox_SearchMethod.Name = "GroupBox_SearchMethod"
        Me.GroupBox_SearchMethod.Size = New System.Drawing.Size(302, 50)
        Me.GroupBox_SearchMethod.TabIndex = 19
        Me.GroupBox_SearchMethod.TabStop = False
        Me.GroupBox_SearchMethod.Text = "Search method"
        '
        'RadioButton_SearchCSE
        '
        Me.RadioButton_SearchCSE.AutoSize = True
        Me.RadioButton_SearchCSE.Checked = True
        Me.RadioButton_SearchCSE.Location = New System.Drawing.Point(6, 20)
        Me.RadioButton_SearchCSE.Name = "RadioButton_SearchCSE"
        Me.RadioButton_SearchCSE.Size = New System.Drawing.Size(155, 22)
        Me.RadioButton_SearchCSE.TabIndex = 1
        Me.RadioButton_SearchCSE.TabStop = True
        Me.RadioButton_SearchCSE.Text = "CSE (Recommended)"
        Me.RadioButton_SearchCSE.UseVisualStyleBackColor = True
        '
        'RadioButton_SearchNormal
        '
        Me.RadioButton_SearchNormal.AutoSize = True
        Me.RadioButton_SearchNormal.Location = New System.Drawing.Point(184, 20)
        Me.RadioButton_SearchNormal.Name = "RadioButton_SearchNormal"
        Me.RadioButton_SearchNormal.Size = New System.Drawing.Size(72, 22)
        Me.RadioButton_SearchNormal.TabIndex = 0
        Me.RadioButton_SearchNormal.Text = "Normal"
        Me.RadioButton_SearchNormal.UseVisualStyleBackColor = True
        '
        'Button_restoredefault
        '
        Me.Button_restoredefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_restoredefault.AutoSize = True
        Me.Button_restoredefault.BackColor = System.Drawing.Color.LightBlue
        Me.Button_restoredefault.BackgroundImage = CType(resources.GetObject("Button_restoredefault.BackgroundImage"), System.Drawing.Image)
        Me.Button_restoredefault.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_restoredefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_restoredefault.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_restoredefault.Location = New System.Drawing.Point(587, 542)
        Me.Button_restoredefault.Name = "Button_restoredefault"
        Me.Button_restoredefault.Size = New System.Drawing.Size(196, 27)
        Me.Button_restoredefault.TabIndex = 18
        Me.Button_restoredefault.Text = "Restore default settings..."
        Me.Button_restoredefault.UseVisualStyleBackColor = False
        '
        'CheckBox_convertunderscore
        '
        Me.CheckBox_convertunderscore.AutoSize = True
        Me.CheckBox_convertunderscore.Checked = True
        Me.CheckBox_convertunderscore.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_convertunderscore.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_convertunderscore.Location = New System.Drawing.Point(26, 363)
        Me.CheckBox_convertunderscore.Name = "CheckBox_convertunderscore"
        Me.CheckBox_convertunderscore.Size = New System.Drawing.Size(272, 21)
        Me.CheckBox_convertunderscore.TabIndex = 16
        Me.CheckBox_convertunderscore.Text = "Convert underscrores to spaces in filenames"
        Me.CheckBox_convertunderscore.UseVisualStyleBackColor = True
        '
        'Button_clearsearchhistory
        '
        Me.Button_clearsearchhistory.AutoSize = True
        Me.Button_clearsearchhistory.BackColor = System.Drawing.Color.LightBlue
        Me.Button_clearsearchhistory.BackgroundImage = CType(resources.GetObject("Button_clearsearchhistory.BackgroundImage"), System.Drawing.Image)
        Me.Button_clearsearchhistory.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_clearsearchhistory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_clearsearchhistory.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_clearsearchhistory.Location = New System.Drawing.Point(70, 140)
        Me.Button_clearsearchhistory.Name = "Button_clearsearchhistory"
        Me.Button_clearsearchhistory.Size = New System.Drawing.Size(108, 27)
        Me.Button_clearsearchhistory.TabIndex = 15
        Me.Button_clearsearchhistory.Text = "Clear history"
        Me.Button_clearsearchhistory.UseVisualStyleBackColor = False
        '
        'ComboBox_searchhistorynumber
        '
        Me.ComboBox_searchhistorynumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_searchhistorynumber.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ComboBox_searchhistorynumber.FormattingEnabled = True
        Me.ComboBox_searchhistorynumber.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.ComboBox_searchhistorynumber.Location = New System.Drawing.Point(23, 142)
        Me.ComboBox_searchhistorynumber.Name = "ComboBox_searchhistorynumber"
        Me.ComboBox_searchhistorynumber.Size = New System.Drawing.Size(41, 23)
        Me.ComboBox_searchhistorynumber.TabIndex = 14
        '
        'Button_externalplayer_browse
        '
        Me.Button_externalplayer_browse.AutoSize = True
        Me.Button_externalplayer_browse.BackColor = System.Drawing.Color.LightGray
        Me.Button_externalplayer_browse.BackgroundImage = My.Resources.Resources.button_grayed
        Me.Button_externalplayer_browse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_externalplayer_browse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_externalplayer_browse.Enabled = False
        Me.Button_externalplayer_browse.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_externalplayer_browse.Location = New System.Drawing.Point(453, 264)
        Me.Button_externalplayer_browse.Name = "Button_externalplayer_browse"
        Me.Button_externalplayer_browse.Size = New System.Drawing.Size(83, 27)
        Me.Button_externalplayer_browse.TabIndex = 12
        Me.Button_externalplayer_browse.Text = "Browse..."
        Me.Button_externalplayer_browse.UseVisualStyleBackColor = False
        '
        'TextBox_externalplayer
        '
        Me.TextBox_externalplayer.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_externalplayer.Enabled = False
        Me.TextBox_externalplayer.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.TextBox_externalplayer.Location = New System.Drawing.Point(24, 266)
        Me.TextBox_externalplayer.Name = "TextBox_externalplayer"
        Me.TextBox_externalplayer.Size = New System.Drawing.Size(423, 24)
        Me.TextBox_externalplayer.TabIndex = 11
        '
        'CheckBox_externalplayer
        '
        Me.CheckBox_externalplayer.AutoSize = True
        Me.CheckBox_externalplayer.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_externalplayer.Location = New System.Drawing.Point(25, 244)
        Me.CheckBox_externalplayer.Name = "CheckBox_externalplayer"
        Me.CheckBox_externalplayer.Size = New System.Drawing.Size(172, 21)
        Me.CheckBox_externalplayer.TabIndex = 10
        Me.CheckBox_externalplayer.Text = "Use external MP3 player :"
        Me.CheckBox_externalplayer.UseVisualStyleBackColor = True
        '
        'CheckBox_clearsong
        '
        Me.CheckBox_clearsong.AutoSize = True
        Me.CheckBox_clearsong.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_clearsong.Location = New System.Drawing.Point(26, 308)
        Me.CheckBox_clearsong.Name = "CheckBox_clearsong"
        Me.CheckBox_clearsong.Size = New System.Drawing.Size(216, 21)
        Me.CheckBox_clearsong.TabIndex = 9
        Me.CheckBox_clearsong.Text = "Auto clear songs when completed"
        Me.CheckBox_clearsong.UseVisualStyleBackColor = True
        '
        'TextBox_downloaddir
        '
        Me.TextBox_downloaddir.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_downloaddir.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.TextBox_downloaddir.Location = New System.Drawing.Point(23, 203)
        Me.TextBox_downloaddir.Name = "TextBox_downloaddir"
        Me.TextBox_downloaddir.Size = New System.Drawing.Size(422, 24)
        Me.TextBox_downloaddir.TabIndex = 6
        '
        'Label_downloaddir
        '
        Me.Label_downloaddir.AutoSize = True
        Me.Label_downloaddir.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Label_downloaddir.Location = New System.Drawing.Point(23, 182)
        Me.Label_downloaddir.Name = "Label_downloaddir"
        Me.Label_downloaddir.Size = New System.Drawing.Size(108, 17)
        Me.Label_downloaddir.TabIndex = 8
        Me.Label_downloaddir.Text = "Download folder :"
        '
        'Button_downloaddir_browse
        '
        Me.Button_downloaddir_browse.AutoSize = True
        Me.Button_downloaddir_browse.BackColor = System.Drawing.Color.LightBlue
        Me.Button_downloaddir_browse.BackgroundImage = CType(resources.GetObject("Button_downloaddir_browse.BackgroundImage"), System.Drawing.Image)
        Me.Button_downloaddir_browse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_downloaddir_browse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_downloaddir_browse.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_downloaddir_browse.Location = New System.Drawing.Point(451, 201)
        Me.Button_downloaddir_browse.Name = "Button_downloaddir_browse"
        Me.Button_downloaddir_browse.Size = New System.Drawing.Size(83, 27)
        Me.Button_downloaddir_browse.TabIndex = 7
        Me.Button_downloaddir_browse.Text = "Browse..."
        Me.Button_downloaddir_browse.UseVisualStyleBackColor = False
        '
        'Label_searchhistorynumber
        '
        Me.Label_searchhistorynumber.AutoSize = True
        Me.Label_searchhistorynumber.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Label_searchhistorynumber.Location = New System.Drawing.Point(22, 120)
        Me.Label_searchhistorynumber.Name = "Label_searchhistorynumber"
        Me.Label_searchhistorynumber.Size = New System.Drawing.Size(94, 17)
        Me.Label_searchhistorynumber.TabIndex = 3
        Me.Label_searchhistorynumber.Text = "Search history :"
        '
        'CheckBox_sortservers
        '
        Me.CheckBox_sortservers.AutoSize = True
        Me.CheckBox_sortservers.Checked = True
        Me.CheckBox_sortservers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_sortservers.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.CheckBox_sortservers.Location = New System.Drawing.Point(26, 391)
        Me.CheckBox_sortservers.Name = "CheckBox_sortservers"
        Me.CheckBox_sortservers.Size = New System.Drawing.Size(278, 21)
        Me.CheckBox_sortservers.TabIndex = 1
        Me.CheckBox_sortservers.Text = "Auto sort servers by best connexion response"
        Me.CheckBox_sortservers.UseVisualStyleBackColor = True
        '
        'Label_general
        '
        Me.Label_general.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_general.BackColor = System.Drawing.Color.Silver
        Me.Label_general.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_general.Location = New System.Drawing.Point(23, 20)
        Me.Label_general.Name = "Label_general"
        Me.Label_general.Size = New System.Drawing.Size(760, 28)
        Me.Label_general.TabIndex = 0
        Me.Label_general.Text = "General"
        Me.Label_general.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel_Log
        '
        Me.Panel_Log.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Log.AutoScroll = True
        Me.Panel_Log.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Log.Controls.Add(Me.Button_FindLog)
        Me.Panel_Log.Controls.Add(Me.TextBox_FindLog)
        Me.Panel_Log.Controls.Add(Me.Button_ClearLog)
        Me.Panel_Log.Controls.Add(Me.Label_Log)
        Me.Panel_Log.ForeColor = System.Drawing.Color.Black
        Me.Panel_Log.Location = New System.Drawing.Point(167, 6)
        Me.Panel_Log.Name = "Panel_Log"
        Me.Panel_Log.Size = New System.Drawing.Size(808, 594)
        Me.Panel_Log.TabIndex = 7
        Me.Panel_Log.Visible = False
        '
        'Button_FindLog
        '
        Me.Button_FindLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_FindLog.AutoSize = True
        Me.Button_FindLog.BackColor = System.Drawing.Color.LightBlue
        Me.Button_FindLog.BackgroundImage = My.Resources.Resources.button
        Me.Button_FindLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_FindLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_FindLog.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_FindLog.Location = New System.Drawing.Point(304, 543)
        Me.Button_FindLog.Name = "Button_FindLog"
        Me.Button_FindLog.Size = New System.Drawing.Size(101, 27)
        Me.Button_FindLog.TabIndex = 6
        Me.Button_FindLog.Text = "Find"
        Me.Button_FindLog.UseVisualStyleBackColor = False
        '
        'TextBox_FindLog
        '
        Me.TextBox_FindLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox_FindLog.Location = New System.Drawing.Point(23, 544)
        Me.TextBox_FindLog.Name = "TextBox_FindLog"
        Me.TextBox_FindLog.Size = New System.Drawing.Size(275, 25)
        Me.TextBox_FindLog.TabIndex = 5
        '
        'Button_ClearLog
        '
        Me.Button_ClearLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_ClearLog.AutoSize = True
        Me.Button_ClearLog.BackColor = System.Drawing.Color.LightBlue
        Me.Button_ClearLog.BackgroundImage = My.Resources.Resources.button
        Me.Button_ClearLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_ClearLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_ClearLog.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Button_ClearLog.Location = New System.Drawing.Point(682, 543)
        Me.Button_ClearLog.Name = "Button_ClearLog"
        Me.Button_ClearLog.Size = New System.Drawing.Size(101, 27)
        Me.Button_ClearLog.TabIndex = 4
        Me.Button_ClearLog.Text = "Clear Log"
        Me.Button_ClearLog.UseVisualStyleBackColor = False
        '
        'Label_Log
        '
        Me.Label_Log.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Log.BackColor = System.Drawing.Color.Silver
        Me.Label_Log.Font = New System.Drawing.Font("Calibri", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label_Log.Location = New System.Drawing.Point(23, 20)
        Me.Label_Log.Name = "Label_Log"
        Me.Label_Log.Size = New System.Drawing.Size(760, 28)
        Me.Label_Log.TabIndex = 0
        Me.Label_Log.Text = "Log"
        Me.Label_Log.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer_idle
        '
        Me.Timer_idle.Interval = 250
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(150, 128)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel_server, Me.ToolStripStatusLabel_servername, Me.ToolStripStatusLabel_serverstatus, Me.ToolStripStatusLabel_Channel, Me.ToolStripDropDownButton_Channel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 636)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 26)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel_server
        '
        Me.ToolStripStatusLabel_server.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ToolStripStatusLabel_server.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel_server.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ToolStripStatusLabel_server.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel_server.Name = "ToolStripStatusLabel_server"
        Me.ToolStripStatusLabel_server.Size = New System.Drawing.Size(51, 21)
        Me.ToolStripStatusLabel_server.Text = "Server :"
        '
        'ToolStripStatusLabel_servername
        '
        Me.ToolStripStatusLabel_servername.AutoSize = False
        Me.ToolStripStatusLabel_servername.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ToolStripStatusLabel_servername.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel_servername.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel_servername.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel_servername.Name = "ToolStripStatusLabel_servername"
        Me.ToolStripStatusLabel_servername.Size = New System.Drawing.Size(250, 21)
        Me.ToolStripStatusLabel_servername.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel_serverstatus
        '
        Me.ToolStripStatusLabel_serverstatus.AutoSize = False
        Me.ToolStripStatusLabel_serverstatus.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabel_serverstatus.BackgroundImage = CType(resources.GetObject("ToolStripStatusLabel_serverstatus.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripStatusLabel_serverstatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripStatusLabel_serverstatus.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel_serverstatus.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel_serverstatus.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel_serverstatus.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripStatusLabel_serverstatus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripStatusLabel_serverstatus.Name = "ToolStripStatusLabel_serverstatus"
        Me.ToolStripStatusLabel_serverstatus.Size = New System.Drawing.Size(367, 21)
        Me.ToolStripStatusLabel_serverstatus.Spring = True
        Me.ToolStripStatusLabel_serverstatus.Text = "Disconnected"
        '
        'ToolStripStatusLabel_Channel
        '
        Me.ToolStripStatusLabel_Channel.AutoSize = False
        Me.ToolStripStatusLabel_Channel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel_Channel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel_Channel.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ToolStripStatusLabel_Channel.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabel_Channel.Name = "ToolStripStatusLabel_Channel"
        Me.ToolStripStatusLabel_Channel.Size = New System.Drawing.Size(81, 21)
        Me.ToolStripStatusLabel_Channel.Text = "Channel :"
        Me.ToolStripStatusLabel_Channel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripDropDownButton_Channel
        '
        Me.ToolStripDropDownButton_Channel.AutoSize = False
        Me.ToolStripDropDownButton_Channel.BackColor = System.Drawing.Color.White
        Me.ToolStripDropDownButton_Channel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripDropDownButton_Channel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton_Channel.Enabled = False
        Me.ToolStripDropDownButton_Channel.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ToolStripDropDownButton_Channel.ForeColor = System.Drawing.Color.Black
        Me.ToolStripDropDownButton_Channel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton_Channel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton_Channel.Name = "ToolStripDropDownButton_Channel"
        Me.ToolStripDropDownButton_Channel.Size = New System.Drawing.Size(220, 24)
        '
        'Timer_serverconnect
        '
        Me.Timer_serverconnect.Interval = 10000
        '
        'Timer_LastSearch
        '
        Me.Timer_LastSearch.Interval = 45000
        '
        'ContextMenuStrip_Results
        '
        Me.ContextMenuStrip_Results.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Download, Me.ToolStripMenuItem_MarkAsUnrequested, Me.ToolStripSeparator1, Me.ToolStripMenuItem_AddToFavorites, Me.ToolStripMenuItem_AddToBlacklist, Me.ToolStripMenuItem_SongList})
        Me.ContextMenuStrip_Results.Name = "ContextMenuStrip_Results"
        Me.ContextMenuStrip_Results.Size = New System.Drawing.Size(189, 120)
        '
        'ToolStripMenuItem_Download
        '
        Me.ToolStripMenuItem_Download.Image = My.Resources.Resources.download
        Me.ToolStripMenuItem_Download.Name = "ToolStripMenuItem_Download"
        Me.ToolStripMenuItem_Download.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem_Download.Text = "Download"
        '
        'ToolStripMenuItem_MarkAsUnrequested
        '
        Me.ToolStripMenuItem_MarkAsUnrequested.Name = "ToolStripMenuItem_MarkAsUnrequested"
        Me.ToolStripMenuItem_MarkAsUnrequested.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem_MarkAsUnrequested.Text = "Mark as unrequested"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(185, 6)
        '
        'ToolStripMenuItem_AddToFavorites
        '
        Me.ToolStripMenuItem_AddToFavorites.Image = My.Resources.Resources.star
        Me.ToolStripMenuItem_AddToFavorites.Name = "ToolStripMenuItem_AddToFavorites"
        Me.ToolStripMenuItem_AddToFavorites.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem_AddToFavorites.Text = "Add user to favorites"
        '
        'ToolStripMenuItem_AddToBlacklist
        '
        Me.ToolStripMenuItem_AddToBlacklist.Image = My.Resources.Resources.blacklist
        Me.ToolStripMenuItem_AddToBlacklist.Name = "ToolStripMenuItem_AddToBlacklist"
        Me.ToolStripMenuItem_AddToBlacklist.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem_AddToBlacklist.Text = "Add user to blacklist"
        '
        'ToolStripMenuItem_SongList
        '
        Me.ToolStripMenuItem_SongList.Image = My.Resources.Resources.songlist
        Me.ToolStripMenuItem_SongList.Name = "ToolStripMenuItem_SongList"
        Me.ToolStripMenuItem_SongList.Size = New System.Drawing.Size(188, 22)
        Me.ToolStripMenuItem_SongList.Text = "Request user song list"
        '
        'ContextMenuStrip_Downloads
        '
        Me.ContextMenuStrip_Downloads.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Play, Me.ToolStripMenuItem_PlayAll, Me.ToolStripSeparator3, Me.ToolStripMenuItem_Remove, Me.ToolStripMenuItem_RemoveAndDeleteFile, Me.ToolStripSeparator2, Me.ToolStripMenuItem_AddToFavorites2, Me.ToolStripMenuItem_AddToBlacklist2, Me.ToolStripMenuItem_SongList2})
        Me.ContextMenuStrip_Downloads.Name = "ContextMenuStrip_Results"
        Me.ContextMenuStrip_Downloads.Size = New System.Drawing.Size(195, 170)
        '
        'ToolStripMenuItem_Play
        '
        Me.ToolStripMenuItem_Play.Image = My.Resources.Resources.music
        Me.ToolStripMenuItem_Play.Name = "ToolStripMenuItem_Play"
        Me.ToolStripMenuItem_Play.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_Play.Text = "Play"
        '
        'ToolStripMenuItem_PlayAll
        '
        Me.ToolStripMenuItem_PlayAll.Name = "ToolStripMenuItem_PlayAll"
        Me.ToolStripMenuItem_PlayAll.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_PlayAll.Text = "Play all"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem_Remove
        '
        Me.ToolStripMenuItem_Remove.Name = "ToolStripMenuItem_Remove"
        Me.ToolStripMenuItem_Remove.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_Remove.Text = "Remove"
        '
        'ToolStripMenuItem_RemoveAndDeleteFile
        '
        Me.ToolStripMenuItem_RemoveAndDeleteFile.Name = "ToolStripMenuItem_RemoveAndDeleteFile"
        Me.ToolStripMenuItem_RemoveAndDeleteFile.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_RemoveAndDeleteFile.Text = "Remove and delete file"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'ToolStripMenuItem_AddToFavorites2
        '
        Me.ToolStripMenuItem_AddToFavorites2.Image = My.Resources.Resources.star
        Me.ToolStripMenuItem_AddToFavorites2.Name = "ToolStripMenuItem_AddToFavorites2"
        Me.ToolStripMenuItem_AddToFavorites2.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_AddToFavorites2.Text = "Add user to favorites"
        '
        'ToolStripMenuItem_AddToBlacklist2
        '
        Me.ToolStripMenuItem_AddToBlacklist2.Image = My.Resources.Resources.blacklist
        Me.ToolStripMenuItem_AddToBlacklist2.Name = "ToolStripMenuItem_AddToBlacklist2"
        Me.ToolStripMenuItem_AddToBlacklist2.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_AddToBlacklist2.Text = "Add user to blacklist"
        '
        'ToolStripMenuItem_SongList2
        '
        Me.ToolStripMenuItem_SongList2.Image = My.Resources.Resources.songlist
        Me.ToolStripMenuItem_SongList2.Name = "ToolStripMenuItem_SongList2"
        Me.ToolStripMenuItem_SongList2.Size = New System.Drawing.Size(194, 22)
        Me.ToolStripMenuItem_SongList2.Text = "Request user song list"
        '
        'ImageListFavorites
        '
        Me.ImageListFavorites.ImageStream = CType(resources.GetObject("ImageListFavorites.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListFavorites.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListFavorites.Images.SetKeyName(0, "star.png")
        '
        'BackgroundWorker_DCCchat
        '
        Me.BackgroundWorker_DCCchat.WorkerReportsProgress = True
        '
        'Timer_DCCchat
        '
        Me.Timer_DCCchat.Interval = 200
        '
        'Timer_LastRequest
        '
        Me.Timer_LastRequest.Interval = 15000
        '
        'Timer_DrawX
        '
        Me.Timer_DrawX.Interval = 50
        '
        'Timer_QueueInfo
        '
        Me.Timer_QueueInfo.Enabled = True
        Me.Timer_QueueInfo.Interval = 300000
        '
        'ContextMenuStrip_Server
        '
        Me.ContextMenuStrip_Server.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_ConnectToNextServer, Me.ToolStripMenuItem_ViewServerList})
        Me.ContextMenuStrip_Server.Name = "ContextMenuStrip_Server"
        Me.ContextMenuStrip_Server.Size = New System.Drawing.Size(193, 48)
        '
        'ToolStripMenuItem_ConnectToNextServer
        '
        Me.ToolStripMenuItem_ConnectToNextServer.Name = "ToolStripMenuItem_ConnectToNextServer"
        Me.ToolStripMenuItem_ConnectToNextServer.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem_ConnectToNextServer.Text = "Connect to next server"
        '
        'ToolStripMenuItem_ViewServerList
        '
        Me.ToolStripMenuItem_ViewServerList.Name = "ToolStripMenuItem_ViewServerList"
        Me.ToolStripMenuItem_ViewServerList.Size = New System.Drawing.Size(192, 22)
        Me.ToolStripMenuItem_ViewServerList.Text = "View server list"
        '
        'BackgroundWorker_songlists
        '
        Me.BackgroundWorker_songlists.WorkerReportsProgress = True
        '
        'Timer_Filter
        '
        Me.Timer_Filter.Interval = 800
        '
        'BackgroundWorker_Update
        '
        Me.BackgroundWorker_Update.WorkerSupportsCancellation = True
        '
        'Timer_DCCchat_pause
        '
        Me.Timer_DCCchat_pause.Interval = 10000
        '
        'Timer_ConnectDelayed
        '
        Me.Timer_ConnectDelayed.Interval = 2000
        '
        'Panel
        '
        Me.AcceptButton = Me.Button_Search
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 662)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl_main)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "Panel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evvibex"
        Me.TabControl_main.ResumeLayout(False)
        Me.TabPage_search.ResumeLayout(False)
        Me.TabPage_search.PerformLayout()
        CType(Me.PictureBox_AlbumArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_mag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_download.ResumeLayout(False)
        Me.TabPage_download.PerformLayout()
        CType(Me.PictureBox_Download, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWindowsMediaPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_lists.ResumeLayout(False)
        Me.TabPage_console.ResumeLayout(False)
        Me.TabPage_console.PerformLayout()
        Me.TabPage_options.ResumeLayout(False)
        Me.Panel_about.ResumeLayout(False)
        Me.Panel_about.PerformLayout()
        CType(Me.PictureBox_about, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_channels.ResumeLayout(False)
        Me.Panel_servers.ResumeLayout(False)
        Me.Panel_Interface.ResumeLayout(False)
        Me.Panel_Interface.PerformLayout()
        Me.GroupBox_InterfaceColors.ResumeLayout(False)
        Me.GroupBox_InterfaceColors.PerformLayout()
        Me.Panel_general.ResumeLayout(False)
        Me.Panel_general.PerformLayout()
        Me.GroupBox_SearchMethod.ResumeLayout(False)
        Me.GroupBox_SearchMethod.PerformLayout()
        Me.Panel_Log.ResumeLayout(False)
        Me.Panel_Log.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip_Results.ResumeLayout(False)
        Me.ContextMenuStrip_Downloads.ResumeLayout(False)
        Me.ContextMenuStrip_Server.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
