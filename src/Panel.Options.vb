Partial Public Class Panel

#Region "Options"

    ''' <summary>
    ''' Loads the language named by the combo box's text, then runs Init_FileTypes; this happens on
    ''' every change of selection, including one made from code.
    ''' </summary>
    Private Sub ComboBox_language_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_language.SelectedIndexChanged
        Load_Language(ComboBox_language.Text)
        Init_FileTypes()
    End Sub

    ''' <summary>
    ''' Applies the sample labels' colors, which serve as the stored settings. The interface color
    ''' goes to this form, its five tab pages, the server label and three other forms; the font
    ''' color goes to the download list and to each search tab's list. The requested color is not
    ''' applied here, because Result_Row reads it when it builds a row.
    ''' </summary>
    Private Sub Refresh_Interface_color()
        'interface color on the backgrounds of the forms
        Me.BackColor = Label_InterfaceColor.BackColor
        TabPage_search.BackColor = Label_InterfaceColor.BackColor
        TabPage_download.BackColor = Label_InterfaceColor.BackColor
        TabPage_lists.BackColor = Label_InterfaceColor.BackColor
        TabPage_console.BackColor = Label_InterfaceColor.BackColor
        TabPage_options.BackColor = Label_InterfaceColor.BackColor
        ToolStripStatusLabel_server.BackColor = Label_InterfaceColor.BackColor
        Form_Startup.BackColor = Label_InterfaceColor.BackColor
        Form_Update.BackColor = Label_InterfaceColor.BackColor
        Form_News.BackColor = Label_InterfaceColor.BackColor
        'font color on the results and download lists
        ListView_download.ForeColor = Label_FontSample.ForeColor
        For Each Search As TabPageSearch In Search_Array
            Search.ListViewResults.ForeColor = Label_FontSample.ForeColor
        Next
    End Sub

    Private Sub Label_InterfaceColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_InterfaceColor.Click
        ' The dialog opens on the current color; on cancel the label keeps its color and the
        ' refresh below only reapplies it.
        Dim CD As New ColorDialog With {.Color = Label_InterfaceColor.BackColor}
        If CD.ShowDialog() = Windows.Forms.DialogResult.OK Then Label_InterfaceColor.BackColor = CD.Color
        Refresh_Interface_color()
    End Sub

    Private Sub Label_FontSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_FontSample.Click
        Dim CD As New ColorDialog With {.Color = Label_FontSample.ForeColor}
        If CD.ShowDialog() = Windows.Forms.DialogResult.OK Then Label_FontSample.ForeColor = CD.Color
        Refresh_Interface_color()
    End Sub

    ''' <summary>
    ''' Only the label changes here: rows already shown keep their old color until Result_Row builds
    ''' them again, for instance when Show_Results redraws a tab.
    ''' </summary>
    Private Sub Label_RequestedSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_RequestedSample.Click
        Dim CD As New ColorDialog With {.Color = Label_RequestedSample.ForeColor}
        If CD.ShowDialog() = Windows.Forms.DialogResult.OK Then Label_RequestedSample.ForeColor = CD.Color
    End Sub

    Private Sub Button_ColorSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ColorSave.Click
        Dim SFD As New SaveFileDialog
        'one color a line: interface, font, requested
        If SFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' ToArgb packs alpha, red, green and blue into one signed integer, written as decimal
            ' text; an opaque color has alpha 255, so its number is negative, and opaque white is
            ' -1.
            IO.File.WriteAllLines(SFD.FileName, New String() {CStr(Label_InterfaceColor.BackColor.ToArgb), CStr(Label_FontSample.ForeColor.ToArgb), CStr(Label_RequestedSample.ForeColor.ToArgb)})
        End If
    End Sub

    Private Sub Button_ColorLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ColorLoad.Click
        Dim OFD As New OpenFileDialog
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim Colors() As String = IO.File.ReadAllLines(OFD.FileName)
            Label_InterfaceColor.BackColor = Color.FromArgb(CInt(Colors(0)))
            Label_FontSample.ForeColor = Color.FromArgb(CInt(Colors(1)))
            Label_RequestedSample.ForeColor = Color.FromArgb(CInt(Colors(2)))
            Refresh_Interface_color()
        End If
    End Sub

    Private Sub Button_RestoreColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_RestoreColors.Click
        'the defaults Save_Configfile compares against
        Label_InterfaceColor.BackColor = Color.FromArgb(210, 206, 200)
        Label_FontSample.ForeColor = Color.FromArgb(81, 102, 249)
        Label_RequestedSample.ForeColor = Color.FromArgb(14, 23, 137)
        Refresh_Interface_color()
    End Sub

    Private Sub Button_downloaddir_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_downloaddir_browse.Click
        ' The description comes from the loaded language; the chosen path only fills the text box,
        ' and nothing here checks or creates the folder.
        Dim FBD As New FolderBrowserDialog With {.Description = CurrentLanguage.Browse_Download_dir}
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then TextBox_downloaddir.Text = FBD.SelectedPath
    End Sub

    Private Sub Button_externalplayer_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_externalplayer_browse.Click
        Dim OFD As New OpenFileDialog With {.Title = CurrentLanguage.Browse_External_player}
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then TextBox_externalplayer.Text = OFD.FileName
    End Sub

    Private Sub CheckBox_externalplayer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_externalplayer.CheckedChanged
        'the player's path and its Browse... follow the check box
        TextBox_externalplayer.Enabled = CheckBox_externalplayer.Checked
        Set_Button_Status(Button_externalplayer_browse, CheckBox_externalplayer.Checked)
    End Sub

    Private Sub Button_restoredefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_restoredefault.Click
        'Panel_FormClosed deletes the user's folder, so the next start is a first start
        If MessageBox.Show(CurrentLanguage.Restore_Default_Message, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' The flag is set before Close, so it is already true when the closing handlers run.
            RestoreDefaultPending = True
            Me.Close()
        End If
    End Sub

    Private Sub Button_SearchForUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_SearchForUpdate.Click
        ' ForceUpdate is set first, so it is already true when CheckForUpdate runs.
        ForceUpdate = True
        CheckForUpdate()
    End Sub

#Region "Album Art"

    ''' <summary>
    ''' Shows the art for the first selected row of the current tab. An image cached on the result
    ''' is shown at once; otherwise BackgroundWorker_AlbumArt looks it up and its completed handler
    ''' shows and caches it.
    ''' </summary>
    Public Sub GetAlbumArt()
        If CheckBox_AlbumArt.Checked Then
            ' Search_Array and TabControl_Results stay parallel, so the selected tab index is also
            ' the index of its search entry.
            Dim Search As TabPageSearch = Search_Array(TabControl_Results.SelectedIndex)
            If Search.ListViewResults.SelectedItems.Count > 0 Then
                'Column 0 holds the result's number in Results_Array (plus one)
                Dim r As Integer = CInt(Search.ListViewResults.SelectedItems(0).Text) - 1
                If Search.Results_Array(r).AlbumArt Is Nothing Then
                    'artist and title: the file name without its extension
                    AlbumArt_string = Search.Results_Array(r).Title
                    ' InStrRev finds the last dot: "Artist - Song.mp3" gives "Artist - Song",
                    ' "a.b.mp3" gives "a.b", and a title without a dot is used whole.
                    If InStrRev(AlbumArt_string, ".") > 0 Then AlbumArt_string = Strings.Left(AlbumArt_string, InStrRev(AlbumArt_string, ".") - 1)
                    ' AlbumArt_string is a shared field that DoWork reads on the worker thread;
                    ' the tab and the result index travel in the argument so the completed handler
                    ' knows where to cache the image.
                    BackgroundWorker_AlbumArt.RunWorkerAsync(New Object() {Search, r})
                Else
                    PictureBox_AlbumArt.Image = Search.Results_Array(r).AlbumArt
                End If
            End If
        End If
    End Sub

    Private Sub BackgroundWorker_AlbumArt_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_AlbumArt.DoWork
        Dim Art As Bitmap = Nothing
        Try
            ' Any exception from the search itself is swallowed and leaves Art as Nothing.
            AlbumArt_results = New Google.API.Search.GimageSearchClient(My.Settings.AlbumArt_Folder).Search(AlbumArt_string, 8)
            'the first image that downloads
            For Each Result As Google.API.Search.IImageResult In AlbumArt_results
                Try
                    ' A result whose download or decoding throws is skipped and the next one is
                    ' tried; the bitmap is read from a MemoryStream over the downloaded bytes.
                    Art = New Bitmap(New IO.MemoryStream(New System.Net.WebClient().DownloadData(Result.Url)))
                    Exit For
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        ' The tab and index pass through unchanged next to the image, which may be Nothing.
        e.Result = New Object() {e.Argument(0), e.Argument(1), Art}
    End Sub

    Private Sub BackgroundWorker_AlbumArt_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_AlbumArt.RunWorkerCompleted
        Dim Search As TabPageSearch = e.Result(0)
        Dim Art As Bitmap = e.Result(2)
        ' A failed lookup is not cached, so choosing the row again searches again; a found image
        ' is stored on the result and is shown without a search the next time.
        If Art Is Nothing Then
            PictureBox_AlbumArt.Image = My.Resources.no_album_art
        Else
            Search.Results_Array(e.Result(1)).AlbumArt = Art
            PictureBox_AlbumArt.Image = Art
        End If
        'a row chosen while the worker was busy
        If AlbumArt_pendingrequest Then
            AlbumArt_pendingrequest = False
            GetAlbumArt()
        End If
    End Sub

    Private Sub PictureBox_AlbumArt_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_AlbumArt.MouseEnter
        'grows to twice its size, its bottom right corner stays
        PictureBox_AlbumArt.SetBounds(PictureBox_AlbumArt.Left - PictureBox_AlbumArt.Width, PictureBox_AlbumArt.Top - PictureBox_AlbumArt.Height, PictureBox_AlbumArt.Width * 2, PictureBox_AlbumArt.Height * 2)
        PictureBox_AlbumArt.BringToFront()
    End Sub

    Private Sub PictureBox_AlbumArt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_AlbumArt.MouseLeave
        ' Halves the doubled size and moves the corner back: (200, 100, 200, 200) returns to (300,
        ' 200, 100, 100); doubled sizes are even, so integer division restores the size exactly.
        PictureBox_AlbumArt.SetBounds(PictureBox_AlbumArt.Left + PictureBox_AlbumArt.Width \ 2, PictureBox_AlbumArt.Top + PictureBox_AlbumArt.Height \ 2, PictureBox_AlbumArt.Width \ 2, PictureBox_AlbumArt.Height \ 2)
    End Sub

#End Region

#End Region

End Class
