Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports ICSharpCode.SharpZipLib.BZip2
Imports WMPLib
Imports System.Media
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Panel
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents ColumnHeader_Channel As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button_blacklist_remove As System.Windows.Forms.Button
    Friend WithEvents Button_favorites_remove As System.Windows.Forms.Button
    Friend WithEvents ListBox_Blacklist As System.Windows.Forms.ListBox
    Friend WithEvents ListBox_Favorites As System.Windows.Forms.ListBox
    Friend WithEvents Label_blacklist As System.Windows.Forms.Label
    Friend WithEvents Label_favorites As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader_Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_RemoveAndDeleteFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox_Resume As System.Windows.Forms.CheckBox
    Friend WithEvents Timer_DCCchat_pause As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem_PlayAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_ConnectDelayed As System.Windows.Forms.Timer

    ''' <summary>
    ''' Public Const values are copied into any assembly compiled against them. Such assemblies see
    ''' a changed value only after they are rebuilt.
    ''' </summary>
    Public Const EvvibexVersion As String = "8.2.9"
    Public Const EvvibexRevision As String = "a"
    Private Const EvvibexDate As String = "(2013/02/10)"

    'Declare Win32 sound method
    Private Declare Auto Function PlaySound Lib "winmm.dll" (ByVal pszSound As String, ByVal hmod As IntPtr, ByVal fdwSound As Integer) As Boolean

    'Sounds
    Private Const Sound_Search As String = "search.wav"
    ''' <summary>
    ''' These are bare file names with no folder, and one contains spaces. Whatever plays them has
    ''' to join them to a directory and keep the full path intact as one argument.
    ''' </summary>
    Private Const Sound_Download As String = "download.wav"
    Private Const Sound_Unable_to_Connect As String = "unable to connect.wav"
    Private Const Sound_Completed As String = "completed.wav"
    Private Const Sound_Receive As String = "incoming.wav"

    'Config file
    Private Const File_Config As String = "Config.txt"
    ''' <summary>
    ''' These are bare file names, resolved against the process's current directory unless combined
    ''' with a directory first.
    ''' </summary>
    Private Const File_Servers As String = "Servers.txt"
    Private Const File_Channels As String = "Channels.txt"
    Private Const File_Downloads As String = "Downloads.txt"
    Private Const File_Favorites As String = "Favorites.txt"
    Private Const File_Blacklist As String = "Blacklist.txt"
    Private Const File_Log As String = "Log.txt"

    'Log
    Private Const Log_MaxSize As Integer = 512000

    'Updates
    ''' <summary>
    ''' These are Public fields, so other forms can read and change the update state directly.
    ''' </summary>
    Public UpdateServerPath As String = My.Settings.UpdateServerPath
    Public UpToDate_File As String = My.Settings.UpToDate_File
    Public ForceUpdate As Boolean
    Public UpdatePending As Boolean
    Public WebsiteVersion As String
    ''' <summary>
    ''' This is Date.MinValue until assigned, so any elapsed time measured from it is enormous until
    ''' the first check is recorded.
    ''' </summary>
    Public LastUpdateCheck As Date

    'Directories
    Private Dir_Roaming As String
    ''' <summary>
    ''' These directory paths are Nothing until assigned. Path.Combine throws ArgumentNullException
    ''' on a Nothing argument, so they must be set before any file under them is opened.
    ''' </summary>
    Private Dir_Default As String
    Private Dir_Languages As String
    Private Dir_Sounds As String
    Private Dir_News As String
    Private Dir_Songlists As String

    'Option file version (used for upgrading configs and transition to 4.0+)
    Private ConfigFileVersion As String

    'First startup
    Private First_startup As Boolean

    'IRC
    Private TCPserver As System.Net.Sockets.TcpClient
    Private reader As System.IO.StreamReader
    Private writer As System.IO.StreamWriter
    Private Nickname As String
    Private ServerLastLine As String 'the unfinished last line of a read, completed by the next one

    'DCC
    Private DCCchat As System.Net.Sockets.TcpClient
    Private DCCchatWriter As System.IO.StreamWriter
    Private DCCchatIP As String
    ''' <summary>
    ''' The port is held as text, so it must be parsed to an Integer before a TcpClient can use it.
    ''' A value outside 0 to 65535 makes the connect throw.
    ''' </summary>
    Private DCCchatPort As String

    'CSE username
    Private Const CSE_User As String = "csev2"
    Private Const CSE_User_Alternate As String = "cse"

    'CSE misc
    Private CSEUsernameWhois As String
    ''' <summary>
    ''' These strings hold Nothing until first set. VB's = operator treats Nothing and "" as equal,
    ''' but calling a member such as Length or Contains on Nothing throws.
    ''' </summary>
    Private CSEQueueInfo As String
    Private CSEChannelInfo As String
    Private CSELastBuffer As String
    Private CSELastLine As String 'the unfinished last line of a read, completed by the next one
    Private CSESearchPending As String
    ''' <summary>
    ''' Both flags start False, so no channel join or whois is treated as pending at startup.
    ''' </summary>
    Private CSE_JoiningChannel As Boolean
    Private CSE_WhoisWithChannel As Boolean

    'IRC Colors
    Private IRC_Colors_Array As Color()

    'General server data
    Public Server_Array() As Server_list
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until the first ReDim. UBound
    ''' or For Each on one before then throws. Server_Array and DL_Array are Public, so other
    ''' classes can also resize or replace them.
    ''' </summary>
    Private Channel_Array() As Channel_list
    ''' <summary>
    ''' These lists stay Nothing until created with New, and Add or Count on them before then
    ''' throws.
    ''' </summary>
    Private Search_Array As List(Of TabPageSearch)
    Public DL_Array() As Download_File
    Public CurrentLanguage As Language
    Private Channel_Joined_Array As List(Of String)
    Private Console_History As List(Of String)

    'File types
    Private FileType_Music As List(Of String)
    Private FileType_Video As List(Of String)
    Private FileType_Image As List(Of String)
    Private FileType_Documents As List(Of String)
    ''' <summary>
    ''' This starts at 0 until the file type is chosen.
    ''' </summary>
    Private Current_FileType As Integer

    'Misc options
    Public Playlist As WMPLib.IWMPPlaylist 'Define one line in the playlist file. We can refer to it later to change the path or remove it.
    Private RestoreDefaultPending As Boolean  'Disable the saving of config during default restoration
    Public Search_Start_Time As Date
    Private CSEisSearching As Boolean   'Prevent other searches from interfering during a CSE search
    Private Current_Console_History_index As Integer
    Private AlbumArt_string As String
    Private AlbumArt_results As List(Of Google.API.Search.IImageResult)
    Public AlbumArt_pendingrequest As Boolean

    'Search Page Results Splitter Code
    Private SplitterIsMoving As Boolean
    ''' <summary>
    ''' These are pixel positions and start at 0. SplitterIsMoving starts False, so no drag is in
    ''' progress when the form loads.
    ''' </summary>
    Private SplitterOriginY As Integer
    Private MouseY As Integer
    Private DL_height As Integer

    'SongLists
    Private SongListFile As String
    ''' <summary>
    ''' The song list array stays Nothing until created. SongListReportInProgress starts False.
    ''' </summary>
    Private SongListArray As List(Of ListViewItem)
    Private SongListUserChannel As String
    Private SongListFilterIndex As Integer
    Private SongListReportInProgress As Boolean

    'Fonts (in memory to save time in loading)
    Public Font_Italic As System.Drawing.Font
    ''' <summary>
    ''' Each Font holds a GDI handle. Keeping one instance of each avoids creating a new font on
    ''' every draw.
    ''' </summary>
    Public Font_Regular As System.Drawing.Font
    Public Font_Percent_Progressbar As System.Drawing.Font

    'Misc
    Private CurrentMP3selected As Integer
    Public CurrentMP3playingIndex As Integer
    Public CurrentServerIndex As Integer
    Private CurrentServerName As String
    Private CurrentChannel As String
    Private CurrentChannelIndex As Integer
    Private GotFocusControl As Boolean
    Private EvvibexMutex As System.Threading.Mutex 'Used to stop double launching of Evvibex

End Class
