Imports System.Diagnostics

''' <summary>
''' Short tracks that the tests make: written as WAV, then turned into MP3 or Ogg by sox after the
''' file's ending.
''' </summary>
Public Module Audio
    Public Const RATE As Integer = 44100

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "jukebox-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Sine tones (440 Hz when none is given, silence for 0 Hz) of the given length.
    ''' </summary>
    Public Function Tone(ByVal file As String, ByVal seconds As Double, ByVal ParamArray freqs As Double()) As String
        If freqs.Length = 0 Then freqs = {440}
        Dim samples(CInt(seconds * RATE) - 1) As Single
        For i As Integer = 0 To samples.Length - 1
            For Each freq As Double In freqs
                samples(i) += CSng(0.4 * Math.Sin(2 * Math.PI * freq * i / RATE))
            Next
        Next
        Return Save(file, samples)
    End Function

    ''' <summary>
    ''' A click (10 ms of noise) on every beat at the given tempo.
    ''' </summary>
    Public Function Clicks(ByVal file As String, ByVal seconds As Double, ByVal bpm As Double) As String
        Dim samples(CInt(seconds * RATE) - 1) As Single
        Dim rnd As New Random(1)
        Dim beat As Double = 60 / bpm * RATE
        Dim b As Integer = 0
        Do While b * beat < samples.Length
            For i As Integer = CInt(b * beat) To Math.Min(CInt(b * beat) + RATE \ 100, samples.Length - 1)
                samples(i) = CSng(rnd.NextDouble() * 1.6 - 0.8)
            Next
            b += 1
        Loop
        Return Save(file, samples)
    End Function

    ''' <summary>
    ''' Writes the artist and the given tags (an empty one, or year 0, is left out) into the file.
    ''' </summary>
    Public Function Tagged(ByVal file As String, ByVal artist As String, Optional ByVal title As String = "", Optional ByVal album As String = "", Optional ByVal year As Integer = 0) As String
        Using f As TagLib.File = TagLib.File.Create(file)
            f.Tag.Performers = {artist}
            If title <> "" Then f.Tag.Title = title
            If album <> "" Then f.Tag.Album = album
            If year > 0 Then f.Tag.Year = CUInt(year)
            f.Save()
        End Using
        Return file
    End Function

    Private Function Save(ByVal file As String, ByVal samples As Single()) As String
        Dim wav As String = If(file.EndsWith(".wav"), file, file & ".wav")
        Using w As New BinaryWriter(System.IO.File.Create(wav))
            w.Write("RIFF".ToCharArray())
            w.Write(36 + samples.Length * 2)
            w.Write("WAVEfmt ".ToCharArray())
            w.Write(16)
            w.Write(CShort(1))
            w.Write(CShort(1))
            w.Write(RATE)
            w.Write(RATE * 2)
            w.Write(CShort(2))
            w.Write(CShort(16))
            w.Write("data".ToCharArray())
            w.Write(samples.Length * 2)
            For Each s As Single In samples
                w.Write(CShort(s * 32767))
            Next
        End Using
        If wav <> file Then
            Dim p As Process = Process.Start(New ProcessStartInfo("sox", """" & wav & """ """ & file & """") With {.UseShellExecute = False})
            p.WaitForExit()
            System.IO.File.Delete(wav)
        End If
        Return file
    End Function
End Module
