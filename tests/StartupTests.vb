''' <summary>
''' Checks the first and second start. With no profile, StartPanel shows the startup dialog, which a
''' timer answers through AnswerStartupDialog. The second start on the same profile must skip the
''' dialog and read back the folder, language and width the first one saved.
''' </summary>
<TestFixture>
Public Class StartupTests

    <TearDown>
    Public Sub TearDown()
        ClosePanel()
    End Sub

    ' Plays the user in the first-start dialog: a language, a folder, OK.
    Private Sub AnswerStartupDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim Dialog = Evvibex.My.MyProject.Forms.Form_Startup
        ' The timer keeps ticking until the dialog is open.
        If Not Dialog.Visible Then Exit Sub
        ' Stopping first prevents another tick during the click, and the stopped timer later
        ' proves that the dialog was shown.
        CType(sender, System.Windows.Forms.Timer).Stop()
        ' OK stays disabled until both a language and a folder are given.
        Assert.IsFalse(Dialog.Button_okstartup.Enabled)
        Dialog.ComboBox_language_startup.SelectedIndex = Dialog.ComboBox_language_startup.FindStringExact("English")
        Dialog.TextBox_downloaddir_startup.Text = DownloadDir
        Assert.IsTrue(Dialog.Button_okstartup.Enabled)
        Dialog.Button_okstartup.PerformClick()
    End Sub

    <Test>
    Public Sub FirstStartAsksThenSecondStartReadsBackWhatTheFirstSaved()
        Dim Answer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Answer.Tick, AddressOf AnswerStartupDialog
        Answer.Start()
        Dim P = StartPanel(fresh:=True)
        Assert.IsFalse(Answer.Enabled, "the first start shows the startup dialog")
        Assert.AreEqual(DownloadDir, P.TextBox_downloaddir.Text)
        Assert.AreEqual("Search", P.TabPage_search.Text.Trim())
        Assert.AreEqual("LOCALHOST", P.ListView_servers.Items(0).Text)
        Assert.AreEqual("#evvibex", P.ListView_channels.Items(0).Text)
        ' Changed here to check that closing saves it.
        P.Width = 1000

        ' StartPanel first closes P, which saves its settings.
        StartPanel(keepProfile:=True)
        Dim Q = Evvibex.My.MyProject.Forms.Panel
        Assert.AreNotSame(P, Q)
        Assert.IsFalse(Evvibex.My.MyProject.Forms.Form_Startup.Visible)
        Assert.AreEqual(DownloadDir, Q.TextBox_downloaddir.Text)
        Assert.AreEqual("english", LCase(Q.ComboBox_language.Text))
        Assert.AreEqual(1000, Q.Width)
    End Sub

End Class
