Public Class Form_Update
    ''' <summary>
    ''' The button does what its text says: search again, download the new version, install it
    ''' (OK: CheckForUpdate then closes Panel, whose Panel_FormClosed runs the installer) or close.
    ''' </summary>
    Private Sub Button_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Update.Click
        Select Case Button_Update.Text
            Case Panel.CurrentLanguage.Button_Update_Install
                Panel.UpdatePending = True
                Panel.ForceUpdate = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Panel.CurrentLanguage.Button_Update_Close
                Me.Close()
            Case Else
                'the button waits until the search or the download is done
                Button_Update.BackgroundImage = My.Resources.button_grayed
                Button_Update.BackColor = Color.LightGray
                Button_Update.Enabled = False
                ProgressBar_Update.Style = ProgressBarStyle.Marquee
                If Button_Update.Text = Panel.CurrentLanguage.Button_Update_Download Then
                    Label_Update.Text = Panel.CurrentLanguage.TextBox_Update_Downloading
                    'into the temp folder, as the update worker does
                    Panel.WC.DownloadFileAsync(New Uri(Panel.UpdateServerPath & Panel.WebsiteVersion), Environment.ExpandEnvironmentVariables("%TEMP%") & "\" & Replace(Panel.WebsiteVersion, ".tmp", ".exe"))
                Else
                    Label_Update.Text = Panel.CurrentLanguage.TextBox_Update_SearchingForUpdate
                    Panel.BackgroundWorker_Update.RunWorkerAsync()
                End If
        End Select
    End Sub
End Class
