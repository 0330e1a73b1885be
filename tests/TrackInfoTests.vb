''' <summary>
''' The deck's info for MP3 tracks, read through the Windows Media metadata stand-in.
''' </summary>
Public Class TrackInfoTests

    ''' <summary>
    ''' Two 25-second MP3s are used: one tagged, one untagged. Deck 1 must show the tag fields one
    ''' per line, then the duration and bitrate. The untagged track on deck 2 shows its file name
    ''' where the tags would be.
    ''' </summary>
    <Fact>
    Public Sub AQueuedMp3ShowsItsTagsDurationAndBitRateOrItsNameFirst()
        Dim dir As String = Audio.NewFolder()
        ' Tone returns the path it wrote, so Tagged can tag the new file in the same statement.
        Audio.Tagged(Audio.Tone(Path.Combine(dir, "a.mp3"), 25), "Pink Floyd", "Money", "The Dark Side of the Moon", 1973)
        Audio.Tone(Path.Combine(dir, "b.mp3"), 25)
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            Assert.True(app.WaitFor(Function() app.Form.GroupBox1.Text = "[  Virtual Deck 1 - queued  ]"))
            ' The trailing empty string makes the expected text end in a line break after "64k",
            ' so a longer bitrate label would fail StartsWith.
            Assert.StartsWith(String.Join(vbNewLine, "Pink Floyd", "Money", "The Dark Side of the Moon", "1973", "0m25s", "64k", ""), app.Form.Mp3Tag1.Text)
            Assert.Equal("Pink Floyd", app.Form.sArtist1)
            ' Deck 2's text is read only once its group box reports queued, so the track has
            ' loaded first.
            app.Form.btnCrossFade.PerformClick()
            Assert.True(app.WaitFor(Function() app.Form.GroupBox2.Text = "[  Virtual Deck 2 - queued  ]"))
            Assert.StartsWith("b.mp3" & vbNewLine & "0m25s" & vbNewLine, app.Form.Mp3Tag2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingFileGivesEveryFieldAtItsDefault()
        ' A path that doesn't exist must still give an info object, with null texts and zero
        ' numbers, rather than throw.
        Dim info As MusicFileInfo = WMFSDKCalls.GetAttributes(Path.Combine(Audio.NewFolder(), "gone.mp3"))
        Assert.Null(info.Authors)
        Assert.Null(info.Title)
        Assert.Equal(0, info.Year)
        Assert.Equal(0D, info.Duration)
        Assert.Equal(0L, info.Bitrate)
    End Sub

End Class
