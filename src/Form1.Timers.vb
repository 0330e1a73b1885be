' Drives a two-deck audio player from two form timers. Timer1 does the housekeeping on each tick:
' it counts down button highlights, animates the window icon, polls CD drives, passes recorded
' audio to its writer, loads a queued track into an empty deck and ramps the incoming deck's
' volume. For each playing deck, Timer1 either frees the deck at the end of its track or updates
' the position display and starts a crossfade near the end. Timer2 refreshes the visualisations,
' blinks the crossfade indicator and clears the fade flags of decks that Timer1 has freed. The two
' handlers share state through the deck handles, where zero means an empty deck, and through the
' fade, pause and queue flags.
#Region " Imports "

Imports Un4seen.Bass
Imports Un4seen.Bass.Misc
Imports Un4seen.Bass.AddOn.Fx
Imports Un4seen.Bass.AddOn.File
Imports Un4seen.Bass.AddOn.Mix
Imports Un4seen.Bass.AddOn.Wma
Imports Un4seen.Bass.AddOn.Midi
Imports System.Threading
Imports System
Imports System.Math
Imports System.Windows.Forms

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Constants "

#End Region

#Region " Variables "

#End Region

#Region " Variables BASSFX"

#End Region

#Region " Variables Record "

#End Region

#Region " Variables Timer "

    ''' <summary>
    ''' Shared scratch value: the drive index in the CD polling loop and the byte count returned by
    ''' each recording read.
    ''' </summary>
    Private l As Integer
    Private m As Integer
    Private s As Short
    ''' <summary>
    ''' Position in seconds of the deck being processed; both deck blocks reuse it within the same
    ''' tick.
    ''' </summary>
    Private sngPosition As Single
    ''' <summary>
    ''' Volume read back from the incoming deck during a fade, on the 0 to 100 scale that the fade
    ''' steps assume.
    ''' </summary>
    Private sngVolume As Single
    ''' <summary>
    ''' Elapsed share of each deck's track as a percentage; it is copied to the track bar only when
    ''' it lies between 0 and 100.
    ''' </summary>
    Private sngPercent1 As Single
    Private sngPercent2 As Single

#End Region

