Imports Un4seen.Bass

''' <summary>
''' What the audio engine stand-in measures for the window: tempo, spectrum and tags.
''' </summary>
Public Class MeasureTests

    <Fact>
    Public Sub ViewBpmShowsTheTempoOfTheTrackOnItsDeck()
        Dim dir As String = Audio.NewFolder()
        ' 34 s of clicks at 126 beats per minute; the check below accepts from 124 to 128.
        Audio.Clicks(Path.Combine(dir, "beat.mp3"), 34, 126)
        Using app As New Jukebox()
            ' The tempo display is switched on before the track is loaded; switching it off again
            ' must both hide and empty it.
            app.Form.mnuBPM.PerformClick()
            app.Form.AddFolder(dir, True)
            app.Form.btnCrossFade.PerformClick()
            Assert.True(app.Form.BPM1.Visible)
            Assert.InRange(Val(app.Form.BPM1.Text), 124, 128)
            app.Form.mnuBPM.PerformClick()
            Assert.False(app.Form.BPM1.Visible)
            Assert.Equal("", app.Form.BPM1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheSpectrumRisesInTheBandOfATone()
        Dim dir As String = Audio.NewFolder()
        Audio.Tone(Path.Combine(dir, "tone.ogg"), 20, 1000)     ' bin 11.6: band 4 (bins 7 to 12)
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            app.Form.btnCrossFade.PerformClick()
            app.Pump(1)
            ' BandOut is read from the form after a second of play; a 1000 Hz tone must lift band
            ' 4 above 20.
            Dim bands As Single() = CType(app.Field("BandOut"), Single())
            Assert.True(bands(4) > 20, "band 4: " & bands(4))
            ' These bands lie away from the tone, so each must stay under 5.
            For Each b As Integer In {0, 1, 2, 8, 12, 16, 20, 24}
                Assert.True(bands(b) < 5, "band " & b & ": " & bands(b))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ShoutsPlayTheVoiceLoopsOnLoudBeats()
        ' Names of the form's fields that hold the four voice loop channels; a loop counts as
        ' playing when its channel reports 1.
        Dim remixes As String() = {"hRemix01", "hRemix02", "hRemix03", "hRemix04"}
        Dim dir As String = Audio.NewFolder()
        Audio.Tone(Path.Combine(dir, "bass.ogg"), 20, 86)       ' bin 1: band 0
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            ' The shouts button is pressed before play starts, so the loops react to the track
            ' from its beginning.
            app.Form.btnRemix11.PerformClick()
            app.Form.btnCrossFade.PerformClick()
            app.Pump(1.5)
            Assert.DoesNotContain(remixes, Function(h) Bass.BASS_ChannelIsActive(CInt(app.Field(h))) = 1)   ' no beat in the mids
        End Using
        ' Remade with a second tone at 430 Hz so the mids have a beat too; the bass-only file is
        ' deleted so only this track is loaded.
        Audio.Tone(Path.Combine(dir, "beat.ogg"), 20, 86, 430)  ' bands 0 and 3 (bin 5)
        File.Delete(Path.Combine(dir, "bass.ogg"))
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            app.Form.btnRemix11.PerformClick()
            app.Form.btnCrossFade.PerformClick()
            ' One of the four loops must start within 3 s.
            Assert.True(app.WaitFor(Function() remixes.Any(Function(h) Bass.BASS_ChannelIsActive(CInt(app.Field(h))) = 1), 3))
        End Using
    End Sub

    <Fact>
    Public Sub AnOggTracksTagsShowInTheDeckInfoAndGiveTheArtist()
        Dim dir As String = Audio.NewFolder()
        ' Only the artist, title and year are set, so the deck's info text must start with exactly
        ' these three lines.
        Audio.Tagged(Audio.Tone(Path.Combine(dir, "song.ogg"), 5), "Pink Floyd", "Time", year:=1973)
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            app.Form.btnCrossFade.PerformClick()
            Assert.StartsWith("Pink Floyd" & vbNewLine & "Time" & vbNewLine & "1973" & vbNewLine, app.Form.Mp3Tag1.Text)
            ' The form also keeps the artist of deck 1 in sArtist1.
            Assert.Equal("Pink Floyd", app.Form.sArtist1)
        End Using
    End Sub

End Class
