Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports AxWMPLib


Partial Public Class Panel
    Inherits System.Windows.Forms.Form

    'Directories + Config Files

    'Nickname

    'IRC Colors Array

    'Server List Array
    'Channel List Array

    'Download List Array

    'Filetype (lists)

    'Current Server Index

    'Current Channel 

    'Controls

#Region "Initialitation"


#Region "File Types"

    Private Sub Init_FileTypes()

        'leeg de combobox
        ComboBox_FileType.Items.Clear()

        'zet de items
        ComboBox_FileType.Items.Add(CurrentLanguage.FileType_All)
        ' This order defines Current_FileType: 0 all, 1 music, 2 video, 3 image, 4 documents.
        ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Music)
        ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Video)
        ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Image)
        ComboBox_FileType.Items.Add(CurrentLanguage.FileType_Documents)

        'selecteert de actieve filetype
        ComboBox_FileType.SelectedIndex = Current_FileType

        'geeft de juiste tekst aan de search knop
        If Current_FileType = 0 Then
            Button_Search.Text = CurrentLanguage.Button_search
        Else
            ' For any type other than "all", the type name is appended, such as "Search Music".
            Button_Search.Text = CurrentLanguage.Button_search & " " & ComboBox_FileType.Text
        End If

    End Sub

#End Region


#Region "Applikation Tabs"


#Region "Server List"

    Private Sub Init_ServerList(Optional RefreshListOnly As Boolean = False)

        Dim LoadDefaultServers As Boolean = False

        ' With RefreshListOnly the file is not reread; only the ListView is rebuilt from
        ' Server_Array as it stands. Otherwise each line is upper-cased and split at its first
        ' colon, so "HOST:6667" gives name "HOST" and port "6667". Lines without a colon are
        ' skipped.
        If Not RefreshListOnly Then

            'controleert of de config file wel van een andere versie is
            If CInt(Replace(ConfigFileVersion, ".", "")) < CInt(Replace(EvvibexVersion, ".", "")) _
            And IO.File.Exists(Dir_Roaming & "\Evvibex\Servers.txt") Then

                'verwijder het oude config bestand
                IO.File.Delete(Dir_Roaming & "\Evvibex\Servers.txt")

            End If

            'als de directory en het bestand al bestaan hoeft verder niks gedaan te worden
            'bestaat de directory niet maak dan de directory aan
            If IO.Directory.Exists(Dir_Roaming & "\Evvibex") Then

                'controleert of het default servers list bestand wel echt benaderbaar is 
                If Not IO.File.Exists(Dir_Roaming & "\Evvibex\Servers.txt") Then

                    'zet een default servers list bestand neer
                    'alleen wordt het gewoon gekopieerd vanuit de eigen langauge directory
                    IO.File.Copy(Dir_Default & "\Servers.txt", Dir_Roaming & "\Evvibex\Servers.txt")

                    ' Marks the list just copied from the defaults so it gets shuffled below.
                    LoadDefaultServers = True

                End If

            Else

                'maak de sub directory aan
                IO.Directory.CreateDirectory(Dir_Roaming & "\Evvibex")

                'zet een default servers list bestand neer
                'alleen wordt het gewoon gekopieerd vanuit de eigen language directory
                IO.File.Copy(Dir_Default & "\Servers.txt", Dir_Roaming & "\Evvibex\Servers.txt")

                LoadDefaultServers = True

            End If

            'zet de size van de server_array alvast op 1
            ReDim Server_Array(0)

            'instanceert de stream reader
            Dim SL As New StreamReader(Dir_Roaming & "\Evvibex\Servers.txt")

            'leest de eerste lijn
            Dim SL_line As String = Trim(SL.ReadLine)

            'loopt net zolang door als dat er regels zijn
            Do While Not SL_line Is Nothing

                'zet eventuele kleine letters om in hoofdletters
                SL_line = UCase(SL_line.Trim)

                'checkt de hele ingelezen lijn
                If SL_line.Length > 0 And Not InStr(SL_line, ":") = 0 Then

                    'voegt +1 toe aan de Server_Array
                    ReDim Preserve Server_Array(UBound(Server_Array) + 1)

                    'zet de naam in server_array()
                    Server_Array(UBound(Server_Array) - 1).name = Mid(SL_line, 1, InStr(SL_line, ":") - 1)

                    'zet de port in server_array()
                    Server_Array(UBound(Server_Array) - 1).port = Strings.Right(SL_line, Len(SL_line) - InStr(SL_line, ":"))

                End If

                'gaat naar de volgende lijn
                SL_line = SL.ReadLine

            Loop

            'sluit
            SL.Close()
            SL.Dispose()

            ' Only a freshly copied default list is shuffled; a user's own list keeps its order.
            ' Each slot is swapped with a randomly picked slot at or after it.
            If LoadDefaultServers Then

                'schud de array op
                Dim RndServers As New Random()

                Dim RndNumber As Integer
                Dim RndTemp As Server_list

                For teller As Integer = 0 To Server_Array.Length - 1

                    'bepaalt het random nummer
                    RndNumber = RndServers.Next(teller, Server_Array.Length - 1)

                    'zet temp op de array plaats
                    RndTemp = Server_Array(teller)

                    'zet het random nummer op de array plaats
                    Server_Array(teller) = Server_Array(RndNumber)

                    'zet temp op (de nieuwe) random nummer plaats
                    Server_Array(RndNumber) = RndTemp

                Next

            End If

        End If

        'leegt de listview
        ListView_servers.Items.Clear()

        'laat alle servers in de ListView 
        For teller2 As Integer = 0 To UBound(Server_Array) - 1

            'zet de server items in de listview
            ListView_servers.Items.Add(Server_Array(teller2).name)
            ' Server_Array keeps one unused slot at its end. It starts at ReDim (0) and grows by
            ' one before each entry is filled, so real entries run from 0 to UBound - 1. For
            ' example, two servers give UBound 2.
            ListView_servers.Items(ListView_servers.Items.Count - 1).SubItems.Add(Server_Array(teller2).port)

            'als er een huidige server is, zoek dan de nieuwe index op
            If CurrentServerIndex <> -1 Then

                'highlight de geselecteerde server
                If LCase(Server_Array(teller2).name) = LCase(Server_Array(CurrentServerIndex).name) Then

                    'word highlight gezet in de formshown event
                    CurrentServerIndex = teller2

                End If

            End If

        Next

        'zet de breedte van de columns
        ListView_servers.Columns(0).Width = Me.Width - ListView_servers.Columns(1).Width - 350

        'voorkomt geen enkele highlight
        ListView_servers.Items(0).Selected = True

        'slaat de servers list op
        Save_Server_list()

    End Sub

