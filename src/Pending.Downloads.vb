Partial Public Class Panel
    Public Sub Add_Download()
    End Sub
    Private Function find_song_match(ByVal File As String, ByVal User As String) As Integer
        Return -1
    End Function
    Private Function AllowedRequest(ByVal User As String) As Boolean
        Return True
    End Function
    Private Function NumberToIPAddress(ByVal Number As Long) As String
        Return ""
    End Function
    Private Sub DCC_connect(ByVal i As Integer)
    End Sub
    Private Sub Leave_Channel(ByVal i As Integer)
    End Sub
    Private Sub Remove_Download_Item(ByVal Index As Integer, ByVal DeleteFile As Boolean)
    End Sub
    Private Sub ListView_AddProgressBar(ByVal List As ListView, ByVal Row As Integer, ByVal Column As Integer, ByVal Value As Decimal)
    End Sub
End Class
