' Stand-in for Windows' file browser (explorer.exe), a host program that is not on this machine.
' Evvibex runs it on its download folder (Open Download Folder). It shows the folder named on its
' command line in a window: its path as the title, its files with their sizes in a list.
Imports System.IO
Imports System.Windows.Forms

Public Class Explorer
    Inherits Form

    Private ListView_files As New ListView

    Public Sub New(ByVal Folder As String)
        Me.Text = Folder
        Me.Size = New Drawing.Size(600, 400)
        ListView_files.View = View.Details
        ListView_files.Dock = DockStyle.Fill
        ListView_files.Columns.Add("Name", 420)
        ListView_files.Columns.Add("Size", 120, HorizontalAlignment.Right)
        For Each F As FileInfo In New DirectoryInfo(Folder).GetFiles()
            ListView_files.Items.Add(F.Name).SubItems.Add(F.Length & " bytes")
        Next
        Me.Controls.Add(ListView_files)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New Explorer(Join(args, " ")))
    End Sub

End Class
