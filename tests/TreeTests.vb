''' <summary>
''' The music tree, its settings and the View menu, run from the window.
''' </summary>
Public Class TreeTests

    ''' <summary>
    ''' Flattens one level of nodes into their display texts in order, so a whole level can be
    ''' compared as one array.
    ''' </summary>
    Private Shared Function Texts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    <Fact>
    Public Sub AddPlaylistReadsM3uAndWplWithRelativeAndMissingEntries()
        Dim dir As String = Audio.NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "songs"))
        Dim a As String = Audio.Tone(Path.Combine(dir, "songs", "a.mp3"), 1)
        Dim m3u As String = Path.Combine(dir, "mix.m3u")
        ' The playlist has an absolute path, a path relative to the playlist's folder and a file
        ' never written; b.mp3 is created only after the playlist.
        File.WriteAllLines(m3u, {"#EXTM3U", a, "songs/b.mp3", "songs/gone.mp3"})
        Audio.Tone(Path.Combine(dir, "songs", "b.mp3"), 1)
        Dim wpl As String = Path.Combine(dir, "party.wpl")
        ' Both media entries use relative paths, and one has an extra attribute the reader must
        ' ignore.
        File.WriteAllLines(wpl, {"<smil><body><seq>", "<media src=""songs/a.mp3"" tid=""{1}""/>", "<media src=""songs/b.mp3""/>", "</seq></body></smil>"})
        Dim empty As String = Path.Combine(dir, "empty.m3u")
        ' This playlist's only entry is not a music file, so reading it must give no valid
        ' entries.
        File.WriteAllLines(empty, {"#EXTM3U", "nothing.txt"})
        Using app As New Jukebox()
            app.DialogFile = m3u
            app.Form.mnuFilePlaylistAdd.PerformClick()
            app.DialogFile = wpl
            app.Form.mnuFilePlaylistAdd.PerformClick()
            ' Gone.mp3 is left out while unavailable tracks are hidden, so the mix counts 2
            ' entries.
            Assert.Equal({"mix  [2 entries in m3u playlist]", "party  [2 entries in playlist]"}, Texts(app.Form.TreeView1.Nodes))
            Assert.Equal({"a.mp3", "b.mp3"}, Texts(app.Form.TreeView1.Nodes(0).Nodes))
            Assert.True(app.Form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).All(Function(n) n.Checked))
            ' The count 6 fits counting every checked node, roots included: 2 roots plus 4 tracks.
            ' The folder test below gives 3 for 1 root plus 2 tracks.
            Assert.Equal("  [  6 tracks selected  ]", app.Form.MusicSelector.Text)

            ' Adding the same playlist a second time is refused with a message instead of a
            ' duplicate root.
            app.DialogFile = m3u
            app.Form.mnuFilePlaylistAdd.PerformClick()
            Assert.StartsWith("Already in list", app.Messages.Last())
            app.DialogFile = empty
            app.Form.mnuFilePlaylistAdd.PerformClick()
            Assert.StartsWith("No valid entries in playlist", app.Messages.Last())

            ' Unavailable tracks are switched to be listed, so the mix re-read below keeps
            ' gone.mp3 as a third entry, shown in red.
            app.Form.mnuUnavailable.PerformClick()
            ' The Delete key asks before removing a root, and the answer given here confirms it.
            app.Answer = "Yes"
            app.Form.TreeView1.SelectedNode = app.Form.TreeView1.Nodes(0)
            Jukebox.Raise(app.Form.TreeView1, "OnKeyUp", New KeyEventArgs(Keys.Delete))
            Assert.Equal({"party.wpl  [2 entries in playlist]"}, Texts(app.Form.TreeView1.Nodes))
            app.DialogFile = m3u
            app.Form.mnuFilePlaylistAdd.PerformClick()
            ' The re-added root is found by its text, so the check doesn't depend on where it
            ' lands among the roots.
            Dim mix As TreeNode = app.Form.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) n.Text.StartsWith("mix"))
            Assert.Equal("mix  [3 entries in m3u playlist]", mix.Text)
            Assert.Equal(Color.Red, mix.Nodes(2).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub FoldersDropsAndChecksFeedTheNextTrack()
        Dim dir As String = Audio.NewFolder()
        Dim b As String = Audio.Tone(Path.Combine(dir, "b.mp3"), 1)
        Dim c As String = Audio.Tone(Path.Combine(dir, "c.ogg"), 1)
        ' The text file is not music, so the folder counts only the mp3 and the ogg.
        File.WriteAllText(Path.Combine(dir, "notes.txt"), "")
        Using app As New Jukebox()
            app.Form.AddFolder(dir, False)
            Dim folder As TreeNode = app.Form.TreeView1.Nodes(0)
            Assert.Equal(Path.GetFileName(dir) & "  [2 entries in folder]", folder.Text)
            ' The folder was added unchecked, so nothing is selected yet.
            Assert.Equal("  [  No tracks selected  ]", app.Form.MusicSelector.Text)
            app.Form.AddFolder(Audio.NewFolder(), True)
            Assert.StartsWith("No music files found", app.Messages.Last())

            ' Checking the root checks each track under it. The count becomes 3: the root plus 2
            ' tracks.
            folder.Checked = True
            Assert.True(folder.Nodes.Cast(Of TreeNode).All(Function(n) n.Checked))
            Assert.Equal("  [  3 tracks selected  ]", app.Form.MusicSelector.Text)
            app.Form.TreeView1.SelectedNode = folder.Nodes(0)
            ' Double-clicking a checked track unchecks it, which leaves c.ogg as the only checked
            ' track for GetNextTrack to pick.
            Jukebox.Raise(app.Form.TreeView1, "OnDoubleClick")
            Assert.False(folder.Nodes(0).Checked)
            app.Form.GetNextTrack(False, False)
            Assert.Equal(c, app.Field("sNextPlay"))

            Dim gone As TreeNode = folder.Nodes(1)
            app.Form.mnuUnavailable.PerformClick()
            ' The file is deleted while unavailable tracks are listed. Re-checking the node then
            ' finds the file missing, refuses the check and marks it red.
            File.Delete(c)
            gone.Checked = False
            gone.Checked = True
            Assert.False(gone.Checked)
            Assert.Equal(Color.Red, gone.ForeColor)
            app.Form.mnuUnavailable.PerformClick()      ' unavailable tracks are no longer listed
            ' Only b.mp3 remains once unavailable tracks are hidden again.
            Assert.Equal(1, folder.Nodes.Count)

            ' The drop carries one mp3 and one text file. Only the mp3 enters the new root.
            Dim drop As New DataObject(DataFormats.FileDrop, New String() {b, Path.Combine(dir, "notes.txt")})
            Jukebox.Raise(app.Form.TreeView1, "OnDragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
            Assert.Contains("Drag'n'Drop  [1 entries]", Texts(app.Form.TreeView1.Nodes))
        End Using
    End Sub

    <Fact>
    Public Sub ImportITunesAddsItsOwnPlaylists()
        Dim xml As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Music Library.xml")
        Using app As New Jukebox()
            app.Form.mnuImportiTunes.PerformClick()
            ' The expected library file is absent here, so the import reports that rather than
            ' adding roots.
            Assert.StartsWith("Files does not exist", app.Messages.Last())
        End Using
        Directory.CreateDirectory(Path.GetDirectoryName(xml))
        ' The library has two tracks and two playlists, one of them named Library. Only Party is
        ' expected to come through as a root.
        File.WriteAllLines(xml, {"<plist><dict>", "<key>Tracks</key>", "<dict>",
            "<key>1</key><dict>", "<key>Track ID</key><integer>1</integer>", "<key>Location</key><string>file://localhost/C:/Music/One%20Caf%C3%A9%20&#38;%20Song.mp3</string>", "</dict>",
            "<key>2</key><dict>", "<key>Track ID</key><integer>2</integer>", "<key>Location</key><string>file://localhost/C:/Music/Two.mp3</string>", "</dict>",
            "</dict>", "<key>Playlists</key>", "<array>",
            "<dict>", "<key>Name</key><string>Library</string>", "<key>Playlist Items</key>", "<array>", "<dict>", "<key>Track ID</key><integer>1</integer>", "</dict>", "</array>", "</dict>",
            "<dict>", "<key>Name</key><string>Party</string>", "<key>Playlist Items</key>", "<array>",
            "<dict>", "<key>Track ID</key><integer>2</integer>", "</dict>", "<dict>", "<key>Track ID</key><integer>1</integer>", "</dict>", "</array>", "</dict>",
            "</array>", "</dict></plist>"})
        ' Finally removes the library folder even when an assertion fails, so later runs start
        ' without a library again.
        Try
            Using app As New Jukebox()
                app.Form.mnuImportiTunes.PerformClick()
                Assert.Equal({"Party (iTunes Import)  [2 entries in playlist]"}, Texts(app.Form.TreeView1.Nodes))
                ' The location's percent escapes and its character entity must be decoded into the
                ' plain file name, as the expected text shows.
                Assert.Equal({"One Café & Song.mp3", "Two.mp3"}, Texts(app.Form.TreeView1.Nodes(0).Nodes))
            End Using
        Finally
            Directory.Delete(Path.GetDirectoryName(xml), True)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsAreSavedOnExitAndReadAtTheNextStart()
        Dim dir As String = Audio.NewFolder()
        Audio.Tone(Path.Combine(dir, "a.mp3"), 1)
        Dim m3u As String = Path.Combine(dir, "mix.m3u")
        ' The playlist entry is relative, so it is resolved against the playlist's own folder.
        File.WriteAllLines(m3u, {"a.mp3"})
        Dim ini As String
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            app.Form.AddM3U(m3u, True)
            app.Form.mnuBPM.PerformClick()
            app.Form.mnuPunk.PerformClick()
            app.Form.FaderValueBar.Value = 7
            app.Form.mnuExit.PerformClick()
            ' The settings are read while the app is still open, right after Exit has written
            ' them.
            ini = File.ReadAllText(Path.Combine(Jukebox.Folder, "Settings.ini"))
        End Using
        ' Playlists are saved as FILE lines and folders as FOLDER lines.
        Assert.Contains("FILE=" & m3u, ini)
        Assert.Contains("FOLDER=" & dir, ini)
        Assert.Contains("BPM=TRUE", ini)
        Assert.Contains("SPLASH=punk.gif", ini)
        ' A new app starts from the saved text and must rebuild both roots and restore the menu
        ' checks, splash and fader.
        Using app As New Jukebox(ini)
            Assert.Equal({Path.GetFileName(dir) & "  [1 entries in folder]", "mix  [1 entries in m3u playlist]"}, Texts(app.Form.TreeView1.Nodes))
            Assert.True(app.Form.mnuBPM.Checked)
            Assert.True(app.Form.mnuPunk.Checked)
            Assert.Equal("punk.gif", app.SplashImage)
            Assert.Equal(7D, app.Form.FaderValueBar.Value)
            For i As Integer = 1 To 40                  ' more roots than the tree shows
                Dim more As String = Audio.NewFolder()
                File.WriteAllText(Path.Combine(more, "a.mp3"), "")
                app.Form.AddFolder(more, False)
            Next
            ' The 2 earlier roots plus 40 new ones make 42, so index 41 is the last root.
            ' Scrolling there takes the first folder out of view, yet saving must still write it.
            app.Form.TreeView1.TopNode = app.Form.TreeView1.Nodes(41)
            app.Form.mnuFileSave.PerformClick()
            Assert.Contains("FOLDER=" & dir, File.ReadAllText(Path.Combine(Jukebox.Folder, "Settings.ini")))
        End Using
    End Sub

    <Fact>
    Public Sub ViewMenusRelabelSortAndShowArtwork()
        Dim dir As String = Audio.NewFolder()
        ' b.ogg is written before a.ogg, so only sorting puts a.ogg first.
        Audio.Tone(Path.Combine(dir, "b.ogg"), 20)
        Audio.Tone(Path.Combine(dir, "a.ogg"), 20)
        ' A small bitmap in the folder serves as the artwork that the crossfade is expected to
        ' show.
        Using bmp As New Bitmap(4, 4)
            bmp.Save(Path.Combine(dir, "cover.bmp"))
        End Using
        Using app As New Jukebox()
            ' Sorting is toggled once before the folder is added and once after. a.ogg is expected
            ' first only after the second toggle.
            app.Form.mnuSortMusic.PerformClick()
            app.Form.AddFolder(dir, True)
            app.Form.mnuFullFilePaths.PerformClick()
            Dim folder As TreeNode = app.Form.TreeView1.Nodes(0)
            Assert.Equal(dir & "  [2 entries in folder]", folder.Text)
            ' With full paths on, each track's text is its Tag, the full path; turning the option
            ' off gives back the bare file name.
            Assert.Equal(folder.Nodes(0).Tag, folder.Nodes(0).Text)
            app.Form.mnuFullFilePaths.PerformClick()
            Assert.Equal(Path.GetFileName(CStr(folder.Nodes(0).Tag)), folder.Nodes(0).Text)
            app.Form.mnuSortMusic.PerformClick()
            Assert.Equal("a.ogg", folder.Nodes(0).Text)

            Assert.False(folder.IsExpanded)
            ' Moving the tree to the playing track is switched on, so the crossfade expands the
            ' collapsed folder.
            app.Form.mnuMoveTree.PerformClick()
            app.Form.btnCrossFade.PerformClick()
            Assert.True(folder.IsExpanded)                ' moved to the playing track
            Assert.True(app.Form.pArtwork.Visible)
            Assert.NotNull(app.Form.pArtwork.Image)
            app.Form.mnuPunk.PerformClick()
            app.Form.btnCrossFade.PerformClick()          ' the crossfade shows the punk picture
            Assert.True(app.Form.pb.Visible)
            ' The punk picture is 200 by 190. The next menu item changes it to 200 by 200.
            Assert.Equal(New Size(200, 190), app.Form.pb.Size)
            app.Form.mnuMC.PerformClick()
            Assert.Equal(New Size(200, 200), app.Form.pb.Size)
            ' Hiding the artwork widens the tree from 608 to 840, 232 more.
            Assert.Equal(608, app.Form.TreeView1.Width)
            app.Form.mnuArtwork.PerformClick()
            Assert.False(app.Form.pArtwork.Visible)
            Assert.Equal(840, app.Form.TreeView1.Width)
            app.Form.mnuAbout.PerformClick()
            Assert.StartsWith("I hope you enjoy", app.Messages.Last())
        End Using
        ' The log is read after the app closes and must name a.ogg on deck 1, the track that
        ' sorting put first.
        Assert.Contains("Playing on Deck1 - " & Path.Combine(dir, "a.ogg"), File.ReadAllText(Path.Combine(Jukebox.Folder, "Log.txt")))
    End Sub

    <Fact>
    Public Sub APaletteColourWithoutANameComesBackFromTheColourDialogAsItsHexCode()
        Using app As New Jukebox()
            ' The colour comes back as text: a hash followed by six hex digits, not a colour name.
            Assert.Equal("#FF8080", Helper.GetColour(""))
        End Using
    End Sub

End Class
