' Stand-in for Windows' text editor (notepad.exe), a host program that is not on this machine.
' Evvibex runs it on its saved server or channel list and reads the file back once it closes.
' It opens the file named on its command line in a plain text box and saves it when closed.
Imports System.IO
Imports System.Windows.Forms

Public Class Notepad
    Inherits Form

    Private FileName As String
    Private WithEvents TextBox_text As New TextBox

    Public Sub New(ByVal File As String)
        FileName = File
        Me.Text = Path.GetFileName(Replace(File, "\", "/")) & " - Notepad"
        Me.Size = New Drawing.Size(600, 400)
        TextBox_text.Multiline = True
        TextBox_text.ScrollBars = ScrollBars.Both
        TextBox_text.Dock = DockStyle.Fill
        If IO.File.Exists(FileName) Then TextBox_text.Text = IO.File.ReadAllText(FileName)
        Me.Controls.Add(TextBox_text)
    End Sub

    Private Sub Notepad_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        IO.File.WriteAllText(FileName, TextBox_text.Text)
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New Notepad(Join(args, " ")))
    End Sub

End Class
