' Stand-in for Google's image search (Google.API.Search), which can't be had here. It searches a
' folder of this machine instead of the web: an image is found when its file name holds words of
' the query (those holding the most words first), and its address is a file:// URI.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.Google.API.Search

    Public Interface IImageResult
        ReadOnly Property Url As String
    End Interface

    Public Class GimageSearchClient

        Private ReadOnly Folder As String

        ' Google takes the caller's site here; the stand-in takes the folder it searches (a
        ' relative one lies in the program's folder).
        Public Sub New(ByVal Folder As String)
            Me.Folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Folder)
        End Sub

        Public Function Search(ByVal keyword As String, ByVal count As Integer) As IList(Of IImageResult)
            Dim Words() As String = Regex.Split(keyword.ToLower(), "[\W_]+")
            Return (From File In Directory.GetFiles(Folder)
                    Let Held = Regex.Split(Path.GetFileNameWithoutExtension(File).ToLower(), "[\W_]+").Intersect(Words).Count(Function(w) w <> "")
                    Where Held > 0
                    Order By Held Descending
                    Select CType(New ImageResult(New Uri(File).AbsoluteUri), IImageResult)).Take(count).ToList()
        End Function

    End Class

    Friend Class ImageResult
        Implements IImageResult

        Private ReadOnly Address As String

        Public Sub New(ByVal Address As String)
            Me.Address = Address
        End Sub

        Public ReadOnly Property Url As String Implements IImageResult.Url
            Get
                Return Address
            End Get
        End Property

    End Class

End Namespace
