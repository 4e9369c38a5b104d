Partial Public Class Panel

#Region "CSE"

    ''' <summary>
    ''' This runs off the form's thread, so the blocking Connect does not freeze the form. A failed
    ''' connect reaches RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker_DCCchat_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_DCCchat.DoWork
        'Connect to the chat the CSE service offered
        Dim Chat As New System.Net.Sockets.TcpClient
        Chat.Connect(DCCchatIP, CInt(DCCchatPort))
        ' DCCchat_sendcommand writes every command through this writer on the chat's stream.
        DCCchatWriter = New System.IO.StreamWriter(Chat.GetStream)
        DCCchat = Chat
    End Sub

    Private Sub BackgroundWorker_DCCchat_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_DCCchat.RunWorkerCompleted
        ' Completion runs back on the form's thread, so timers and controls can be changed here.
        ' Timer_DCCchat starts only once the chat is connected.
        If e.Error Is Nothing Then
            Timer_DCCchat.Start()
        Else
            'CSE unreachable, switch to normal search
            Timer_serverconnect.Stop()
            ' With sorting on, Send_Array_Element_first moves the current server to index 0 and
            ' sets CurrentServerIndex to 0 before the list is shown again.
            If CheckBox_sortservers.Checked = True Then Send_Array_Element_first(Server_Array, CurrentServerIndex)
            Init_ServerList(True)
            Label_CSEisOffline.Visible = True
            RadioButton_SearchNormal.Checked = True
            GroupBox_SearchMethod.Enabled = False
            WriteToLog(CurrentLanguage.Log_CSE_Offline, "", "")
        End If
    End Sub

    Private Sub DCCchat_sendcommand(ByVal command As String)
        DCCchatWriter.WriteLine(command)
        ' Flush sends each command at once instead of leaving it in the writer's buffer.
        DCCchatWriter.Flush()
    End Sub

    Private Function Search_Filter() As String
        'Limit the CSE search to the extensions of the chosen file type
        Dim FileType_List As List(Of String)
        ' Current_FileType 1 to 4 picks an extension list. Any other value means no filter, so the
        ' function returns an empty string.
        Select Case Current_FileType
            Case 1 : FileType_List = FileType_Music
            Case 2 : FileType_List = FileType_Video
            Case 3 : FileType_List = FileType_Image
            Case 4 : FileType_List = FileType_Documents
            Case Else : Return ""
        End Select
        ' Every dot is removed from the joined list. For example, if the list were .mp3 and .wav,
        ' the result would be "-ext:mp3,wav " with a trailing space.
        Return "-ext:" & Replace(Join(FileType_List.ToArray, ","), ".", "") & " "
    End Function

    Private Sub Timer_DCCchat_pause_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_DCCchat_pause.Tick
        'No whois answer: skip this user's lines and read on
        Timer_DCCchat_pause.Stop()
        ' The pause timer fires only once: it is stopped first, and the information gathered so
        ' far is dropped before reading resumes.
        CSEChannelInfo = ""
        Timer_DCCchat.Start()
    End Sub

#End Region

End Class
