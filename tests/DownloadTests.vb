Imports System.Net
Imports System.Net.Sockets
Imports Evvibex

''' <summary>
''' The tests drive downloads through the panel: results are put in a search tab, double-clicked,
''' requested from the bot, queued by its notices, and received by DCC from the fake server.
''' </summary>
<TestFixture>
Public Class DownloadTests

    ' A panel whose DL_Array a test wrote without rows
    Private Rules As Panel

    <TearDown>
    Public Sub TearDown()
        ' A test that sets DL_Array itself gives entries with no list rows; TearDown sets DL_Array
        ' to Nothing first, so that ClosePanel does not meet those entries.
        If Rules IsNot Nothing Then Rules.DL_Array = Nothing
        Rules = Nothing
        ClosePanel()
    End Sub

    ' A panel searching in its channel (not through CSE).
    Private Function Start(Optional ByVal Port As Integer = 1) As Panel
        ' Port 1 is the default for tests that exchange nothing with a server.
        Return StartPanel(Port, "search_method=normal")
    End Function

    ' A tab of the bot's answers for these files, as a search fills it.
    Private Function ResultsTab(ByVal P As Panel, ByVal Bot As String, ParamArray Files() As String) As TabPageSearch
        P.ComboBox_search.Text = "song"
        ' The search tab is opened the way a search opens one, and each file is handed to
        ' Add_Match as the bot's raw PRIVMSG answer in the "!Bot file  ::INFO:: size" form.
        CallPrivate(P, "Add_Search_Tab", False, "")
        For Each F In Files
            CallPrivate(P, "Add_Match", ":" & Bot & "!b@127.0.0.1 PRIVMSG tester42 :!" & Bot & " " & F & "  ::INFO:: 1MB", False)
        Next
        Return Tabs(P).Last()
    End Function

    ' Double-clicks the result in that row, as a user does.
    Private Sub Download(ByVal Tab As TabPageSearch, ByVal Row As Integer)
        Tab.ListViewResults.Items(Row).Selected = True
        ' Selecting a row raises no double click, so the handler is called directly.
        Tab.ListViewResults_DoubleClick(Tab.ListViewResults, EventArgs.Empty)
    End Sub

    ' The bot's notice for an accepted request, as the stand-in bots send it.
    Private Function Accepted(ByVal Nick As String, ByVal File As String, ByVal Position As Integer, ByVal Allowed As Integer) As String
        ' The queue position is wrapped in the ^C04,01 colour code, which the panel has to strip,
        ' and "Allowed: 1 of N" gives the bot's allowance N.
        Return ":BotA!a@127.0.0.1 NOTICE " & Nick & " :Request Accepted - File: " & File & " - Queue Position: " & Chr(3) & "04,01" & Position & Chr(3) & " - Allowed: 1 of " & Allowed & " - Type @BotA-que for your queue status"
    End Function

    Private Function Statuses(ByVal P As Panel) As String()
        Return P.ListView_download.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(4).Text).ToArray()
    End Function

    <Test>
    Public Sub ADoubleClickedResultIsRequestedQueuedAndArrivesWholeInTheDownloadFolder()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            P.ComboBox_search.Text = "song"
            P.Button_Search.PerformClick()
            Server.Send(":BotA!a@127.0.0.1 PRIVMSG " & Server.Nick & " :!BotA song-one.mp3  ::INFO:: 40KB")
            Dim Tab = Tabs(P).Last()
            Assert.IsTrue(Pump(Function() Tab.MatchesCount = 1))
            Download(Tab, 0)

            Assert.IsNotNull(Server.WaitFor("privmsg #evvibex :!BotA song-one.mp3"))
            Dim Row = P.ListView_download.Items(0)
            ' Column 0 holds the bot, column 1 the file name after five spaces, and column 4 the
            ' status.
            Assert.AreEqual({"BotA", "     song-one.mp3", "Requested"}, {Row.Text, Row.SubItems(1).Text, Row.SubItems(4).Text})
            Server.Send(Accepted(Server.Nick, "song-one.mp3", 1, 2))
            ' The accepted notice with position 1 turns the status into "Queued #1".
            Assert.IsTrue(Pump(Function() Row.SubItems(4).Text = "Queued #1"))

            Dim Bytes = SendFile(Server, "song-one.mp3", Row)
            Assert.AreEqual(Bytes, File.ReadAllBytes(Path.Combine(DownloadDir, "song-one.mp3")))
            ' The file in the download folder has to match the sent bytes exactly, and the
            ' progress bar has to end at 100.
            Assert.AreEqual(100, P.DL_Array(0).Progressbar.Value)
        End Using
    End Sub

    ' BotA sends the file, until the row shows it completed; returns its bytes.
    Private Function SendFile(ByVal Server As FakeIrcServer, ByVal Name As String, ByVal Row As ListViewItem) As Byte()
        ' A VB array declared with 40000 has 40001 bytes; the fixed seed 5 gives the same content
        ' in every run, and SendDcc keeps going until the row reads "Completed".
        Dim Bytes(40000) As Byte
        Dim Random As New Random(5)
        Random.NextBytes(Bytes)
        Server.SendDcc("BotA", Name, Bytes, Function() Row.SubItems(4).Text = "Completed")
        Return Bytes
    End Function

    <Test>
    Public Sub AnUnfinishedFileOfTheLastSessionIsRequestedAgainAndArrivesWhole()
        StartPanel(extraConfig:="search_method=normal")
        ' The first start creates the profile and download folder, and closing it lets the test
        ' write the files of a session that ended unfinished.
        ClosePanel()
        ' The last session's entry, its file half written
        File.WriteAllText(Path.Combine(ProfileDir, "Downloads.txt"), "BotA" & vbTab & "song-big.mp3" & vbLf)
        File.WriteAllText(Path.Combine(DownloadDir, "song-big.mp3"), "half")
        Using Server As New FakeIrcServer
            File.WriteAllText(Path.Combine(ProfileDir, "Servers.txt"), "127.0.0.1:" & Server.Port & vbLf)
            Dim P = StartPanel(keepProfile:=True)
            Server.Register()
            ' The panel first whoises BotA to learn its channel, then asks again in #evvibex; the
            ' sent bytes replace the "half" content whole.
            Assert.IsNotNull(Server.WaitFor("whois BotA"))
            Server.Send(":irc.test 319 " & Server.Nick & " BotA :#evvibex")
            Assert.IsNotNull(Server.WaitFor("privmsg #evvibex :!BotA song-big.mp3"))
            Dim Bytes = SendFile(Server, "song-big.mp3", P.ListView_download.Items(0))
            Assert.AreEqual(Bytes, File.ReadAllBytes(Path.Combine(DownloadDir, "song-big.mp3")))
        End Using
    End Sub

    <Test>
    Public Sub UnderscoresBecomeSpacesUnlessAFileHasThatNameAlready()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            ' With conversion on, "song_one.mp3" is saved as "song one.mp3", but "song_two.mp3"
            ' keeps its name because "song two.mp3" exists, and that older file is left alone.
            P.CheckBox_convertunderscore.Checked = True
            File.WriteAllText(Path.Combine(DownloadDir, "song two.mp3"), "older")
            Dim Names() As String = {"song_one.mp3", "song_two.mp3"}
            Dim Tab = ResultsTab(P, "BotA", Names)
            For Row = 0 To 1
                Download(Tab, Row)
                Assert.IsNotNull(Server.WaitFor("privmsg #evvibex :!BotA " & Names(Row)))
                SendFile(Server, Names(Row), P.ListView_download.Items(Row))
            Next
            Assert.IsTrue(File.Exists(Path.Combine(DownloadDir, "song one.mp3")))
            Assert.IsTrue(File.Exists(Path.Combine(DownloadDir, "song_two.mp3")))
            Assert.AreEqual("older", File.ReadAllText(Path.Combine(DownloadDir, "song two.mp3")))
        End Using
    End Sub

    <Test>
    Public Sub FindSongMatchFindsTheUsersEntryForTheFileWithoutCase()
        Dim P = Start()
        Rules = P
        ' With no entries yet, the lookup gives -1.
        Assert.AreEqual(-1, CallPrivate(P, "find_song_match", "a.mp3", "BotA"))
        P.DL_Array = {New Download_File With {.Username = "BotA", .Filename = "Song.MP3", .Status = P.CurrentLanguage.Download_completed},
                      New Download_File With {.Username = "BotB", .Filename = "song.mp3"},
                      New Download_File With {.Username = "BotB", .Filename = P.CurrentLanguage.SongList, .IsSonglist = True},
                      New Download_File With {.Username = "BotA", .Filename = "song.mp3", .Status = P.CurrentLanguage.Download_queued}}
        ' File and user are both compared without case, so "SONG.mp3" for BotB finds entry 1.
        Assert.AreEqual(1, CallPrivate(P, "find_song_match", "SONG.mp3", "BotB"))

        ' The entry waiting for the file goes before a finished one of the same file
        Assert.AreEqual(3, CallPrivate(P, "find_song_match", "song.mp3", "bota"))
        P.DL_Array(3).Status = P.CurrentLanguage.Download_fileexists
        ' Once entry 3 shows the file already exists, it no longer counts as waiting, and the
        ' lookup returns entry 0.
        Assert.AreEqual(0, CallPrivate(P, "find_song_match", "song.mp3", "bota"))
        Assert.AreEqual(-1, CallPrivate(P, "find_song_match", "other.mp3", "BotA"))
        Assert.AreEqual(-1, CallPrivate(P, "find_song_match", "song.mp3", "BotC"))

        ' A list arrives under its own name: the user's list entry takes it
        Assert.AreEqual(-1, CallPrivate(P, "find_song_match", "BotA.txt", "BotA"))
        Assert.AreEqual(2, CallPrivate(P, "find_song_match", "BotB.zip", "BotB"))
        Assert.AreEqual("BotB.zip", P.DL_Array(2).Filename)
    End Sub

    ''' <summary>
    ''' 2130706433 is 127×2^24 + 1, and 4294967295 is 2^32 − 1, the largest value, which gives four
    ''' times 255; both lie beyond Integer and are passed as Long.
    ''' </summary>
    <TestCase(2130706433L, "127.0.0.1")>
    <TestCase(4294967295L, "255.255.255.255")>
    Public Sub NumberToIPAddressGivesTheDottedForm(ByVal Number As Long, ByVal Address As String)
        Dim P = Start()
        Assert.AreEqual(Address, CallPrivate(P, "NumberToIPAddress", Number))
    End Sub

    <Test>
    Public Sub AllowedRequestCountsTheUsersUnfinishedRequestsAgainstHisAllowance()
        Dim P = Start()
        Rules = P
        Dim L = P.CurrentLanguage
        ' Entry 0 is queued, entry 1 has not been requested yet (empty status) and entry 2 belongs
        ' to BotB; Allowed is left unset at first.
        P.DL_Array = {New Download_File With {.Username = "BotA", .Status = L.Download_queued},
                      New Download_File With {.Username = "BotA", .Status = ""},
                      New Download_File With {.Username = "BotB", .Status = L.Download_downloading}}
        ' One at a time until the bot tells its allowance
        Assert.IsFalse(CallPrivate(P, "AllowedRequest", "bota"))
        Assert.IsTrue(CallPrivate(P, "AllowedRequest", "BotC"))
        P.DL_Array(0).Allowed = 2
        P.DL_Array(1).Allowed = 2
        ' With an allowance of 2, only BotA's queued entry counts, so 1 of 2 allows another; once
        ' entry 1 is requested it is 2 of 2 and refused, and completing entry 0 brings it back to
        ' 1.
        Assert.IsTrue(CallPrivate(P, "AllowedRequest", "BotA"))
        P.DL_Array(1).Status = L.Download_requested
        Assert.IsFalse(CallPrivate(P, "AllowedRequest", "BotA"))
        ' Finished ones no longer count
        P.DL_Array(0).Status = L.Download_completed
        Assert.IsTrue(CallPrivate(P, "AllowedRequest", "BotA"))
    End Sub

    <Test>
    Public Sub QueueNoticesShowThePositionAndTheAllowanceLetsTheWaitingRequestGo()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            Dim Tab = ResultsTab(P, "BotA", "song-one.mp3", "song-two.mp3")
            Download(Tab, 0)
            Download(Tab, 1)
            Assert.IsNotNull(Server.WaitFor("!BotA song-one.mp3"))
            ' The second request waits with an empty status while the first is out.
            Assert.AreEqual({"Requested", ""}, Statuses(P))

            ' Its allowance unknown, the second waits for the bot's notice
            CallPrivate(P, "Timer_LastRequest_Tick", Nothing, EventArgs.Empty)
            Assert.AreEqual("", Statuses(P)(1))
            ' The notice names "SONG-one.mp3" in another case and still matches; its allowance of
            ' 2 is given to both of BotA's entries.
            Server.Send(Accepted(Server.Nick, "SONG-one.mp3", 3, 2))
            Assert.IsTrue(Pump(Function() Statuses(P)(0) = "Queued #3"))
            Assert.AreEqual({2, 2}, P.DL_Array.Select(Function(d) d.Allowed).ToArray())
            ' Now, with 1 of 2 used, the tick requests the waiting file.
            CallPrivate(P, "Timer_LastRequest_Tick", Nothing, EventArgs.Empty)
            Assert.IsNotNull(Server.WaitFor("!BotA song-two.mp3"))
            Assert.AreEqual("Requested", Statuses(P)(1))

            ' The bot's answer to "@BotA-que"
            Server.Send(":BotA!a@127.0.0.1 PRIVMSG " & Server.Nick & " :Queue Status: File: " & Chr(3) & "04,01song-one.mp3" & Chr(3) & " - Position: " & Chr(3) & "04,01" & "2 of 4" & Chr(3))
            ' "Position: 2 of 4" in the bot's queue answer updates the status to "Queued #2" and
            ' QueuePos to 2, with the colour codes stripped.
            Assert.IsTrue(Pump(Function() Statuses(P)(0) = "Queued #2"))
            Assert.AreEqual(2, P.DL_Array(0).QueuePos)
        End Using
    End Sub

    <Test>
    Public Sub AnExistingFileAndAFailedConnectionAreReported()
        Dim P = Start()
        ' Both are requested with no server running; the first file is created only afterwards, so
        ' its connect finds it already in the folder.
        Download(ResultsTab(P, "BotA", "song-here.mp3", "song-gone.mp3"), 0)
        Download(Tabs(P).Last(), 1)
        File.WriteAllText(Path.Combine(DownloadDir, "song-here.mp3"), "old")

        CallPrivate(P, "DCC_connect", 0)
        ' Nothing listens on the port of a listener just stopped
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        P.DL_Array(1).Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
        P.DL_Array(1).IP_address = "127.0.0.1"
        ' DCC_connect connects through the entry's own client, so a new one is set here, with the
        ' entry's address and the dead port.
        P.DL_Array(1).DCCconnexion = New TcpClient
        CallPrivate(P, "DCC_connect", 1)

        Assert.AreEqual({"File already exists", "Unable to connect"}, Statuses(P))
        ' The existing file keeps its content, and no file is created for the failed connection.
        Assert.AreEqual("old", File.ReadAllText(Path.Combine(DownloadDir, "song-here.mp3")))
        Assert.IsFalse(File.Exists(Path.Combine(DownloadDir, "song-gone.mp3")))
    End Sub

    <Test>
    Public Sub RemovingKeepsRowsEntriesAndTheirControlsInStep()
        Dim P = Start()
        Dim Tab = ResultsTab(P, "BotA", "song-a.mp3", "song-b.txt", "song-c.mp3", "song-d.mp3")
        For i As Integer = 0 To 3
            Download(Tab, i)
        Next
        Dim RemovedBar = P.DL_Array(0).Progressbar
        P.ListView_download.Items(0).Selected = True
        P.ToolStripMenuItem_Remove.PerformClick()

        Assert.AreEqual({"     song-b.txt", "     song-c.mp3", "     song-d.mp3"}, P.ListView_download.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text).ToArray())
        Assert.AreEqual({"song-b.txt", "song-c.mp3", "song-d.mp3"}, P.DL_Array.Select(Function(d) d.Filename).ToArray())
        ' The removed entry's progress bar is disposed; the .txt entry now first in the list has
        ' no play button, unlike the mp3 that follows it.
        Assert.IsTrue(RemovedBar.IsDisposed)
        Assert.IsNull(P.DL_Array(0).PlayButton)
        For i As Integer = 0 To 2
            Dim Row = P.ListView_download.Items(i)
            ' After the removal the rows are coloured again, alternating: even rows (20,20,20),
            ' odd rows black.
            Assert.AreEqual(If(i Mod 2 = 0, Color.FromArgb(20, 20, 20), Color.Black), Row.BackColor)
            ' Each progress bar sits one pixel below the top of its row.
            Assert.AreEqual(Row.Bounds.Top + 1, P.DL_Array(i).Progressbar.Top)
        Next
        ' The play button is centred in its row: for a row 21 high, (21−17)/2 = 2, so it sits 2
        ' below the row's top; CInt rounds a half to the even number, so a row 20 high gives 1.5,
        ' which becomes 2.
        Assert.AreEqual(CInt(P.ListView_download.Items(1).Bounds.Top + (P.ListView_download.Items(1).Bounds.Height - 17) / 2), P.DL_Array(1).PlayButton.Top)

        ' Remove and delete file takes the file from the download folder too
        File.WriteAllText(Path.Combine(DownloadDir, "song-c.mp3"), "c")
        P.ListView_download.Items(1).Selected = True
        P.ToolStripMenuItem_RemoveAndDeleteFile.PerformClick()
        Assert.IsFalse(File.Exists(Path.Combine(DownloadDir, "song-c.mp3")))
        Assert.AreEqual({"song-b.txt", "song-d.mp3"}, P.DL_Array.Select(Function(d) d.Filename).ToArray())

        ' Removing index 1 before index 0 keeps the second index valid; once the last entry is
        ' gone, DL_Array is Nothing rather than an empty array.
        CallPrivate(P, "Remove_Download_Item", 1, False)
        CallPrivate(P, "Remove_Download_Item", 0, False)
        Assert.IsNull(P.DL_Array)
        Assert.AreEqual(0, P.ListView_download.Items.Count)
    End Sub

End Class
