''' <summary>
''' File > Import Windows Media Player, over the player's playlists in My Music.
''' </summary>
Public Class ImportTests

    <Fact>
    Public Sub ImportAddsThePlayersPlaylistsUnlessTheTreeHoldsThemAlready()
        Dim dir As String = Audio.NewFolder()
        ' The import reads the .wpl files under My Music, so the test writes one into My Playlists
        ' there and deletes that folder afterwards.
        Dim lists As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "My Playlists")
        Directory.CreateDirectory(lists)
        Dim wpl As String = Path.Combine(lists, "party.wpl")
        ' The playlist points at two one-second MP3 tones, which gives the 2 entries in the node's
        ' caption.
        File.WriteAllText(wpl, "<?wpl version=""1.0""?>" & vbLf & "<smil><body><seq>" & vbLf &
            "<media src=""" & Audio.Tone(Path.Combine(dir, "one.mp3"), 1) & """ tid=""{1}""/>" & vbLf &
            "<media src=""" & Audio.Tone(Path.Combine(dir, "two.mp3"), 1) & """ tid=""{2}""/>" & vbLf &
            "</seq></body></smil>" & vbLf)
        Try
            Using app As New Jukebox()
                app.Form.mnuImportWMP.PerformClick()
                Assert.Contains("party.wpl (WindowsMediaPlayer Import)  [2 entries in playlist]", app.Form.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                app.Form.mnuFileSave.PerformClick()
                ' Imported playlists are not kept in the settings file when the tree is saved.
                Assert.DoesNotContain("party.wpl", File.ReadAllText(Path.Combine(Jukebox.Folder, "Settings.ini")))
            End Using
            Using app As New Jukebox()
                ' Adding the same file first means the import finds it already in the tree, so
                ' only one node is left, captioned without the .wpl extension.
                app.Form.AddWPL(wpl, True, False)
                app.Form.mnuImportWMP.PerformClick()
                Assert.Equal({"party  [2 entries in playlist]"}, app.Form.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            End Using
        Finally
            Directory.Delete(lists, True)
        End Try
    End Sub

End Class
