Imports Un4seen.Bass

''' <summary>
''' The playback rules of the audio engine stand-in that the decks rest on.
''' </summary>
Public Class EngineTests
    Implements IDisposable

    Private ReadOnly track As String = Audio.Tone(Path.Combine(Audio.NewFolder(), "t.wav"), 0.4)

    Public Sub New()
        Bass.BASS_Init(-1, 44100, 0, 0, 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Bass.BASS_Free()
    End Sub

    <Fact>
    Public Sub ADecodeOnlyChannelWontPlayAndAMissingFileWontOpen()
        Dim h As Integer = Bass.BASS_StreamCreateFile(0, track, 0, 0, &H200000)
        Assert.Equal(0, Bass.BASS_ChannelPlay(h, False))
        Assert.Equal(38, Bass.BASS_ErrorGetCode())
        Assert.Equal(0, Bass.BASS_StreamCreateFile(0, track & ".missing", 0, 0, 0))
        Assert.Equal(2, Bass.BASS_ErrorGetCode())
    End Sub

    <Fact>
    Public Sub ASlideToMinusTwoStopsTheChannelAndFreesAnAutoFreeStream()
        Dim h As Integer = Bass.BASS_StreamCreateFile(0, track, 0, 0, &H40000 Or 4)
        Bass.BASS_ChannelPlay(h, False)
        Bass.BASS_ChannelSlideAttributes(h, -1, -2, -101, 100)
        Threading.Thread.Sleep(50)
        Assert.Equal(1, Bass.BASS_ChannelIsActive(h))
        Threading.Thread.Sleep(100)
        Assert.Equal(0, Bass.BASS_ChannelIsActive(h))
        Assert.Equal(0, Bass.BASS_StreamFree(h))
    End Sub

    <Fact>
    Public Sub PauseFreezesThePositionAndTheLoopFlagKeepsPlaying()
        Dim once As Integer = Bass.BASS_StreamCreateFile(0, track, 0, 0, 0)
        Dim looped As Integer = Bass.BASS_StreamCreateFile(0, track, 0, 0, 4)
        Bass.BASS_ChannelPlay(once, False)
        Bass.BASS_ChannelPlay(looped, False)
        Threading.Thread.Sleep(100)
        Bass.BASS_Pause()
        Dim pos As Long = Bass.BASS_ChannelGetPosition(once)
        Threading.Thread.Sleep(100)
        Assert.Equal(pos, Bass.BASS_ChannelGetPosition(once))
        Bass.BASS_Start()
        Threading.Thread.Sleep(450)
        Assert.Equal(0, Bass.BASS_ChannelIsActive(once))
        Assert.Equal(1, Bass.BASS_ChannelIsActive(looped))
    End Sub

End Class
