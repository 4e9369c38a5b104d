Imports System.Text.RegularExpressions
Imports Evvibex

''' <summary>
''' Tests of the main form's options and the features they drive: a second language relabelling tabs
''' and statuses, colours saved, restored and loaded back, a forced update check that downloads and
''' installs, the external player setting, and album art for a chosen result. Several of these
''' clicks open a dialog, so the helpers work through the shared Ticker timer. WhileDialog runs a
''' step on the UI message loop until it returns True. AnswerFileDialog and ForcedUpdateCheck use it
''' to act inside the dialog, and each must be armed before the click that opens it. TearDown
''' disposes the timer and closes the panel, so every test gets a new default instance.
''' </summary>
<TestFixture>
Public Class OptionsTests

    ''' <summary>
    ''' The one polling timer. Each WhileDialog disposes the previous one, so at most one dialog
    ''' step is live at a time.
    ''' </summary>
    Private Ticker As Timer

    <TearDown>
    Public Sub TearDown()
        ' A step still waiting when a test fails stops here, so it cannot act on a dialog of the
        ' next test.
        If Ticker IsNot Nothing Then Ticker.Dispose()
        ClosePanel()
    End Sub

    ''' <summary>
    ''' Runs a step at each tick while the program waits in a dialog, until the step returns True.
    ''' </summary>
    Private Sub WhileDialog(ByVal DialogStep As Func(Of Boolean))
        If Ticker IsNot Nothing Then Ticker.Dispose()
        ' A WinForms timer ticks on the UI thread's message loop, which keeps running while a
        ' dialog is open, so the step runs while the click that opened the dialog has not
        ' returned.
        Ticker = New Timer With {.Interval = 50}
        ' Stop without Dispose: the timer stays in Ticker until the next WhileDialog or TearDown
        ' disposes it. A step returning False, e.g. before its dialog exists, is simply polled
        ' again.
        AddHandler Ticker.Tick, Sub() If DialogStep() Then Ticker.Stop()
        Ticker.Start()
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with the given file name, as a user types it and presses OK.
    ''' </summary>
    Private Sub AnswerFileDialog(ByVal FileName As String)
        WhileDialog(Function()
                        Dim D As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                        ' The panel itself, or a newest form without an accept button, is not the
                        ' dialog yet, so the step returns False and waits.
                        If TypeOf D Is Panel Or D.AcceptButton Is Nothing Then Return False
                        ' The focused control receives the name as if typed, and accepting the
                        ' form then confirms it.
                        D.ActiveControl.Text = FileName
                        D.AcceptButton.PerformClick()
                        Return True
                    End Function)
    End Sub

    <Test>
    Public Sub LanguageChangeRelabelsTabsAndStatuses()
        'a second language: the English texts, each marked
        Dim Languages As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages")
        ' The first '=' of each line and its following spaces become "= M ", so "x=Search" turns
        ' into "x= M Search". Lines without '=' are copied unchanged.
        File.WriteAllLines(Path.Combine(Languages, "Marked.txt"), File.ReadAllLines(Path.Combine(Languages, "English.txt")).Select(Function(l) New Regex("=\s*").Replace(l, "= M ", 1)))
        ' The file is written before StartPanel so the language list offers it, and the Finally
        ' removes it even when an assert fails.
        Try
            Dim P = StartPanel()
            ' The status text depends on the connection state, so it is read before the switch and
            ' only its added "M " prefix is checked.
            Dim Status As String = P.ToolStripStatusLabel_serverstatus.Text
            P.ComboBox_language.SelectedItem = "Marked"
            Assert.AreEqual("M Search", P.TabPage_search.Text)
            Assert.AreEqual("M Options", P.TabPage_options.Text)
            Assert.AreEqual("M " & Status, P.ToolStripStatusLabel_serverstatus.Text)
            ' Checking Form_Update's default instance shows that the relabelling reaches other
            ' forms too, not only Panel.
            Assert.AreEqual("M Evvibex Update", Evvibex.My.MyProject.Forms.Form_Update.Text)
        Finally
            File.Delete(Path.Combine(Languages, "Marked.txt"))
        End Try
    End Sub

    <Test>
    Public Sub ColoursSavedAndLoadedBack()
        Dim P = StartPanel()
        P.TabControl_main.SelectedTab = P.TabPage_options
        ' Selects the options tree's second node before the colour buttons are used.
        P.TreeView_options.SelectedNode = P.TreeView_options.Nodes(1)
        Dim ColorFile As String = Path.Combine(Profile, "colors.txt")
        ' These sample labels hold the colours that Save writes: Navy for the interface, Red for
        ' the font.
        P.Label_InterfaceColor.BackColor = Color.Navy
        P.Label_FontSample.ForeColor = Color.Red
        ' Armed before the click, because the click waits in the save dialog until the step
        ' answers it.
        AnswerFileDialog(ColorFile)
        P.Button_ColorSave.PerformClick()
        ' Restore resets the colours, so the Load below has to bring Navy and Red back from the
        ' file rather than find them unchanged.
        P.Button_RestoreColors.PerformClick()
        Assert.AreEqual(Color.FromArgb(210, 206, 200).ToArgb, P.BackColor.ToArgb)
        Assert.AreEqual(Color.FromArgb(81, 102, 249).ToArgb, P.ListView_download.ForeColor.ToArgb)
        ' A second answer is needed for the load dialog. WhileDialog disposes the save dialog's
        ' finished timer.
        AnswerFileDialog(ColorFile)
        P.Button_ColorLoad.PerformClick()
        Assert.AreEqual(Color.Navy.ToArgb, P.BackColor.ToArgb)
        ' Load is expected to colour Form_Update as well as Panel.
        Assert.AreEqual(Color.Navy.ToArgb, Evvibex.My.MyProject.Forms.Form_Update.BackColor.ToArgb)
        Assert.AreEqual(Color.Red.ToArgb, P.ListView_download.ForeColor.ToArgb)
    End Sub

    ''' <summary>
    ''' Clicks Search for update against a version file naming the given setup; returns the update
    ''' dialog's text once the search is done. AfterSearch then plays the user until it returns True.
    ''' </summary>
    Private Function ForcedUpdateCheck(ByVal P As Panel, ByVal Setup As String, ByVal AfterSearch As Func(Of Form_Update, Boolean)) As String
        ' A folder in the profile plays the update server, read through a file URI.
        Dim Server As String = Path.Combine(Profile, "update")
        Directory.CreateDirectory(Server)
        ' uptodate.txt holds the setup's file name, and that name is what the two update tests
        ' vary.
        File.WriteAllText(Path.Combine(Server, "uptodate.txt"), Setup)
        'the installer stand-in, built into stubs/update
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "update", "Evvibex 8.2.9b Setup.exe"), Path.Combine(Server, Setup))
        P.UpdateServerPath = New Uri(Server).AbsoluteUri & "/"
        P.TabControl_main.SelectedTab = P.TabPage_options
        P.TreeView_options.SelectedNode = P.TreeView_options.Nodes(0)
        Dim Dialog = Evvibex.My.MyProject.Forms.Form_Update
        ' Found stays Nothing until the dialog is visible with its button enabled. That state is
        ' taken as the search being done, and the label text read then is the result.
        Dim Found As String = Nothing
        WhileDialog(Function()
                        ' Only the first text is kept, so later texts, e.g. after Download, do not
                        ' overwrite the search's answer.
                        If Dialog.Visible And Dialog.Button_Update.Enabled And Found Is Nothing Then Found = Dialog.Label_Update.Text
                        ' AndAlso keeps AfterSearch from running before the search result is
                        ' captured.
                        Return Found IsNot Nothing AndAlso AfterSearch(Dialog)
                    End Function)
        P.Button_SearchForUpdate.PerformClick()
        Return Found
    End Function

    ' The server may name the setup .tmp: it is saved, found and run as the .exe
    <TestCase("Evvibex 8.2.9b Setup.exe")>
    <TestCase("Evvibex 8.2.9b Setup.tmp")>
    Public Sub ForcedUpdateCheckFindsNewVersionDownloadsAndInstallsIt(ByVal Served As String)
        Dim P = StartPanel()
        ' Whichever name the server gives, the setup is expected in the temp folder under the .exe
        ' name.
        Dim Setup As String = Path.Combine(Environment.ExpandEnvironmentVariables("%TEMP%"), "Evvibex 8.2.9b Setup.exe")
        ' Deleting it first makes the File.Exists check below prove this test's download.
        File.Delete(Setup)
        Dim Downloaded As Boolean = False
        Dim Found As String = ForcedUpdateCheck(P, Served,
            Function(Dialog)
                'Download, then it offers Install (Close where the download failed)
                If Not Dialog.Button_Update.Enabled Then Return False
                ' While the button still reads Download, it is clicked and polling continues until
                ' it offers the next step.
                If Dialog.Button_Update.Text = P.CurrentLanguage.Button_Update_Download Then
                    Dialog.Button_Update.PerformClick()
                    Return False
                End If
                ' Recorded before the Install click, because Install closes the program and its
                ' dialog.
                Downloaded = File.Exists(Setup) And Dialog.Button_Update.Text = P.CurrentLanguage.Button_Update_Install
                Dialog.Button_Update.PerformClick()
                Return True
            End Function)
        ' The text found after the search must be the language's "new version" text.
        Assert.AreEqual(P.CurrentLanguage.TextBox_Update_NewVersion, Found)
        Assert.IsTrue(Downloaded)
        'Install closes the program, which runs the setup
        Assert.IsTrue(P.IsDisposed)
        File.Delete(Setup)
    End Sub

    <Test>
    Public Sub ExternalPlayerPathKeepsItsCaseAndFollowsItsCheckBox()
        Dim Player As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Evvibex.exe")
        ' Both lines are appended to Config.txt, so the program starts with the player on and a
        ' mixed-case path.
        Dim P = StartPanel(extraConfig:="useexternalplayer=True" & vbLf & "externalplayerpath=" & Player)
        ' Exact comparison: the path must come back with its case unchanged.
        Assert.AreEqual(Player, P.TextBox_externalplayer.Text)
        Assert.IsTrue(P.TextBox_externalplayer.Enabled And P.Button_externalplayer_browse.Enabled)
        P.CheckBox_externalplayer.Checked = False
        ' Unchecking the box must disable both the path box and its browse button.
        Assert.IsFalse(P.TextBox_externalplayer.Enabled Or P.Button_externalplayer_browse.Enabled)
    End Sub

    <Test>
    Public Sub ForcedUpdateCheckOfCurrentVersionFindsNoUpdate()
        Dim P = StartPanel()
        Dim Found As String = ForcedUpdateCheck(P, "Evvibex 8.2.9a Setup.exe",
            Function(Dialog)
                ' With no update, the button is clicked once, and the dialog is expected to close,
                ' as checked below.
                Dialog.Button_Update.PerformClick()
                Return True
            End Function)
        Assert.AreEqual(P.CurrentLanguage.TextBox_Update_NoUpdate, Found)
        Assert.IsFalse(Evvibex.My.MyProject.Forms.Form_Update.Visible)
    End Sub

    <Test>
    Public Sub ChoosingResultShowsItsAlbumArtOrNoArt()
        Dim P = StartPanel()
        Dim Art As String = Path.Combine(Profile, "art")
        Directory.CreateDirectory(Art)
        Using Image As New Bitmap(7, 5)
            ' The image's file name shares "Some Artist" with the first result's title but not the
            ' album. Nothing in the folder fits "Other Band".
            Image.Save(Path.Combine(Art, "Some Artist - Album.png"), Imaging.ImageFormat.Png)
        End Using
        ' The program reads the art folder from this setting.
        Evvibex.My.MySettings.Default("AlbumArt_Folder") = Art
        'a result of the first tab, chosen
        Dim Tab As TabPageSearch = CType(GetPrivate(P, "Search_Array"), List(Of TabPageSearch))(0)
        ' The result and its row are written directly, with no server. Row columns are number,
        ' user, title, and then three empty ones.
        Tab.Results_Array(0) = New Search_Results With {.Username = "bot", .Title = "Some Artist - Song.mp3"}
        Tab.ListViewResults.Items.Add(New ListViewItem(New String() {"1", "bot", "Some Artist - Song.mp3", "", "", ""}))
        Tab.ListViewResults.Items(0).Selected = True
        ' The click handler is called directly, with Nothing for its sender and arguments.
        Tab.ListViewResults_Click(Nothing, Nothing)
        ' Pump lets the load finish through the message loop. The width 7 marks the test's own
        ' image.
        Assert.IsTrue(Pump(Function() P.PictureBox_AlbumArt.Image.Width = 7))
        ' The loaded art is also kept on the result itself.
        Assert.AreEqual(7, Tab.Results_Array(0).AlbumArt.Width)
        'a result whose art is not to be found
        ReDim Preserve Tab.Results_Array(1)
        Tab.Results_Array(1) = New Search_Results With {.Username = "bot", .Title = "Other Band - Tune.mp3"}
        Tab.ListViewResults.Items.Add(New ListViewItem(New String() {"2", "bot", "Other Band - Tune.mp3", "", "", ""}))
        Tab.ListViewResults.Items(1).Selected = True
        Tab.ListViewResults_Click(Nothing, Nothing)
        ' Sizes are compared because the shown image need not be the resource's own object.
        Assert.IsTrue(Pump(Function() P.PictureBox_AlbumArt.Image.Size = Evvibex.My.Resources.no_album_art.Size))
    End Sub

End Class