#End Region


#Region "Channel List"

    Private Sub Init_ChannelList(Optional RefreshListOnly As Boolean = False)

        If Not RefreshListOnly Then

            'als de directory en het bestand al bestaan hoeft verder niks gedaan te worden
            'bestaat de directory niet maak dan de directory aan
            If IO.Directory.Exists(Dir_Roaming & "\Evvibex") Then

                'controleert of het default channels list bestand wel echt benaderbaar is 
                If Not IO.File.Exists(Dir_Roaming & "\Evvibex\Channels.txt") Then

                    'zet een default channels list bestand neer
                    'alleen wordt het gewoon gekopieerd vanuit de eigen langauge directory
                    IO.File.Copy(Dir_Default & "\Channels.txt", Dir_Roaming & "\Evvibex\Channels.txt")

                End If

            Else

                'maak de sub directory aan
                IO.Directory.CreateDirectory(Dir_Roaming & "\Evvibex")

                'zet een default channels lijst neer 
                'alleen wordt het gewoon gekopieerd vanuit de eigen language directory
                IO.File.Copy(Dir_Default & "\Channels.txt", Dir_Roaming & "\Evvibex\Channels.txt")

            End If

            'zet de size van de channel_array alvast op 1
            ReDim Channel_Array(0)

            'instanceert de stream reader
            Dim CH As New StreamReader(Dir_Roaming & "\Evvibex\Channels.txt")

            'leest de eerste regel
            Dim CH_line As String = Trim(CH.ReadLine)

            'loopt net zolang totdat de regels klaar zijn
            Do While Not CH_line Is Nothing

                ' Only lines containing "#" are taken as channel names, and the line is kept as
                ' read, such as "#music". Unlike server names they are not upper-cased.
                If CH_line.Length > 0 And Not InStr(CH_line, "#") = 0 Then

                    'voegt +1 toe aan de Channel_Array
                    ReDim Preserve Channel_Array(UBound(Channel_Array) + 1)

                    'zet de channel naam in channel_array() 
                    Channel_Array(UBound(Channel_Array) - 1).Name = CH_line

                    'standaard is het kanaal niet onbereikbaar
                    Channel_Array(UBound(Channel_Array) - 1).IsUnavailable = False

                End If


                'gaat naar de volgende regel
                CH_line = CH.ReadLine

            Loop

            CH.Close()
            CH.Dispose()

        End If

        'leegt de listview
        ListView_channels.Items.Clear()

        'vult de ToolStripDropDownButton_Channel Items list
        ToolStripDropDownButton_Channel.DropDownItems.Clear()

        'laat alle channels in de ListView 
        For teller2 As Integer = 0 To UBound(Channel_Array) - 1

            'zet de channel items in de listview
            ListView_channels.Items.Add(Channel_Array(teller2).Name)

            'zet de channel items bij de dropdownbutton_channel
            If Channel_Array(teller2).IsUnavailable = True Then
                ' Unavailable channels get the localized suffix in the drop-down only; the
                ' ListView shows the bare name.
                ToolStripDropDownButton_Channel.DropDownItems.Add(Channel_Array(teller2).Name _
                & " (" & CurrentLanguage.Channel_Unavailable & ")")
            Else
                ToolStripDropDownButton_Channel.DropDownItems.Add(Channel_Array(teller2).Name)
            End If

            'als er een huidige channel is, zoek dan de nieuwe index op
            If CurrentChannelIndex <> -1 Then

                ' The name match is exact and case-sensitive, so the index follows the current
                ' channel when the list order changes.
                If Channel_Array(teller2).Name = CurrentChannel Then
                    CurrentChannelIndex = teller2
                End If

            End If

        Next

        'als er geen highlight is, zet dan de huidige channel default op kanaal 1
        If CurrentChannelIndex = -1 Then
            ' When no channel was chosen, the first channel becomes the current one. Channels.txt
            ' must therefore yield at least one channel.
            CurrentChannel = Channel_Array(0).Name
            CurrentChannelIndex = 0
        End If

        'zet de breedte van de columns
        ListView_channels.Columns(0).Width = Me.Width - 350

    End Sub