#Region " Timer1.Tick "

    ''' <summary>
    ''' The steps run in a fixed order, so a deck freed in the deck blocks near the end is seen as
    ''' empty by the idle and queue steps above them only on the next tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' cTimer1 counts ticks so that slower jobs can run on a fraction of them, such as every
        ' hundredth tick.
        cTimer1 += 1

        ' Timer for Rewind
        If iRewind1 > 0 Then
            ' Each counter holds the remaining ticks of a button highlight, and the colour is
            ' restored only on the tick it reaches zero. Rewind buttons return to the selected
            ' colour, the others to the unselected one.
            iRewind1 -= 1
            If iRewind1 = 0 Then
                btnRewind1.ForeColor = Drawing.Color.FromName(sColourSelected)
            End If
        End If
        If iRewind2 > 0 Then
            iRewind2 -= 1
            If iRewind2 = 0 Then
                btnRewind2.ForeColor = Drawing.Color.FromName(sColourSelected)
            End If
        End If
        If iApplause > 0 Then
            iApplause -= 1
            If iApplause = 0 Then
                btnApplause.ForeColor = Drawing.Color.FromName(sColourUnselected)
            End If
        End If
        If iCrowd > 0 Then
            iCrowd -= 1
            If iCrowd = 0 Then
                btnCrowd.ForeColor = Drawing.Color.FromName(sColourUnselected)
            End If
        End If
        ' One counter covers all eight scratch buttons, so they are reset together.
        If iScratch > 0 Then
            iScratch -= 1
            If iScratch = 0 Then
                btnScratch01.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch02.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch03.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch11.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch12.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch13.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch14.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnScratch15.ForeColor = Drawing.Color.FromName(sColourUnselected)
            End If
        End If
        If iSpeech > 0 Then
            iSpeech -= 1
            If iSpeech = 0 Then
                btnSpeech1.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnSpeech2.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnSpeech3.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnSpeech4.ForeColor = Drawing.Color.FromName(sColourUnselected)
                btnSpeech5.ForeColor = Drawing.Color.FromName(sColourUnselected)
            End If
        End If

        ' Icon animation and periodic checks run only while at least one deck is loaded and
        ' playback is not paused.
        If hDeck1 <> 0 Or hDeck2 <> 0 Then
            If bPaused <> True Then
                ' iIcon runs from 1 to 6 and wraps, so Icon1 is set on step 1 and Icon2 on step 4,
                ' each showing for three ticks per cycle.
                If iIcon = 1 Then Me.Icon = Me.Icon1
                If iIcon = 4 Then Me.Icon = Me.Icon2
                iIcon += 1
                If iIcon > 6 Then iIcon = 1

                ' On every hundredth playing tick the artwork is refreshed. A non-trial copy also
                ' rechecks the computer name, and on failure both timers stop, output stops,
                ' settings are saved and the program ends.
                If cTimer1 Mod 100 = 0 Then
                    FindArtwork("")
                    If bTrialVersion = False Then
                        If ValidComputerName() = False Then
                            Timer1.Enabled = False
                            Timer2.Enabled = False
                            Bass.BASS_Stop()
                            SaveINI()
                            MsgBox("This computer is not registered to use this program", MsgBoxStyle.Critical, Me.sTitle)
                            End
                        End If
                    End If
                End If
            Else
                ' When paused, or with both decks empty, the static icon is restored.
                Me.Icon = Me.Icon0
            End If
        Else
            Me.Icon = Me.Icon0
        End If

        ' With the audio CD menu checked, drives 0 to 9 are compared with their stored ready state
        ' on every tick whose count is not a multiple of ten. AddCD is called for any drive whose
        ' state differs.
        If mnuAudioCD.Checked = True Then
            If cTimer1 Mod 10 = 0 Then
                ' NULL
            Else
                For l = 0 To 9
                    If iCD(l) <> Bass.BASS_CD_IsReady(l) Then
                        AddCD(l)
                    End If
                Next l
            End If
        End If

        ' A trial copy ends after 15 plays, stopping the timers and output and saving settings
        ' before it exits.
        If nPlays >= 15 And bTrialVersion = True Then
            Timer1.Enabled = False
            Timer2.Enabled = False
            Bass.BASS_Stop()
            SaveINI()
            MsgBox("Trial has expired" & vbCrLf & vbCrLf & "www.product-site.example", MsgBoxStyle.Exclamation, Me.sTitle)
            End
        End If

        ' **************************************************
        ' recording
        ' **************************************************
        If bRecording = True Then
            ' Each checked format reads up to 98304 bytes of recorded data from hRecord into
            ' RecordingBuffer.
            If mnuMP3.Checked = True Then
                l = Bass.BASS_ChannelGetData(Me.hRecord, Me.RecordingBuffer(0), 98304)
            End If
            If mnuWMA.Checked = True Then
                l = Bass.BASS_ChannelGetData(Me.hRecord, Me.RecordingBuffer(0), 98304)
                If l > 0 Then
                    ' The l > 0 test skips empty reads and the -1 that BASS returns on error, so
                    ' only bytes actually read are written.
                    Bass.BASS_WMA_EncodeWrite(Me.wmaRecord, Me.RecordingBuffer, l)
                End If
            End If
            If mnuWAV.Checked = True Then
                l = Bass.BASS_ChannelGetData(Me.hRecord, Me.RecordingBuffer(0), 98304)
                If l > 0 Then
                    wavRecord.Write(Me.RecordingBuffer, l)
                End If
            End If
        End If

        ' An empty deck gets the unselected colours. Its caption, tag and BPM are cleared only
        ' when no track is queued, so a queued caption stays visible. Each property is compared
        ' before it is set, so unchanged controls are not touched on every tick.
        If hDeck1 = 0 Then
            If GroupBox1.ForeColor.ToString <> sColourUnselected Then GroupBox1.ForeColor = Drawing.Color.FromName(sColourUnselected)
            If Mp3Tag1.ForeColor.ToString <> sColourUnselected Then Mp3Tag1.ForeColor = Drawing.Color.FromName(sColourUnselected)
            If bNextQueued = False Then
                If GroupBox1.Text <> DECK1_TEXT Then GroupBox1.Text = DECK1_TEXT
                If Mp3Tag1.Text <> "" Then Mp3Tag1.Text = ""
                If BPM1.Visible = True Then BPM1.Visible = False
            End If
        End If
        If hDeck2 = 0 Then
            If GroupBox2.ForeColor.ToString <> sColourUnselected Then GroupBox2.ForeColor = Drawing.Color.FromName(sColourUnselected)
            If Mp3Tag2.ForeColor.ToString <> sColourUnselected Then Mp3Tag2.ForeColor = Drawing.Color.FromName(sColourUnselected)
            If bNextQueued = False Then
                If GroupBox2.Text <> DECK2_TEXT Then GroupBox2.Text = DECK2_TEXT
                If Mp3Tag2.Text <> "" Then Mp3Tag2.Text = ""
                If BPM2.Visible = True Then BPM2.Visible = False
            End If
        End If

        ' A pending track is loaded into the first empty deck, deck 1 before deck 2. bNextQueued
        ' is set only when FileInfo1 or FileInfo2 succeeds, so a failed load is retried on later
        ' ticks.
        If Len(sNextPlay) > 0 Then
            If hDeck1 = 0 And bNextQueued = False Then
                If FileInfo1(sNextPlay) Then
                    If GroupBox1.Text <> "[  Virtual Deck 1 - queued  ]" Then GroupBox1.Text = "[  Virtual Deck 1 - queued  ]"
                    bNextQueued = True
                End If
            ElseIf hDeck2 = 0 And bNextQueued = False Then
                If FileInfo2(sNextPlay) Then
                    If GroupBox2.Text <> "[  Virtual Deck 2 - queued  ]" Then GroupBox2.Text = "[  Virtual Deck 2 - queued  ]"
                    bNextQueued = True
                End If
            End If
        End If

        ' The fade flags are crossed: while deck 2 fades out, deck 1 is raised, and the reverse.
        ' The values -1 and -101 leave the frequency and pan unchanged.
        If bFadingOut2 = True Then
            Bass.BASS_ChannelGetAttributes(hDeck1, 0, sngVolume, 0)
            ' The step spreads 0 to 100 over the fader time. With a fader of 5 seconds and a 100
            ' ms interval the step is 100 / (5000 / 100) = 2, so a full fade takes 50 ticks. A
            ' step that would pass 100 is replaced by setting 100 exactly.
            If sngVolume <= 100 And Int(sngVolume) + CSng(100 / ((FaderValueBar.Value * 1000) / Timer1.Interval)) <= 100 Then
                Bass.BASS_ChannelSetAttributes(hDeck1, -1, sngVolume + CSng(100 / ((FaderValueBar.Value * 1000) / Timer1.Interval)), -101)
            ElseIf sngVolume < 100 Then
                Bass.BASS_ChannelSetAttributes(hDeck1, -1, 100, -101)
            End If
        End If
        If bFadingOut1 = True Then
            Bass.BASS_ChannelGetAttributes(hDeck2, 0, sngVolume, 0)
            If sngVolume <= 100 And Int(sngVolume) + CSng(100 / ((FaderValueBar.Value * 1000) / Timer1.Interval)) <= 100 Then
                Bass.BASS_ChannelSetAttributes(hDeck2, -1, sngVolume + CSng(100 / ((FaderValueBar.Value * 1000) / Timer1.Interval)), -101)
            ElseIf sngVolume < 100 Then
                Bass.BASS_ChannelSetAttributes(hDeck2, -1, 100, -101)
            End If
        End If

        ' A deck counts as finished when BASS reports it inactive or its position reaches the
        ' stored duration.
        If hDeck1 <> 0 And bPaused = False Then
            sngPosition = Helper.BASS_ChannelGetPositionSeconds(hDeck1)
            If Bass.BASS_ChannelIsActive(hDeck1) = 0 Or sngPosition >= lDuration1 Then
                ' Only effects flagged as applied are removed before the stream is stopped and
                ' freed.
                If bReverb1 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB)
                If bEcho11 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO)
                If bEcho12 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2)
                If bEcho13 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3)
                If bFlanger1 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER)
                If bChorus1 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS)
                If bPhaser1 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER)
                If bWah1 = True Then Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH)
                Bass.BASS_ChannelStop(hDeck1)
                Bass.BASS_StreamFree(hDeck1)
                GroupBox1.Text = DECK1_TEXT
                Mp3Tag1.Text = ""
                BPM1.Visible = False
                Start1.Text = ""
                End1.Text = ""
                TrackBar1.Value = 0
                ' Zeroing the handle marks the deck empty for both timers. Timer2 then clears
                ' bFadingOut1 and hides pbDeck1 on its next tick.
                hDeck1 = 0
                bCrossfading = False
                btnCrossFade.Cursor = Cursors.Hand
                btnRewind1.ForeColor = Drawing.Color.FromName(sColourUnselected)
                pbDeck1.Visible = False
                Visual1.Visible = True
                ' Any exception from hiding pb is swallowed so the rest of the deck reset always
                ' runs.
                Try
                    pb.Visible = False
                Catch
                End Try
                If mnuArtwork.Checked = True Then pArtwork.Visible = True
                Try
                    ' Image 1 of the list is shown after deck 1 ends and image 0 after deck 2
                    ' ends.
                    btnCrossFade.Image = ImageList1.Images(1)
                Catch ex As Exception
                End Try
            Else
                If sngPosition >= 0 Then
                    ' After the first 10 seconds of a track that is not fading out, the picture is
                    ' swapped for the visualisation.
                    If bFadingOut1 = False And sngPosition > 10 And pbDeck1.Visible = True Then
                        If pbDeck1.Visible = True Then pbDeck1.Visible = False
                        If Visual1.Visible = False Then Visual1.Visible = True
                    End If
                    ' At 50 seconds into a 200-second track this gives 25, and CInt rounds the
                    ' fraction for the track bar.
                    sngPercent1 = sngPosition * 100 / lDuration1
                    If sngPercent1 >= 0 And sngPercent1 <= 100 Then TrackBar1.Value = CInt(sngPercent1)
                    ' With sngPosition = 125.4 and lDuration1 = 200 this shows "2m05s" elapsed and
                    ' "1m15s" left, because Format rounds the seconds.
                    Start1.Text = Format(Int(sngPosition / 60.0), "###0") & "m" & Format(sngPosition Mod 60, "#00") & "s"
                    End1.Text = Format(Int((lDuration1 - sngPosition) / 60), "###0") & "m" & Format((lDuration1 - sngPosition) Mod 60, "#00") & "s"
                    If bFadingOut1 = False Then
                        ' Near the end the next track is fetched, and a crossfade starts only if
                        ' sNextPlay is then non-empty. With a 180-second track and a fader of 5,
                        ' this first happens at 174 seconds or later, since the margin is the
                        ' fader value plus one second.
                        If CDec(lDuration1 - sngPosition) <= FaderValueBar.Value + 1 Then
                            GetNextTrack(False, False)
                            If Len(sNextPlay) > 0 Then CrossFade_1_to_2()
                        Else
                            ' Inside the last FAINT_ADJUST seconds, a faint-sounding tick counts
                            ' toward lFaint1. With a threshold of one, the first faint tick
                            ' triggers the crossfade early.
                            If lDuration1 - sngPosition < FAINT_ADJUST Then
                                If Helper.SoundsFaint(hDeck1) Then lFaint1 += 1
                                Debug.WriteLine("lFaint1=" & lFaint1)
                                If lFaint1 >= 1 Then
                                    GetNextTrack(False, False)
                                    If Len(sNextPlay) > 0 Then CrossFade_1_to_2()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' This block mirrors the deck 1 block for deck 2, crossfading the other way. It uses its
        ' own fade flag, faint counter and crossfade image.
        If hDeck2 <> 0 And bPaused = False Then
            sngPosition = Helper.BASS_ChannelGetPositionSeconds(hDeck2)
            If Bass.BASS_ChannelIsActive(hDeck2) = 0 Or sngPosition >= lDuration2 Then
                If bReverb2 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB)
                If bEcho21 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO)
                If bEcho22 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2)
                If bEcho23 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3)
                If bFlanger2 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER)
                If bChorus2 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS)
                If bPhaser2 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER)
                If bWah2 = True Then Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH)
                Bass.BASS_ChannelStop(hDeck2)
                Bass.BASS_StreamFree(hDeck2)
                GroupBox2.Text = DECK2_TEXT
                Mp3Tag2.Text = ""
                BPM2.Visible = False
                Start2.Text = ""
                End2.Text = ""
                TrackBar2.Value = 0
                hDeck2 = 0
                bCrossfading = False
                btnCrossFade.Cursor = Cursors.Hand
                btnRewind2.ForeColor = Drawing.Color.FromName(sColourUnselected)
                pbDeck2.Visible = False
                Visual2.Visible = True
                Try
                    pb.Visible = False
                Catch
                End Try
                If mnuArtwork.Checked = True Then pArtwork.Visible = True
                Try
                    btnCrossFade.Image = ImageList1.Images(0)
                Catch ex As Exception
                End Try
            Else
                If sngPosition >= 0 Then
                    If bFadingOut2 = False And sngPosition > 10 And pbDeck2.Visible = True Then
                        If pbDeck2.Visible = True Then pbDeck2.Visible = False
                        If Visual2.Visible = False Then Visual2.Visible = True
                    End If
                    sngPercent2 = sngPosition * 100 / lDuration2
                    If sngPercent2 >= 0 And sngPercent2 <= 100 Then TrackBar2.Value = CInt(sngPercent2)
                    Start2.Text = Format(Int(sngPosition / 60.0), "###0") & "m" & Format(sngPosition Mod 60, "#00") & "s"
                    End2.Text = Format(Int((lDuration2 - sngPosition) / 60), "###0") & "m" & Format((lDuration2 - sngPosition) Mod 60, "#00") & "s"
                    If bFadingOut2 = False Then
                        If CDec(lDuration2 - sngPosition) <= FaderValueBar.Value + 1 Then
                            GetNextTrack(False, False)
                            If Len(sNextPlay) > 0 Then CrossFade_2_to_1()
                        Else
                            If lDuration2 - sngPosition < FAINT_ADJUST Then
                                If Helper.SoundsFaint(hDeck2) Then lFaint2 += 1
                                Debug.WriteLine("lFaint2=" & lFaint2)
                                If lFaint2 >= 1 Then
                                    GetNextTrack(False, False)
                                    If Len(sNextPlay) > 0 Then CrossFade_2_to_1()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' While paused, the visualisations and indicators are left as they are.
        If Me.bPaused = True Then
        Else
            VisualDisplay1()
            VisualDisplay2()
            If bCrossfading = True Then
                ' During a crossfade the indicator blinks by toggling its visibility each tick,
                ' and iFadeImageCount counts the toggles. Afterwards its text is cleared and it is
                ' left visible.
                currentSound.Visible = Not (currentSound.Visible)
                iFadeImageCount += 1
            Else
                If currentSound.Text <> "" Then
                    currentSound.Text = ""
                    currentSound.Visible = True
                End If
            End If
            ' Fade flags are cleared here once Timer1 has freed a deck, so a fade stops when its
            ' outgoing deck empties.
            If hDeck1 = 0 Then
                bFadingOut1 = False
                If pbDeck1.Visible = True Then
                    pbDeck1.Visible = False
                End If
            End If
            If hDeck2 = 0 Then
                bFadingOut2 = False
                If pbDeck2.Visible = True Then
                    pbDeck2.Visible = False
                End If
            End If
            ' With both decks empty the window caption returns to the plain title.
            If hDeck1 = 0 And hDeck2 = 0 Then
                If Me.Text <> Me.sTitle Then
                    Me.Text = Me.sTitle
                End If
            End If
        End If

    End Sub

#End Region

#Region " Windows Designer Generated Code "

#End Region

End Class
