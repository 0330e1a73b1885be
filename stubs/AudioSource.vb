' Stand-in for the decoders inside the BASS audio library (Un4seen.Bass), which is a Windows DLL
' that can't be had here. WAV is read here, MP3 through NLayer and Ogg Vorbis through NVorbis;
' WMA has no decoder here, so it is silence as long as the file's own duration (TagLibSharp).
Imports System.IO

Namespace Un4seen.Bass

    ''' <summary>
    ''' Decoded audio as interleaved Single samples (-1 to 1), read in blocks that are kept, so
    ''' that the windows read at a channel's position don't decode the track again.
    ''' </summary>
    Friend MustInherit Class AudioSource
        Public Rate As Integer
        Public Channels As Integer
        Public Frames As Long

        Private Const BLOCK As Integer = 4096
        Private Blocks As New Dictionary(Of Long, Single())
        Private DecodePos As Long = -1

        Protected MustOverride Sub Seek(ByVal frame As Long)
        ' Reads up to count frames into buffer; gives the frames read, 0 at the end.
        Protected MustOverride Function Read(ByVal buffer As Single(), ByVal count As Integer) As Integer
        Public Overridable Sub Close()
        End Sub

        ''' <summary>
        ''' The interleaved samples of count frames from frame start; frames outside the track are 0.
        ''' </summary>
        Public Function Window(ByVal start As Long, ByVal count As Integer) As Single()
            Dim result(count * Channels - 1) As Single
            Dim f As Long = Math.Max(start, 0)
            Do While f < start + count And f < Frames
                Dim k As Long = f \ BLOCK
                Dim b As Single() = GetBlock(k)
                Dim n As Integer = CInt(Math.Min((k + 1) * BLOCK, start + count) - f)
                Array.Copy(b, CInt(f - k * BLOCK) * Channels, result, CInt(f - start) * Channels, n * Channels)
                f += n
            Loop
            Return result
        End Function

        Private Function GetBlock(ByVal k As Long) As Single()
            Dim b As Single() = Nothing
            If Blocks.TryGetValue(k, b) Then Return b
            If Blocks.Count >= 256 Then
                For Each old As Long In New List(Of Long)(Blocks.Keys)
                    If Math.Abs(old - k) > 16 Then Blocks.Remove(old)
                Next
            End If
            If DecodePos <> k * BLOCK Then Seek(k * BLOCK)
            b = New Single(BLOCK * Channels - 1) {}
            Dim got As Integer = 0
            Dim part(BLOCK * Channels - 1) As Single
            Do While got < BLOCK
                Dim n As Integer = Read(part, BLOCK - got)
                If n <= 0 Then Exit Do
                Array.Copy(part, 0, b, got * Channels, n * Channels)
                got += n
            Loop
            DecodePos = k * BLOCK + got
            Blocks(k) = b
            Return b
        End Function

        ''' <summary>
        ''' Opens the file by its content: WAV, Ogg Vorbis, WMA (ASF) or MP3. Nothing for any other.
        ''' </summary>
        Public Shared Function Open(ByVal file As String) As AudioSource
            Dim head(15) As Byte
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
                fs.Read(head, 0, head.Length)
            End Using
            Dim text As String = System.Text.Encoding.ASCII.GetString(head)
            If text.StartsWith("RIFF") And text.Substring(8, 4) = "WAVE" Then Return New WavSource(file)
            If text.StartsWith("OggS") Then Return New OggSource(file)
            If head(0) = &H30 And head(1) = &H26 And head(2) = &HB2 And head(3) = &H75 Then Return New SilenceSource(file)
            If text.StartsWith("ID3") Or (head(0) = &HFF And (head(1) And &HE0) = &HE0) Then Return New Mp3Source(file)
            Return Nothing
        End Function
    End Class

    Friend Class WavSource
        Inherits AudioSource
        Private fs As FileStream
        Private DataStart As Long
        Private Bits As Integer
        Private IsFloat As Boolean

        Public Sub New(ByVal file As String)
            fs = New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim r As New BinaryReader(fs)
            fs.Position = 12
            Do While fs.Position + 8 <= fs.Length
                Dim id As String = System.Text.Encoding.ASCII.GetString(r.ReadBytes(4))
                Dim size As Long = r.ReadUInt32()
                If id = "fmt " Then
                    Dim format As Integer = r.ReadUInt16()
                    Channels = r.ReadUInt16()
                    Rate = r.ReadInt32()
                    r.ReadInt32()
                    r.ReadUInt16()
                    Bits = r.ReadUInt16()
                    ' 3 is IEEE float; &HFFFE (extensible) keeps its subtype further on.
                    If format = &HFFFE And size >= 26 Then
                        r.ReadBytes(8)
                        format = r.ReadUInt16()
                        fs.Position += size - 26
                    Else
                        fs.Position += size - 16
                    End If
                    IsFloat = (format = 3)
                    If format <> 1 And format <> 3 Then Throw New InvalidDataException("not PCM")
                ElseIf id = "data" Then
                    DataStart = fs.Position
                    Frames = Math.Min(size, fs.Length - DataStart) \ (Channels * (Bits \ 8))
                    Exit Do
                Else
                    fs.Position += size + (size And 1)
                End If
            Loop
            If DataStart = 0 Or Channels = 0 Then Throw New InvalidDataException("no data")
        End Sub

        Protected Overrides Sub Seek(ByVal frame As Long)
            fs.Position = DataStart + frame * Channels * (Bits \ 8)
        End Sub

        Protected Overrides Function Read(ByVal buffer As Single(), ByVal count As Integer) As Integer
            Dim bytesPer As Integer = Bits \ 8
            Dim left As Long = DataStart + Frames * Channels * bytesPer - fs.Position
            Dim n As Integer = CInt(Math.Min(count, left \ (Channels * bytesPer)))
            If n <= 0 Then Return 0
            Dim raw(n * Channels * bytesPer - 1) As Byte
            n = fs.Read(raw, 0, raw.Length) \ (Channels * bytesPer)
            For i As Integer = 0 To n * Channels - 1
                Dim p As Integer = i * bytesPer
                Select Case Bits
                    Case 8
                        buffer(i) = (raw(p) - 128) / 128.0F
                    Case 16
                        buffer(i) = BitConverter.ToInt16(raw, p) / 32768.0F
                    Case 24
                        buffer(i) = ((CInt(raw(p)) << 8 Or CInt(raw(p + 1)) << 16 Or CInt(raw(p + 2)) << 24) >> 8) / 8388608.0F
                    Case Else
                        If IsFloat Then
                            buffer(i) = BitConverter.ToSingle(raw, p)
                        Else
                            buffer(i) = CSng(BitConverter.ToInt32(raw, p) / 2147483648.0)
                        End If
                End Select
            Next
            Return n
        End Function

        Public Overrides Sub Close()
            fs.Dispose()
        End Sub
    End Class

    Friend Class Mp3Source
        Inherits AudioSource
        Private file As String
        Private mp As NLayer.MpegFile
        Private decoded As Long

        Public Sub New(ByVal file As String)
            Me.file = file
            mp = New NLayer.MpegFile(file)
            Rate = mp.SampleRate
            Channels = mp.Channels
            ' NLayer counts its length in bytes of Single samples.
            Frames = mp.Length \ (4 * Channels)
        End Sub

        ''' <summary>
        ''' NLayer's own seeking loses its place in the stream, so this decodes up to the frame,
        ''' from the start again when it lies behind.
        ''' </summary>
        Protected Overrides Sub Seek(ByVal frame As Long)
            If frame < decoded Then
                mp.Dispose()
                mp = New NLayer.MpegFile(file)
                decoded = 0
            End If
            Dim skip(4096 * Channels - 1) As Single
            Do While decoded < frame
                If Read(skip, CInt(Math.Min(4096, frame - decoded))) <= 0 Then Exit Do
            Loop
        End Sub

        Protected Overrides Function Read(ByVal buffer As Single(), ByVal count As Integer) As Integer
            Dim n As Integer = mp.ReadSamples(buffer, 0, count * Channels) \ Channels
            decoded += n
            Return n
        End Function

        Public Overrides Sub Close()
            mp.Dispose()
        End Sub
    End Class

    Friend Class OggSource
        Inherits AudioSource
        Private vr As NVorbis.VorbisReader

        Public Sub New(ByVal file As String)
            vr = New NVorbis.VorbisReader(file)
            Rate = vr.SampleRate
            Channels = vr.Channels
            Frames = vr.TotalSamples
        End Sub

        Protected Overrides Sub Seek(ByVal frame As Long)
            vr.SamplePosition = frame
        End Sub

        Protected Overrides Function Read(ByVal buffer As Single(), ByVal count As Integer) As Integer
            Return vr.ReadSamples(buffer, 0, count * Channels) \ Channels
        End Function

        Public Overrides Sub Close()
            vr.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' WMA can't be decoded here: silence, 44100 Hz stereo, as long as the file says it is.
    ''' </summary>
    Friend Class SilenceSource
        Inherits AudioSource

        Public Sub New(ByVal file As String)
            Rate = 44100
            Channels = 2
            Using f As TagLib.File = TagLib.File.Create(file)
                Frames = CLng(f.Properties.Duration.TotalSeconds * Rate)
            End Using
        End Sub

        Protected Overrides Sub Seek(ByVal frame As Long)
        End Sub

        Protected Overrides Function Read(ByVal buffer As Single(), ByVal count As Integer) As Integer
            Array.Clear(buffer, 0, count * Channels)
            Return count
        End Function
    End Class

End Namespace