#End Region


#Region "Download List"

    ''' <summary>
    ''' This only runs when resume is ticked. Each non-empty line of Downloads.txt holds a user and
    ''' a filename separated by a tab; any further fields are ignored.
    ''' </summary>
    Private Sub Init_Downloads()

        'als resume enabled is, checkt of er een resume bestand is en laat dan de downloads zien
        If CheckBox_Resume.Checked = True Then

            If IO.File.Exists(Dir_Roaming & "\Evvibex\Downloads.txt") Then

                'instanceert de stream reader
                Dim DL As New StreamReader(Dir_Roaming & "\Evvibex\Downloads.txt")
                Dim DL_line As String

                'pakt de eerste regel
                DL_line = Trim(DL.ReadLine)

                Do While Not DL_line Is Nothing

                    'checkt of de lijn word gevuld
                    If Trim(DL_line).Length > 0 Then

                        Dim DL_USR As String = Split(DL_line, vbTab)(0)
                        Dim DL_FILE As String = Split(DL_line, vbTab)(1)

                        'increase downloads array
                        If DL_Array Is Nothing Then
                            ' DL_Array is Nothing until the first download. After that it grows by
                            ' one, so the new entry is always at Length - 1.
                            ReDim DL_Array(0)
                            DL_Array(0) = New Download_File
                        Else
                            ReDim Preserve DL_Array(DL_Array.Length)
                            ' Row i of ListView_download belongs to DL_Array(i). The code
                            ' addresses the rows by the array index, so the list and the array
                            ' must always grow together.
                            DL_Array(DL_Array.Length - 1) = New Download_File
                        End If

                        'geef de download file een channel
                        DL_Array(DL_Array.Length - 1).Channel = ""

                        'geef de download filed een naam
                        DL_Array(DL_Array.Length - 1).Username = DL_USR

                        'geef de download file een filename
                        DL_Array(DL_Array.Length - 1).Filename = DL_FILE

                        'geef de download file aan of het een songlist is
                        DL_Array(DL_Array.Length - 1).IsSonglist = False

                        'geef de downloaded file een status
                        DL_Array(DL_Array.Length - 1).Status = ""

                        'geef de mede gebruiker een request status
                        DL_Array(DL_Array.Length - 1).Requested = False

                        'geef de downloaded file een albumart
                        DL_Array(DL_Array.Length - 1).AlbumArt = Nothing

                        'laat in de listview in de kolom de naam zien
                        ListView_download.Items.Add(DL_Array(DL_Array.Length - 1).Username)

                        'laat in de tweede kolom de downloade file zien
                        ListView_download.Items(DL_Array.Length - 1).SubItems.Add("     " & DL_Array(DL_Array.Length - 1).Filename)

                        'voegt de progressbar toe
                        ListView_AddProgressBar(ListView_download, DL_Array.Length - 1, 3, 0D)

                        'voegt de lege sample rate en bitrate toe
                        ListView_download.Items(DL_Array.Length - 1).SubItems.Add("") 'samplerate
                        ' The subitems must be added in column order: filename, progress bar in
                        ' column 3, sample rate, bitrate, status.
                        ListView_download.Items(DL_Array.Length - 1).SubItems.Add("") 'bitrate

                        'voegt de status toe
                        ListView_download.Items(DL_Array.Length - 1).SubItems.Add(DL_Array(DL_Array.Length - 1).Status)

                        'voegt de play knop toe
                        For Each file_extension As String In FileType_Music

                            ' Only the last four characters, lower-cased, are compared.
                            ' FileType_Music entries therefore need to be four characters
                            ' including the dot, such as ".mp3". A matching file gets a 17 by 17
                            ' play button just right of column 0, centred in its row: a 21-pixel
                            ' row gives a top offset of 2.
                            If Strings.Right(LCase(DL_Array(DL_Array.Length - 1).Filename), 4) = file_extension Then

                                'voegt een PlayButton aan de array toe
                                DL_Array(DL_Array.Length - 1).PlayButton = New PlayButton

                                'zet de play button naast de onderliggende filename
                                DL_Array(DL_Array.Length - 1).PlayButton.SetBounds(ListView_download.Columns(0).Width, _
                                                                                   ListView_download.Items(DL_Array.Length - 1).Bounds.Top + ((ListView_download.Items(DL_Array.Length - 1).Bounds.Height - 17) / 2), _
                                                                                   17, 17)

                                Exit For

                            End If

                        Next

                        'om de twee regels groen-zwart af te wisselen
                        If (ListView_download.Items.Count - 1) Mod 2 = 0 Then
                            ' Rows alternate between dark grey (20, 20, 20) and black. The count
                            ' runs over the whole list, including rows that were already there.
                            ListView_download.Items(ListView_download.Items.Count - 1).BackColor = Color.FromArgb(20, 20, 20)
                        Else
                            ListView_download.Items(ListView_download.Items.Count - 1).BackColor = Color.Black
                        End If


                    End If

                    'ga naar de volgende lijn
                    DL_line = DL.ReadLine

                Loop

                'sluit het bestand
                DL.Close()
                DL.Dispose()

            End If

        End If

    End Sub

