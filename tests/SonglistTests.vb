Imports System.Text
Imports Evvibex

<TestFixture>
Public Class SonglistTests

    <TearDown>
    Public Sub TearDown()
        ClosePanel()
    End Sub

    Private Function StoredList() As String
        ' The stored name, lowercased and ending in "-", as the tests expect it.
        Return Path.Combine(ProfileDir, "Songlists", "listbot-.txt")
    End Function

    Private Function Titles(ByVal Tab As TabPageSearch) As String()
        ' Column 2 of each row holds the title.
        Return Tab.ListViewResults.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(2).Text).ToArray()
    End Function

    ' Plays ListBot: answers the program's "@ListBot" with a DCC SEND of the list, sends its bytes,
    ' and waits until the program opened the list in a tab.
    Private Function SendList(ByVal P As Panel, ByVal Server As FakeIrcServer, ByVal Name As String, ByVal Bytes() As Byte) As TabPageSearch
        ' The request goes to the channel, as "privmsg #evvibex :@ListBot".
        Assert.IsNotNull(Server.WaitFor("privmsg #evvibex :@ListBot"))
        ' A later request is waited for anew
        SyncLock Server.Lines
            ' Clearing under the same lock the server thread uses means that a later call waits
            ' for a new request instead of finding this one.
            Server.Lines.Clear()
        End SyncLock
        ' Tabs counted before the send, so the condition below waits for a tab beyond these.
        Dim Count As Integer = Tabs(P).Count
        ' Taken requires a new last tab that is a song list and an idle worker, so the list has
        ' been fully read. It allows up to 20 s.
        Server.SendDcc("ListBot", Name, Bytes, Function() Tabs(P).Count > Count AndAlso Tabs(P).Last().IsSonglist AndAlso Not P.BackgroundWorker_songlists.IsBusy, 20000)
        Return Tabs(P).Last()
    End Function

    ' The channel's advert of ListBot's list, as the bots send it: a row of the Lists tab. The
    ' following lines come in the same read.
    Private Sub Advert(ByVal Server As FakeIrcServer, Optional ByVal Following As String = "")
        ' Chr(2) sets the count "2" in bold, as bots write it. Following goes in the same write,
        ' so its lines arrive in the same read.
        Server.Send(":ListBot!b@127.0.0.1 PRIVMSG #evvibex :<ListBot> Files of music Type: @ListBot for my list of " & Chr(2) & "2" & Chr(2) & " files - @find words to search them" & Following)
    End Sub

    Private Function ListText() As Byte()
        ' Two lines, 32 and 36 bytes, 68 bytes in all. The second title contains a space, which
        ' must stay part of the title.
        Return Encoding.UTF8.GetBytes("!ListBot a.mp3  ::INFO:: 1.0MB" & vbCrLf & "!ListBot b c.avi  ::INFO:: 700.0MB" & vbCrLf)
    End Function

    <Test>
    Public Sub AListArrivingForAUserIsStoredListedAndItsLinesBecomeRowsOfANewTab()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            P.ComboBox_search.Text = "song"
            P.Button_Search.PerformClick()
            ' An answer by ListBot gives the row from which the Song list menu asks for his list.
            Server.Send(":ListBot!b@127.0.0.1 PRIVMSG " & Server.Nick & " :!ListBot song.mp3  ::INFO:: 1.0MB")
            Assert.IsTrue(Pump(Function() Tabs(P).Last().MatchesCount = 1))
            Tabs(P).Last().ListViewResults.Items(0).Selected = True
            P.ToolStripMenuItem_SongList.PerformClick()

            Dim Tab = SendList(P, Server, "ListBot.txt", ListText())
            Assert.AreEqual({"a.mp3", "b c.avi"}, Titles(Tab))
            ' The second row keeps the bot as user, its INFO size and the channel.
            Assert.AreEqual({"ListBot", "700.0MB", "#evvibex"}, New String() {Tab.Results_Array(1).Username, Tab.Results_Array(1).Size, Tab.Results_Array(1).Channel})
            ' The stored file must be byte for byte what the bot sent.
            Assert.AreEqual(ListText(), File.ReadAllBytes(StoredList()))
            Dim Row = P.ListView_songlists.FindItemWithText("listbot")
            ' The Lists row shows the stored file's date in column 3.
            Assert.AreEqual(File.GetLastWriteTime(StoredList()).Date, CDate(Row.SubItems(3).Text))
            ' The 68-byte list shows as 0 KB.
            Assert.AreEqual("0 KB", Row.SubItems(4).Text)
        End Using
    End Sub

    <Test>
    Public Sub AZippedListIsUnpackedAndStoredLikeAPlainOne()
        Dim Zip As New MemoryStream
        ' Closing the ZipOutputStream finishes the archive. ToArray still works on the closed
        ' MemoryStream.
        Using Z As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(Zip)
            Z.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("ListBot.txt"))
            Z.Write(ListText(), 0, ListText().Length)
        End Using
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            ' An advertised list is fetched by View
            Advert(Server)
            ' The advert alone adds a row to the Lists tab.
            Assert.IsTrue(Pump(Function() P.ListView_songlists.Items.Count = 1))
            ' Advertised again, the list is not listed twice, and the lines read with it are handled
            Advert(Server, vbCrLf & "PING :again")
            ' The PONG proves that the PING read together with the advert was handled.
            Assert.IsNotNull(Server.WaitFor("PONG :again"))
            Assert.AreEqual(1, P.ListView_songlists.Items.Count)
            P.TabControl_main.SelectedTab = P.TabPage_lists
            P.ListView_songlists.Items(0).Selected = True
            ' The list is not stored yet, so View offers to download it.
            Assert.AreEqual(P.CurrentLanguage.Button_songlists_view_download, P.Button_songlists_view.Text)
            P.Button_songlists_view.PerformClick()

            Dim Tab = SendList(P, Server, "ListBot.zip", Zip.ToArray())
            Assert.AreEqual({"a.mp3", "b c.avi"}, Titles(Tab))
            Assert.AreEqual(ListText(), File.ReadAllBytes(StoredList()))
            ' The temporary folder the zip was unpacked into is expected to be gone.
            Assert.IsFalse(Directory.Exists(Path.Combine(Environment.ExpandEnvironmentVariables("%TEMP%"), "listbot")))
        End Using
    End Sub

    <Test>
    Public Sub AListAskedForTwiceArrivesTwiceAndIsListedAgainAfterARestart()
        Using Server As New FakeIrcServer
            Dim P = StartJoined(Server)
            Advert(Server)
            Assert.IsTrue(Pump(Function() P.ListView_songlists.Items.Count = 1))
            P.TabControl_main.SelectedTab = P.TabPage_lists
            P.ListView_songlists.Items(0).Selected = True
            ' Update asks ListBot for the list again.
            P.Button_songlists_update.PerformClick()
            SendList(P, Server, "ListBot.txt", ListText())
            ' Asked for again in the same session, it arrives again and no row waits
            P.Button_songlists_update.PerformClick()
            SendList(P, Server, "ListBot.txt", ListText())
            Assert.AreEqual(2, Tabs(P).Where(Function(t) t.IsSonglist).Count())
            ' Both transfers show as Completed in the download list.
            Assert.AreEqual({"Completed", "Completed"}, P.ListView_download.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(4).Text).ToArray())
        End Using

        ' Reusing the profile, the new panel reads the stored list and its Lists row.
        Dim Again = StartPanel(keepProfile:=True)
        Assert.AreEqual(1, Again.ListView_songlists.Items.Count)
        Assert.AreEqual("listbot", Again.ListView_songlists.Items(0).Text)
        Again.TabControl_main.SelectedTab = Again.TabPage_lists
        Again.ListView_songlists.Items(0).Selected = True
        ' Now stored, the list is opened by plain View, with no download.
        Assert.AreEqual(Again.CurrentLanguage.Button_songlists_view, Again.Button_songlists_view.Text)
        Again.Button_songlists_view.PerformClick()
        Assert.IsTrue(Pump(Function() Tabs(Again).Last().IsSonglist AndAlso Tabs(Again).Last().MatchesCount = 2))
        Assert.AreEqual({"a.mp3", "b c.avi"}, Titles(Tabs(Again).Last()))
    End Sub

    <Test>
    Public Sub RemoveDeletesTheStoredListAndItsRow()
        ' The first start creates the profile; the list is then written, and a second start reads
        ' it.
        StartPanel()
        Directory.CreateDirectory(Path.Combine(ProfileDir, "Songlists"))
        File.WriteAllBytes(StoredList(), ListText())
        Dim P = StartPanel(keepProfile:=True)
        P.TabControl_main.SelectedTab = P.TabPage_lists
        P.ListView_songlists.Items(0).Selected = True
        Assert.IsTrue(P.Button_songlists_remove.Enabled)
        P.Button_songlists_remove.PerformClick()
        Assert.IsFalse(File.Exists(StoredList()))
        Assert.AreEqual(0, P.ListView_songlists.Items.Count)
        ' With the row gone, View has no selection to act on and is disabled.
        Assert.IsFalse(P.Button_songlists_view.Enabled)
    End Sub

    <Test>
    Public Sub RemovingAFavouriteOrABlacklistedUserRestoresHisResults()
        Dim P = StartPanel()
        P.ListBox_Favorites.Items.Add("GoodBot")
        P.ComboBox_search.Text = "song"
        CallPrivate(P, "Add_Search_Tab", False, "")
        Dim Tab = Tabs(P).Last()
        For Each Bot In {"GoodBot", "BadBot"}
            CallPrivate(P, "Add_Match", ":" & Bot & "!b@127.0.0.1 PRIVMSG tester42 :!" & Bot & " song.mp3  ::INFO:: 1MB", False)
        Next
        ' The second row is BadBot's, and blacklisting it leaves one row.
        Tab.ListViewResults.Items(1).Selected = True
        P.ToolStripMenuItem_AddToBlacklist.PerformClick()
        Assert.AreEqual(1, Tab.ListViewResults.Items.Count)

        ' The remove buttons follow the list that has the focus
        P.TabControl_main.SelectedTab = P.TabPage_lists
        P.ListBox_Favorites.Focus()
        ' Focus changes arrive as events, so Pump waits for the buttons to follow.
        Assert.IsTrue(Pump(Function() P.Button_favorites_remove.Enabled And Not P.Button_blacklist_remove.Enabled))
        P.ListBox_Favorites.SelectedIndex = 0
        P.Button_favorites_remove.PerformClick()
        Assert.AreEqual(0, P.ListBox_Favorites.Items.Count)
        ' With the favourite removed, GoodBot's row loses its mark (-1).
        Assert.AreEqual(-1, Tab.ListViewResults.Items(0).ImageIndex)

        P.ListBox_Blacklist.Focus()
        Assert.IsTrue(Pump(Function() P.Button_blacklist_remove.Enabled And Not P.Button_favorites_remove.Enabled))
        P.ListBox_Blacklist.SelectedIndex = 0
        P.Button_blacklist_remove.PerformClick()
        Assert.AreEqual(0, P.ListBox_Blacklist.Items.Count)
        ' Removing BadBot from the blacklist brings his row back after GoodBot's.
        Assert.AreEqual({"GoodBot", "BadBot"}, Tab.ListViewResults.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text).ToArray())
    End Sub

End Class
