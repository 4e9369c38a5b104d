' Stand-in for Windows' text editor (notepad.exe), a host program that is not on this machine.
' Evvibex runs it on its saved server or channel list and reads the file back once it closes.
' It opens the file named on its command line in a plain text box; File > Save writes it, and
' the file is written again when the window closes (File > Exit or the window's close box).
Imports System.IO
Imports System.Windows.Forms

Public Class Notepad
    Inherits Form

    Private FileName As String
    Private TextBox_text As New TextBox

    Public Sub New(ByVal File As String)
        FileName = File
        Me.Text = Path.GetFileName(Replace(File, "\", "/")) & " - Notepad"
        Me.Size = New Drawing.Size(600, 400)
        TextBox_text.Multiline = True
        TextBox_text.ScrollBars = ScrollBars.Both
        TextBox_text.Dock = DockStyle.Fill
        If IO.File.Exists(FileName) Then TextBox_text.Text = IO.File.ReadAllText(FileName)

        Dim Menu As New MenuStrip
        Dim FileMenu As New ToolStripMenuItem("File")
        FileMenu.DropDownItems.Add("Save", Nothing, Sub() Save())
        FileMenu.DropDownItems.Add("Exit", Nothing, Sub() Me.Close())
        Menu.Items.Add(FileMenu)

        Me.Controls.Add(TextBox_text)
        Me.Controls.Add(Menu)
        Me.MainMenuStrip = Menu
    End Sub

    Private Sub Save()
        IO.File.WriteAllText(FileName, TextBox_text.Text)
    End Sub

    Private Sub Notepad_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Save()
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New Notepad(Join(args, " ")))
    End Sub

End Class