#End Region


#Region "Favorites & Blacklist"

    ''' <summary>
    ''' A missing file leaves its list box as it is, while an existing file replaces the box's
    ''' contents. Blank lines are dropped and entries keep their file order.
    ''' </summary>
    Private Sub Init_Favorites_Blacklist()

        'Favorites
        If System.IO.File.Exists(Dir_Roaming & "\Evvibex\Favorites.txt") Then

            'maak de listbox leeg
            ListBox_Favorites.Items.Clear()

            'instantieert de stream reader
            Dim FV As New StreamReader(Dir_Roaming & "\Evvibex\Favorites.txt")

            'leest de eerste regel
            Dim FV_line As String = Trim(FV.ReadLine)

            'loopt net zo laat door totdat de regels leeg zijn
            Do While Not FV_line Is Nothing

                'verwijderd alle lege ruimtes ervoor en erachter
                FV_line = FV_line.Trim

                'mits de lijn word gevuld voegt toe
                If FV_line.Length > 0 Then ListBox_Favorites.Items.Add(FV_line)

                'ga naar de volgende lijn
                FV_line = FV.ReadLine

            Loop

            FV.Close()
            FV.Dispose()

        End If

        'Blacklist
        If System.IO.File.Exists(Dir_Roaming & "\Evvibex\Blacklist.txt") Then

            'maak de listbox leeg
            ListBox_Blacklist.Items.Clear()

            'instantieert de stream reader
            Dim BL As New StreamReader(Dir_Roaming & "\Evvibex\Blacklist.txt")

            'leest de eerste regel
            Dim BL_line As String = Trim(BL.ReadLine)

            'loopt net zo laat door totdat de regels leeg zijn
            Do While Not BL_line Is Nothing

                'verwijderd alle lege ruimtes ervoor en erachter
                BL_line = BL_line.Trim

                'mits de lijn word gevuld voegt toe
                If BL_line.Length > 0 Then ListBox_Blacklist.Items.Add(BL_line)

                'ga naar de volgende lijn
                BL_line = BL.ReadLine

            Loop

            BL.Close()
            BL.Dispose()

        End If

    End Sub

