Imports Evvibex

<TestFixture>
Public Class ConnectionTests

    <TearDown>
    Public Sub Close()
        ClosePanel()
    End Sub

    <Test>
    Public Sub OnStartConnectsRegistersAndJoins()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port)
            Assert.That(Server.WaitFor("NICK tester42"), [Is].Not.Null)
            Assert.That(Server.WaitFor("USER tester42"), [Is].Not.Null)
            Assert.That(P.ToolStripStatusLabel_serverstatus.Text, [Is].EqualTo("Connecting..."))

            Server.Register()
            Assert.That(Pump(Function() P.ToolStripStatusLabel_serverstatus.Text = "Connected"), [Is].True)
            Assert.That(P.ToolStripStatusLabel_servername.Text, [Is].EqualTo("127.0.0.1:" & Server.Port))
            Assert.That(P.ToolStripDropDownButton_Channel.Text, [Is].EqualTo("#evvibex"))
        End Using
    End Sub

    <Test>
    Public Sub ConnectToNextServerSwitchesServers()
        Using First As New FakeIrcServer, Second As New FakeIrcServer
            Dim P As Panel = StartPanel(First.Port)
            First.Register()
            File.WriteAllText(Path.Combine(ProfileDir, "Servers.txt"), "127.0.0.1:" & First.Port & vbLf & "localhost:" & Second.Port & vbLf)
            CallPrivate(P, "Init_ServerList", False)

            P.ToolStripMenuItem_ConnectToNextServer.PerformClick()
            Assert.That(P.ToolStripStatusLabel_serverstatus.Text, [Is].EqualTo("Connecting..."))
            Second.Register()
            Assert.That(Pump(Function() P.ToolStripStatusLabel_serverstatus.Text = "Connected"), [Is].True)
            Assert.That(P.ToolStripStatusLabel_servername.Text, [Is].EqualTo("LOCALHOST:" & Second.Port))
        End Using
    End Sub

    <TestCase("a" & ChrW(2) & "b" & ChrW(31) & "c" & ChrW(22) & "d" & ChrW(15) & "e", "abcde")>
    <TestCase(ChrW(3) & "4,12red" & ChrW(3) & " plain", "red plain")>
    <TestCase(ChrW(3) & "3green", "green")>
    <TestCase(ChrW(3) & "04,x", ",x")>
    <TestCase(ChrW(3) & "123", "3")>
    Public Sub DecodeColorStringStripsControlCodes(ByVal line As String, ByVal expected As String)
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port)
            Assert.That(CallPrivate(P, "DecodeColorString", line, Color.White, False), [Is].EqualTo(expected))
        End Using
    End Sub

    <Test>
    Public Sub DecodeColorStringWritesInItsColours()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port)
            Dim Console As RichTextBox = P.RichTextBox_console
            Console.Clear()
            CallPrivate(P, "DecodeColorString", ChrW(3) & "4,12red" & ChrW(15) & "plain" & ChrW(3) & "9" & ChrW(22) & "rev", Color.White, True)

            Assert.That(Console.Text, [Is].EqualTo("redplainrev"))
            Console.Select(0, 3)
            Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.Red.ToArgb))
            Assert.That(Console.SelectionBackColor.ToArgb, [Is].EqualTo(Color.Blue.ToArgb))
            Console.Select(3, 5)
            Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.White.ToArgb))
            Console.Select(8, 3)
            Assert.That(Console.SelectionColor.ToArgb, [Is].EqualTo(Color.Black.ToArgb))
            Assert.That(Console.SelectionBackColor.ToArgb, [Is].EqualTo(Color.Lime.ToArgb))
        End Using
    End Sub

    <Test>
    Public Sub LogIsReadBackAndCleared()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port)
            CallPrivate(P, "WriteToLog", "File requested", "song.mp3", "bob")
            P.ListView_log.Items.Clear()
            CallPrivate(P, "Init_Log")
            Assert.That(P.ListView_log.Items(0).SubItems(1).Text, [Is].EqualTo("bob"))
            Assert.That(P.ListView_log.Items(0).SubItems(2).Text, [Is].EqualTo("File requested song.mp3"))
            Assert.That(P.ListView_log.Items(1).SubItems(2).Text, [Is].EqualTo("Connecting to server 127.0.0.1"))

            P.Button_ClearLog.PerformClick()
            Assert.That(P.ListView_log.Items.Count, [Is].EqualTo(0))
            Assert.That(File.ReadAllText(Path.Combine(ProfileDir, "Log.txt")), [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub SortedServerStaysCurrent()
        Using Server As New FakeIrcServer
            Dim P As Panel = StartPanel(Server.Port)
            Dim Servers(3) As Server_list
            Servers(0).name = "A" : Servers(1).name = "B" : Servers(2).name = "C"
            Dim Args() As Object = {Servers, 2}
            P.GetType().GetMethod("Send_Array_Element_first", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(P, Args)
            Servers = Args(0)
            Assert.That(Servers.Take(3).Select(Function(s) s.name), [Is].EqualTo({"C", "A", "B"}))
            Assert.That(P.CurrentServerIndex, [Is].EqualTo(0))
        End Using
    End Sub

End Class
