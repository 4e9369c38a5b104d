Imports Evvibex

''' <summary>
''' Each test starts its own panel through StartPanel, which TearDown closes; the fake servers sit
''' in Using blocks, so each test's servers are disposed at its end.
''' </summary>
<TestFixture>
Public Class ConnectionTests

    <TearDown>
    Public Sub Close()
        ClosePanel()
    End Sub

    <Test>
    Public Sub OnStartConnectsRegistersAndJoins()
        Using Server As New FakeIrcServer
            ' With the normal search method the panel sends no whois for the CSE service, so only
            ' registration and the join are exchanged.
            Dim P As Panel = StartPanel(Server.Port, "search_method=Normal")
            Assert.That(Server.WaitFor("NICK tester42"), [Is].Not.Null)
            Assert.That(Server.WaitFor("USER tester42"), [Is].Not.Null)
            ' Until the server registers the client, the status stays "Connecting...", right after
            ' NICK and USER are sent.
            Assert.That(P.ToolStripStatusLabel_serverstatus.Text, [Is].EqualTo("Connecting..."))

            Server.Register()
            ' Once registered, the status becomes "Connected", the server label shows host and
            ' port, and the channel button shows the joined #evvibex.
            Assert.That(Pump(Function() P.ToolStripStatusLabel_serverstatus.Text = "Connected"), [Is].True)
            Assert.That(P.ToolStripStatusLabel_servername.Text, [Is].EqualTo("127.0.0.1:" & Server.Port))
            Assert.That(P.ToolStripDropDownButton_Channel.Text, [Is].EqualTo("#evvibex"))

            ' The server's ping is answered with its token as sent
            Server.Send("PING :Irc.Test-ping")
            ' The token keeps its case and its text exactly, "Irc.Test-ping" coming back
            ' unchanged.
            Assert.That(Server.WaitFor("PONG"), [Is].EqualTo("PONG :Irc.Test-ping"))
        End Using
    End Sub

    <Test>
    Public Sub ServerMovesWithItsIndexAndAChosenChannelIsJoined()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port, "search_method=Normal")
            Server.Register()
            File.WriteAllText(Path.Combine(ProfileDir, "Servers.txt"), "127.0.0.1:" & Server.Port & vbLf & "localhost:1" & vbLf)
            File.WriteAllText(Path.Combine(ProfileDir, "Channels.txt"), "#evvibex" & vbLf & "#evvibex2" & vbLf)
            ' The panel reloads both lists from the files just written; False is passed to each
            ' loader as its argument.
            CallPrivate(P, "Init_ServerList", False)
            CallPrivate(P, "Init_ChannelList", False)
            P.TabControl_main.SelectedTab = P.TabPage_options
            P.TreeView_options.SelectedNode = P.TreeView_options.Nodes(2)
            P.ListView_servers.Items(P.CurrentServerIndex).Selected = True
            ' Moved is the other of the two slots: index 0 gives 1 and a move down, index 1 gives
            ' 0 and a move up; either way the connected server's index has to follow it and
            ' Servers.txt has to be rewritten in the new order.
            Dim Moved As Integer = 1 - P.CurrentServerIndex
            If Moved = 1 Then P.Button_movedown_servers.PerformClick() Else P.Button_moveup_servers.PerformClick()
            Assert.That(P.CurrentServerIndex, [Is].EqualTo(Moved))
            Assert.That(File.ReadAllLines(Path.Combine(ProfileDir, "Servers.txt"))(Moved), [Is].EqualTo("127.0.0.1:" & Server.Port))

            ' The second item of the channel menu joins #evvibex2, and the command reaches the
            ' server in lower case.
            P.ToolStripDropDownButton_Channel.DropDownItems(1).PerformClick()
            Assert.That(Server.WaitFor("join #evvibex2"), [Is].Not.Null)
        End Using
    End Sub

    <Test>
    Public Sub ConsoleCommandReachesTheServerAndComesBackWithUp()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port, "search_method=Normal")
            Server.Register()
            P.TabControl_main.SelectedTab = P.TabPage_console
            P.Console_typetext.Text = "VERSION"
            P.Button_sendconsolecommand.PerformClick()
            Assert.That(Server.WaitFor("VERSION"), [Is].EqualTo("VERSION"))
            ' Sending clears the text box, and the Up key, given straight to the KeyDown handler,
            ' brings the last command back.
            Assert.That(P.Console_typetext.Text, [Is].Empty)
            CallPrivate(P, "Console_typetext_KeyDown", P.Console_typetext, New KeyEventArgs(Keys.Up))
            Assert.That(P.Console_typetext.Text, [Is].EqualTo("VERSION"))
        End Using
    End Sub

    <Test>
    Public Sub ConnectToNextServerSwitchesServers()
        Using First As New FakeIrcServer, Second As New FakeIrcServer
            Dim P As Panel = StartPanel(First.Port, "search_method=Normal")
            First.Register()
            File.WriteAllText(Path.Combine(ProfileDir, "Servers.txt"), "127.0.0.1:" & First.Port & vbLf & "localhost:" & Second.Port & vbLf)
            CallPrivate(P, "Init_ServerList", False)

            P.ToolStripMenuItem_ConnectToNextServer.PerformClick()
            ' Switching servers sets the status back to "Connecting..." until the second server
            ' registers the panel.
            Assert.That(P.ToolStripStatusLabel_serverstatus.Text, [Is].EqualTo("Connecting..."))
            Second.Register()
            Assert.That(Pump(Function() P.ToolStripStatusLabel_serverstatus.Text = "Connected"), [Is].True)
            ' The server written as "localhost" is shown in upper case, as "LOCALHOST:" and the
            ' port.
            Assert.That(P.ToolStripStatusLabel_servername.Text, [Is].EqualTo("LOCALHOST:" & Second.Port))
            ' Sorting (on by default) puts the server that answered first, and it stays the current one.
            Assert.That(File.ReadAllLines(Path.Combine(ProfileDir, "Servers.txt"))(0), [Is].EqualTo("LOCALHOST:" & Second.Port))
            Assert.That(P.CurrentServerIndex, [Is].EqualTo(0))
        End Using
    End Sub

    <Test>
    Public Sub DecodeColorStringStripsControlCodes()
        Dim P As Panel = StartPanel()
        ' DecodeColorString is called with White as its colour and False, and its returned text is
        ' checked here without the control codes.
        Dim Decode = Function(line As String) CallPrivate(P, "DecodeColorString", line, Color.White, False)
        ' Bold, underline, reverse and reset.
        Assert.That(Decode("a" & ChrW(2) & "b" & ChrW(31) & "c" & ChrW(22) & "d" & ChrW(15) & "e"), [Is].EqualTo("abcde"))
        ' Colour with foreground and background, and a bare colour code that ends it.
        Assert.That(Decode(ChrW(3) & "4,12red" & ChrW(3) & " plain"), [Is].EqualTo("red plain"))
        ' A single digit after the colour code is a colour too, so "3green" leaves "green".
        Assert.That(Decode(ChrW(3) & "3green"), [Is].EqualTo("green"))
        ' A comma without a number after it is text; a colour number has two digits at most.
        Assert.That(Decode(ChrW(3) & "04,x"), [Is].EqualTo(",x"))
        ' The first two digits, 12, are taken as the colour, and the third digit, 3, is left as
        ' text.
        Assert.That(Decode(ChrW(3) & "123"), [Is].EqualTo("3"))
    End Sub

    <Test>
    Public Sub DecodeColorStringWritesInItsColours()
        Dim P As Panel = StartPanel()
        Dim Console As RichTextBox = P.RichTextBox_console
        Console.Clear()
        ' With True the text is written to the console: "red" in colour 4 on 12, then Ctrl-O goes
        ' back to White for "plain", then colour 9 and Ctrl-V for "rev", so the runs lie at 0–2,
        ' 3–7 and 8–10.
        CallPrivate(P, "DecodeColorString", ChrW(3) & "4,12red" & ChrW(15) & "plain" & ChrW(3) & "9" & ChrW(22) & "rev", Color.White, True)

        Assert.That(Console.Text, [Is].EqualTo("redplainrev"))
        Console.Select(0, 3)
        Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.Red.ToArgb))
        Console.Select(3, 5)
        Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.White.ToArgb))
        ' Reverse swaps lime on black to black on lime.
        Console.Select(8, 3)
        Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.Black.ToArgb))
    End Sub

    <Test>
    Public Sub LogIsReadBackAndCleared()
        Dim P As Panel = StartPanel()
        ' WriteToLog takes the action, the file and the user; the list is emptied and Init_Log
        ' reloads it from Log.txt.
        CallPrivate(P, "WriteToLog", "File requested", "song.mp3", "bob")
        P.ListView_log.Items.Clear()
        CallPrivate(P, "Init_Log")
        ' The entry just written comes first, ahead of the older connection entry in row 1; column
        ' 1 holds the user and column 2 the action followed by the file.
        Assert.That(P.ListView_log.Items(0).SubItems(1).Text, [Is].EqualTo("bob"))
        Assert.That(P.ListView_log.Items(0).SubItems(2).Text, [Is].EqualTo("File requested song.mp3"))
        Assert.That(P.ListView_log.Items(1).SubItems(2).Text, [Is].EqualTo("Connecting to server 127.0.0.1"))

        P.TabControl_main.SelectedTab = P.TabPage_options
        P.TreeView_options.SelectedNode = P.TreeView_options.Nodes(4)
        Assert.That(P.Panel_Log.Visible, [Is].True)
        ' "connecting" is in lower case and still finds "Connecting to server" in row 1, so the
        ' search ignores case.
        P.TextBox_FindLog.Text = "connecting"
        P.Button_FindLog.PerformClick()
        Assert.That(P.ListView_log.SelectedIndices(0), [Is].EqualTo(1))
        P.Button_ClearLog.PerformClick()
        Assert.That(P.ListView_log.Items.Count, [Is].EqualTo(0))
        ' Clearing empties the list and Log.txt alike.
        Assert.That(File.ReadAllText(Path.Combine(ProfileDir, "Log.txt")), [Is].Empty)
    End Sub

End Class