#End Region


#Region "Songlist"


    Private Sub Init_Songlists()

        'controleert of de songlists directory wel bestaat
        If System.IO.Directory.Exists(Dir_Songlists) Then

            'reset de listview eerst
            ListView_songlists.Items.Clear()

            'pakt alle files in directory
            Dim SL_Files As String() = System.IO.Directory.GetFiles(Dir_Songlists)

            'zet de sorting tijdelijk op 'none' zodat de listview niet alphabetisch sorted
            ListView_songlists.Sorting = SortOrder.None

            ' Names follow "owner-list.ext". The item text is everything before the last hyphen,
            ' and the songlist name runs from after that hyphen up to the last four characters.
            ' For example, "owner-list.txt" gives "owner" and "list". Files without a hyphen are
            ' left out, and an error on one file does not stop the rest.
            For Each SL_file As String In SL_Files

                Dim FS As New IO.FileInfo(SL_file)

                Try

                    'haalt de naam van een filename op
                    If Not InStr(FS.Name, "-") = 0 Then

                        'voegt item toe
                        ListView_songlists.Items.Add(Strings.Left(FS.Name, InStrRev(FS.Name, "-") - 1))

                        'voegt subitem toe (channel)
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add("")

                        'voegt subitem toe (songlist name)
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(Mid(FS.Name, InStrRev(FS.Name, "-") + 1, Len(FS.Name) - InStrRev(FS.Name, "-") - 4))

                        'voegt subitem toe (last updated)
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(FS.LastWriteTime.Date)

                        'sub item size
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add(CInt(FS.Length / 1024) & " KB")

                        'voegt subitem toe (title)
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add("")

                        'voegt subitem toe (artist)
                        ListView_songlists.Items(ListView_songlists.Items.Count - 1).SubItems.Add("")

                    End If

                Catch ex As Exception
                End Try


            Next

            'zet de sorting terug op 'ascending' zodat de listview wel alphabetisch sorted
            ListView_songlists.Sorting = SortOrder.Ascending

        Else

            'maak de directory wanneer die nog niet bestaat
            System.IO.Directory.CreateDirectory(Dir_Songlists)

        End If


        'zet de songlist buttons op disabled
        'init view button
        Button_songlists_view.Enabled = False
        Button_songlists_view.BackgroundImage = My.Resources.button_grayed
        Button_songlists_view.BackColor = Color.LightGray

        'init update button
        Button_songlists_update.Enabled = False
        Button_songlists_update.BackgroundImage = My.Resources.button_grayed
        Button_songlists_update.BackColor = Color.LightGray

        'init remove button
        Button_songlists_remove.Enabled = False
        Button_songlists_remove.BackgroundImage = My.Resources.button_grayed
        Button_songlists_remove.BackColor = Color.LightGray

    End Sub

#End Region


