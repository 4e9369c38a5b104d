' Stand-in for Windows Media Player (AxWMPLib.AxWindowsMediaPlayer and WMPLib), a host program that
' is not to be had on this machine. It plays nothing: it keeps what it was told to play and shows
' that file's name in its own window, with only the members that Evvibex calls.
Imports System.Windows.Forms

Namespace Global.WMPLib

    Public Interface IWMPMedia
        ReadOnly Property sourceURL As String
        ReadOnly Property name As String
    End Interface

    Public Interface IWMPPlaylist
        ReadOnly Property count As Integer
        ReadOnly Property Item(ByVal lIndex As Integer) As IWMPMedia
        Sub appendItem(ByVal pIWMPMedia As IWMPMedia)
        Sub clear()
    End Interface

    Public Interface IWMPControls
        Sub play()
    End Interface

    Public Class WMPSettings
        Public Property volume As Integer
    End Class

    Public Class WMPMedia
        Implements IWMPMedia

        Private ReadOnly Url As String

        Public Sub New(ByVal url As String)
            Me.Url = url
        End Sub

        Public ReadOnly Property sourceURL As String Implements IWMPMedia.sourceURL
            Get
                Return Url
            End Get
        End Property

        Public ReadOnly Property name As String Implements IWMPMedia.name
            Get
                Return System.IO.Path.GetFileNameWithoutExtension(Url)
            End Get
        End Property
    End Class

    Public Class WMPPlaylist
        Implements IWMPPlaylist

        Private ReadOnly Items As New List(Of IWMPMedia)

        Public ReadOnly Property count As Integer Implements IWMPPlaylist.count
            Get
                Return Items.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal lIndex As Integer) As IWMPMedia Implements IWMPPlaylist.Item
            Get
                Return Items(lIndex)
            End Get
        End Property

        Public Sub appendItem(ByVal pIWMPMedia As IWMPMedia) Implements IWMPPlaylist.appendItem
            Items.Add(pIWMPMedia)
        End Sub

        Public Sub clear() Implements IWMPPlaylist.clear
            Items.Clear()
        End Sub
    End Class

End Namespace

Namespace Global.AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property settings As New WMPLib.WMPSettings
        Public Property OcxState As AxHost.State

        Public Property currentPlaylist As WMPLib.IWMPPlaylist
        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls

        Public Sub New()
            Ctlcontrols = New Controls(Me)
        End Sub

        ''' <summary>
        ''' Both arguments are ignored here and the list always starts empty, whereas Windows Media
        ''' Player's newPlaylist loads the playlist at bstrURL when one is given.
        ''' </summary>
        Public Function newPlaylist(ByVal bstrName As String, ByVal bstrURL As String) As WMPLib.IWMPPlaylist
            Return New WMPLib.WMPPlaylist
        End Function

        Public Function newMedia(ByVal bstrURL As String) As WMPLib.IWMPMedia
            Return New WMPLib.WMPMedia(bstrURL)
        End Function

        ' play shows the names of the current playlist's files in place of playing them
        Private Class Controls
            Implements WMPLib.IWMPControls

            Private ReadOnly Player As AxWindowsMediaPlayer

            Public Sub New(ByVal player As AxWindowsMediaPlayer)
                Me.Player = player
            End Sub

            Public Sub play() Implements WMPLib.IWMPControls.play
                Dim Names As New List(Of String)
                For i As Integer = 0 To Player.currentPlaylist.count - 1
                    Names.Add(Player.currentPlaylist.Item(i).name)
                Next
                Player.Text = String.Join(", ", Names)
                Player.Visible = True
            End Sub
        End Class

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, while AxHost takes part in creating the
        ''' ActiveX control through them.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
