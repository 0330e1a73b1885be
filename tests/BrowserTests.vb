''' <summary>
''' The internet search buttons and Help > Manual, opened in the browser that BROWSER names.
''' </summary>
Public Class BrowserTests

    <Fact>
    Public Sub SearchButtonsOpenThePlayingArtistsPagesAndTheManualOpensToo()
        ' The program named by BROWSER is expected to write one line to this log for each page it
        ' opens, so the old log is deleted to make the counts start from nothing.
        Dim log As String = Path.Combine(Jukebox.Folder, "browser.log")
        File.Delete(log)
        Dim dir As String = Audio.NewFolder()
        Audio.Tagged(Audio.Tone(Path.Combine(dir, "song.ogg"), 25), "Pink Floyd")
        Environment.SetEnvironmentVariable("BROWSER", Path.Combine(Jukebox.Folder, "Browser.exe"))
        Try
            Using app As New Jukebox()
                app.Form.AddFolder(dir, True)
                ' A track is started first because the search buttons work from the artist of the
                ' playing track.
                app.Form.btnCrossFade.PerformClick()
                app.Form.btnLastFM.PerformClick()
                ' The browser runs apart from the window, so each click is followed by a wait for
                ' one more log line instead of an immediate check.
                Assert.True(app.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length = 1))
                app.Form.btnRateYourMusic.PerformClick()
                Assert.True(app.WaitFor(Function() File.ReadAllLines(log).Length = 2))
                app.Form.mnuManual.PerformClick()
                Assert.True(app.WaitFor(Function() File.ReadAllLines(log).Length = 3))
            End Using
            ' Both addresses use the artist in lower case, with the space written as %20 for one
            ' site and as an underscore for the other; the manual opens as a plain file path.
            Assert.Equal({"http://last.fm/music/pink%20floyd", "http://rateyourmusic.com/artist/pink_floyd", Path.Combine(Jukebox.Folder, "Manual.rtf")}, File.ReadAllLines(log))
        Finally
            ' Cleared in Finally, so later tests don't inherit the browser setting even when an
            ' assertion fails.
            Environment.SetEnvironmentVariable("BROWSER", Nothing)
        End Try
    End Sub

End Class