#Region "Log"

    Private Sub Init_Log()

        If System.IO.File.Exists(Dir_Roaming & "\Evvibex\Log.txt") Then

            'controleert hoe groot het Log.txt bestand is
            Dim LogFile As New IO.FileInfo(Dir_Roaming & "\Evvibex\Log.txt")
            ' Once the log exceeds Log_MaxSize bytes, roughly the oldest quarter is dropped.
            If LogFile.Length > Log_MaxSize Then
                'bewaar alleen het deel vanaf de eerste regel na het eerste kwart van het bestand
                Dim LOG_r As New StreamReader(Dir_Roaming & "\Evvibex\Log.txt")
                Dim fileContent As String = LOG_r.ReadToEnd()
                LOG_r.Close()
                LOG_r.Dispose()
                ' Start searching for a line end at a quarter of the text's length. Everything
                ' from just after that CR onward is written back. For example, 600000 characters
                ' give a start of 150000. If no CR follows, InStr returns 0, so the start becomes
                ' 1 and the whole text is kept. The LF after the CR stays at the front and is read
                ' below as an empty line, which is skipped.
                Dim FirstLoggedLine As Integer = InStr((Len(fileContent) \ 4), fileContent, vbCr) + 1
                Dim SW As New StreamWriter(Dir_Roaming & "\Evvibex\Log.txt")
                SW.WriteLine(Mid(fileContent, FirstLoggedLine))
                SW.Close()
                SW.Dispose()
            End If

            'leeg de listview
            ListView_log.Items.Clear()

            'instantieert de stream reader
            Dim LG As New StreamReader(Dir_Roaming & "\Evvibex\Log.txt")

            'leest de eerste regel
            Dim LG_line As String = Trim(LG.ReadLine)

            'loopt totdat eindigt met de laatste regel
            Do While Not LG_line Is Nothing

                'verwijderd alle lege ruimtes ervoor en erachter
                LG_line = LG_line.Trim

                'mits de lijn word gevuld voegt toe
                If LG_line.Length > 0 Then

                    ' Each log line holds a date, then two more fields, separated by tabs. s(0)
                    ' must parse with CDate, and s(1) and s(2) must exist.
                    Dim s() As String = Split(LG_line, vbTab)

                    'mits er al items in de Listview_log zitten
                    If ListView_log.Items.Count > 0 Then

                        'controleert of de datum verschilt
                        If Not CDate(ListView_log.Items(0).Text).Date = CDate(s(0)).Date Then

                            'een lege regel toevoegen tussen elke dag
                            ListView_log.Items.Insert(0, "")
                            ListView_log.Items(0).SubItems.Add("")
                            ListView_log.Items(0).SubItems.Add("")

                        End If

                    End If

                    ' Inserting at the top shows the log newest first, the reverse of the file
                    ' order. It also means index 0 always holds the entry added last and never a
                    ' separator, so the date check above compares real dates.
                    ListView_log.Items.Insert(0, s(0))
                    ListView_log.Items(0).SubItems.Add(s(1))
                    ListView_log.Items(0).SubItems.Add(s(2))

                End If

                'ga naar de volgende lijn
                LG_line = LG.ReadLine

            Loop

            LG.Close()
            LG.Dispose()

        End If

    End Sub

#End Region


#End Region


#Region "Nickname"

    Private Sub Init_Nickname(Optional ByVal Force As Boolean = False)

        Dim vowelletters As String = "aeiouy"
        Dim consonantletters As String = "bcdfghjklmnpqrstvwxz"
        Dim random As New Random

        'Checkt of er per ongeluk een netwerknummer voor staat
        If Not Nickname = "" Then
            ' A stored name with a digit in any of its first five characters is thrown away and
            ' regenerated. This check assumes a stored nickname of at least five characters.
            If IsNumeric(Nickname(0)) Or IsNumeric(Nickname(1)) Or IsNumeric(Nickname(2)) Or IsNumeric(Nickname(3)) Or IsNumeric(Nickname(4)) Then Nickname = ""
        End If

        'als nickname leeg is of als het forceren enabled is, vorm dan een nieuwe naam
        If Nickname = "" Or Force = True Then

            'bepaalt of de nieuwe naam begint met een medeklinker of klinker
            If random.Next(2) = 1 Then
                'forceert het nieuwe nickname beginnen met klinker
                Nickname = Mid(vowelletters, random.Next(Len(vowelletters)) + 1, 1)
                For teller As Integer = 0 To 4
                    If (teller Mod 2) = 0 Then
                        Nickname &= Mid(consonantletters, random.Next(Len(consonantletters)) + 1, 1)
                    Else
                        Nickname &= Mid(vowelletters, random.Next(Len(vowelletters)) + 1, 1)
                    End If
                Next
            Else
                'forceert het nieuwe nickname beginnen met medeklinker
                Nickname = Mid(consonantletters, random.Next(Len(consonantletters)) + 1, 1)
                For teller As Integer = 0 To 4
                    If (teller Mod 2) = 0 Then
                        Nickname &= Mid(vowelletters, random.Next(Len(vowelletters)) + 1, 1)
                    Else
                        Nickname &= Mid(consonantletters, random.Next(Len(consonantletters)) + 1, 1)
                    End If
                Next
            End If
            ' A generated name is one letter, then five letters alternating between consonant and
            ' vowel, then two digits: eight characters, such as "obakef42" or "tamori07". Mid is
            ' 1-based, so Next(n) + 1 gives positions 1 to n.
            Nickname &= random.Next(10)
            Nickname &= random.Next(10)

        End If

    End Sub

