Imports Un4seen.Bass

''' <summary>
''' The decks, crossfades, deck controls, effects and samples, from the window.
''' </summary>
Public Class PlaybackTests
    ''' <summary>
    ''' Captions of an idle deck's group box; a busy deck adds " - playing" or " - queued" inside
    ''' the brackets.
    ''' </summary>
    Private Const DECK1_IDLE As String = "[  Virtual Deck 1  ]"
    Private Const DECK2_IDLE As String = "[  Virtual Deck 2  ]"

    ''' <summary>
    ''' Turns a time caption into seconds: "1m02s" loses its trailing s, splits at m into 1 and 02,
    ''' and gives 62.
    ''' </summary>
    Private Shared Function Seconds(ByVal text As String) As Integer
        Dim m As String() = text.TrimEnd("s"c).Split("m"c)
        Return CInt(m(0)) * 60 + CInt(m(1))
    End Function

    ''' <summary>
    ''' Makes a folder of tones named a.ogg, b.ogg and so on; a negative length gives silence of
    ''' that length, so Folder(3, -22) makes a 3 s tone and 22 s of silence.
    ''' </summary>
    Private Shared Function Folder(ByVal ParamArray tracks As Double()) As String
        Dim dir As String = Audio.NewFolder()
        For i As Integer = 0 To tracks.Length - 1
            Audio.Tone(Path.Combine(dir, ChrW(97 + i) & ".ogg"), Math.Abs(tracks(i)), If(tracks(i) < 0, 0, 440))
        Next
        Return dir
    End Function

    <Fact>
    Public Sub PlayMixQueuesCountsDownCrossfadesAndStops()
        Using app As New Jukebox()
            ' Two 12 s tones with the fader bar at 1, so the second track is waiting when the
            ' first is started.
            app.Form.AddFolder(Folder(12, 12), True)
            app.Form.FaderValueBar.Value = 1
            app.Form.btnCrossFade.PerformClick()
            Assert.Equal("[  Virtual Deck 1 - playing  ]", app.Form.GroupBox1.Text)
            ' While deck 1 plays, the next track is loaded on deck 2 and marked queued.
            Assert.True(app.WaitFor(Function() app.Form.GroupBox2.Text = "[  Virtual Deck 2 - queued  ]"))
            Assert.True(app.WaitFor(Function() app.Form.End1.Text <> ""))
            ' The remaining time must fall by 1 or 2 s over 1.5 s of pumping, which shows the
            ' countdown runs.
            Dim left As Integer = Seconds(app.Form.End1.Text)
            app.Pump(1.5)
            Assert.InRange(Seconds(app.Form.End1.Text), left - 2, left - 1)
            ' The bar holds a percentage of the track, as the seek test shows with 50 landing at
            ' 20 s of 40; about 2 s into 12 s is near 17.
            Assert.InRange(app.Form.TrackBar1.Value, 5, 30)

            ' Pressing crossfade again starts deck 2 at once instead of waiting for the end of
            ' deck 1.
            app.Form.btnCrossFade.PerformClick()
            Assert.Equal("[  Virtual Deck 2 - playing  ]", app.Form.GroupBox2.Text)
            ' Apart from the automatic choice, exactly one crossfade sound must be checked in the
            ' menu.
            Assert.Equal(1, app.Form.MenuItem2.MenuItems.Cast(Of MenuItem)().Count(Function(m) m.Checked And m IsNot app.Form.mnuSoundAuto))
            ' Deck 1 must fade out and go idle within 4 s while deck 2 keeps playing.
            Assert.True(app.WaitFor(Function() app.Form.GroupBox1.Text = DECK1_IDLE, 4))
            Assert.Equal("[  Virtual Deck 2 - playing  ]", app.Form.GroupBox2.Text)

            app.Form.btnStop.PerformClick()
            Assert.Equal(DECK2_IDLE, app.Form.GroupBox2.Text)
            Assert.Equal("", app.Form.End2.Text)
            ' Stop frees both decks' stream handles, so the two fields add up to 0.
            Assert.Equal(0, CInt(app.Field("hDeck1")) + CInt(app.Field("hDeck2")))
        End Using
    End Sub

    <Fact>
    Public Sub AStereoMp3At22kHzPlaysForItsWholeLength()
        Dim dir As String = Audio.NewFolder()
        ' A 10 s tone that sox turns into a 22050 Hz stereo MP3; after a second of play 8 or 9 s
        ' must remain, so the length is read right at that rate.
        Dim wav As String = Audio.Tone(Path.Combine(Audio.NewFolder(), "t.wav"), 10)
        Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sox", """" & wav & """ -r 22050 -c 2 """ & Path.Combine(dir, "t.mp3") & """") With {.UseShellExecute = False}).WaitForExit()
        Using app As New Jukebox()
            app.Form.AddFolder(dir, True)
            app.Form.btnCrossFade.PerformClick()
            Assert.Equal("[  Virtual Deck 1 - playing  ]", app.Form.GroupBox1.Text)
            app.Pump(1)
            Assert.InRange(Seconds(app.Form.End1.Text), 8, 9)
        End Using
    End Sub

    <Fact>
    Public Sub CrossfadesNearTheEndAndEarlyWhenTheEndIsFaint()
        Using app As New Jukebox()
            ' A 3 s tone, 22 s of silence, then a 30 s tone; with the silence in the middle the
            ' decks hand over twice within a few seconds.
            app.Form.AddFolder(Folder(3, -22, 30), True)
            app.Form.FaderValueBar.Value = 1
            app.Form.btnCrossFade.PerformClick()
            ' a ends after 3 s: the crossfade starts with 2 s left.
            Assert.True(app.WaitFor(Function() app.Form.Mp3Tag2.Text.StartsWith("b.ogg") And app.Form.GroupBox2.Text = "[  Virtual Deck 2 - playing  ]", 3))
            ' b is silent: once in its last 20 s it hands over to c, long before its end.
            Assert.True(app.WaitFor(Function() app.Form.Mp3Tag1.Text.StartsWith("c.ogg") And app.Form.GroupBox1.Text = "[  Virtual Deck 1 - playing  ]", 5))
            ' After the second handover deck 2 goes idle, and c, 30 s long, must still have 24 to
            ' 30 s left.
            Assert.True(app.WaitFor(Function() app.Form.GroupBox2.Text = "[  Virtual Deck 2  ]", 3))
            Assert.InRange(Seconds(app.Form.End1.Text), 24, 30)
        End Using
    End Sub

    <Fact>
    Public Sub DeckControlsSeekRestartJumpAndRewind()
        Using app As New Jukebox()
            app.Form.AddFolder(Folder(40), True)
            app.Form.btnCrossFade.PerformClick()
            app.Pump(0.5)
            ' Setting Value doesn't raise Scroll, so OnScroll is run as a drag would run it; 50 on
            ' a 40 s track seeks to 20 s.
            app.Form.TrackBar1.Value = 50
            Jukebox.Raise(app.Form.TrackBar1, "OnScroll")
            app.Pump(0.6)
            Assert.InRange(Seconds(app.Form.Start1.Text), 20, 21)

            app.Form.btnEnd1.PerformClick()   ' 40 - 4 - 20 = 16 s
            app.Pump(0.6)
            Assert.InRange(Seconds(app.Form.Start1.Text), 16, 17)

            ' Restart sends the deck back to its start.
            app.Form.btnRestart1.PerformClick()
            app.Pump(0.6)
            Assert.InRange(Seconds(app.Form.Start1.Text), 0, 1)

            ' The deck plays on for a moment so the rewind has ground to cover; its sound channel
            ' must then play and the button turn red until the deck is back near 0.
            app.Pump(1.5)
            app.Form.btnRewind1.PerformClick()
            Assert.Equal(1, Bass.BASS_ChannelIsActive(CInt(app.Field("hRewind1"))))
            Assert.Equal(Color.Red, app.Form.btnRewind1.ForeColor)
            app.Pump(0.6)
            Assert.InRange(Seconds(app.Form.Start1.Text), 0, 1)
        End Using
    End Sub

    <Fact>
    Public Sub PauseFreezesBothDecksAndTheVolumeSliderSetsTheMasterVolume()
        Using app As New Jukebox()
            app.Form.AddFolder(Folder(20, 20), True)
            app.Form.btnCrossFade.PerformClick()
            app.Pump(1.2)
            ' Pause is checked both on the stream position, which must not move in 1.5 s, and on
            ' the shown time; a second press must let the position move on.
            app.Form.btnPause.PerformClick()
            app.Pump(0.3)
            Dim frozen As String = app.Form.Start1.Text
            Dim pos As Long = Bass.BASS_ChannelGetPosition(CInt(app.Field("hDeck1")))
            app.Pump(1.5)
            Assert.Equal(pos, Bass.BASS_ChannelGetPosition(CInt(app.Field("hDeck1"))))
            Assert.Equal(frozen, app.Form.Start1.Text)
            app.Form.btnPause.PerformClick()
            app.Pump(1.5)
            Assert.True(Bass.BASS_ChannelGetPosition(CInt(app.Field("hDeck1"))) > pos)

            ' The same OnScroll call as for seeking; the slider value 30 must become the master
            ' volume of 30.
            app.Form.trkVolume.Value = 30
            Jukebox.Raise(app.Form.trkVolume, "OnScroll")
            Assert.Equal(30, Bass.BASS_GetVolume())
        End Using
    End Sub

    <Fact>
    Public Sub EffectButtonsSwitchTheirEffectOnTheDeckAndOnTheNextTrack()
        Using app As New Jukebox()
            app.Form.AddFolder(Folder(20), True)
            app.Form.btnReverb1.PerformClick()          ' before any track: kept for the next one
            app.Form.btnCrossFade.PerformClick()
            Dim deck As Integer = CInt(app.Field("hDeck1"))
            Assert.Equal(0, Bass.BASS_FX_DSP_Set(deck, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB, 100))   ' already on
            ' Each click switches echo on deck 1: after the first, setting it again gives 0 just
            ' as for reverb; after the second, removing it gives 0 and the button goes back to
            ' black.
            app.Form.btnEcho11.PerformClick()
            Assert.Equal(0, Bass.BASS_FX_DSP_Set(deck, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO, 100))
            app.Form.btnEcho11.PerformClick()
            Assert.Equal(0, Bass.BASS_FX_DSP_Remove(deck, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO))       ' off again
            Assert.Equal(Color.Black, app.Form.btnEcho11.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub SampleButtonsPlayTheirSamplesAndVinylHissLoopsUntilClickedAgain()
        Using app As New Jukebox()
            ' All six sample buttons are pressed, then each sample's channel must be active.
            app.Form.btnScratch01.PerformClick()
            app.Form.btnScratch11.PerformClick()
            app.Form.btnApplause.PerformClick()
            app.Form.btnCrowd.PerformClick()
            app.Form.btnSpeech5.PerformClick()
            app.Form.btnVinylHiss.PerformClick()
            For Each h As String In {"hScratch01", "hScratch11", "hApplause", "hCrowd", "hSpeech5", "hVinyl"}
                Assert.True(Bass.BASS_ChannelIsActive(CInt(app.Field(h))) = 1, h)
            Next
            app.Pump(1.5)   ' the hiss is 1 s long and loops
            Assert.Equal(1, Bass.BASS_ChannelIsActive(CInt(app.Field("hVinyl"))))
            ' By now the applause has ended, while the hiss keeps looping until its button is
            ' clicked again, which stops it at once.
            Assert.Equal(0, Bass.BASS_ChannelIsActive(CInt(app.Field("hApplause"))))
            app.Form.btnVinylHiss.PerformClick()
            Assert.Equal(0, Bass.BASS_ChannelIsActive(CInt(app.Field("hVinyl"))))
        End Using
    End Sub

End Class
