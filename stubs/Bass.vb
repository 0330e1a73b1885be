' Stand-in for the BASS audio library (module Bass, namespace Un4seen.Bass) with its CD, WMA, FX,
' encoder, tags and Winamp DSP add-ons: native Windows DLLs that can't be had here. The sound card
' is not rebuilt: the output device is silent and its time passes as a sound card's would. Streams
' are decoded from the files (AudioSource.vb); lengths, positions, levels, the spectrum, the tempo
' and the tags are computed from them. The CD drive is a folder of WAV files (BASS_CD_FOLDER) and
' the capture device records silence. Only the members that the program calls are here.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Namespace Un4seen.Bass

    Public Enum BASSFlag
        BASS_DEFAULT = 0
        BASS_SAMPLE_FLOAT = &H100
        BASS_STREAM_AUTOFREE = &H40000
    End Enum

    Public Enum BASSData
        BASS_DATA_FFT512 = &H80000001
    End Enum

    Public Enum BASS_FX_DSPTYPE
        BASS_FX_DSP_ECHO = 2
        BASS_FX_DSP_FLANGER = 3
        BASS_FX_DSP_REVERB = 6
        BASS_FX_DSP_AUTOWAH = 10
        BASS_FX_DSP_ECHO2 = 11
        BASS_FX_DSP_PHASER = 12
        BASS_FX_DSP_ECHO3 = 13
        BASS_FX_DSP_CHORUS = 14
    End Enum

    ''' <summary>
    ''' A stream, or a recording, and its playback state.
    ''' </summary>
    Friend Class Channel
        Public Source As AudioSource
        Public FileName As String
        Public Flags As Integer
        Public Rate As Integer
        Public Chans As Integer
        Public State As Integer            ' 0 stopped, 1 playing, 3 paused
        Public BasePos As Double           ' position in frames at BaseTime
        Public BaseTime As Double          ' output time in seconds
        Public Volume As Single = 100
        Public Pan As Integer
        Public Sliding As Boolean
        Public SlideFrom, SlideTo As Single
        Public SlideStart, SlideLength As Double
        Public Effects As New List(Of Integer)
        Public Recording As Boolean
        Public Captured As New Stopwatch
        Public FramesRead As Long
        Public Encoder As Process

        Public ReadOnly Property Frames() As Long
            Get
                Return Source.Frames
            End Get
        End Property

        Public ReadOnly Property BytesPerFrame() As Integer
            Get
                Return Chans * If((Flags And BASSFlag.BASS_SAMPLE_FLOAT) <> 0, 4, 2)
            End Get
        End Property
    End Class

    Public Module Bass

        Public Class BASS_INFO
            Public driver As IntPtr
            Public dsver As Integer
        End Class

        Private Const STREAM_DECODE As Integer = &H200000
        Private Const SAMPLE_LOOP As Integer = 4

        ' Error codes, as the library numbers them.
        Private Const BASS_OK As Integer = 0
        Private Const BASS_ERROR_FILEOPEN As Integer = 2
        Private Const BASS_ERROR_HANDLE As Integer = 5
        Private Const BASS_ERROR_INIT As Integer = 8
        Private Const BASS_ERROR_ALREADY As Integer = 14
        Private Const BASS_ERROR_ILLPARAM As Integer = 20
        Private Const BASS_ERROR_DEVICE As Integer = 23
        Private Const BASS_ERROR_NOTAVAIL As Integer = 37
        Private Const BASS_ERROR_DECODE As Integer = 38
        Private Const BASS_ERROR_FILEFORM As Integer = 41
        Private Const BASS_ERROR_WMA As Integer = 1001

        Private ErrorCode As Integer
        Private Initialized As Boolean
        Private MasterVolume As Integer = 100
        Private ReadOnly OutputClock As New Stopwatch
        Private ReadOnly Channels As New Dictionary(Of Integer, Channel)
        Private NextHandle As Integer = &H10000
        Private ReadOnly AnsiStrings As New Dictionary(Of String, IntPtr)
        Private RecordReady As Boolean

        Private Function Fail(ByVal code As Integer) As Integer
            ErrorCode = code
            Return 0
        End Function

        Private Function Ok() As Integer
            ErrorCode = BASS_OK
            Return 1
        End Function

        ''' <summary>
        ''' A pointer to the text as an ANSI string; it stays valid for the life of the program.
        ''' </summary>
        Private Function Ansi(ByVal text As String) As IntPtr
            Dim p As IntPtr
            If Not AnsiStrings.TryGetValue(text, p) Then
                p = Marshal.StringToHGlobalAnsi(text)
                AnsiStrings(text) = p
            End If
            Return p
        End Function

        Private Function OutputTime() As Double
            Return OutputClock.Elapsed.TotalSeconds
        End Function

        Private Function PositionAt(ByVal ch As Channel, ByVal t As Double) As Double
            If ch.State = 1 Then Return ch.BasePos + (t - ch.BaseTime) * ch.Rate
            Return ch.BasePos
        End Function

        ''' <summary>
        ''' The channel of a handle, brought up to the output's time: slides end, tracks end or
        ''' loop, and a stream with BASS_STREAM_AUTOFREE is freed when it stops. Nothing (and the
        ''' handle error) for a handle that isn't there.
        ''' </summary>
        Friend Function GetChannel(ByVal handle As Integer) As Channel
            Dim ch As Channel = Nothing
            If Not Channels.TryGetValue(handle, ch) Then
                ErrorCode = BASS_ERROR_HANDLE
                Return Nothing
            End If
            If ch.Recording Then Return ch
            Dim t As Double = OutputTime()
            If ch.Sliding AndAlso t >= ch.SlideStart + ch.SlideLength Then
                ch.Sliding = False
                ch.Volume = Math.Max(ch.SlideTo, 0)
                If ch.SlideTo < 0 And ch.State <> 0 Then
                    ch.BasePos = Math.Min(PositionAt(ch, ch.SlideStart + ch.SlideLength), ch.Frames)
                    ch.State = 0
                End If
            End If
            If ch.State = 1 Then
                Dim pos As Double = PositionAt(ch, t)
                If pos >= ch.Frames Then
                    If (ch.Flags And SAMPLE_LOOP) <> 0 And ch.Frames > 0 Then
                        ch.BasePos = pos Mod ch.Frames
                        ch.BaseTime = t
                    Else
                        ch.BasePos = ch.Frames
                        ch.State = 0
                    End If
                End If
            End If
            If ch.State = 0 And ch.BasePos > 0 And (ch.Flags And BASSFlag.BASS_STREAM_AUTOFREE) <> 0 Then
                FreeChannel(handle)
                ErrorCode = BASS_ERROR_HANDLE
                Return Nothing
            End If
            If ch.Sliding Then
                ch.Volume = CSng(ch.SlideFrom + (ch.SlideTo - ch.SlideFrom) * (t - ch.SlideStart) / ch.SlideLength)
            End If
            Return ch
        End Function

        Private Sub FreeChannel(ByVal handle As Integer)
            Dim ch As Channel = Channels(handle)
            Channels.Remove(handle)
            If ch.Source IsNot Nothing Then ch.Source.Close()
            If ch.Encoder IsNot Nothing Then StopEncoder(ch)
        End Sub

        Private Function AddChannel(ByVal ch As Channel) As Integer
            NextHandle += 1
            Channels(NextHandle) = ch
            Ok()
            Return NextHandle
        End Function

        ' ---------------------------------------------------------------- output device

        Public Function BASS_Init(ByVal device As Integer, ByVal freq As Integer, ByVal flags As Integer, ByVal win As Integer, ByVal clsid As Integer) As Integer
            If Initialized Then Return Fail(BASS_ERROR_ALREADY)
            If device <> -1 And device <> 1 Then Return Fail(BASS_ERROR_DEVICE)
            Initialized = True
            OutputClock.Restart()
            Return Ok()
        End Function

        Public Function BASS_Free() As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            For Each h As Integer In New List(Of Integer)(Channels.Keys)
                FreeChannel(h)
            Next
            Initialized = False
            OutputClock.Reset()
            Return Ok()
        End Function

        ''' <summary>
        ''' Resumes the output after BASS_Pause or BASS_Stop.
        ''' </summary>
        Public Function BASS_Start() As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            OutputClock.Start()
            Return Ok()
        End Function

        ''' <summary>
        ''' Freezes every channel where it is: the output's time stands still.
        ''' </summary>
        Public Function BASS_Pause() As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            OutputClock.Stop()
            Return Ok()
        End Function

        Public Function BASS_Stop() As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            For Each h As Integer In New List(Of Integer)(Channels.Keys)
                BASS_ChannelStop(h)
            Next
            OutputClock.Stop()
            Return Ok()
        End Function

        Public Function BASS_GetInfo(ByVal info As BASS_INFO) As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            info.driver = Ansi("stand-in driver (silent, no sound card)")
            info.dsver = 0
            Return Ok()
        End Function

        Public Function BASS_GetDevice() As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT) - 1
            Return 1
        End Function

        Public Function BASS_GetDeviceDescription(ByVal device As Integer) As IntPtr
            If device <> 1 Then
                ErrorCode = BASS_ERROR_DEVICE
                Return IntPtr.Zero
            End If
            Return Ansi("Silent output (audio engine stand-in)")
        End Function

        Public Function BASS_SetVolume(ByVal volume As Integer) As Integer
            If volume < 0 Or volume > 100 Then Return Fail(BASS_ERROR_ILLPARAM)
            MasterVolume = volume
            Return Ok()
        End Function

        Public Function BASS_GetVolume() As Integer
            Return MasterVolume
        End Function

        Public Function BASS_ErrorGetCode() As Integer
            Return ErrorCode
        End Function

        ''' <summary>
        ''' CD and WMA support live in this stand-in, so those two add-ons load by name.
        ''' </summary>
        Public Function BASS_PluginLoad(ByVal file As String, ByVal flags As Integer) As Integer
            Dim name As String = LCase(Mid(file, Math.Max(InStrRev(file, "\"), InStrRev(file, "/")) + 1))
            If name = "bass_cd.dll" Or name = "bass_wma.dll" Then Return Ok()
            Return Fail(BASS_ERROR_FILEOPEN)
        End Function

        Public Function LoWord(ByVal n As Integer) As Integer
            Return n And &HFFFF
        End Function

        Public Function HiWord(ByVal n As Integer) As Integer
            Return (n >> 16) And &HFFFF
        End Function

        ' ---------------------------------------------------------------- streams

        ''' <summary>
        ''' Opens a WAV, MP3, Ogg Vorbis or WMA file. Flags: &amp;H200000 decode only, &amp;H40000
        ''' free when stopped, 4 loop, &amp;H100 float samples (4 bytes a sample in byte counts).
        ''' </summary>
        Public Function BASS_StreamCreateFile(ByVal mem As Integer, ByVal file As String, ByVal offset As Long, ByVal length As Long, ByVal flags As Integer) As Integer
            If Not Initialized Then Return Fail(BASS_ERROR_INIT)
            If Len(file) = 0 OrElse Not System.IO.File.Exists(file) Then Return Fail(BASS_ERROR_FILEOPEN)
            Dim src As AudioSource
            Try
                src = AudioSource.Open(file)
            Catch ex As IOException
                Return Fail(BASS_ERROR_FILEOPEN)
            Catch ex As Exception
                Return Fail(BASS_ERROR_FILEFORM)
            End Try
            If src Is Nothing OrElse src.Channels = 0 Then Return Fail(BASS_ERROR_FILEFORM)
            Dim ch As New Channel
            ch.Source = src
            ch.FileName = file
            ch.Flags = flags
            ch.Rate = src.Rate
            ch.Chans = src.Channels
            Return AddChannel(ch)
        End Function

        Public Function BASS_StreamFree(ByVal handle As Integer) As Integer
            If Not Channels.ContainsKey(handle) Then Return Fail(BASS_ERROR_HANDLE)
            FreeChannel(handle)
            Return Ok()
        End Function

        Public Function BASS_ChannelGetLength(ByVal handle As Integer) As Long
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing OrElse ch.Recording Then Return -1
            Ok()
            Return ch.Frames * ch.BytesPerFrame
        End Function

        Public Function BASS_ChannelGetPosition(ByVal handle As Integer) As Long
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return -1
            Ok()
            If ch.Recording Then Return ch.FramesRead * ch.BytesPerFrame
            Return CurrentFrame(ch) * ch.BytesPerFrame
        End Function

        ''' <summary>
        ''' Moves to a byte position; fails past the end.
        ''' </summary>
        Public Function BASS_ChannelSetPosition(ByVal handle As Integer, ByVal pos As Long) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing OrElse ch.Recording Then Return Fail(BASS_ERROR_HANDLE)
            Dim frame As Long = pos \ ch.BytesPerFrame
            If pos < 0 Or frame >= ch.Frames Then Return Fail(BASS_ERROR_ILLPARAM)
            ch.BasePos = frame
            ch.BaseTime = OutputTime()
            Return Ok()
        End Function

        Public Function BASS_ChannelBytes2Seconds(ByVal handle As Integer, ByVal pos As Long) As Double
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return -1
            Ok()
            Return pos / (ch.BytesPerFrame * ch.Rate)
        End Function

        Public Function BASS_ChannelSeconds2Bytes(ByVal handle As Integer, ByVal pos As Double) As Long
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return -1
            Ok()
            Return CLng(Math.Floor(pos * ch.Rate)) * ch.BytesPerFrame
        End Function

        ''' <summary>
        ''' Starts or resumes a channel; restart plays it from the start. A decode-only channel
        ''' can't be played.
        ''' </summary>
        Public Function BASS_ChannelPlay(ByVal handle As Integer, ByVal restart As Boolean) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If (ch.Flags And STREAM_DECODE) <> 0 Then Return Fail(BASS_ERROR_DECODE)
            If restart Or ch.BasePos >= ch.Frames Then ch.BasePos = 0
            ch.BaseTime = OutputTime()
            ch.State = 1
            Return Ok()
        End Function

        Public Function BASS_ChannelStop(ByVal handle As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If ch.Recording Then
                ch.Captured.Stop()
                ch.State = 0
                Return Ok()
            End If
            ch.BasePos = Math.Min(PositionAt(ch, OutputTime()), ch.Frames)
            ch.State = 0
            ch.Sliding = False
            If (ch.Flags And BASSFlag.BASS_STREAM_AUTOFREE) <> 0 Then FreeChannel(handle)
            Return Ok()
        End Function

        Public Function BASS_ChannelPause(ByVal handle As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If ch.State <> 1 Then Return Fail(BASS_ERROR_NOTAVAIL)
            ch.BasePos = PositionAt(ch, OutputTime())
            ch.State = 3
            Return Ok()
        End Function

        ''' <summary>
        ''' 0 stopped (or freed), 1 playing, 3 paused.
        ''' </summary>
        Public Function BASS_ChannelIsActive(ByVal handle As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            Return ch.State
        End Function

        ''' <summary>
        ''' Sets frequency, volume (0 to 100) and pan; -1, -1 and -101 leave them as they are.
        ''' </summary>
        Public Function BASS_ChannelSetAttributes(ByVal handle As Integer, ByVal freq As Integer, ByVal volume As Single, ByVal pan As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If freq > 0 Then ch.Rate = freq
            If volume >= 0 Then
                ch.Volume = Math.Min(volume, 100)
                ch.Sliding = False
            End If
            If pan >= -100 And pan <= 100 Then ch.Pan = pan
            Return Ok()
        End Function

        Public Function BASS_ChannelGetAttributes(ByVal handle As Integer, ByRef freq As Integer, ByRef volume As Single, ByRef pan As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            freq = ch.Rate
            volume = ch.Volume
            pan = ch.Pan
            Return Ok()
        End Function

        ''' <summary>
        ''' Slides the volume to its target over time ms; -2 slides to silence and then stops the
        ''' channel. Frequency and pan are not slid.
        ''' </summary>
        Public Function BASS_ChannelSlideAttributes(ByVal handle As Integer, ByVal freq As Integer, ByVal volume As Integer, ByVal pan As Integer, ByVal time As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If volume = -1 Then Return Ok()
            ch.SlideFrom = ch.Volume
            ch.SlideTo = If(volume = -2, -1, Math.Min(volume, 100))
            ch.SlideStart = OutputTime()
            ch.SlideLength = Math.Max(time, 1) / 1000.0
            ch.Sliding = True
            Return Ok()
        End Function

        ''' <summary>
        ''' The frame the window at a channel's position starts from: the frames just played.
        ''' </summary>
        Private Function CurrentFrame(ByVal ch As Channel) As Long
            Return CLng(Math.Floor(PositionAt(ch, OutputTime())))
        End Function

        ''' <summary>
        ''' The peaks of the left and right samples of the last 20 ms played (the first 20 ms at the
        ''' start), 0 to 32768 each,
        ''' left in the low word and right in the high word; -1 for a bad handle.
        ''' </summary>
        Public Function BASS_ChannelGetLevel(ByVal handle As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return -1
            Ok()
            If ch.Recording Or ch.State <> 1 Then Return 0
            Dim n As Integer = ch.Source.Rate \ 50
            Dim w As Single() = ch.Source.Window(Math.Max(CurrentFrame(ch) - n, 0), n)
            Dim peak(1) As Single
            For i As Integer = 0 To n - 1
                For c As Integer = 0 To ch.Chans - 1
                    Dim side As Integer = Math.Min(c, 1)
                    peak(side) = Math.Max(peak(side), Math.Abs(w(i * ch.Chans + c)))
                Next
            Next
            If ch.Chans = 1 Then peak(1) = peak(0)
            Dim left As Integer = CInt(Math.Min(peak(0), 1) * 32768)
            Dim right As Integer = CInt(Math.Min(peak(1), 1) * 32768)
            Return left Or (right << 16)
        End Function

        ''' <summary>
        ''' BASS_DATA_FFT512: 256 magnitudes of a 512-point FFT of the samples at the channel's
        ''' position (channels mixed, Hann window), written from the array element given; bin i is
        ''' the frequency i * rate / 512 and a full-scale sine gives about 1 in its bin.
        ''' </summary>
        Public Function BASS_ChannelGetData(ByVal handle As Integer, ByRef buffer As Single, ByVal length As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing OrElse ch.Recording Then Return -1
            If length <> BASSData.BASS_DATA_FFT512 Then Return Fail(BASS_ERROR_ILLPARAM) - 1
            Ok()
            Const N As Integer = 512
            Dim w As Single() = ch.Source.Window(CurrentFrame(ch), N)
            Dim re(N - 1), im(N - 1) As Double
            For i As Integer = 0 To N - 1
                Dim sum As Double = 0
                For c As Integer = 0 To ch.Chans - 1
                    sum += w(i * ch.Chans + c)
                Next
                re(i) = sum / ch.Chans * 0.5 * (1 - Math.Cos(2 * Math.PI * i / N))
            Next
            Fft(re, im)
            For i As Integer = 0 To N \ 2 - 1
                Unsafe.Add(buffer, i) = CSng(Math.Sqrt(re(i) * re(i) + im(i) * im(i)) * 4 / N)
            Next
            Return N * ch.BytesPerFrame
        End Function

        ''' <summary>
        ''' Fills 16-bit sample data: what a recording captured since the last read, or the
        ''' channel's samples at its position. Gives the bytes written (at most length). A channel
        ''' with an encoder hands the same data to it.
        ''' </summary>
        Public Function BASS_ChannelGetData(ByVal handle As Integer, ByRef buffer As Int16, ByVal length As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return -1
            Ok()
            Dim frames As Integer
            Dim samples As Single()
            If ch.Recording Then
                Dim available As Long = CLng(ch.Captured.Elapsed.TotalSeconds * ch.Rate) - ch.FramesRead
                frames = CInt(Math.Min(available, length \ (2 * ch.Chans)))
                samples = New Single(frames * ch.Chans - 1) {}  ' the stand-in device captures silence
                ch.FramesRead += frames
            Else
                frames = length \ (2 * ch.Chans)
                samples = ch.Source.Window(CurrentFrame(ch), frames)
            End If
            Dim data(samples.Length - 1) As Int16
            For i As Integer = 0 To samples.Length - 1
                data(i) = CShort(Math.Max(-32768, Math.Min(32767, samples(i) * 32768)))
                Unsafe.Add(buffer, i) = data(i)
            Next
            If ch.Encoder IsNot Nothing Then
                Dim bytes(data.Length * 2 - 1) As Byte
                System.Buffer.BlockCopy(data, 0, bytes, 0, bytes.Length)
                ch.Encoder.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
            End If
            Return data.Length * 2
        End Function

        Private Sub Fft(ByVal re As Double(), ByVal im As Double())
            Dim n As Integer = re.Length
            Dim j As Integer = 0
            For i As Integer = 1 To n - 1
                Dim bit As Integer = n >> 1
                Do While (j And bit) <> 0
                    j = j Xor bit
                    bit >>= 1
                Loop
                j = j Or bit
                If i < j Then
                    Dim t As Double = re(i) : re(i) = re(j) : re(j) = t
                    t = im(i) : im(i) = im(j) : im(j) = t
                End If
            Next
            Dim size As Integer = 2
            Do While size <= n
                Dim angle As Double = -2 * Math.PI / size
                For start As Integer = 0 To n - 1 Step size
                    For k As Integer = 0 To size \ 2 - 1
                        Dim wr As Double = Math.Cos(angle * k), wi As Double = Math.Sin(angle * k)
                        Dim a As Integer = start + k, b As Integer = start + k + size \ 2
                        Dim tr As Double = re(b) * wr - im(b) * wi
                        Dim ti As Double = re(b) * wi + im(b) * wr
                        re(b) = re(a) - tr : im(b) = im(a) - ti
                        re(a) += tr : im(a) += ti
                    Next
                Next
                size <<= 1
            Loop
        End Sub

        ' ---------------------------------------------------------------- effects (BASS_FX)

        ''' <summary>
        ''' Effects can't be rendered here: each channel keeps which are on.
        ''' </summary>
        Public Function BASS_FX_DSP_Set(ByVal handle As Integer, ByVal dspType As Integer, ByVal priority As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If ch.Effects.Contains(dspType) Then Return Fail(BASS_ERROR_ALREADY)
            ch.Effects.Add(dspType)
            Return Ok()
        End Function

        Public Function BASS_FX_DSP_Remove(ByVal handle As Integer, ByVal dspType As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            If Not ch.Effects.Remove(dspType) Then Return Fail(BASS_ERROR_NOTAVAIL)
            Return Ok()
        End Function

        ''' <summary>
        ''' The tempo of a decode channel's samples between startSec and endSec: an onset envelope
        ''' (rises of the log level every 2.5 ms) and the strongest period of its autocorrelation,
        ''' between 60 and 180 beats a minute. 0 when the window lies past the end or holds no beat.
        ''' </summary>
        Public Function BASS_FX_BPM_DecodeGet(ByVal handle As Integer, ByVal startSec As Double, ByVal endSec As Double, ByVal minMaxBPM As Integer, ByVal flags As Integer, ByVal proc As IntPtr) As Single
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing OrElse ch.Recording Then Return -1
            Ok()
            Dim minBpm As Integer = 60, maxBpm As Integer = 180
            If minMaxBPM <> 0 Then
                minBpm = LoWord(minMaxBPM)
                maxBpm = HiWord(minMaxBPM)
            End If
            Dim first As Long = CLng(startSec * ch.Source.Rate)
            Dim last As Long = Math.Min(CLng(endSec * ch.Source.Rate), ch.Frames)
            If first >= last Then Return 0
            Dim w As Single() = ch.Source.Window(first, CInt(last - first))
            Dim hop As Integer = ch.Source.Rate \ 400
            Dim hops As Integer = CInt((last - first) \ hop)
            Dim onset(hops - 1) As Double
            Dim prev As Double = 0
            For h As Integer = 0 To hops - 1
                Dim energy As Double = 0
                For i As Integer = h * hop * ch.Chans To (h + 1) * hop * ch.Chans - 1
                    energy += w(i) * w(i)
                Next
                energy = Math.Log(0.0001 + Math.Sqrt(energy / (hop * ch.Chans)))
                If h > 0 Then onset(h) = Math.Max(0, energy - prev)
                prev = energy
            Next
            Dim minLag As Integer = CInt(Math.Floor(60 * 400 / maxBpm))
            Dim maxLag As Integer = Math.Min(CInt(Math.Ceiling(60 * 400 / minBpm)), hops - 2)
            If maxLag <= minLag Then Return 0
            Dim corr(maxLag + 1) As Double
            Dim best As Integer = 0
            For lag As Integer = minLag - 1 To maxLag + 1
                For h As Integer = 0 To hops - 1 - lag
                    corr(lag) += onset(h) * onset(h + lag)
                Next
                If lag >= minLag And lag <= maxLag AndAlso corr(lag) > corr(best) Then best = lag
            Next
            ' No beat: the peak doesn't stand out from the lags around it (a steady tone, noise).
            Dim mean As Double = 0
            For lag As Integer = minLag To maxLag
                mean += corr(lag) / (maxLag - minLag + 1)
            Next
            If best = 0 OrElse corr(best) <= 3 * mean Then Return 0
            ' A parabola through the peak and its neighbours places it between two lags.
            Dim a As Double = corr(best - 1), b As Double = corr(best), c As Double = corr(best + 1)
            Dim shift As Double = 0
            If a - 2 * b + c < 0 Then shift = 0.5 * (a - c) / (a - 2 * b + c)
            Return CSng(60 * 400 / (best + shift))
        End Function

        ' ---------------------------------------------------------------- tags

        ''' <summary>
        ''' A tag of the channel's file (TagLibSharp): %ARTI, %TITL, %ALBM or %YEAR, as an ANSI
        ''' string; empty where the file lacks it.
        ''' </summary>
        Public Function TAGS_Read(ByVal handle As Integer, ByVal format As String) As IntPtr
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing OrElse ch.FileName Is Nothing Then Return Ansi("")
            Dim value As String = ""
            Try
                Using f As TagLib.File = TagLib.File.Create(ch.FileName)
                    Select Case format
                        Case "%ARTI" : value = f.Tag.FirstPerformer
                        Case "%TITL" : value = f.Tag.Title
                        Case "%ALBM" : value = f.Tag.Album
                        Case "%YEAR" : If f.Tag.Year > 0 Then value = CStr(f.Tag.Year)
                    End Select
                End Using
            Catch ex As Exception
            End Try
            Return Ansi(If(value, ""))
        End Function

        ' ---------------------------------------------------------------- CD (BASS_CD)

        ''' <summary>
        ''' The one stand-in drive: its disc is the folder that BASS_CD_FOLDER names, its tracks the
        ''' WAV files there in name order. No drive while the variable is unset.
        ''' </summary>
        Private Function CdTracks(ByVal drive As Integer) As String()
            Dim folder As String = Environment.GetEnvironmentVariable("BASS_CD_FOLDER")
            If drive <> 0 Or Len(folder) = 0 Then Return Nothing
            If Not Directory.Exists(folder) Then Return New String() {}
            Dim files As String() = Directory.GetFiles(folder, "*.wav")
            Array.Sort(files, StringComparer.Ordinal)
            Return files
        End Function

        Public Function BASS_CD_GetDriveDescription(ByVal drive As Integer) As IntPtr
            If CdTracks(drive) Is Nothing Then
                ErrorCode = BASS_ERROR_DEVICE
                Return IntPtr.Zero
            End If
            Return Ansi("stand-in CD drive")
        End Function

        Public Function BASS_CD_GetDriveLetter(ByVal drive As Integer) As Integer
            Return -1
        End Function

        Public Function BASS_CD_IsReady(ByVal drive As Integer) As Integer
            Dim t As String() = CdTracks(drive)
            If t Is Nothing Then Return Fail(BASS_ERROR_DEVICE)
            Return If(t.Length > 0, 1, 0)
        End Function

        Public Function BASS_CD_GetTracks(ByVal drive As Integer) As Integer
            Dim t As String() = CdTracks(drive)
            If t Is Nothing Then Return Fail(BASS_ERROR_DEVICE) - 1
            Return t.Length
        End Function

        ''' <summary>
        ''' The track's length in bytes of 44100 Hz 16-bit stereo, as a CD's.
        ''' </summary>
        Public Function BASS_CD_GetTrackLength(ByVal drive As Integer, ByVal track As Integer) As Integer
            Dim t As String() = CdTracks(drive)
            If t Is Nothing OrElse track < 0 OrElse track >= t.Length Then Return Fail(BASS_ERROR_ILLPARAM) - 1
            Try
                Dim src As New WavSource(t(track))
                src.Close()
                Return CInt(src.Frames * 44100L \ src.Rate) * 4
            Catch ex As Exception
                Return Fail(BASS_ERROR_FILEFORM) - 1
            End Try
        End Function

        Public Function BASS_CD_StreamCreate(ByVal drive As Integer, ByVal track As Integer, ByVal flags As Integer) As Integer
            Dim t As String() = CdTracks(drive)
            If t Is Nothing Then Return Fail(BASS_ERROR_DEVICE)
            If track < 0 OrElse track >= t.Length Then Return Fail(BASS_ERROR_ILLPARAM)
            Return BASS_StreamCreateFile(0, t(track), 0, 0, flags)
        End Function

        ' ---------------------------------------------------------------- recording

        Public Function BASS_RecordInit(ByVal device As Integer) As Integer
            If device <> -1 And device <> 0 Then Return Fail(BASS_ERROR_DEVICE)
            RecordReady = True
            Return Ok()
        End Function

        ''' <summary>
        ''' The stand-in capture device has one input, of the "wave" type, at full volume; -1 past it.
        ''' </summary>
        Public Function BASS_RecordGetInput(ByVal input As Integer) As Integer
            If Not RecordReady Then Return Fail(BASS_ERROR_INIT) - 1
            If input <> 0 Then Return Fail(BASS_ERROR_ILLPARAM) - 1
            Ok()
            Return &H8000000 Or 100
        End Function

        Public Function BASS_RecordGetInputName(ByVal input As Integer) As IntPtr
            If Not RecordReady Or input <> 0 Then
                ErrorCode = BASS_ERROR_ILLPARAM
                Return IntPtr.Zero
            End If
            Return Ansi("Stand-in capture (silence)")
        End Function

        Public Function BASS_RecordSetInput(ByVal input As Integer, ByVal setting As Integer) As Integer
            If Not RecordReady Then Return Fail(BASS_ERROR_INIT)
            If input <> 0 And input <> -1 Then Return Fail(BASS_ERROR_ILLPARAM)
            Return Ok()
        End Function

        Public Function BASS_RecordSetDevice(ByVal device As Integer) As Integer
            If Not RecordReady Then Return Fail(BASS_ERROR_INIT)
            If device <> 0 Then Return Fail(BASS_ERROR_DEVICE)
            Return Ok()
        End Function

        ''' <summary>
        ''' Starts capturing silence at the rate and channels asked, from now on.
        ''' </summary>
        Public Function BASS_RecordStart(ByVal freq As Integer, ByVal chans As Integer, ByVal flags As Integer, ByVal proc As Integer, ByVal user As Integer) As Integer
            If Not RecordReady Then Return Fail(BASS_ERROR_INIT)
            Dim ch As New Channel
            ch.Recording = True
            ch.Rate = freq
            ch.Chans = chans
            ch.Flags = flags
            ch.State = 1
            ch.Captured.Start()
            Return AddChannel(ch)
        End Function

        Friend Function RecordFormat(ByVal handle As Integer, ByRef rate As Integer, ByRef chans As Integer) As Boolean
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return False
            rate = ch.Rate
            chans = ch.Chans
            Return True
        End Function

        ' ---------------------------------------------------------------- encoding (BASS_ENC, BASS_WMA)

        ''' <summary>
        ''' Starts the command line and feeds it the channel's data as a WAV stream on its standard
        ''' input, as the data is read from the channel.
        ''' </summary>
        Public Function BASS_Encode_Start(ByVal handle As Integer, ByVal cmdline As String, ByVal flags As Integer, ByVal proc As Integer, ByVal user As Integer) As Integer
            Dim ch As Channel = GetChannel(handle)
            If ch Is Nothing Then Return 0
            Dim args As New List(Of String)
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(cmdline, """([^""]*)""|(\S+)")
                args.Add(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value))
            Next
            Dim p As New Process
            p.StartInfo.FileName = args(0)
            p.StartInfo.Arguments = String.Join(" ", args.GetRange(1, args.Count - 1).ConvertAll(Function(a) """" & a & """"))
            p.StartInfo.UseShellExecute = False
            p.StartInfo.RedirectStandardInput = True
            Try
                p.Start()
            Catch ex As Exception
                Return Fail(BASS_ERROR_FILEOPEN)
            End Try
            Dim header As New BinaryWriter(p.StandardInput.BaseStream)
            header.Write(System.Text.Encoding.ASCII.GetBytes("RIFF"))
            header.Write(&HFFFFFFFFUI)
            header.Write(System.Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            header.Write(16)
            header.Write(CShort(1))
            header.Write(CShort(ch.Chans))
            header.Write(ch.Rate)
            header.Write(ch.Rate * ch.Chans * 2)
            header.Write(CShort(ch.Chans * 2))
            header.Write(CShort(16))
            header.Write(System.Text.Encoding.ASCII.GetBytes("data"))
            header.Write(&HFFFFFFFFUI)
            header.Flush()
            ch.Encoder = p
            Ok()
            Return p.Id
        End Function

        Private Sub StopEncoder(ByVal ch As Channel)
            ch.Encoder.StandardInput.Close()
            ch.Encoder.WaitForExit(10000)
            ch.Encoder = Nothing
        End Sub

        Public Function BASS_Encode_Stop(ByVal handle As Integer) As Integer
            Dim ch As Channel = Nothing
            If Not Channels.TryGetValue(handle, ch) Then
                For Each c As Channel In Channels.Values
                    If c.Encoder IsNot Nothing AndAlso c.Encoder.Id = handle Then ch = c
                Next
            End If
            If ch Is Nothing OrElse ch.Encoder Is Nothing Then Return Fail(BASS_ERROR_HANDLE)
            StopEncoder(ch)
            Return Ok()
        End Function

        ''' <summary>
        ''' No WMA encoder can be had here.
        ''' </summary>
        Public Function BASS_WMA_EncodeOpenFile(ByVal freq As Integer, ByVal chans As Integer, ByVal flags As Integer, ByVal bitrate As Integer, ByVal file As String) As Integer
            Return Fail(BASS_ERROR_WMA)
        End Function

        Public Function BASS_WMA_EncodeWrite(ByVal handle As Integer, ByVal buffer As Int16(), ByVal length As Integer) As Integer
            Return Fail(BASS_ERROR_HANDLE)
        End Function

        Public Function BASS_WMA_EncodeClose(ByVal handle As Integer) As Integer
            Return Fail(BASS_ERROR_HANDLE)
        End Function

        ' ---------------------------------------------------------------- Winamp DSP (BASS_WADSP)

        ' Winamp DSP plug-ins are Windows DLLs: none loads, the other calls are accepted.
        Public Function BASS_WADSP_Init(ByVal win As Integer) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_Load(ByVal file As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal proc As Integer) As Integer
            Return Fail(BASS_ERROR_FILEOPEN)
        End Function

        Public Function BASS_WADSP_Start(ByVal plugin As Integer, ByVal plugin_module As Single, ByVal hchan As Integer) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_ChannelSetDSP(ByVal plugin As Integer, ByVal hchan As Integer, ByVal priority As Single) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_SetSongTitle(ByVal plugin As Integer, ByVal title As String) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_SetFileName(ByVal plugin As Integer, ByVal file As String) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_Stop(ByVal plugin As Integer) As Integer
            Return Ok()
        End Function

        Public Function BASS_WADSP_Free() As Integer
            Return Ok()
        End Function

    End Module

End Namespace
