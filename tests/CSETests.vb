Imports System.Net
Imports System.Net.Sockets
Imports Evvibex

''' <summary>
''' Each test gets a fresh fake IRC server and a loopback listener, which plays the CSE service's
''' end of the DCC chat; TearDown closes the panel, the chat, the listener and the server.
''' </summary>
<TestFixture>
Public Class CSETests

    Private Server As FakeIrcServer
    Private Listener As TcpListener
    ''' <summary>
    ''' Chat and ChatReader are set only by StartChat: Chat is the panel's connection as the
    ''' listener accepted it, and ChatReader reads the lines the panel sends over it.
    ''' </summary>
    Private Chat As TcpClient
    Private ChatReader As StreamReader

    <SetUp>
    Public Sub SetUp()
        Server = New FakeIrcServer
        ' Port 0 lets the system choose a free port, which OfferChat is later given from
        ' LocalEndpoint.
        Listener = New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
    End Sub

    <TearDown>
    Public Sub TearDown()
        ClosePanel()
        If Chat IsNot Nothing Then Chat.Close()
        Chat = Nothing
        Listener.Stop()
        Server.Dispose()
    End Sub

    ' Registers a panel set to CSE and answers its whois of the service: csev2 is in #cse.
    Private Function StartCse(Optional ByVal extraConfig As String = "") As Panel
        ' Registration goes as the panel expects: after USER the server welcomes it with 001, the
        ' panel whoises csev2, a 319 reply puts csev2 in #cse and 318 ends the list, and the panel
        ' then sends the CTCP "!CSE" request, framed by Chr(1).
        Dim P = StartPanel(Server.Port, "search_method=CSE" & vbLf & extraConfig)
        Server.WaitFor("USER ")
        Server.Send(":irc.test 001 " & Server.Nick & " :Welcome")
        Assert.IsNotNull(Server.WaitFor("whois csev2"))
        Server.Send(":irc.test 319 " & Server.Nick & " csev2 :#cse")
        Server.Send(":irc.test 318 " & Server.Nick & " csev2 :End of WHOIS list")
        Assert.IsNotNull(Server.WaitFor("privmsg csev2 :" & Chr(1) & "!CSE"))
        Return P
    End Function

    ' The service offers its chat on the given port (DCC's number for 127.0.0.1).
    Private Sub OfferChat(ByVal Port As Integer)
        Server.Send(":csev2!c@127.0.0.1 PRIVMSG " & Server.Nick & " :" & Chr(1) & "DCC CHAT chat 2130706433 " & Port & Chr(1))
    End Sub

    ' A panel whose CSE chat is open and ready.
    Private Function StartChat(Optional ByVal extraConfig As String = "") As Panel
        Dim P = StartCse(extraConfig)
        OfferChat(CType(Listener.LocalEndpoint, IPEndPoint).Port)
        ' The panel's connection has to be pending before AcceptTcpClient is called, so the test
        ' does not block if the panel never dials.
        Assert.IsTrue(Pump(Function() Listener.Pending()))
        Chat = Listener.AcceptTcpClient()
        Chat.ReceiveTimeout = 10000
        ChatReader = New StreamReader(Chat.GetStream())
        ' After the service's "CSEv2 is Ready" line, the search button has to become enabled,
        ' which the next assertion waits for.
        Say("CSEv2 is Ready")
        Assert.IsTrue(Pump(Function() P.Button_Search.Enabled))
        Return P
    End Function

    Private Sub Say(ByVal ParamArray Lines() As String)
        ' Lines go out as ASCII joined by LF, with a final LF so the last line is complete too.
        Dim Bytes = System.Text.Encoding.ASCII.GetBytes(Join(Lines, vbLf) & vbLf)
        Chat.GetStream().Write(Bytes, 0, Bytes.Length)
    End Sub

    Private Function Search(ByVal P As Panel, ByVal Keywords As String) As TabPageSearch
        P.ComboBox_search.Text = Keywords
        P.Button_Search.PerformClick()
        ' Search_Array is private and read by reflection; its last tab is the one this search just
        ' opened.
        Return CType(GetPrivate(P, "Search_Array"), List(Of TabPageSearch)).Last()
    End Function

    <Test>
    Public Sub SearchGoesOverTheChatAndItsAnswersCarryTheUsersChannel()
        Dim P = StartChat()
        Dim Tab = Search(P, "two words")
        ' The spaces between keywords become "*" and the whole is wrapped in "*": "two words"
        ' gives "*two*words*".
        Assert.AreEqual(".search *two*words*", ChatReader.ReadLine())

        ' The answer's line is cut across two reads
        Dim Cut = System.Text.Encoding.ASCII.GetBytes("Matches found in listfile for BotA (1 matches)" & vbLf & "!BotA two wo")
        Chat.GetStream().Write(Cut, 0, Cut.Length)
        ' The whois of BotA is already sent after the first, cut read, before the rest of the line
        ' arrives; the panel has to join "two wo" with "rds.mp3" to give "two words.mp3".
        Assert.IsNotNull(Server.WaitFor("whois BotA"))
        Say("rds.mp3  ::INFO:: 3.4MB", "CSEv2 is Ready")
        ' The channel arrives as "@#bots" and the result's channel is "#bots", so the "@" mark
        ' before the channel name is dropped.
        Server.Send(":irc.test 319 " & Server.Nick & " BotA :@#bots")
        Assert.IsTrue(Pump(Function() Not GetPrivate(P, "CSEisSearching")))
        ' Subitems 1 to 3 of the first row are the user, the file name and the size.
        Assert.AreEqual({"BotA", "two words.mp3", "3.4MB"}, Enumerable.Range(1, 3).Select(Function(c) Tab.ListViewResults.Items(0).SubItems(c).Text).ToArray())
        Assert.AreEqual("#bots", Tab.Results_Array(0).Channel)
    End Sub

    <TestCase(0, "")>
    <TestCase(1, "-ext:mp3,wma,ogg,wav,flac,m4a,aac ")>
    Public Sub ChosenFileTypeLimitsTheSearchToItsExtensions(ByVal FileType As Integer, ByVal Filter As String)
        Dim P = StartChat("filetype=" & FileType)
        Search(P, "song")
        Assert.AreEqual(".search " & Filter & "*song*", ChatReader.ReadLine())
    End Sub

    <Test>
    Public Sub WhoisOfEachMatchedUserChoosesTheChannelOrDropsItsLines()
        Dim P = StartChat()
        ' The pause timer is shortened so that the test's wait for the whois of BotB, which gets
        ' no answer, stays short.
        P.Timer_DCCchat_pause.Interval = 500
        Dim Tab = Search(P, "song")
        ChatReader.ReadLine()
        Say("Matches found in listfile for BotA (1 matches)", "!BotA song a.mp3  ::INFO:: 1MB",
            "Matches found in listfile for BotB (1 matches)", "!BotB song b.mp3  ::INFO:: 1MB",
            "Matches found in listfile for BotC (1 matches)", "!BotC song c.mp3  ::INFO:: 1MB", "CSEv2 is Ready")

        ' A whois answer about someone else drops BotA; no answer in time drops BotB
        Assert.IsNotNull(Server.WaitFor("whois BotA"))
        ' This 319 reply names Stranger rather than BotA, so it may not count as BotA's answer.
        Server.Send(":irc.test 319 " & Server.Nick & " Stranger :#elsewhere")
        Assert.IsNotNull(Server.WaitFor("whois BotB"))
        ' Of BotC's channels the one named for mp3 is taken; the server is still read
        Assert.IsNotNull(Server.WaitFor("whois BotC"))
        ' BotC is in "#chat" and "+#mp3zone": the channel with mp3 in its name is chosen, and the
        ' "+" before it is dropped.
        Server.Send(":irc.test 319 " & Server.Nick & " BotC :#chat +#mp3zone")
        Assert.IsTrue(Pump(Function() Not GetPrivate(P, "CSEisSearching")))
        Assert.AreEqual({"BotC"}, Tab.Results_Array.Select(Function(r) r.Username).ToArray())
        Assert.AreEqual("#mp3zone", Tab.Results_Array(0).Channel)
    End Sub

    <TestCase(False)>
    <TestCase(True)>
    Public Sub WithoutTheServiceTheProgramFallsBackToNormalSearch(ByVal ChatUnreachable As Boolean)
        ' Two ways of losing the service: csev2 answers but its chat port refuses, or neither nick
        ' exists.
        Dim P As Panel
        If ChatUnreachable Then
            ' csev2 is there but its chat can't be reached
            P = StartCse()
            Dim Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
            ' The listener is stopped before the offer, so the panel's connection to that port is
            ' refused.
            Listener.Stop()
            OfferChat(Port)
        Else
            ' Neither csev2 nor cse is on the network
            P = StartPanel(Server.Port, "search_method=CSE")
            Server.WaitFor("USER ")
            Server.Send(":irc.test 001 " & Server.Nick & " :Welcome")
            Assert.IsNotNull(Server.WaitFor("whois csev2"))
            Server.Send(":irc.test 401 " & Server.Nick & " csev2 :No such nick")
            Server.Send(":irc.test 318 " & Server.Nick & " csev2 :End of WHOIS list")
            Assert.IsTrue(Pump(Function()
                                   ' Contains compares whole lines, so only an exact "whois cse"
                                   ' line counts, not the earlier "whois csev2".
                                   SyncLock Server.Lines
                                       Return Server.Lines.Contains("whois cse")
                                   End SyncLock
                               End Function))
            Server.Send(":irc.test 401 " & Server.Nick & " cse :No such nick")
        End If
        ' Falling back shows the offline label, checks the normal search method and disables the
        ' choice of method.
        Assert.IsTrue(Pump(Function() P.Label_CSEisOffline.Visible))
        Assert.IsTrue(P.RadioButton_SearchNormal.Checked)
        Assert.IsFalse(P.GroupBox_SearchMethod.Enabled)
    End Sub

End Class
