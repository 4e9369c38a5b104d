Public Class Form_Startup
    ''' <summary>
    ''' The languages are Panel's (Init_ConfigFile lists them there).
    ''' </summary>
    Private Sub Form_Startup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each Item As Object In Panel.ComboBox_language.Items
            ComboBox_language_startup.Items.Add(Item)
        Next
    End Sub
    ''' <summary>
    ''' Panel's language box applies the language to every form.
    ''' </summary>
    Private Sub ComboBox_language_startup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_language_startup.SelectedIndexChanged
        Panel.ComboBox_language.SelectedItem = ComboBox_language_startup.SelectedItem
        Startup_Check()
    End Sub
    Private Sub Button_downloaddir_startup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_downloaddir_startup.Click
        Dim FBD As New FolderBrowserDialog With {.Description = Panel.CurrentLanguage.Browse_Download_dir}
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then TextBox_downloaddir_startup.Text = FBD.SelectedPath
    End Sub
    Private Sub TextBox_downloaddir_startup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_downloaddir_startup.TextChanged
        Startup_Check()
    End Sub
    ''' <summary>
    ''' OK is enabled once a language and a download folder are chosen.
    ''' </summary>
    Private Sub Startup_Check()
        If ComboBox_language_startup.SelectedIndex <> -1 And TextBox_downloaddir_startup.Text <> "" Then
            Button_okstartup.Enabled = True
            Button_okstartup.BackgroundImage = My.Resources.button
            Button_okstartup.BackColor = Color.LightBlue
        End If
    End Sub
    ''' <summary>
    ''' Panel keeps the folder; the result is set before Close so a ShowDialog caller reads OK.
    ''' </summary>
    Private Sub Button_okstartup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_okstartup.Click
        Panel.TextBox_downloaddir.Text = TextBox_downloaddir_startup.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
