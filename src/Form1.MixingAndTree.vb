' Records the live mix to a file, crossfades between the two decks, draws the spectrum displays
' for both decks, fires remix samples from them, and keeps the music tree's check marks,
' drag-dropped files and selected-track count in step. Record works as a toggle: one call sets up
' a capture input and starts the encoder chosen by the MP3, WMA or WAV menu, and the next call
' stops it and unlocks those menus. VisualDisplay1 and VisualDisplay2 both fill the shared BandOut
' array from an FFT and may call PlayRemix, which reads BandOut to decide whether to start one of
' four remix channels. The tree handlers change check state and colour under the bChecking guard,
' then recompute sNextPlay and the count shown in MusicSelector through CountCheckedNodes.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports WMFSdkNet
Imports System.IO
Imports Un4seen.Bass
Imports Un4seen.Bass.AddOn.Tags

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles on bRecording. While recording, it stops the encoder for whichever format menu is
    ''' checked and resets the UI. Otherwise it initialises capture, picks an input and starts a new
    ''' recording to sRecordFile. sRecordFile must already be set, or the format branch shows a
    ''' prompt and returns. If no format menu is checked, bRecording stays False and the user is
    ''' asked to choose a format.
    ''' </summary>
    Private Sub Record()

        Dim deviceInfo As String
        Dim chosen As Integer
        Dim a As Integer
        Dim i As Integer
        Dim flags As Integer
        Dim success As Integer

        ' Trial builds never record; the final Else branch disables the button and shows a message
        ' instead.
        If Not bTrialVersion Then

            AppendLog("Record()")

            If bRecording Then

                ' Each stop branch tests its own menu item, so the format used at start must still
                ' be checked here; the menus are disabled while recording, which keeps that choice
                ' fixed.
                If mnuMP3.Checked Then
                    ' Encoder stop and channel stop are wrapped separately, so an exception in one
                    ' still lets the other run and bRecording still gets cleared.
                    Try
                        Bass.BASS_Encode_Stop(hRecord)
                    Catch ex As Exception
                    End Try
                    Try
                        Bass.BASS_ChannelStop(hRecord)
                    Catch ex As Exception
                    End Try
                    bRecording = False
                    MsgBox("Recording to MP3 has stopped", vbOKOnly + vbExclamation, sTitle)
                End If

                ' Stops the capture channel, then closes the WMA encode handle that
                ' BASS_WMA_EncodeOpenFile returned at start.
                If mnuWMA.Checked Then
                    Bass.BASS_ChannelStop(hRecord)
                    Bass.BASS_WMA_EncodeClose(wmaRecord)
                    bRecording = False
                    MsgBox("Recording to WMA has stopped", vbOKOnly + vbExclamation, sTitle)
                End If

                ' wavRecord is the WaveWriter created when WAV recording started; closing it ends
                ' writes to sRecordFile.
                If mnuWAV.Checked Then
                    Bass.BASS_ChannelStop(hRecord)
                    wavRecord.Close()
                    bRecording = False
                    MsgBox("Recording to WAV has stopped", vbOKOnly + vbExclamation, sTitle)
                End If

                ' Resets the UI so the next call takes the start path: sRecordFile is cleared, so
                ' a new file must be chosen before another recording, btnRecord is disabled, and
                ' the format menus are relabelled and unlocked.
                If Not bRecording Then
                    AppendLog("Recording stopped")
                    btnRecord.Enabled = False
                    sRecordFile = ""
                    lblRecording.Text = ""

                    mnuMP3.Text = "MP3"
                    mnuWMA.Text = "WMA"
                    mnuWAV.Text = "WAV"

                    mnuMP3.Enabled = True
                    mnuWMA.Enabled = True
                    mnuWAV.Enabled = True

                    Exit Sub
                End If
            End If

            ' initialize recording
            If (Bass.BASS_RecordInit(-1) = -1) Then
                ' init error
                MsgBox("Unable to initialise recording", vbOKOnly + vbCritical, sTitle)
            Else
                ' Scans at most 15 inputs (indices 0 to 14) and stops early when
                ' BASS_RecordGetInput returns -1. An input whose flags, masked with &HFF000000,
                ' equal &H8000000 becomes chosen and gets &H60064; every other input gets &H10000.
                ' For example, flags &H08000123 mask to &H08000000 and match. If several inputs
                ' match, the last one wins.
                i = 0
                chosen = 0
                Do
                    flags = Bass.BASS_RecordGetInput(i)
                    ' The input name is read only for the debug trace.
                    deviceInfo = Marshal.PtrToStringAnsi(Bass.BASS_RecordGetInputName(i))
                    Debug.WriteLine("i=" & i & ", device=" & deviceInfo & ", flags=" & flags & ", " & Hex(flags And &HFF000000))
                    If ((flags And &HFF000000) = &H8000000) Then
                        chosen = i

                        Bass.BASS_RecordSetInput(chosen, &H60064)

                        Debug.WriteLine("Found WAVE device")

                        ' A nonzero result is only logged; the scan carries on.
                        a = Bass.BASS_RecordSetDevice(chosen)
                        If (a <> 0) Then
                            Debug.WriteLine("BASS_RecordSetDevice error=" & Bass.BASS_ErrorGetCode())
                        End If

                    Else
                        Bass.BASS_RecordSetInput(i, &H10000)
                    End If
                    i = i + 1
                Loop Until flags = -1 Or i = 15

                ' chosen is 0 both when no input matched and when input 0 was the match, so input
                ' 0 gets &H60064 in either case. A later match gets &H6000F, which replaces the
                ' &H60064 it received during the scan.
                If chosen = 0 Then
                    Bass.BASS_RecordSetInput(chosen, &H60064)
                Else
                    Bass.BASS_RecordSetInput(chosen, &H6000F)
                End If

                Debug.WriteLine("Will use device=" & chosen)

                ' A nonzero result is logged with BASS_ErrorGetCode, and recording still goes
                ' ahead.
                success = Bass.BASS_RecordSetDevice(chosen)
                If (success <> 0) Then
                    Debug.WriteLine("BASS_RecordSetDevice error=" & success & ", BASS_ErrorGetCode=" & Bass.BASS_ErrorGetCode())
                End If

                deviceInfo = Marshal.PtrToStringAnsi(Bass.BASS_RecordGetInputName(chosen))
                Debug.WriteLine("RecordGetDevice=" & deviceInfo)

                ' The three format blocks are separate Ifs. Each one checks sRecordFile first and
                ' returns before any capture starts when it is empty, even though capture was
                ' already initialised above.
                If mnuMP3.Checked Then
                    If Len(sRecordFile) = 0 Then
                        MsgBox("Please use the 'Record' menu option first", vbOKOnly + vbExclamation, sTitle)
                        Exit Sub
                    Else
                        AppendLog("Recording to MP3 - " & sRecordFile)
                        bRecording = True
                        lblRecording.Text = "Recording to MP3"

                        '
                        ' === Start recording
                        '
                        hRecord = Bass.BASS_RecordStart(44100, 2, 0, 0, 0)
                        ' Starts the external encoder command on the record channel. It reads the
                        ' captured audio from standard input ('-') and writes to sRecordFile. The
                        ' path is wrapped in Chr(34) quotes so that paths with spaces survive. The
                        ' channel must exist first, so BASS_RecordStart comes before this call.
                        Bass.BASS_Encode_Start(hRecord, "lame --alt-preset extreme - " & Chr(34) & sRecordFile & Chr(34), &H40000, 0, 0)
                    End If
                End If

                If mnuWMA.Checked Then
                    If Len(sRecordFile) = 0 Then
                        MsgBox("Please use the 'Record' menu option first", vbOKOnly + vbExclamation, sTitle)
                        Exit Sub
                    Else
                        AppendLog("Recording to WMA - " & sRecordFile)
                        bRecording = True
                        lblRecording.Text = "Recording to WMA"

                        ' Unlike MP3 and WAV, the WMA encoder is opened before capture starts, at
                        ' 44100 Hz, 2 channels and 192000 bitrate. wmaRecord is the handle the
                        ' stop path closes.
                        wmaRecord = Bass.BASS_WMA_EncodeOpenFile(44100, 2, 0, 192000, sRecordFile)

                        '
                        ' === Start recording
                        '
                        hRecord = Bass.BASS_RecordStart(44100, 2, 0, 0, 0)
                    End If
                End If

                If mnuWAV.Checked Then
                    If Len(sRecordFile) = 0 Then
                        MsgBox("Please use the 'Record' menu option first", vbOKOnly + vbExclamation, sTitle)
                        Exit Sub
                    Else
                        AppendLog("Recording to WAV - " & sRecordFile)
                        bRecording = True
                        lblRecording.Text = "Recording to WAV"

                        hRecord = Bass.BASS_RecordStart(44100, 2, 0, 0, 0)
                        ' The WaveWriter is bound to hRecord, so the record channel has to be
                        ' created on the line before.
                        wavRecord = New Un4seen.Bass.Misc.WaveWriter(sRecordFile, hRecord, True)
                    End If
                End If

                ' bRecording is True only if one format block started. The format menus are then
                ' locked, so the stop path sees the same checked format.
                If Not bRecording Then
                    MsgBox("You need to select the recording format first", vbOKOnly + vbExclamation, sTitle)
                Else
                    mnuMP3.Enabled = False
                    mnuWMA.Enabled = False
                    mnuWAV.Enabled = False
                End If
            End If
        Else
            ' Disables the button so a trial user cannot retry.
            btnRecord.Enabled = False
            MsgBox("Trial version cannot record" & vbCrLf & vbCrLf & "www.player-vendor.example", vbOKOnly + vbExclamation, sTitle)
        End If

    End Sub

    ''' <summary>
    ''' Sets bCrossfading on every call, but the fade runs only while bFadingOut1 is False, so a
    ''' repeated click during a fade does not restart it. Nothing here resets bFadingOut1. Deck 1 is
    ''' faded over FaderValueBar.Value * 1000 ms (a value of 5 gives 5000) while deck 2 starts
    ''' through PlayDeck2(False).
    ''' </summary>
    Private Sub CrossFade_1_to_2()

        AppendLog("CrossFade_1_to_2()")

        bCrossfading = True

        If Not bFadingOut1 Then

            btnCrossFade.Image = ImageList1.Images.Item(2)
            btnCrossFade.Cursor = Cursors.WaitCursor

            ' The pb overlay is shown when either deck holds a stream. With artwork on, the
            ' artwork panel is hidden and pb is made transparent; otherwise pb gets a silver
            ' backing.
            If hDeck1 <> 0 Or hDeck2 <> 0 Then
                If mnuArtwork.Checked Then
                    pArtwork.Visible = False
                    pb.BackColor = Color.Transparent
                Else
                    pb.BackColor = Color.FromName("Silver")
                End If
                pb.Visible = True
                pb.BringToFront()
            End If

            bFadingOut1 = True

            Debug.WriteLine("CrossFade_1_to_2")

            ' Only the slide time depends on the UI; the other arguments are fixed.
            Bass.BASS_ChannelSlideAttributes(hDeck1, -1, -2, -101, CInt(FaderValueBar.Value * 1000))

            Call PlayDeck2(False)

            ' hDeck1 is used as a Boolean here, so any nonzero handle counts as true.
            If hDeck1 Then
                PlaySound()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of CrossFade_1_to_2 with the decks swapped: it is guarded by bFadingOut2, fades
    ''' hDeck2 and starts deck 1 through PlayDeck1(False).
    ''' </summary>
    Private Sub CrossFade_2_to_1()

        AppendLog("CrossFade_2_to_1()")

        bCrossfading = True

        If Not bFadingOut2 Then

            btnCrossFade.Image = ImageList1.Images.Item(2)
            btnCrossFade.Cursor = Cursors.WaitCursor

            If hDeck1 <> 0 Or hDeck2 <> 0 Then
                If mnuArtwork.Checked Then
                    pArtwork.Visible = False
                    pb.BackColor = Color.Transparent
                Else
                    pb.BackColor = Color.FromName("Silver")
                End If
                pb.Visible = True
                pb.BringToFront()
            End If

            bFadingOut2 = True

            Debug.WriteLine("CrossFade_2_to_1")

            Bass.BASS_ChannelSlideAttributes(hDeck2, -1, -2, -101, CInt(FaderValueBar.Value * 1000))

            Call PlayDeck1(False)

            If hDeck2 Then
                PlaySound()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loop counters and band maxima are held at class level. i1 to i3 and sMax1 belong to
    ''' VisualDisplay1, and i4 to i6 and sMax2 belong to VisualDisplay2, so the two displays never
    ''' share loop state.
    ''' </summary>
    Private i1, i2, i3, i4, i5, i6 As Integer
    Private sMax1, sMax2 As Single
    Private cVisualBackColour As String
    ''' <summary>
    ''' Number of bass bands (0 to 6) in the latest frame that are at or above their peak and past
    ''' that deck's threshold; reset to 0 at the start of each display update.
    ''' </summary>
    Private iBassCount1, iBassCount2 As Short
    ''' <summary>
    ''' True while any of the four remix channels is still active; PlayRemix then starts nothing.
    ''' </summary>
    Private bInBetween As Boolean
    ''' <summary>
    ''' iRemixBeat holds iRemix for the current PlayRemix call, and iRemixSound holds that call's
    ''' random roll from 0 to 10.
    ''' </summary>
    Private iRemixBeat, iRemixSound As Short

    ''' <summary>
    ''' Does nothing unless deck 1 has a stream and playback is not paused. Each call reads a fresh
    ''' 512-point FFT into FFT512_1 and collapses it into 25 bands, using Frequencies as the upper
    ''' bin bounds. It then updates the falling peaks in Peak1, may trigger PlayRemix, and draws
    ''' bars through gGraphics1.
    ''' </summary>
    Private Sub VisualDisplay1()

        ' if you wish to register a value that is registered in the next 1024 cycles
        ' then change this number to FFT1024 instead of FFT512
        ' will work just as fine

        If hDeck1 <> 0 And Not bPaused Then
            ' FFT512_1(0) is passed so BASS fills the array from its first element.
            Bass.BASS_ChannelGetData(hDeck1, FFT512_1(0), BASSData.BASS_DATA_FFT512)

            ' Visual1 is repainted before this frame's bars are drawn through gGraphics1.
            Visual1.Refresh()

            '
            ' === Updates the visualisation display
            '
            iBassCount1 = 0
            i1 = 0
            ' Band i1 covers bins Frequencies(i1 - 1) + 1 to Frequencies(i1), and band 0 starts at
            ' bin 1, so bin 0 is never read. With Frequencies(0) = 2 and Frequencies(1) = 5, band
            ' 1 scans bins 3 to 5. Frequencies must rise and stay within FFT512_1's bounds.
            Do
                If i1 = 0 Then
                    i2 = 1
                Else
                    i2 = Frequencies(i1 - 1) + 1
                End If
                ' Starts at 0, so a silent band, or one whose range is empty because the For loop
                ' never runs, gets a BandOut of 0.
                sMax1 = 0
                For i3 = i2 To Frequencies(i1)
                    If FFT512_1(i3) > sMax1 Then
                        '
                        ' === Get the largest value in a range of FFT values
                        '
                        sMax1 = FFT512_1(i3)
                    End If
                Next
                '
                ' === Amplify the bands for Visual1 display control
                '
                BandOut(i1) = sMax1 * ((1 + i1 * BOOST_ADJUST) * SCALE_ADJUST)

                ' BandOut was scaled by (1 + i1 * BOOST_ADJUST) * SCALE_ADJUST, so a band-0
                ' maximum of 0.25 gives 20. A bar above its peak raises the peak only when it is
                ' over 4, and a bar under 1 is lifted to 1.
                If BandOut(i1) > Peak1(i1) Then
                    '
                    ' === Peak display falls down at a steady rate ---+
                    '
                    If BandOut(i1) > 4 Then
                        Peak1(i1) = BandOut(i1)
                    Else
                        If BandOut(i1) < 1 Then
                            BandOut(i1) = 1
                        End If
                    End If
                End If

                ' Only bands 0 to 6 count toward iBassCount1, and only when they reach their peak
                ' and are at least 30.
                If BandOut(i1) >= Peak1(i1) And BandOut(i1) >= 30 Then
                    '
                    ' Calculate total bass - for remix
                    '
                    If i1 >= 0 And i1 <= 6 Then
                        iBassCount1 = iBassCount1 + 1
                    End If
                End If

                ' While the bar stays below it, a peak falls by 1 per frame and is zeroed once
                ' under 2. A peak of 20 over silence reaches 1 on the 19th frame and is set to 0
                ' in that same frame.
                If BandOut(i1) < Peak1(i1) Then
                    Peak1(i1) = Peak1(i1) - 1
                End If

                If Peak1(i1) < 2 Then
                    Peak1(i1) = 0
                End If

                i1 = i1 + 1

            Loop While i1 <= 24

            ' PlayRemix reads the shared BandOut array, which at this point holds deck 1's bands.
            If bRemix11 Or bRemix12 Or bRemix13 Then
                Call PlayRemix()
            End If

            i1 = 0
            ' Colour steps every 5 units: a BandOut of 12 is Lime, and 40 or more is Red.
            Do
                Select Case BandOut(i1)
                    Case Is < 5
                        bMyBrush.Color = Color.FromName("Green")
                    Case Is < 10
                        bMyBrush.Color = Color.FromName("LimeGreen")
                    Case Is < 15
                        bMyBrush.Color = Color.FromName("Lime")
                    Case Is < 20
                        bMyBrush.Color = Color.FromName("Orange")
                    Case Is < 25
                        bMyBrush.Color = Color.FromName("Gold")
                    Case Is < 30
                        bMyBrush.Color = Color.FromName("Yellow")
                    Case Is < 35
                        bMyBrush.Color = Color.FromName("Salmon")
                    Case Is < 40
                        bMyBrush.Color = Color.FromName("Tomato")
                    Case Else
                        bMyBrush.Color = Color.FromName("Red")
                End Select

                ' Bars sit on a 10-pixel pitch, are 9 pixels wide and are 2 pixels tall per unit,
                ' growing up from the bottom edge. Band 3 with BandOut 12 starts at x = 30 and is
                ' 24 pixels tall.
                gGraphics1.FillRectangle(bMyBrush, CSng(i1 * 10), Visual1.Height - BandOut(i1) * 2, 9.0F, BandOut(i1) * 2)

                ' The peak marker is a 2-pixel line in the bar's colour, drawn only for peaks
                ' above 4.
                If Peak1(i1) > 4 Then
                    gGraphics1.FillRectangle(bMyBrush, CSng(i1 * 10), Visual1.Height - Peak1(i1) * 2, 9.0F, 2.0F)
                End If

                i1 = i1 + 1
            Loop While i1 <= 24

        End If
    End Sub

    ''' <summary>
    ''' Same pipeline as VisualDisplay1, but for deck 2, using FFT512_2, Peak2, gGraphics2 and
    ''' counters i4 to i6. One rule differs: a band must exceed 50 to count toward iBassCount2. It
    ''' writes the same BandOut array, so PlayRemix always sees the bands of the deck whose display
    ''' just called it.
    ''' </summary>
    Private Sub VisualDisplay2()

        ' if you wish to register a value that is registered in the next 1024 cycles
        ' then change this number to FFT1024 instead of FFT512
        ' will work just as fine

        If hDeck2 <> 0 And Not bPaused Then
            Bass.BASS_ChannelGetData(hDeck2, FFT512_2(0), BASSData.BASS_DATA_FFT512)

            Visual2.Refresh()

            '
            ' === Updates the visualisation display
            '
            iBassCount2 = 0
            i4 = 0
            Do
                If i4 = 0 Then
                    i5 = 1
                Else
                    i5 = Frequencies(i4 - 1) + 1
                End If
                sMax2 = 0

                For i6 = i5 To Frequencies(i4)
                    If FFT512_2(i6) > sMax2 Then
                        '
                        ' === Get the largest value in a range of FFT values
                        '
                        sMax2 = FFT512_2(i6)
                    End If
                Next

                '
                ' === Amplify the bands for Visual2 display control
                '
                BandOut(i4) = sMax2 * ((1 + i4 * BOOST_ADJUST) * SCALE_ADJUST)

                If BandOut(i4) > Peak2(i4) Then
                    '
                    ' === Peak display falls down at a steady rate ---+
                    '
                    If BandOut(i4) > 4 Then
                        Peak2(i4) = BandOut(i4)
                    Else
                        If BandOut(i4) < 1 Then
                            BandOut(i4) = 1
                        End If
                    End If
                End If

                ' The threshold here is strictly greater than 50, where deck 1 uses 30 or more.
                If BandOut(i4) >= Peak2(i4) And BandOut(i4) > 50 Then
                    '
                    ' Calculate total bass - for remix
                    '
                    If i4 >= 0 And i4 <= 6 Then
                        iBassCount2 = iBassCount2 + 1
                    End If
                End If

                If BandOut(i4) < Peak2(i4) Then
                    Peak2(i4) = Peak2(i4) - 1
                End If

                If Peak2(i4) < 2 Then
                    Peak2(i4) = 0
                End If

                i4 = i4 + 1

            Loop While i4 <= 24

            ' Deck 2 has its own flags, bRemix21 to bRemix23, but calls the same PlayRemix on the
            ' bands just computed.
            If bRemix21 Or bRemix22 Or bRemix23 Then
                Call PlayRemix()
            End If

            i4 = 0
            Do
                Select Case BandOut(i4)
                    Case Is < 5
                        bMyBrush.Color = Color.FromName("Green")
                    Case Is < 10
                        bMyBrush.Color = Color.FromName("LimeGreen")
                    Case Is < 15
                        bMyBrush.Color = Color.FromName("Lime")
                    Case Is < 20
                        bMyBrush.Color = Color.FromName("Orange")
                    Case Is < 25
                        bMyBrush.Color = Color.FromName("Gold")
                    Case Is < 30
                        bMyBrush.Color = Color.FromName("Yellow")
                    Case Is < 35
                        bMyBrush.Color = Color.FromName("Salmon")
                    Case Is < 40
                        bMyBrush.Color = Color.FromName("Tomato")
                    Case Else
                        bMyBrush.Color = Color.FromName("Red")
                End Select

                gGraphics2.FillRectangle(bMyBrush, CSng(i4 * 10), Visual2.Height - BandOut(i4) * 2, 9.0F, BandOut(i4) * 2)

                If Peak2(i4) > 4 Then
                    gGraphics2.FillRectangle(bMyBrush, CSng(i4 * 10), Visual2.Height - Peak2(i4) * 2, 9.0F, 2.0F)
                End If

                i4 = i4 + 1
            Loop While i4 <= 24

        End If
    End Sub

    ''' <summary>
    ''' Fires only when no remix channel is playing and band 0 or 1 reaches iRemix. Each of two band
    ''' groups then rolls a number, and the roll picks at most one of four channels in that group.
    ''' The higher-numbered channels also need a band that much louder: REMIX_ADJUST, twice
    ''' REMIX_ADJUST or three times REMIX_ADJUST above the beat level.
    ''' </summary>
    Private Sub PlayRemix()

        Const REMIX_ADJUST As Integer = 4

        ' iRemix is read on every call, so a change takes effect on the next frame.
        iRemixBeat = iRemix

        ' Any active remix channel blocks both groups below, so a new sample never starts while
        ' another from an earlier call is still playing.
        If Bass.BASS_ChannelIsActive(hRemix01) <> 0 Or Bass.BASS_ChannelIsActive(hRemix02) <> 0 Or Bass.BASS_ChannelIsActive(hRemix03) <> 0 Or Bass.BASS_ChannelIsActive(hRemix04) <> 0 Then
            bInBetween = True
        Else
            bInBetween = False
        End If

        If bInBetween = False And (BandOut(0) >= iRemixBeat Or BandOut(1) >= iRemixBeat) Then
            ' The first group looks at the mid bands 3, 5 and 7.
            If BandOut(3) >= iRemixBeat Or BandOut(5) >= iRemixBeat Or BandOut(7) >= iRemixBeat Then
                ' CShort rounds Rnd() * 10 to a value from 0 to 10, and 8, 9 and 10 start nothing.
                ' With iRemix 30, a roll of 3 selects hRemix02, which also needs band 3, 5 or 7 at
                ' 34 or more.
                iRemixSound = CShort(Rnd() * 10)

                If iRemixSound >= 0 And iRemixSound <= 1 And (BandOut(3) >= (iRemixBeat + 0) Or BandOut(5) >= (iRemixBeat + 0) Or BandOut(7) >= (iRemixBeat + 0)) And Bass.BASS_ChannelIsActive(hRemix01) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix01, 1) '00.wav
                End If

                If iRemixSound >= 2 And iRemixSound <= 3 And (BandOut(3) >= (iRemixBeat + 0 + REMIX_ADJUST) Or BandOut(5) >= (iRemixBeat + 0 + REMIX_ADJUST) Or BandOut(7) >= (iRemixBeat + 0 + REMIX_ADJUST)) And Bass.BASS_ChannelIsActive(hRemix02) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix02, 1) '04.wav
                End If

                If iRemixSound >= 4 And iRemixSound <= 5 And (BandOut(3) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2)) Or BandOut(5) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2)) Or BandOut(7) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2))) And Bass.BASS_ChannelIsActive(hRemix03) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix03, 1) '08.wav
                End If

                If iRemixSound >= 6 And iRemixSound <= 7 And (BandOut(3) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3)) Or BandOut(5) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3)) Or BandOut(7) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3))) And Bass.BASS_ChannelIsActive(hRemix04) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix04, 1) '12.wav
                End If
            End If

            ' The second group runs even if the first one just started a sample, because
            ' bInBetween is not read again. Two different samples can start in one call, but not
            ' the same one twice, since each has its own IsActive check.
            If BandOut(20) >= iRemixBeat Or BandOut(22) >= iRemixBeat Or BandOut(24) >= iRemixBeat Then
                ' Rolls again, independently of the first roll; this group tests the top bands 20,
                ' 22 and 24 against the same steps.
                iRemixSound = CShort(Rnd() * 10)

                If iRemixSound >= 0 And iRemixSound <= 1 And (BandOut(20) >= (iRemixBeat + 0) Or BandOut(22) >= (iRemixBeat + 0) Or BandOut(24) >= (iRemixBeat + 0)) And Bass.BASS_ChannelIsActive(hRemix01) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix01, 1) '00.wav
                End If

                If iRemixSound >= 2 And iRemixSound <= 3 And (BandOut(20) >= (iRemixBeat + 0 + REMIX_ADJUST) Or BandOut(22) >= (iRemixBeat + 0 + REMIX_ADJUST) Or BandOut(24) >= (iRemixBeat + 0 + REMIX_ADJUST)) And Bass.BASS_ChannelIsActive(hRemix02) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix02, 1) '04.wav
                End If

                If iRemixSound >= 4 And iRemixSound <= 5 And (BandOut(20) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2)) Or BandOut(22) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2)) Or BandOut(24) >= (iRemixBeat + 0 + (REMIX_ADJUST * 2))) And Bass.BASS_ChannelIsActive(hRemix03) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix03, 1) '08.wav
                End If

                If iRemixSound >= 6 And iRemixSound <= 7 And (BandOut(20) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3)) Or BandOut(22) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3)) Or BandOut(24) >= (iRemixBeat + 0 + (REMIX_ADJUST * 3))) And Bass.BASS_ChannelIsActive(hRemix04) = 0 Then
                    Bass.BASS_ChannelPlay(hRemix04, 1) '12.wav
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The Delete key acts only on a top-level node, whose FullPath equals its Text. After the user
    ''' confirms, its Tag goes to SearchTree with True; track nodes are ignored.
    ''' </summary>
    Private Sub TreeView1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TreeView1.KeyUp

        Dim sPath As String

        If e.KeyCode = Keys.Delete Then 'Delete key

            If Not TreeView1.SelectedNode Is Nothing Then

                sPath = TreeView1.SelectedNode.FullPath

                If sPath = TreeView1.SelectedNode.Text Then
                    If MsgBox("Do you want to remove" & vbCrLf & vbCrLf & TreeView1.SelectedNode.Text, vbYesNo + vbQuestion, sTitle) = MsgBoxResult.Yes Then
                        Call SearchTree(CStr(TreeView1.SelectedNode.Tag), True)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces any earlier drag-drop group. SearchTree(DRAGDROP_TEXT, True) runs first. Then a new
    ''' checked group node tagged DRAGDROP_TEXT collects every dropped path that contains .wma, .mp3
    ''' or .ogg. The group is added to the tree on the first match, and its text gets the entry
    ''' count at the end.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles TreeView1.DragDrop

        Dim iCount As Integer = 0
        Dim myFiles() As String
        Dim i As Integer
        Dim oNode As TreeNode

        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Exit Sub
        Else

            ' A drop whose data cannot be cast to a string array ends the handler before anything
            ' is changed.
            Try
                myFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Catch ex As Exception 'Directory dragged?
                Exit Sub
            End Try

            AppendLog("TreeView1_DragDrop()")

            SearchTree(DRAGDROP_TEXT, True)

            Cursor.Current = Cursors.WaitCursor

            oNode = New TreeNode(DRAGDROP_TEXT, 0, 0)
            oNode.ForeColor = Color.FromName(NodeSelectedColour)
            oNode.Tag = DRAGDROP_TEXT
            oNode.Checked = True

            For i = 0 To myFiles.Length - 1
                ' This is a substring test on the lowercased path: 'Song.MP3' passes, and so does
                ' a path with '.ogg' anywhere in it.
                If InStr(LCase(myFiles(i)), ".wma") > 0 Or InStr(LCase(myFiles(i)), ".mp3") > 0 Or InStr(LCase(myFiles(i)), ".ogg") > 0 Then

                    If Not Form.ActiveForm Is Nothing Then
                        Form.ActiveForm.Refresh()
                    End If

                    ' For each file, sorting is switched off while the child is added and restored
                    ' afterwards, inside BeginUpdate/EndUpdate. bSortMusic keeps the previous
                    ' Sorted value.
                    TreeView1.BeginUpdate()
                    bSortMusic = TreeView1.Sorted
                    TreeView1.Sorted = False

                    iCount = iCount + 1
                    ' Adding the group only on the first match means a drop with no audio files
                    ' leaves no empty group in the tree.
                    If iCount = 1 Then
                        TreeView1.Nodes.Add(oNode)
                        oNode.ForeColor = Color.FromName(NodeSelectedColour)
                    End If

                    ' The node text is either the full path or just the file name, depending on
                    ' mnuFullFilePaths. Tag always keeps the full path, which the check handlers
                    ' test with Dir.
                    If mnuFullFilePaths.Checked = True Then
                        oNode.Nodes.Add(New TreeNode(myFiles(i), 1, 1))
                    Else
                        oNode.Nodes.Add(New TreeNode(Helper.getFileName(myFiles(i)), 1, 1))
                    End If
                    oNode.LastNode.Tag = myFiles(i)
                    oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                    oNode.LastNode.Checked = True

                    TreeView1.Sorted = bSortMusic
                    TreeView1.EndUpdate()
                End If
            Next 'myFiles

            ' When iCount is 0, oNode was never added to the tree.
            If iCount > 0 Then
                oNode.Text = DRAGDROP_TEXT & "  [" & iCount & " entries]"
            End If

            ' Refreshes the selected-track label to include the newly checked entries.
            Call UpdateCheckCounter()

            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Every drag is accepted as Move so that DragDrop runs; all filtering happens there.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles TreeView1.DragEnter
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Setting Checked inside this handler raises AfterCheck again. With bChecking set, those
    ''' nested calls skip straight to UpdateCheckCounter, which also does nothing while the flag is
    ''' set.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        Dim tnNext As TreeNode

        If Not bChecking Then

            bChecking = True ' This is a semaphore flag to ensure that we only come
            ' into this subroutine once, otherwise we end up with an infinite cycle,
            ' as we are constantly checking and unchecking nodes

            If e.Node.FullPath = e.Node.Text Then 'Main branch
                ' Checking or unchecking a top-level group passes that state to its children
                ' through CheckNodes.
                If e.Node.Checked Then
                    Call CheckNodes(e.Node, True)
                Else
                    Call CheckNodes(e.Node, False)
                End If

            Else

                ' Audio CD tracks are recognised when the first 8 characters of the parent's Tag
                ' equal AUDIOCD_TEXT. They have no file to test, so only their colour follows the
                ' check state.
                If Strings.Left(e.Node.Parent.Tag, 8) = AUDIOCD_TEXT Then

                    If e.Node.Checked Then
                        e.Node.ForeColor = Color.FromName(NodeSelectedColour)
                    Else
                        e.Node.ForeColor = Color.FromName(NodeUnselectedColour)
                    End If

                Else
                    ' Dir returns an empty string when the Tag path does not exist. Such a track
                    ' is forced unchecked and coloured red, and CountCheckedNodes removes red
                    ' nodes when mnuUnavailable is unchecked.
                    If Len(Dir(e.Node.Tag)) = 0 Then 'File no longer exists (has been deleted)

                        If e.Node.Checked Then
                            e.Node.Checked = False
                        End If

                        e.Node.ForeColor = Color.Red

                        Debug.WriteLine("File not found - '" & e.Node.Tag & "'")

                    Else
                        Debug.WriteLine("File - '" & e.Node.Tag & "'")

                        If e.Node.Checked Then
                            e.Node.ForeColor = Color.FromName(NodeSelectedColour)
                        Else
                            e.Node.ForeColor = Color.FromName(NodeUnselectedColour)
                        End If

                    End If
                End If
            End If

            ' Recomputes sNextPlay from the first top-level group, moving through sibling groups
            ' until GetNextNode returns a path.
            If TreeView1.Nodes.Count > 0 Then tnNext = TreeView1.Nodes(0)

            If Not tnNext Is Nothing Then
                ' sNextPlay stays empty if no group yields a path.
                sNextPlay = GetNextNode(tnNext, False, False)

                Do While Len(sNextPlay) = 0 And Not tnNext.NextNode Is Nothing
                    tnNext = tnNext.NextNode
                    sNextPlay = GetNextNode(tnNext, False, False)
                Loop
            End If

            ' The flag is released before UpdateCheckCounter, so the outer call refreshes the
            ' count while the nested calls skip it.
            bChecking = False
        End If
        Call UpdateCheckCounter()

    End Sub

    ''' <summary>
    ''' Toggles the check state of a track node and ignores top-level groups. The colour is set from
    ''' the state before the toggle; the toggle then raises AfterCheck, which recolours the node
    ''' from the new state. A track whose file is missing is unchecked and marked red instead of
    ''' being toggled.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TreeView1.DoubleClick

        If Not TreeView1.SelectedNode Is Nothing Then
            If TreeView1.SelectedNode.FullPath <> TreeView1.SelectedNode.Text Then
                Debug.WriteLine("TAG=" & TreeView1.SelectedNode.Tag)

                ' Uses the same AUDIOCD_TEXT prefix test on the parent's Tag as AfterCheck, so CD
                ' tracks skip the file check.
                If Strings.Left(TreeView1.SelectedNode.Parent.Tag, 8) = AUDIOCD_TEXT Then

                    If TreeView1.SelectedNode.Checked Then
                        TreeView1.SelectedNode.ForeColor = Color.FromName(NodeSelectedColour)
                    Else
                        TreeView1.SelectedNode.ForeColor = Color.FromName(NodeUnselectedColour)
                    End If

                    If TreeView1.SelectedNode.Checked Then
                        TreeView1.SelectedNode.Checked = False
                    Else
                        TreeView1.SelectedNode.Checked = True
                    End If

                Else
                    If Len(Dir(TreeView1.SelectedNode.Tag)) = 0 Then 'File no longer exists (has been deleted)

                        If TreeView1.SelectedNode.Checked Then
                            TreeView1.SelectedNode.Checked = False
                        End If

                        TreeView1.SelectedNode.ForeColor = Color.Red

                        Debug.WriteLine("File not found - '" & TreeView1.SelectedNode.Tag & "'")

                    Else
                        Debug.WriteLine("File - '" & TreeView1.SelectedNode.Tag & "'")

                        If TreeView1.SelectedNode.Checked Then
                            TreeView1.SelectedNode.ForeColor = Color.FromName(NodeSelectedColour)
                        Else
                            TreeView1.SelectedNode.ForeColor = Color.FromName(NodeUnselectedColour)
                        End If

                        If TreeView1.SelectedNode.Checked Then
                            TreeView1.SelectedNode.Checked = False
                        Else
                            TreeView1.SelectedNode.Checked = True
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Totals checked nodes from the first group onward. It is skipped while bChecking is set, but
    ''' bNextQueued is cleared on every call.
    ''' </summary>
    Private Sub UpdateCheckCounter()
        Dim tnNext As TreeNode

        If Not bChecking Then
            ' tnNext stays Nothing when the tree is empty, so the label keeps its previous text.
            If TreeView1.Nodes.Count > 0 Then tnNext = TreeView1.Nodes(0)

            If Not tnNext Is Nothing Then
                iChecked = CountCheckedNodes(tnNext)
                ' Walks the top-level groups as siblings and adds each group's subtree count;
                ' CountCheckedNodes may remove nodes along the way.
                Do While Not tnNext.NextNode Is Nothing
                    tnNext = tnNext.NextNode
                    iChecked = iChecked + CountCheckedNodes(tnNext)
                Loop
                ' The wording follows the count: 0 reads "No tracks selected", 1 is singular, and
                ' 3 reads "3 tracks selected".
                If iChecked = 0 Then
                    MusicSelector.Text = "  [  No tracks selected  ]"
                Else
                    If iChecked = 1 Then
                        MusicSelector.Text = "  [  1 track selected  ]"
                    Else
                        MusicSelector.Text = "  [  " & iChecked & " tracks selected  ]"
                    End If
                End If
            End If
        End If
        bNextQueued = False
    End Sub

    ''' <summary>
    ''' Counts rootNode and every descendant whose Checked is True, working depth-first. When
    ''' mnuUnavailable is unchecked it also removes red nodes and counts nothing for them, so
    ''' counting can change the tree. A checked group holding two checked tracks and one red track
    ''' returns 3 and loses the red track.
    ''' </summary>
    Private Function CountCheckedNodes(ByVal rootNode As TreeNode) As Integer
        Dim iCount As Integer = 0

        If rootNode Is Nothing Then
            Return 0
        Else
            ' Color.Red, as set by AfterCheck and DoubleClick, formats as "Color [Red]", which is
            ' what this string test matches.
            If Not mnuUnavailable.Checked And rootNode.ForeColor.ToString = "Color [Red]" Then 'File is no longer available and the option to remove such tracks is on
                rootNode.Remove()
                Return 0
            Else
                If rootNode.Checked Then
                    iCount = 1
                Else
                    iCount = 0
                End If

                ' The children are copied to an array before the loop, so removing a node does not
                ' alter the collection being walked. With no children the upper bound is -1 and
                ' the array is empty.
                Dim childNodes(rootNode.Nodes.Count - 1) As TreeNode
                rootNode.Nodes.CopyTo(childNodes, 0)

                Dim childNode As TreeNode
                For Each childNode In childNodes
                    If Not mnuUnavailable.Checked And childNode.ForeColor.ToString = "Color [Red]" Then 'File is no longer available and the option to remove such tracks is on
                        childNode.Remove()
                    Else
                        iCount += CountCheckedNodes(childNode) 'recursion
                    End If
                Next childNode
                Return iCount
            End If
        End If
    End Function

End Class
