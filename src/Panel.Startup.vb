' Sets up the main form when it loads. It stops a second running instance, fills shared paths,
' lists and fonts, builds the download and log list views in code, and then runs a fixed chain of
' initialisation steps before the window is shown. Panel_Load fixes the order: both list views are
' created before Init_ConfigFile, because the config reader writes saved column widths into
' ListView_download. The config file lives under the user's roaming application data folder and is
' copied from the Default folder when it is missing. Each config line is a key=value pair matched
' in lowercase, and each key writes straight to a form control or a shared field.
Option Explicit On
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net
Imports System.Diagnostics.Debug
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports ICSharpCode.SharpZipLib

Partial Public Class Panel
    Inherits System.Windows.Forms.Form

    Public WithEvents WC As System.Net.WebClient
    ''' <summary>
    ''' Both list views are created in code rather than on the designer surface, and
    ''' ListView_download must exist before Init_ConfigFile runs.
    ''' </summary>
    Public WithEvents ListView_download As ListViewNoFlicker
    Public WithEvents ListView_log As ListViewNoFlicker

#Region "Startup"

    Private Sub Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A second start of the program opens no second window.
        Dim MutexCreated As Boolean
        ' The mutex is requested with initial ownership, so MutexCreated comes back False when
        ' another process already holds a mutex of this name, and End stops this process before
        ' any state is set up.
        EvvibexMutex = New System.Threading.Mutex(True, "Evvibex", MutexCreated)
        If Not MutexCreated Then End

        ' Folders shipped with the program sit beside the executable, while per-user songlists go
        ' under the roaming application data folder.
        Dir_Roaming = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dir_Default = Application.StartupPath & "\Default"
        Dir_Languages = Application.StartupPath & "\Languages"
        Dir_Sounds = Application.StartupPath & "\Sounds"
        Dir_News = Application.StartupPath & "\News"
        Dir_Songlists = Dir_Roaming & "\Evvibex\Songlists"
        ' ReDim with an upper bound of 15 gives sixteen elements, indices 0 to 15.
        ReDim IRC_Colors_Array(15)
        Search_Array = New List(Of TabPageSearch)
        Channel_Joined_Array = New List(Of String)
        Console_History = New List(Of String)
        FileType_Music = New List(Of String)(New String() {".mp3", ".wma", ".ogg", ".wav", "flac", ".m4a", ".aac"})
        FileType_Video = New List(Of String)(New String() {".avi", ".mpg", ".mp4", ".mkv", ".wmv", ".mov", "mpeg"})
        FileType_Image = New List(Of String)(New String() {".jpg", ".gif", ".png", ".bmp", "jpeg"})
        FileType_Documents = New List(Of String)(New String() {".txt", ".pdf", ".doc", "docx", ".rtf", ".nfo"})
        Font_Italic = New Font("Calibri", 9.75!, FontStyle.Italic)
        Font_Regular = New Font("Calibri", 9.75!, FontStyle.Regular)
        Font_Percent_Progressbar = New Font("Calibri", 8.25!, FontStyle.Bold)
        WC = New System.Net.WebClient
        TCPserver = New System.Net.Sockets.TcpClient
        DCCchat = New System.Net.Sockets.TcpClient
        ' -1 marks that no server or channel is selected yet, before Connect_Server runs.
        CurrentServerIndex = -1
        CurrentChannelIndex = -1

        ' The form stays hidden through every Init step and Connect_Server, and it is shown only
        ' afterwards; news and the update check run once it is visible.
        Me.Hide()
        Me.Text = "Evvibex " & EvvibexVersion & EvvibexRevision
        Init_Create_ListView_Download()
        Init_Create_ListView_Log()
        Init_ConfigFile()
        Init_FileTypes()
        Add_Search_Tab(True, "")
        Init_ServerList(False)
        Init_ChannelList(False)
        Init_Downloads()
        Init_Favorites_Blacklist()
        Init_Songlists()
        Init_Log()
        Init_Nickname(False)
        Init_IRC_Colors()
        Init_Startup()
        Connect_Server(True)

        Me.Show()
        Init_News()
        CheckForUpdate()

    End Sub

    Private Sub Init_Create_ListView_Download()

        ListView_download = New ListViewNoFlicker
        ListView_download.View = View.Details
        ListView_download.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView_download.BackColor = System.Drawing.Color.Black
        ListView_download.ForeColor = Label_FontSample.ForeColor
        ListView_download.FullRowSelect = True
        ListView_download.MultiSelect = False
        ListView_download.HideSelection = False
        ListView_download.Font = Font_Regular
        ListView_download.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ListView_download.ShowItemToolTips = True
        ListView_download.MinimumSize = New Point(1, 100)
        ' Each column's DisplayIndex is set equal to its index, so columns appear in the order
        ' they were added.
        With ListView_download.Columns

            .Add("User", 90)
            .Add("Title", 460)
            .Add("Speed", 80)
            .Add("% Downloaded", 150)
            .Add("Status", 125)
            .Item(0).DisplayIndex = 0
            .Item(1).DisplayIndex = 1
            .Item(2).DisplayIndex = 2
            .Item(3).DisplayIndex = 3
            .Item(4).DisplayIndex = 4

        End With
        ' Title takes whatever width the other columns leave. The others sum to 90+80+150+125 =
        ' 445, so with the 25 margin a list 1000 wide gives Title 530. Saved widths read later by
        ' Init_ConfigFile can replace this.
        ListView_download.Columns.Item(1).Width = ListView_download.Width - ListView_download.Columns.Item(0).Width - _
                                                  ListView_download.Columns.Item(2).Width - ListView_download.Columns.Item(3).Width - _
                                                  ListView_download.Columns.Item(4).Width - 25

    End Sub

    Private Sub Init_Create_ListView_Log()

        ListView_log = New ListViewNoFlicker
        ' The log list is placed on Panel_Log at a fixed position and size, and its four anchors
        ' make it stretch with that panel.
        ListView_log.Parent = Panel_Log
        ListView_log.Location = New Point(23, 60)
        ListView_log.Size = New Point(760, 480)
        ListView_log.GridLines = True
        ListView_log.View = View.Details
        ListView_log.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListView_log.FullRowSelect = True
        ListView_log.MultiSelect = False
        ListView_log.HideSelection = False
        ListView_log.Font = Font_Regular
        ListView_log.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ListView_log.ShowItemToolTips = True
        With ListView_log.Columns

            .Add("Date", 150)
            .Add("User", 130)
            .Add("Event", 430)
            .Item(0).DisplayIndex = 0
            .Item(1).DisplayIndex = 1
            .Item(2).DisplayIndex = 2

        End With

    End Sub

    Private Sub Init_ConfigFile()

        Dim ConfigString As String
        Dim ConfigValue As String

        ' A missing folder or a missing Config.txt both count as a first start. The default file
        ' is then copied in, and an existing Config.txt is never copied over.
        If Directory.Exists(Dir_Roaming + "\Evvibex") Then
            If Not File.Exists(Dir_Roaming + "\Evvibex\Config.txt") Then
                First_startup = True
                File.Copy(Dir_Default + "\Config.txt", Dir_Roaming + "\Evvibex\Config.txt")
            End If
        Else
            First_startup = True
            Directory.CreateDirectory(Dir_Roaming + "\Evvibex")
            File.Copy(Dir_Default + "\Config.txt", Dir_Roaming + "\Evvibex\Config.txt")
        End If

        ' Both language boxes are cleared, but only ComboBox_language is refilled in this method.
        ComboBox_language.Items.Clear()
        My.Forms.Form_Startup.ComboBox_language_startup.Items.Clear()

        Dim dirInfo As New IO.DirectoryInfo(Dir_Languages)
        For Each item As System.IO.FileInfo In dirInfo.GetFiles("*.txt")

            ' The extension is cut at the last dot: for "English.txt" InStrRev returns 8, so Left
            ' keeps 7 characters, "English".
            ComboBox_language.Items.Add(Strings.Left(item.Name, InStrRev(item.Name, ".") - 1))

        Next
        TreeView_options.SelectedNode = TreeView_options.Nodes.Item(0)


        Dim ConfigReader As New System.IO.StreamReader(Dir_Roaming + "\Evvibex\Config.txt")
        'loop all lines until end of file
        ConfigString = ConfigReader.ReadLine
        While (ConfigString IsNot Nothing)

            ' The whole line is lowercased, so values such as the nickname and search history come
            ' back in lowercase; the two paths are read from the line as saved.
            Dim Line As String = ConfigString.Trim()
            ConfigString = LCase(Line)
            ' Blank lines and lines without "=" are skipped.
            If ConfigString.Length > 0 And InStr(ConfigString, "=") <> 0 Then

                ' The value is everything after the first "=": for "panel_width=900" the length is
                ' 15 and InStr returns 12, so Right keeps 3 characters, "900".
                ConfigValue = Strings.Right(ConfigString, Len(ConfigString) - InStr(ConfigString, "="))

                ' The key is the text before the first "=". Keys that match no Case are ignored.
                Select Case Strings.Left(ConfigString, InStr(ConfigString, "=") - 1)

                    Case "version"
                        ConfigFileVersion = ConfigValue

                    Case "autosortservers"
                        CheckBox_sortservers.Checked = CBool(ConfigValue)
                    Case "searchhistorynumber"
                        ComboBox_searchhistorynumber.Text = ConfigValue

                    Case "searchhistory"
                        ' Empty or whitespace-only entries are skipped, but kept entries are added
                        ' untrimmed.
                        Dim parts() As String = Split(ConfigValue, ",")
                        For x As Integer = 0 To UBound(parts)

                            If Not Trim(parts(x)) = Nothing Then

                                ComboBox_search.Items.Add(parts(x))

                            End If

                        Next

                    Case "language"
                        Load_Language(ConfigValue)

                    Case "downloaddir"
                        ' The path is taken from the trimmed line before lowercasing, so its
                        ' original case is kept.
                        TextBox_downloaddir.Text = Mid(Line, InStr(Line, "=") + 1)

                    Case "autoclearsong"
                        CheckBox_clearsong.Checked = CBool(ConfigValue)
                    Case "useexternalplayer"
                        CheckBox_externalplayer.Checked = CBool(ConfigValue)

                    Case "externalplayerpath"
                        TextBox_externalplayer.Text = Mid(Line, InStr(Line, "=") + 1)

                    Case "playsounds"
                        CheckBox_playsounds.Checked = CBool(ConfigValue)

                    Case "resume"
                        CheckBox_Resume.Checked = CBool(ConfigValue)

                    Case "convertunderscore"
                        CheckBox_convertunderscore.Checked = CBool(ConfigValue)

                    Case "quitconfirmation"
                        CheckBox_quitconfirmation.Checked = CBool(ConfigValue)

                    Case "logging"
                        CheckBox_Log.Checked = CBool(ConfigValue)

                    Case "autoupdate"
                        CheckBox_AutoUpdate.Checked = CBool(ConfigValue)
                    Case "lastupdatecheck"
                        ' CBool, CInt and CDate raise InvalidCastException on text they cannot
                        ' convert, and no handler in this method catches it.
                        LastUpdateCheck = CDate(ConfigValue)

                    Case "panel_width"
                        Me.Width = CInt(ConfigValue)

                    Case "panel_height"
                        Me.Height = CInt(ConfigValue)

                    Case "panel_windowstate"
                        ' The integer maps onto FormWindowState: 0 is Normal, 1 is Minimized and 2
                        ' is Maximized.
                        WindowState = CInt(ConfigValue)

                    Case "panel_left"
                        ' An empty value leaves the default position. Otherwise the string is
                        ' converted implicitly to an integer.
                        If Not ConfigValue = Nothing Then
                            Me.Left = ConfigValue
                        End If
                    Case "panel_top"
                        If Not ConfigValue = Nothing Then
                            Me.Top = ConfigValue
                        End If

                    Case "download_column0_width"
                        ' These saved widths replace the widths set in
                        ' Init_Create_ListView_Download, including the computed Title width.
                        ListView_download.Columns(0).Width = CInt(ConfigValue)
                    Case "download_column1_width"
                        ListView_download.Columns(1).Width = CInt(ConfigValue)
                    Case "download_column2_width"
                        ListView_download.Columns(2).Width = CInt(ConfigValue)
                    Case "download_column3_width"
                        ListView_download.Columns(3).Width = CInt(ConfigValue)
                    Case "download_column4_width"
                        ListView_download.Columns(4).Width = CInt(ConfigValue)

                    Case "search_method"

                        ' Any value other than CSE_User_Alternate, an empty one included, selects
                        ' the normal search button.
                        If Not LCase(ConfigValue) = CSE_User_Alternate Then
                            RadioButton_SearchNormal.Checked = True
                        Else
                            RadioButton_SearchCSE.Checked = True
                        End If

                    Case "show_dl_search_tab"

                        CheckBox_DownloadTab.Checked = CBool(ConfigValue)
                        ' While the download tab option is off, the album art option is greyed
                        ' out.
                        If CheckBox_DownloadTab.Checked = False Then
                            CheckBox_AlbumArt.Enabled = False
                        End If

                    Case "interface_color"

                        ' Colors are stored as signed ARGB integers. For example, -16777216 is
                        ' 0xFF000000, opaque black.
                        Label_InterfaceColor.BackColor = Color.FromArgb(CInt(ConfigValue))

                    Case "font_color"

                        Label_FontSample.ForeColor = Color.FromArgb(CInt(ConfigValue))

                    Case "requested_color"

                        Label_RequestedSample.ForeColor = Color.FromArgb(CInt(ConfigValue))

                    Case "display_albumart"

                        CheckBox_AlbumArt.Checked = CBool(ConfigValue)

                    Case "albumart_height"

                        DL_height = CInt(ConfigValue)

                    Case "filetype"

                        Current_FileType = CInt(ConfigValue)

                    Case "nickname"
                        Nickname = ConfigValue

                End Select

            End If

            ConfigString = ConfigReader.ReadLine
        End While

        ConfigReader.Close()
        ConfigReader.Dispose()

        ' The rectangle frames the magnifier and the search box together. Its width reduces to
        ' ComboBox_search.Right minus (PictureBox_mag.Left - 2). With the magnifier at 10 and 20
        ' wide, and the box at 35 and 200 wide, x is 8 and the width is 227, so it ends at 235,
        ' the box's right edge.
        RectangleShape_search.SetBounds(PictureBox_mag.Left - 2, PictureBox_mag.Top - 1, ComboBox_search.Width + PictureBox_mag.Width + (ComboBox_search.Left - PictureBox_mag.Right + 2), PictureBox_mag.Height + 1)

        Tab_Layout_Refresh()
        Refresh_Interface_color()
        ' The list's text color was copied from the sample label before the config was read, so it
        ' is copied again to pick up a saved font_color.
        ListView_download.ForeColor = Label_FontSample.ForeColor
        ' Volume is reset to 100 on every start, and the shared Playlist starts as a new empty
        ' playlist of the player control.
        AxWindowsMediaPlayer.settings.volume = 100
        Playlist = AxWindowsMediaPlayer.newPlaylist("Playlist", "")

    End Sub

#End Region

End Class
