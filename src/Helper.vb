Imports Un4seen.Bass
Imports Un4seen.Bass.AddOn.Fx

Module Helper
    ''' <summary>
    ''' Keeps only the text after the last backslash or slash, so "C:\Music\a.wma" and
    ''' "/music/a.wma" give "a.wma". A path ending in a separator would leave nothing, so the input
    ''' comes back unchanged.
    ''' </summary>
    Public Function getFileName(ByVal f As String) As String
        getFileName = f
        Do While InStr(getFileName, "\") > 0 Or InStr(getFileName, "/") > 0
            getFileName = Mid(getFileName, Math.Max(InStr(getFileName, "\"), InStr(getFileName, "/")) + 1)
        Loop
        If Len(getFileName) = 0 Then
            getFileName = f
        End If
    End Function
    ''' <summary>
    ''' The program that opens web pages: the one that the environment variable BROWSER names, or
    ''' the given one when it is unset.
    ''' </summary>
    Public Function Browser(ByVal otherwise As String) As String
        Browser = Environ("BROWSER")
        If Len(Browser) = 0 Then Browser = otherwise
    End Function
    'Returns the bass formatted version of the -color name-
    'Or if nothing color specified then a color dialog appears
    Public Function GetColour(ByVal c As String) As String
        Dim cd As New ColorDialog
        Dim r As String
        cd.AllowFullOpen = False
        cd.FullOpen = False
        cd.AnyColor = True
        cd.SolidColorOnly = True 'Prettier
        If Len(c) > 0 Then
            ' Color.ToString gives "Color [Red]". The prefix and closing bracket are stripped to
            ' recover "Red", and the lower-casing makes the match case-insensitive.
            If LCase$(Left$(c, 7)) = "color [" Then
                r = Mid$(c, 8)
                r = Left(r, Len(r) - 1)
                cd.Color = Color.FromName(r)
            Else
                ' A colour without a name comes as "#RRGGBB", as the dialog's result gives it.
                cd.Color = If(Left$(c, 1) = "#", ColorTranslator.FromHtml(c), Color.FromName(c))
            End If
        End If
        If cd.ShowDialog = DialogResult.OK Then
            If Not cd.Color.IsNamedColor Then Return ColorTranslator.ToHtml(cd.Color)
            r = cd.Color.ToString
            If LCase$(Left$(r, 7)) = "color [" Then
                r = Mid$(r, 8)
                r = Left(r, Len(r) - 1)
                Return r
            End If
        Else
            ' Cancel gives an empty string, which also means "no colour" on input.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' BASS packs the left level into the low word and the right into the high word, each 0 to
    ''' 32768. An error reading (-1) exceeds that range in both words and is cleared to 0, so it
    ''' counts as faint. The threshold 1700 is about 5% of full scale, and both channels must be
    ''' below it.
    ''' </summary>
    Public Function SoundsFaint(ByVal handle As Integer) As Boolean
        If handle = 0 Then
            Return False
        Else
            ' Static, so the last reading persists and is shared by all callers.
            Static level As Int32
            Static leftLevel As Integer
            Static rightLevel As Integer
            level = Bass.BASS_ChannelGetLevel(handle)
            leftLevel = Bass.LoWord(level)
            rightLevel = Bass.HiWord(level)
            If leftLevel > 32768 Then leftLevel = 0
            If rightLevel > 32768 Then rightLevel = 0
            If leftLevel < 1700 And rightLevel < 1700 Then
                Return True
            Else
                Return False
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the louder channel. Unlike SoundsFaint, readings are not clamped.
    ''' </summary>
    Public Function SoundsBeat(ByVal handle As Integer) As Integer
        If handle = 0 Then
            Return 0
        Else
            Static level As Int32
            Static leftLevel As Integer
            Static rightLevel As Integer
            level = Bass.BASS_ChannelGetLevel(handle)
            leftLevel = Bass.LoWord(level)
            rightLevel = Bass.HiWord(level)
            If leftLevel > rightLevel Then
                Return leftLevel
            Else
                Return rightLevel
            End If
        End If
    End Function
    Public Function BASS_ChannelGetLengthSeconds(ByVal Handle As Int32) As Single
        Return Bass.BASS_ChannelBytes2Seconds(Handle, Bass.BASS_ChannelGetLength(Handle))
    End Function
    Public Function BASS_ChannelGetPositionSeconds(ByVal Handle As Int32) As Single
        Return Bass.BASS_ChannelBytes2Seconds(Handle, Bass.BASS_ChannelGetPosition(Handle))
    End Function
    ' Detects Beats Per Minute through the Beat Decector in BASS.FX

    Function BASS_GetBPM(ByVal iChan As Integer) As Single
        '=== Variable Initialisation ===
        Dim bpm60 As Single
        Dim bpm70 As Single
        Dim bpm90 As Single
        Dim bpm120 As Single
        Dim bpm160 As Single
        Dim bpmfinal As Single

        'find the highest value and ignore
        Dim highbpm As Single = 0

        'find the lowest value (ignore 0 or 1)
        Dim lowbpm As Single = 1000

        'amount of valid entries
        Dim count As Short = 0


        '======== Check BPM =========
        bpm60 = Bass.BASS_FX_BPM_DecodeGet(iChan, 15, 18, 0, 0, IntPtr.Zero)

        If bpm60 > 1 Then count += 1S Else bpm60 = 0
        If bpm60 > highbpm Then highbpm = bpm60
        If bpm60 < lowbpm And bpm60 > 1 Then lowbpm = bpm60

        bpm70 = Bass.BASS_FX_BPM_DecodeGet(iChan, 30, 33, 0, 0, IntPtr.Zero)
        If bpm70 > 1 Then count += 1S Else bpm70 = 0
        If bpm70 > highbpm Then highbpm = bpm70
        If bpm70 < lowbpm And bpm70 > 1 Then lowbpm = bpm70

        bpm90 = Bass.BASS_FX_BPM_DecodeGet(iChan, 45, 48, 0, 0, IntPtr.Zero)
        If bpm90 > 1 Then count += 1S Else bpm90 = 0
        If bpm90 > highbpm Then highbpm = bpm90
        If bpm90 < lowbpm And bpm90 > 1 Then lowbpm = bpm90

        bpm120 = Bass.BASS_FX_BPM_DecodeGet(iChan, 60, 63, 0, 0, IntPtr.Zero)
        If bpm120 > 1 Then count += 1S Else bpm120 = 0
        If bpm120 > highbpm Then highbpm = bpm120
        If bpm120 < lowbpm And bpm120 > 1 Then lowbpm = bpm120

        bpm160 = Bass.BASS_FX_BPM_DecodeGet(iChan, 75, 78, 0, 0, IntPtr.Zero)
        If bpm160 > 1 Then count += 1S Else bpm160 = 0
        If bpm160 > highbpm Then highbpm = bpm160
        If bpm160 < lowbpm And bpm160 > 1 Then lowbpm = bpm160

        '======= Get average ======
        If count >= 3 Then
            ' Example: readings of 120, 122, 0, 118 and 121 give count 4, drop 118 and 122, and
            ' return 241 / 2 = 120.5.
            bpmfinal = ((bpm60 + bpm70 + bpm90 + bpm120 + bpm160) - lowbpm - highbpm) / (count - 2) 'they value for lowest  and highest adds to the result, take away
        Else
            ' With fewer than three valid readings, invalid ones add nothing to the sum and the
            ' valid ones are simply averaged.
            bpmfinal = ((bpm60 + bpm70 + bpm90 + bpm120 + bpm160)) / (count)
        End If

        '====== return ======
        If Int(bpmfinal) >= 0 Then
            Return bpmfinal
        Else
            Return -1
        End If
    End Function
End Module