#End Region


#Region "IRC Colors"

    ''' <summary>
    ''' The array index is the colour number used in IRC colour codes: 0 white up to 15 light grey.
    ''' IRC_Colors_Array must already hold at least 16 elements.
    ''' </summary>
    Private Sub Init_IRC_Colors()

        'zet de kleurname aan de array vast
        IRC_Colors_Array(0) = Color.White
        IRC_Colors_Array(1) = Color.Black
        IRC_Colors_Array(2) = Color.Navy
        IRC_Colors_Array(3) = Color.Green
        IRC_Colors_Array(4) = Color.Red
        IRC_Colors_Array(5) = Color.Maroon
        IRC_Colors_Array(6) = Color.Purple
        IRC_Colors_Array(7) = Color.DarkOrange
        IRC_Colors_Array(8) = Color.Yellow
        IRC_Colors_Array(9) = Color.Lime
        IRC_Colors_Array(10) = Color.Teal
        IRC_Colors_Array(11) = Color.Cyan
        IRC_Colors_Array(12) = Color.Blue
        IRC_Colors_Array(13) = Color.MediumVioletRed
        IRC_Colors_Array(14) = Color.Gray
        IRC_Colors_Array(15) = Color.LightGray

    End Sub

#End Region


#Region "Startup"

    Private Sub Init_Startup()

        'laad het startupmenu als het als de taal nog niet gekozen is
        If First_startup = True Then

            ' laad formleden
            Me.Visible = True

            'laat de default external player zien
            TextBox_externalplayer.Text = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Windows Media Player\wmplayer.exe"

            'init ComboBoxs in Form_Startup
            Form_Startup.ComboBox_language_startup.Items.Clear()
            Form_Startup.Startup_Language.Text = ""

            'init Button_okstartup in Form_Startup
            Form_Startup.Button_okstartup.Enabled = False
            Form_Startup.Button_okstartup.BackgroundImage = My.Resources.button_grayed
            Form_Startup.Button_okstartup.BackColor = Color.LightGray

            'laad het form
            Form_Startup.ShowDialog()
            ' On first start the download directory and player checks below are skipped.
            Exit Sub

        End If

        'herkent of de download en external player worden gebruikt
        If Not Directory.Exists(TextBox_downloaddir.Text) Then Button_downloaddir_browse_Click(Nothing, Nothing)
        ' The browse handlers are called directly to make the user pick again when the saved path
        ' is gone. The player is only asked for when the external player is enabled.
        If Not File.Exists(TextBox_externalplayer.Text) And _
           CheckBox_externalplayer.Checked = True Then Button_externalplayer_browse_Click(Nothing, Nothing)

    End Sub

#End Region


#Region "News"

    Private Sub Init_News()

        ' The news is shown only after an upgrade, never on first start. Form_News opens even when
        ' the news file is missing.
        If First_startup = False Then

            'laat het nieuws zien als het is vernieuwd
            If CInt(Replace(ConfigFileVersion, ".", "")) < CInt(Replace(EvvibexVersion, ".", "")) Then

                If File.Exists(Dir_News & "\" & CurrentLanguage.RichTextBox_news) Then

                    'laad het bestand
                    Form_News.RichTextBox_NewsPanel.LoadFile(Dir_News & "\" & CurrentLanguage.RichTextBox_news)

                    'zoek naar het current versie nummer
                    Dim StartVersionCode As Integer = InStr(LCase(Form_News.RichTextBox_NewsPanel.Text), "version " & ConfigFileVersion) - 1

                    'als gevonden
                    If StartVersionCode > 0 Then
                        ' ReadOnly is lifted only for the cut and restored straight after.
                        Form_News.RichTextBox_NewsPanel.ReadOnly = False
                        Form_News.RichTextBox_NewsPanel.Select(StartVersionCode, Len(Form_News.RichTextBox_NewsPanel.Text) - StartVersionCode)
                        Form_News.RichTextBox_NewsPanel.SelectedText = ""
                        Form_News.RichTextBox_NewsPanel.SelectionStart = 1
                        Form_News.RichTextBox_NewsPanel.ReadOnly = True
                    End If

                End If

                'laad het form
                Form_News.ShowDialog()

            End If

        End If

    End Sub

#End Region


#End Region


End Class
