Partial Public Class Panel

#Region "Connection"

    Private Sub Connect_Server(ByVal NextServer As Boolean)

        ' True moves on to the next server (the first when none is current, and after the last),
        ' False connects to the current one again.
        If NextServer = True Then
            CurrentServerIndex += 1
            If CurrentServerIndex > UBound(Server_Array) - 1 Then CurrentServerIndex = 0
        End If

        ToolStripStatusLabel_serverstatus.Image = Nothing
        ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Connecting
        ToolStripStatusLabel_serverstatus.BackgroundImage = My.Resources.connecting
        ToolStripStatusLabel_servername.Text = Server_Array(CurrentServerIndex).name & ":" & Server_Array(CurrentServerIndex).port
        WriteToLog(CurrentLanguage.Log_Server_Connecting, Server_Array(CurrentServerIndex).name, "")

        ' A server that can't be reached leaves the link down; Timer_serverconnect then moves on.
        Try
            TCPserver.Connect(Server_Array(CurrentServerIndex).name, CInt(Server_Array(CurrentServerIndex).port))
            reader = New IO.StreamReader(TCPserver.GetStream)
            writer = New IO.StreamWriter(TCPserver.GetStream)
            irc_sendcommand("NICK " & Nickname)
            irc_sendcommand("USER " & Nickname & " 0 * :" & Nickname)
        Catch ex As Exception
        End Try

        Timer_idle.Start()
        Timer_serverconnect.Stop()
        Timer_serverconnect.Start()

    End Sub

    Private Sub Close_TCP()

        Timer_serverconnect.Stop()
        If Not writer Is Nothing Then writer.Close()
        If Not reader Is Nothing Then reader.Close()
        TCPserver.Close()
        TCPserver = New System.Net.Sockets.TcpClient
        ServerLastLine = ""
        DCCchat.Close()
        DCCchat = New System.Net.Sockets.TcpClient
        CSELastLine = ""
        Channel_Joined_Array.Clear()

        ToolStripStatusLabel_serverstatus.Image = Nothing
        ToolStripStatusLabel_serverstatus.Text = CurrentLanguage.ToolStripStatusLabel_serverstatus_Disconnected
        ToolStripStatusLabel_serverstatus.BackgroundImage = My.Resources.disconnected
        WriteToLog(CurrentLanguage.Log_Server_Disconnected, Server_Array(CurrentServerIndex).name, "")

    End Sub

    Public Sub irc_sendcommand(ByVal command As String)

        ' With no link the line is dropped.
        Try
            writer.Write(command & vbCrLf)
            writer.Flush()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Send_Array_Element_first(ByRef Array() As Server_list, ByVal Index As Integer)

        Dim FirstServer As Server_list = Array(Index)

        ' The servers before Index move one place down.
        For i As Integer = 0 To Index - 1
            Array(Index - i) = Array(Index - i - 1)
        Next
        Array(0) = FirstServer

        ' The callers pass the connected server, which is now the first.
        CurrentServerIndex = 0

    End Sub

    ''' <summary>
    ''' Returns line without IRC's control codes: Chr(2) bold, Chr(3) colour (foreground and
    ''' optional background number, each one or two digits, into IRC_Colors_Array), Chr(15) reset,
    ''' Chr(22) reverse, Chr(31) underline. With Write it also writes the line into the console,
    ''' each part in its colours, starting in Color on black.
    ''' </summary>
    Private Function DecodeColorString(ByVal line As String, ByVal Color As Color, Optional ByVal Write As Boolean = False) As String

        Dim Decoded As String = ""
        Dim Part As String = ""
        Dim ForeColor As Color = Color
        Dim BackColor As Color = System.Drawing.Color.Black
        Dim SwapColor As Color
        Dim i As Integer = 1
        Dim c As String

        Do While i <= Len(line)
            c = Mid(line, i, 1)
            If c = Chr(2) Or c = Chr(3) Or c = Chr(15) Or c = Chr(22) Or c = Chr(31) Then

                ' The text so far keeps the colours it had.
                If Write = True And Part <> "" Then WriteToConsole(Part, ForeColor, BackColor)
                Decoded &= Part
                Part = ""

                Select Case c
                    Case Chr(3)
                        Dim Digits As Integer = ColorDigits(line, i + 1)
                        If Digits = 0 Then
                            ' A bare Chr(3) ends the colours.
                            ForeColor = Color
                            BackColor = System.Drawing.Color.Black
                        Else
                            ForeColor = IRC_Colors_Array(CInt(Mid(line, i + 1, Digits)) Mod 16)
                            i += Digits
                            If Mid(line, i + 1, 1) = "," And ColorDigits(line, i + 2) > 0 Then
                                Digits = ColorDigits(line, i + 2)
                                BackColor = IRC_Colors_Array(CInt(Mid(line, i + 2, Digits)) Mod 16)
                                i += Digits + 1
                            End If
                        End If
                    Case Chr(15)
                        ForeColor = Color
                        BackColor = System.Drawing.Color.Black
                    Case Chr(22)
                        SwapColor = ForeColor
                        ForeColor = BackColor
                        BackColor = SwapColor
                End Select
            Else
                Part &= c
            End If
            i += 1
        Loop

        If Write = True And Part <> "" Then WriteToConsole(Part, ForeColor, BackColor)
        Return Decoded & Part

    End Function

    ' The number of digits (0, 1 or 2) at position Start of line.
    Private Function ColorDigits(ByVal line As String, ByVal Start As Integer) As Integer

        If Not Mid(line, Start, 1) Like "#" Then Return 0
        If Not Mid(line, Start + 1, 1) Like "#" Then Return 1
        Return 2

    End Function

    Private Sub WriteToConsole(ByVal text As String, ByVal ForeColor As Color, ByVal BackColor As Color)

        ' A line may end in CR, LF or both; each ends one line of the console.
        text = Replace(Replace(text, vbCrLf, vbLf), vbCr, vbLf)
        Dim Start As Integer = RichTextBox_console.TextLength
        RichTextBox_console.AppendText(text)
        RichTextBox_console.Select(Start, RichTextBox_console.TextLength - Start)
        RichTextBox_console.SelectionColor = ForeColor
        RichTextBox_console.SelectionBackColor = BackColor
        RichTextBox_console.Select(RichTextBox_console.TextLength, 0)
        If CheckBox_dontscroll.Checked = False Then RichTextBox_console.ScrollToCaret()

    End Sub

    Private Sub WriteToLog(ByVal LogEvent As String, ByVal LogText As String, ByVal LogUser As String)

        If CheckBox_Log.Checked = False Then Exit Sub

        ' One line per entry, "date<TAB>user<TAB>event", as Init_Log reads it back.
        Dim LogDate As String = CStr(DateAndTime.Now)
        Dim LogLine As String = Trim(LogEvent & " " & LogText)
        Dim SW As New IO.StreamWriter(Dir_Roaming & "\Evvibex\Log.txt", True)
        SW.WriteLine(LogDate & vbTab & LogUser & vbTab & LogLine)
        SW.Close()
        SW.Dispose()

        ' Newest on top, with an empty row between days, as Init_Log shows them.
        If ListView_log.Items.Count > 0 Then
            If Not CDate(ListView_log.Items(0).Text).Date = CDate(LogDate).Date Then
                ListView_log.Items.Insert(0, "")
                ListView_log.Items(0).SubItems.Add("")
                ListView_log.Items(0).SubItems.Add("")
            End If
        End If
        ListView_log.Items.Insert(0, LogDate)
        ListView_log.Items(0).SubItems.Add(LogUser)
        ListView_log.Items(0).SubItems.Add(LogLine)

    End Sub

    Private Sub Timer_ConnectDelayed_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_ConnectDelayed.Tick
        ' Gives the server time to drop the old link before the chosen server is connected.
        Timer_ConnectDelayed.Stop()
        Connect_Server(False)
    End Sub

    Private Sub Button_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Connect.Click
        If ListView_servers.SelectedIndices.Count > 0 Then
            Close_TCP()
            CurrentServerIndex = ListView_servers.SelectedIndices(0)
            Timer_ConnectDelayed.Start()
        End If
    End Sub

    Private Sub ListView_servers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_servers.DoubleClick
        Button_Connect_Click(sender, e)
    End Sub

    Private Sub ListView_servers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView_servers.SelectedIndexChanged
        Set_Button_Status(Button_Connect, ListView_servers.SelectedIndices.Count > 0)
    End Sub

    Private Sub ToolStripStatusLabel_servername_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripStatusLabel_servername.MouseUp
        ContextMenuStrip_Server.Show(Control.MousePosition)
    End Sub

    Private Sub ToolStripMenuItem_ConnectToNextServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_ConnectToNextServer.Click
        Close_TCP()
        Connect_Server(True)
    End Sub

    Private Sub ToolStripMenuItem_ViewServerList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_ViewServerList.Click
        TabControl_main.SelectedTab = TabPage_options
        TreeView_options.SelectedNode = TreeView_options.Nodes(2)
    End Sub

    Private Sub Button_edit_servers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_edit_servers.Click
        Edit_File(Dir_Roaming & "\Evvibex\Servers.txt", Sub()
            ' The connected server is found again by name in the list read back; when it is gone,
            ' the first server stands for it.
            Dim CurrentName As String = Server_Array(CurrentServerIndex).name
            CurrentServerIndex = -1
            Init_ServerList(False)
            CurrentServerIndex = 0
            For i As Integer = 0 To UBound(Server_Array) - 1
                If Server_Array(i).name = CurrentName Then CurrentServerIndex = i
            Next
        End Sub)
    End Sub

    Private Sub Button_edit_channels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_edit_channels.Click
        Edit_File(Dir_Roaming & "\Evvibex\Channels.txt", Sub() Init_ChannelList(False))
    End Sub

    Private Sub Button_moveup_servers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_moveup_servers.Click
        Move_Server(-1)
    End Sub

    Private Sub Button_movedown_servers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_movedown_servers.Click
        Move_Server(1)
    End Sub

    ' Swaps the chosen server with the one above (-1) or below (1); the current server keeps its
    ' index with it, and the list is saved.
    Private Sub Move_Server(ByVal Offset As Integer)
        If ListView_servers.SelectedIndices.Count = 0 Then Exit Sub
        Dim i As Integer = ListView_servers.SelectedIndices(0)
        If i + Offset < 0 Or i + Offset > UBound(Server_Array) - 1 Then Exit Sub
        Dim Temp As Server_list = Server_Array(i)
        Server_Array(i) = Server_Array(i + Offset)
        Server_Array(i + Offset) = Temp
        If CurrentServerIndex = i Then
            CurrentServerIndex = i + Offset
        ElseIf CurrentServerIndex = i + Offset Then
            CurrentServerIndex = i
        End If
        Init_ServerList(True)
        ListView_servers.SelectedItems.Clear()
        ListView_servers.Items(i + Offset).Selected = True
    End Sub

    Private Sub Button_moveup_channels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_moveup_channels.Click
        Move_Channel(-1)
    End Sub

    Private Sub Button_movedown_channels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_movedown_channels.Click
        Move_Channel(1)
    End Sub

    ' The same for the chosen channel; Init_ChannelList finds the current channel again by name.
    Private Sub Move_Channel(ByVal Offset As Integer)
        If ListView_channels.SelectedIndices.Count = 0 Then Exit Sub
        Dim i As Integer = ListView_channels.SelectedIndices(0)
        If i + Offset < 0 Or i + Offset > UBound(Channel_Array) - 1 Then Exit Sub
        Dim Temp As Channel_list = Channel_Array(i)
        Channel_Array(i) = Channel_Array(i + Offset)
        Channel_Array(i + Offset) = Temp
        Init_ChannelList(True)
        Save_Channel_list()
        ListView_channels.Items(i + Offset).Selected = True
    End Sub

    Private Sub ToolStripDropDownButton_Channel_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton_Channel.DropDownItemClicked
        ' Searches go to the chosen channel; the 366 reply to the join shows it.
        CurrentChannelIndex = ToolStripDropDownButton_Channel.DropDownItems.IndexOf(e.ClickedItem)
        CurrentChannel = Channel_Array(CurrentChannelIndex).Name
        If Channel_Joined_Array.Contains(LCase(CurrentChannel)) Then
            ToolStripDropDownButton_Channel.Text = CurrentChannel
        Else
            irc_sendcommand("join " & CurrentChannel)
        End If
    End Sub

    ' Runs the text editor on File; ReadBack runs on the form's thread once the editor is closed.
    Private Sub Edit_File(ByVal File As String, ByVal ReadBack As EventHandler)
        Dim Editor As Process = Process.Start("notepad.exe", Chr(34) & File & Chr(34))
        Editor.SynchronizingObject = Me
        Editor.EnableRaisingEvents = True
        AddHandler Editor.Exited, ReadBack
    End Sub

    Private Sub Button_sendconsolecommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_sendconsolecommand.Click
        If Console_typetext.Text <> "" Then
            Console_History.Add(Console_typetext.Text)
            Current_Console_History_index = Console_History.Count
            irc_sendcommand(Console_typetext.Text)
            Console_typetext.Text = ""
        End If
    End Sub

    Private Sub Console_typetext_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Console_typetext.KeyDown
        ' Up and Down walk through the commands sent before.
        If e.KeyCode = Keys.Up And Current_Console_History_index > 0 Then
            Current_Console_History_index -= 1
        ElseIf e.KeyCode = Keys.Down And Current_Console_History_index < Console_History.Count Then
            Current_Console_History_index += 1
        Else
            Exit Sub
        End If
        If Current_Console_History_index < Console_History.Count Then
            Console_typetext.Text = Console_History(Current_Console_History_index)
        Else
            Console_typetext.Text = ""
        End If
        e.Handled = True
    End Sub

    Private Sub Button_ClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ClearLog.Click
        ListView_log.Items.Clear()
        IO.File.WriteAllText(Dir_Roaming & "\Evvibex\Log.txt", "")
    End Sub

    Private Sub Button_FindLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FindLog.Click
        ' Selects the next entry below the chosen one that holds the text.
        Dim Start As Integer = 0
        If ListView_log.SelectedIndices.Count > 0 Then Start = ListView_log.SelectedIndices(0) + 1
        For i As Integer = Start To ListView_log.Items.Count - 1
            If InStr(LCase(ListView_log.Items(i).SubItems(1).Text & " " & ListView_log.Items(i).SubItems(2).Text), LCase(TextBox_FindLog.Text)) <> 0 Then
                ListView_log.Items(i).Selected = True
                ListView_log.Items(i).EnsureVisible()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub TabControl_main_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl_main.SelectedIndexChanged
        ' Enter sends the console's command on the Console tab, and searches elsewhere.
        If TabControl_main.SelectedTab Is TabPage_console Then
            Me.AcceptButton = Button_sendconsolecommand
            Console_typetext.Focus()
        Else
            Me.AcceptButton = Button_Search
        End If
    End Sub

    Private Sub TreeView_options_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_options.AfterSelect
        ' The nodes are in the order general, interface, servers, channels, log, about.
        Panel_general.Visible = (e.Node.Index = 0)
        Panel_Interface.Visible = (e.Node.Index = 1)
        Panel_servers.Visible = (e.Node.Index = 2)
        Panel_channels.Visible = (e.Node.Index = 3)
        Panel_Log.Visible = (e.Node.Index = 4)
        Panel_about.Visible = (e.Node.Index = 5)
    End Sub

#End Region

End Class
