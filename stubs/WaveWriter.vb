' Stand-in for Un4seen.Bass.Misc.WaveWriter of the BASS .NET library, which can't be had here:
' writes the 16-bit data it is given to a WAV file and finishes the header on Close.
Imports System.IO

Namespace Un4seen.Bass.Misc

    Public Class WaveWriter
        Private fs As FileStream
        Private w As BinaryWriter
        Private rewrite As Boolean

        ''' <summary>
        ''' The file takes the rate and channels of the channel handle; rewrite puts the final
        ''' sizes into the header on Close.
        ''' </summary>
        Public Sub New(ByVal fileName As String, ByVal handle As Integer, ByVal rewrite As Boolean)
            Dim rate As Integer = 44100, chans As Integer = 2
            Bass.RecordFormat(handle, rate, chans)
            Me.rewrite = rewrite
            fs = New FileStream(fileName, FileMode.Create, FileAccess.Write)
            w = New BinaryWriter(fs)
            w.Write(System.Text.Encoding.ASCII.GetBytes("RIFF"))
            w.Write(36)
            w.Write(System.Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16)
            w.Write(CShort(1))
            w.Write(CShort(chans))
            w.Write(rate)
            w.Write(rate * chans * 2)
            w.Write(CShort(chans * 2))
            w.Write(CShort(16))
            w.Write(System.Text.Encoding.ASCII.GetBytes("data"))
            w.Write(0)
        End Sub

        ''' <summary>
        ''' Appends length bytes of the buffer's samples.
        ''' </summary>
        Public Function Write(ByVal buffer As Int16(), ByVal length As Integer) As Boolean
            For i As Integer = 0 To length \ 2 - 1
                w.Write(buffer(i))
            Next
            Return True
        End Function

        Public Sub Close()
            If rewrite Then
                Dim size As Long = fs.Length
                fs.Position = 4
                w.Write(CInt(size - 8))
                fs.Position = 40
                w.Write(CInt(size - 44))
            End If
            w.Close()
        End Sub
    End Class

End Namespace
