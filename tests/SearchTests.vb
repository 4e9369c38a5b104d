Imports Evvibex

<TestFixture>
Public Class SearchTests

    <TearDown>
    Public Sub TearDown()
        ClosePanel()
    End Sub

    Private Sub Search(ByVal P As Panel, ByVal Keywords As String)
        P.ComboBox_search.Text = Keywords
        P.Button_Search.PerformClick()
    End Sub

    ' A tab for the keywords, as a search opens it, without a server.
    Private Function NewTab(ByVal P As Panel, ByVal Keywords As String) As TabPageSearch
        P.ComboBox_search.Text = Keywords
        ' Add_Search_Tab takes its keywords from the search box set just above. The new tab is
        ' appended last to the list that Tabs returns.
        CallPrivate(P, "Add_Search_Tab", False, "")
        Return Tabs(P).Last()
    End Function

    Private Sub Answer(ByVal P As Panel, ByVal Bot As String, ByVal File As String, ByVal Size As String)
        CallPrivate(P, "Add_Match", ":" & Bot & "!b@127.0.0.1 PRIVMSG tester42 :!" & Bot & " " & File & "  ::INFO:: " & Size, False)
    End Sub

    <Test>
    Public Sub SearchForTwoWordsShowsTheBotsAnswersAsRowsOfItsTab()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            Search(P, "two words")
            ' The two keywords are sent joined and wrapped in wildcards: "two words" becomes
            ' "@find *two*words*".
            Assert.IsNotNull(Server.WaitFor("privmsg #evvibex :@find *two*words*"))
            Dim Tab = Tabs(P).Last()
            Assert.AreEqual("two words", P.TabControl_Results.SelectedTab.Text.Trim())
            ' Before any answer, the tab's single row shows the in-progress text in its title
            ' column.
            Assert.AreEqual(P.CurrentLanguage.Search_in_progress, Tab.ListViewResults.Items(0).SubItems(2).Text)

            Server.Send(":BotA!a@127.0.0.1 PRIVMSG " & Server.Nick & " :!BotA Two Words - Song.mp3  ::INFO:: 3.4MB")
            ' A line cut across two reads is read whole
            Server.Send(":BotB!b@127.0.0.1 PRIVMSG " & Server.Nick & " :!BotB two_wo", False)
            ' Pumping between the halves lets the program read the first half alone, so it has to
            ' join it with the rest.
            Wait(300)
            Server.Send("rds live.ogg  ::INFO:: 812KB")
            ' Two rows and two matches: the in-progress row is replaced by the answers.
            Assert.IsTrue(Pump(Function() Tab.ListViewResults.Items.Count = 2 AndAlso Tab.MatchesCount = 2))
            ' Columns 0 to 3 are number, user, title and size.
            Assert.AreEqual({"1", "BotA", "Two Words - Song.mp3", "3.4MB"}, Enumerable.Range(0, 4).Select(Function(c) Tab.ListViewResults.Items(0).SubItems(c).Text).ToArray())
            Assert.AreEqual("BotB", Tab.ListViewResults.Items(1).SubItems(1).Text)
            Assert.AreEqual("#evvibex", Tab.Results_Array(1).Channel)
        End Using
    End Sub

    <Test>
    Public Sub AnswerLinesAreReadIntoTheTabsTheyAnswer()
        Dim P = StartPanel()
        Dim Both = NewTab(P, "two words")
        Dim Other = NewTab(P, "other")
        Answer(P, "BotA", "Two Words.mp3", "3.4MB 192Kbps")
        ' The same answer twice counts once, as the MatchesCount of 1 below shows.
        Answer(P, "BotA", "Two Words.mp3", "3.4MB 192Kbps")
        ' "two only" lacks "words", and the "hello" line below has no "!" command, so neither is
        ' expected to become a result.
        Answer(P, "BotA", "two only.mp3", "1MB")
        CallPrivate(P, "Add_Match", ":BotA!b@127.0.0.1 PRIVMSG tester42 :hello two words.", False)

        Assert.AreEqual(1, Both.MatchesCount)
        ' Answers are matched against each tab's own keywords, so "other" gets none.
        Assert.AreEqual(0, Other.MatchesCount)
        Dim R = Both.Results_Array(0)
        ' The INFO text "3.4MB 192Kbps" is split into a size and a quality.
        Assert.AreEqual({"BotA", "Two Words.mp3", "3.4MB", "192Kbps", 1}, New Object() {R.Username, R.Title, R.Size, R.Quality, R.FileType})

        ' A line of the CSE chat is a result of the bot's channel
        P.RadioButton_SearchCSE.Checked = True
        Dim Cse = NewTab(P, "two words")
        ' The private CSE fields give the channel and queue that a CSE result takes.
        SetPrivate(P, "CSEChannelInfo", "#elsewhere")
        SetPrivate(P, "CSEQueueInfo", "3")
        ' True marks the text as a CSE line, which has no IRC prefix and ends with CRLF.
        CallPrivate(P, "Add_Match", "!BotC two words.avi  ::INFO:: 700MB" & vbCrLf, True)
        Assert.AreEqual(1, Cse.MatchesCount)
        Assert.AreEqual({"BotC", "two words.avi", "#elsewhere", "3"}, New String() {Cse.Results_Array(0).Username, Cse.Results_Array(0).Title, Cse.Results_Array(0).Channel, Cse.Results_Array(0).Queue})
    End Sub

    <Test>
    Public Sub BlacklistedUsersAndOtherFileTypesAreLeftOutAndFavouritesMarked()
        Dim P = StartPanel()
        P.ListBox_Blacklist.Items.Add("BadBot")
        ' The favourite is added in lower case while the answer comes from "GoodBot", yet the row
        ' below is expected to carry the mark.
        P.ListBox_Favorites.Items.Add("goodbot")
        ' With this private file type set, the assertion expects one of GoodBot's two answers to
        ' be left out, besides BadBot's.
        SetPrivate(P, "Current_FileType", 1)
        Dim Tab = NewTab(P, "song")
        Answer(P, "BadBot", "song.mp3", "1MB")
        Answer(P, "GoodBot", "song.avi", "1MB")
        Answer(P, "GoodBot", "song.flac", "1MB")
        Answer(P, "OtherBot", "song.mp3", "1MB")
        Assert.AreEqual({"GoodBot", "OtherBot"}, Tab.ListViewResults.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text).ToArray())
        ' Image index 0 is the favourite mark on GoodBot's row.
        Assert.AreEqual(0, Tab.ListViewResults.Items(0).ImageIndex)

        ' The results menu's blacklist drops the chosen row's user
        Tab.ListViewResults.Items(1).Selected = True
        ' The menu item blacklists the chosen row's user and removes that user's rows.
        P.ToolStripMenuItem_AddToBlacklist.PerformClick()
        Assert.AreEqual(1, Tab.ListViewResults.Items.Count)
        Assert.AreNotEqual(-1, P.ListBox_Blacklist.FindStringExact("OtherBot"))
    End Sub

    <Test>
    Public Sub FilterNarrowsTheRowsAndAnEmptyFilterRestoresThem()
        Dim P = StartPanel()
        Dim Tab = NewTab(P, "song")
        Answer(P, "BotA", "song one.mp3", "1MB")
        Answer(P, "BotB", "song live.mp3", "1MB")
        Answer(P, "BotC", "song two.mp3", "1MB")

        ' Upper-case "LIVE" is expected to match "song live.mp3". Pump waits for the filter to be
        ' applied.
        P.TextBox_filter.Text = "LIVE"
        Assert.IsTrue(Pump(Function() Tab.ListViewResults.Items.Count = 1))
        Assert.AreEqual("song live.mp3", Tab.ListViewResults.Items(0).SubItems(2).Text)
        Answer(P, "BotD", "song four.mp3", "1MB")
        ' An answer arriving while the filter is set adds no row unless it matches.
        Assert.AreEqual(1, Tab.ListViewResults.Items.Count)

        P.TextBox_filter.Text = ""
        ' Emptying the filter brings back all four rows, including the one that came in while
        ' filtering.
        Assert.IsTrue(Pump(Function() Tab.ListViewResults.Items.Count = 4))
    End Sub

    <Test>
    Public Sub HistoryKeepsTheChosenNumberOfEntriesAndClearEmptiesIt()
        Dim P = StartPanel(extraConfig:="searchhistory=e,d,c,b,a")
        ' The assertion shows that this index keeps three entries, newest first.
        P.ComboBox_searchhistorynumber.SelectedIndex = 3
        Assert.AreEqual({"e", "d", "c"}, P.ComboBox_search.Items.Cast(Of String).ToArray())

        ' The panel is not joined to a server, so the button is enabled by hand for the search to
        ' go through.
        P.Button_Search.Enabled = True
        Search(P, "f")
        ' The new search goes on top and the oldest kept entry is dropped, so the count stays
        ' three.
        Assert.AreEqual({"f", "e", "d"}, P.ComboBox_search.Items.Cast(Of String).ToArray())

        ' Clear empties it once the question is answered yes
        P.TabControl_main.SelectedTab = P.TabPage_options
        ' The message-box answerer in TestSupport reads this value on its next tick.
        MessageBoxAnswer = DialogResult.No
        P.Button_clearsearchhistory.PerformClick()
        Assert.AreEqual(3, P.ComboBox_search.Items.Count)
        MessageBoxAnswer = DialogResult.Yes
        P.Button_clearsearchhistory.PerformClick()
        Assert.AreEqual(0, P.ComboBox_search.Items.Count)
    End Sub

    <Test>
    Public Sub ASecondSearchDuringTheCooldownIsSentWhenItEnds()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            ' A 2 s cooldown: the second search below falls inside it.
            P.Timer_LastSearch.Interval = 2000
            Search(P, "first")
            Assert.IsNotNull(Server.WaitFor("@find *first*"))
            Search(P, "second")
            ' Nothing is sent within the first second.
            Assert.IsNull(Server.WaitFor("@find *second*", 1000))
            ' The tab holds the search on its own timer until the cooldown ends.
            Assert.IsTrue(Tabs(P).Last().Timer_SendSearch.Enabled)
            Assert.IsNotNull(Server.WaitFor("@find *second*", 3000))
        End Using
    End Sub

    <Test>
    Public Sub ClosingATabKeepsTheLastOne()
        Dim P = StartPanel()
        NewTab(P, "two")
        ' With two tabs open, the first tab's close button is enabled.
        Assert.IsTrue(Tabs(P)(0).ButtonCloseTab.Enabled)
        P.TabControl_Results.SelectedIndex = 1
        P.Remove_Search_Tab()
        ' A second removal is refused, because only one tab remains.
        P.Remove_Search_Tab()
        Assert.AreEqual(1, P.TabControl_Results.TabCount)
        Assert.AreEqual(1, Tabs(P).Count)
        Assert.IsFalse(Tabs(P)(0).ButtonCloseTab.Enabled)
    End Sub

End Class
