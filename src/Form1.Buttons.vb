' Event handlers for a two-deck player form. They import playlists from the Windows Media Player
' library into TreeView1, choose a recording output file and its format, restart or jump near the
' end of either deck, and fire sound effects (rewind, applause, crowd, scratch, vinyl hiss,
' speech) on their own BASS streams. The handlers share form-level state: deck handles
' hDeck1/hDeck2 with their file names sNameFull1/2 and durations lDuration1/2, one handle per
' effect, and counters such as iRewind1, iApplause, iScratch, iSpeech and iRemix, which these
' handlers only assign. Effect streams are stopped and freed before their handle is reused, so
' each effect holds at most one live stream.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub mnuImportWMP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuImportWMP.Click

        ' A new Media Player automation object is created on each click, and its whole media
        ' collection is read through getAll.
        Dim player As WMPLib.WindowsMediaPlayer = New WMPLib.WindowsMediaPlayerClass
        Dim media As WMPLib.IWMPMedia

        AppendLog("mnuImportWMP_Click()")
        Cursor.Current = Cursors.WaitCursor
        TreeView1.CollapseAll()
        ' getAll returns every library item, songs included, so the loop below filters for
        ' playlists itself.
        Dim mediaList As WMPLib.IWMPPlaylist = player.mediaCollection.getAll()
        ' Removes an earlier node tagged WMP_TEXT, if there is one, before the collection is
        ' walked.
        SearchTree(WMP_TEXT, True)
        ' The wait cursor is set again because SearchTree resets Cursor.Current to Default when it
        ' finds no match.
        Cursor.Current = Cursors.WaitCursor
        Dim oNode As New TreeNode(WMP_TEXT, 0, 0)
        oNode.ForeColor = System.Drawing.Color.FromName(NodeUnselectedColour)
        oNode.Tag = WMP_TEXT
        For k As Integer = 0 To (mediaList.count - 1)
            ' Get the file at index k.
            media = mediaList.Item(k)
            ' An item counts as a playlist if either of two attribute atoms reads "playlist". VB's
            ' Or does not short-circuit, so both atoms are always read.
            If media.getItemInfoByAtom(53) = "playlist" Or media.getItemInfoByAtom(26) = "playlist" Then
                ' Only playlists whose source URL contains ".wpl" in any letter case are imported.
                ' The test is a substring match, so the extension does not have to come at the
                ' end.
                If InStr(LCase(media.sourceURL), ".wpl") > 0 Then
                    ' SearchTree with del False only checks whether a root node is already tagged
                    ' with this URL, so a playlist is never imported twice in one pass or across
                    ' passes.
                    If SearchTree(media.sourceURL, False) = True Then
                        'Playlist already in list
                        Cursor.Current = Cursors.WaitCursor
                    Else
                        ' The wait cursor is set again for the same reason as above: SearchTree
                        ' has just returned False and reset the cursor to Default.
                        Cursor.Current = Cursors.WaitCursor
                        AddWPL(media.sourceURL, False, True)
                        Cursor.Current = Cursors.WaitCursor
                    End If
                End If
            Else
                'nop
            End If
        Next k
        ' The cursor is only restored here after the whole collection has been walked. With an
        ' empty collection the loop body never runs.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Picks the MP3 output path for recording. Its MP3, WMA and WAV siblings differ only in
    ''' filter, captions and which menu item ends up checked.
    ''' </summary>
    Private Sub mnuMP3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMP3.Click

        Dim dlg1 As New OpenFileDialog
        ' No output file may be chosen while a recording runs, so the dialog is not even shown.
        If bRecording Then
            MsgBox("A recording is in progress", MsgBoxStyle.Exclamation, sTitle)
            Exit Sub
        Else
            ' CheckFileExists is False so that a new, not-yet-existing file name can be typed as
            ' the target.
            dlg1.CheckFileExists = False
            dlg1.CheckPathExists = True
            dlg1.ShowReadOnly = False
            dlg1.FilterIndex = 1
            dlg1.Filter = "MP3 file (*.mp3) |*.mp3"
            dlg1.Title = "Select an MP3 file for output"
            ' Multiselect is on, but only FileName, the first selected file, is read below.
            dlg1.Multiselect = True
            dlg1.RestoreDirectory = True
            ' On Cancel, sRecordFile keeps whatever path was set earlier, and the menu caption is
            ' left unchanged.
            If dlg1.ShowDialog = DialogResult.OK Then
                sRecordFile = dlg1.FileName
                If Len(sRecordFile) > 0 Then
                    mnuMP3.Text = "MP3 - " & sRecordFile
                Else
                    mnuMP3.Text = "MP3"
                End If
            End If
            ' This test also runs after Cancel. If any earlier path exists, recording is enabled
            ' and MP3 becomes the checked format while the old path is kept. For example,
            ' cancelling here after a WAV file was chosen leaves the WAV path with MP3 checked.
            If Len(sRecordFile) > 0 Then
                btnRecord.Enabled = True
                ' Exactly one of the three format items stays checked whenever a path is set.
                mnuMP3.Checked = True
                mnuWAV.Checked = False
                mnuWMA.Checked = False
            End If
        End If

    End Sub

    Private Sub mnuWMA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWMA.Click

        ' Same flow as mnuMP3_Click, for WMA output.
        Dim dlg1 As New OpenFileDialog
        If bRecording Then
            MsgBox("A recording is in progress", MsgBoxStyle.Exclamation, sTitle)
            Exit Sub
        Else
            dlg1.CheckFileExists = False
            dlg1.CheckPathExists = True
            dlg1.ShowReadOnly = False
            dlg1.FilterIndex = 1
            dlg1.Filter = "WMA file (*.wma) |*.wma"
            dlg1.Title = "Select a WMA file for output"
            dlg1.Multiselect = True
            dlg1.RestoreDirectory = True
            If dlg1.ShowDialog = DialogResult.OK Then
                sRecordFile = dlg1.FileName
                If Len(sRecordFile) > 0 Then
                    mnuWMA.Text = "WMA - " & sRecordFile
                Else
                    mnuWMA.Text = "WMA"
                End If
            End If
            ' As in the MP3 handler, a previously chosen path also enables recording and moves the
            ' check to WMA after Cancel.
            If Len(sRecordFile) > 0 Then
                btnRecord.Enabled = True
                mnuWMA.Checked = True
                mnuMP3.Checked = False
                mnuWAV.Checked = False
            End If
        End If

    End Sub

    Private Sub mnuWAV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWAV.Click

        ' Same flow as mnuMP3_Click, for WAV output.
        Dim dlg1 As New OpenFileDialog
        If bRecording Then
            MsgBox("A recording is in progress", MsgBoxStyle.Exclamation, sTitle)
            Exit Sub
        Else
            dlg1.CheckFileExists = False
            dlg1.CheckPathExists = True
            dlg1.ShowReadOnly = False
            dlg1.FilterIndex = 1
            dlg1.Filter = "WAV file (*.wav) |*.wav"
            dlg1.Title = "Select a WAV file for output"
            dlg1.Multiselect = True
            dlg1.RestoreDirectory = True
            If dlg1.ShowDialog = DialogResult.OK Then
                sRecordFile = dlg1.FileName
                If Len(sRecordFile) > 0 Then
                    mnuWAV.Text = "WAV - " & sRecordFile
                Else
                    mnuWAV.Text = "WAV"
                End If
            End If
            ' As in the MP3 handler, a previously chosen path also enables recording and moves the
            ' check to WAV after Cancel.
            If Len(sRecordFile) > 0 Then
                btnRecord.Enabled = True
                mnuWAV.Checked = True
                mnuMP3.Checked = False
                mnuWMA.Checked = False
            End If
        End If

    End Sub

    Private Sub btnRestart1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRestart1.Click

        ' A 2000 ms slide is started on the current deck-1 stream before its handle is replaced by
        ' a fresh stream of the same file.
        Bass.BASS_ChannelSlideAttributes(hDeck1, -1, -2, -101, 2000)
        ' A new stream of sNameFull1 is opened and plays from the beginning, so the track restarts
        ' at position zero.
        hDeck1 = Bass.BASS_StreamCreateFile(0, sNameFull1, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck1, 0)
    End Sub

    Private Sub btnRestart2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRestart2.Click

        ' Deck-2 counterpart of btnRestart1_Click, using hDeck2 and sNameFull2.
        Bass.BASS_ChannelSlideAttributes(hDeck2, -1, -2, -101, 2000)
        hDeck2 = Bass.BASS_StreamCreateFile(0, sNameFull2, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck2, 0)
    End Sub

    Private Sub btnEnd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd1.Click

        ' The deck is reopened as in the restart handler, then moved close to its end.
        Bass.BASS_ChannelSlideAttributes(hDeck1, -1, -2, -101, 2000)
        hDeck1 = Bass.BASS_StreamCreateFile(0, sNameFull1, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck1, 0)
        ' The target position in seconds is the duration minus the fader value minus 20, converted
        ' to bytes for this stream. For example, lDuration1 = 240 and FaderValueBar.Value = 10
        ' give 240 - 10 - 20 = 210 s, which leaves the fader time plus 20 s to play.
        Bass.BASS_ChannelSetPosition(hDeck1, _
                Bass.BASS_ChannelSeconds2Bytes( _
                    hDeck1, _
                    lDuration1 - FaderValueBar.Value - 20 _
                    ) _
                )
    End Sub

    Private Sub btnEnd2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd2.Click

        ' Deck-2 counterpart of btnEnd1_Click, using lDuration2 for the position.
        Bass.BASS_ChannelSlideAttributes(hDeck2, -1, -2, -101, 2000)
        hDeck2 = Bass.BASS_StreamCreateFile(0, sNameFull2, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck2, 0)
        Bass.BASS_ChannelSetPosition(hDeck2, _
                Bass.BASS_ChannelSeconds2Bytes( _
                    hDeck2, _
                    lDuration2 - FaderValueBar.Value - 20 _
                    ) _
                )

    End Sub

    Private Sub btnRewind1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRewind1.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\Rewind.mp3"

        ' There is nothing to rewind when deck 1 is not playing, and a crossfade in progress
        ' blocks the effect.
        If Bass.BASS_ChannelIsActive(hDeck1) = 0 Then
            Exit Sub
        End If
        If bCrossfading Then
            Exit Sub
        End If
        ' The slide on the deck is started before the check on the rewind loop. A press while the
        ' rewind sound is still active therefore still starts a slide on the deck and then
        ' returns.
        Bass.BASS_ChannelSlideAttributes(hDeck1, -1, -2, -101, 2000)
        If Bass.BASS_ChannelIsActive(hRewind1) Then
            'Loop is already playing
            Exit Sub
        End If
        btnRewind1.ForeColor = System.Drawing.Color.FromName("Red")
        ' The previous rewind stream is stopped and freed before the handle is overwritten, so at
        ' most one rewind stream exists.
        Bass.BASS_ChannelStop(hRewind1)
        Bass.BASS_StreamFree(hRewind1)
        hRewind1 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hRewind1, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hRewind1, 0)
        ' iRewind1 is set to 5 each time the rewind sound starts.
        iRewind1 = 5
        ' After the rewind sound starts, deck 1 is reopened from sNameFull1 and plays from the
        ' start.
        hDeck1 = Bass.BASS_StreamCreateFile(0, sNameFull1, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck1, 0)


    End Sub

    Private Sub btnRewind2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRewind2.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\Rewind.mp3"

        If Bass.BASS_ChannelIsActive(hDeck2) = 0 Then
            Exit Sub
        End If
        If bCrossfading Then
            Exit Sub
        End If
        Bass.BASS_ChannelSlideAttributes(hDeck2, -1, -2, -101, 2000)
        If Bass.BASS_ChannelIsActive(hRewind2) Then
            'Loop is already playing
            Exit Sub
        End If
        btnRewind2.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hRewind2)
        Bass.BASS_StreamFree(hRewind2)
        hRewind2 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hRewind2, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hRewind2, 0)
        iRewind2 = 5
        hDeck2 = Bass.BASS_StreamCreateFile(0, sNameFull2, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelPlay(hDeck2, 0)

    End Sub

    Private Sub btnApplause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApplause.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\Applause.mp3"

        ' The button toggles: a second press while applause is active fades it over 1000 ms and
        ' restores the button colour instead of restarting it.
        If Bass.BASS_ChannelIsActive(hApplause) Then
            Bass.BASS_ChannelSlideAttributes(hApplause, -1, -2, -101, 1000)
            btnApplause.ForeColor = System.Drawing.Color.FromName(sColourUnselected)
            Exit Sub
        End If
        btnApplause.ForeColor = System.Drawing.Color.FromName("Red")
        ' Stop and free come before the handle is replaced, so repeated presses do not stack
        ' applause streams.
        Bass.BASS_ChannelStop(hApplause)
        Bass.BASS_StreamFree(hApplause)
        hApplause = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hApplause, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hApplause, 0)
        ' The counter is set to 50 at every start. Crowd below uses the same value.
        iApplause = 50
    End Sub

    Private Sub btnCrowd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCrowd.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\Crowd.mp3"

        ' Same toggle pattern as the applause button, for the crowd loop.
        If Bass.BASS_ChannelIsActive(hCrowd) Then
            Bass.BASS_ChannelSlideAttributes(hCrowd, -1, -2, -101, 1000)
            btnCrowd.ForeColor = System.Drawing.Color.FromName(sColourUnselected)
            Exit Sub
        End If
        btnCrowd.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hCrowd)
        Bass.BASS_StreamFree(hCrowd)
        hCrowd = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hCrowd, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hCrowd, 0)
        iCrowd = 50

    End Sub

    Private Sub btnScratch01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch01.Click

        ' The scratch streams are not created here, so hScratch01 must already hold a loaded
        ' stream. The restart flag 1 replays it from the beginning on every click, even mid-play.
        iScratch = 2
        btnScratch01.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch01, 1)

    End Sub

    Private Sub btnScratch02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch02.Click

        ' Scratch buttons 0x set iScratch to 2, and buttons 1x set it to 10.
        iScratch = 2
        btnScratch02.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch02, 1)

    End Sub

    Private Sub btnScratch03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch03.Click

        iScratch = 2
        btnScratch03.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch03, 1)

    End Sub

    Private Sub btnScratch11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch11.Click

        ' Same as the 0x scratch buttons, but with iScratch set to 10.
        iScratch = 10
        btnScratch11.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch11, 1)

    End Sub

    Private Sub btnScratch12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch12.Click

        iScratch = 10
        btnScratch12.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch12, 1)

    End Sub

    Private Sub btnScratch13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch13.Click

        iScratch = 10
        btnScratch13.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch13, 1)

    End Sub

    Private Sub btnScratch14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch14.Click

        iScratch = 10
        btnScratch14.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch14, 1)

    End Sub

    Private Sub btnScratch15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScratch15.Click

        iScratch = 10
        btnScratch15.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelPlay(hScratch15, 1)
    End Sub

    Private Sub btnVinylHiss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVinylHiss.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\VinylHiss.mp3"

        ' Unlike applause and crowd, an active hiss is stopped at once rather than faded.
        If Bass.BASS_ChannelIsActive(hVinyl) Then
            Bass.BASS_ChannelStop(hVinyl)
            btnVinylHiss.ForeColor = System.Drawing.Color.FromName(sColourUnselected)
            Exit Sub
        End If
        btnVinylHiss.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hVinyl)
        Bass.BASS_StreamFree(hVinyl)
        ' This stream is created with flag value 4 instead of MP3STREAM_ADJUST, unlike the other
        ' effect streams.
        hVinyl = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, 4)
        Bass.BASS_ChannelSetAttributes(hVinyl, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hVinyl, 0)
    End Sub

    Private Sub btnSpeech1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeech1.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Speech\Areight.mp3"

        ' iSpeech is reset to 10 before the activity check, so pressing again during playback
        ' refreshes the counter without restarting the clip.
        iSpeech = 10
        ' A clip that is still playing is left alone. Only an idle clip is reopened and played.
        If Bass.BASS_ChannelIsActive(hSpeech1) Then
            Exit Sub
        End If
        btnSpeech1.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hSpeech1)
        Bass.BASS_StreamFree(hSpeech1)
        hSpeech1 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hSpeech1, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hSpeech1, 0)

    End Sub

    Private Sub btnSpeech2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeech2.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Speech\Dance, While The Record Spins.mp3"

        iSpeech = 10
        If Bass.BASS_ChannelIsActive(hSpeech2) Then
            Exit Sub
        End If
        btnSpeech2.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hSpeech2)
        Bass.BASS_StreamFree(hSpeech2)
        hSpeech2 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hSpeech2, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hSpeech2, 0)

    End Sub

    Private Sub btnSpeech3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeech3.Click

        'Get filename from subfolder
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Speech\I Wanna See How Good You Can Do Your Thing.mp3"

        iSpeech = 10
        If Bass.BASS_ChannelIsActive(hSpeech3) Then
            Exit Sub
        End If
        btnSpeech3.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hSpeech3)
        Bass.BASS_StreamFree(hSpeech3)
        hSpeech3 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hSpeech3, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hSpeech3, 0)

    End Sub

    Private Sub btnSpeech4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeech4.Click

        ' Same pattern as btnSpeech1_Click with a different clip.
        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Speech\Yo, Gimme Something To Dance To.mp3"

        iSpeech = 10
        If Bass.BASS_ChannelIsActive(hSpeech4) Then
            Exit Sub
        End If
        btnSpeech4.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hSpeech4)
        Bass.BASS_StreamFree(hSpeech4)
        hSpeech4 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hSpeech4, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hSpeech4, 0)

    End Sub

    Private Sub btnSpeech5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeech5.Click

        Static sFile As String = AppDomain.CurrentDomain.BaseDirectory & "Speech\You Don't Stop.mp3"

        iSpeech = 10
        If Bass.BASS_ChannelIsActive(hSpeech5) Then
            Exit Sub
        End If
        btnSpeech5.ForeColor = System.Drawing.Color.FromName("Red")
        Bass.BASS_ChannelStop(hSpeech5)
        Bass.BASS_StreamFree(hSpeech5)
        hSpeech5 = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, MP3STREAM_ADJUST)
        Bass.BASS_ChannelSetAttributes(hSpeech5, -1, SOUND_VOLUME, -101)
        Bass.BASS_ChannelPlay(hSpeech5, 0)

    End Sub

    Private Sub trkVolume_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkVolume.Scroll
        'bass_SetVolume(%)
        'Use bass_SetVolume(100) for max volume or 
        'bass_SetVolume(0) for no volume
        Bass.BASS_SetVolume(trkVolume.Value)
    End Sub

    ''' <summary>
    ''' Searches only the root level, from the first root. Each Tag is compared with f, ignoring
    ''' case, and children are not searched. Returns True at the first match. With del, that node
    ''' is removed, the counter updated and the next track chosen.
    ''' </summary>
    Private Function SearchTree(ByVal f As String, ByVal del As Boolean) As Boolean

        Dim bFound As Boolean = False
        ' t starts as Nothing and stays so when the tree has no nodes. The function then returns
        ' False.
        Dim t As TreeNode

        Cursor.Current = Cursors.WaitCursor
        SearchTree = False
        If TreeView1.Nodes.Count > 0 Then t = TreeView1.Nodes(0)
        If Not t Is Nothing Then
            ' Only the match is removed. Any later root nodes with the same tag stay, since the
            ' search exits right after the first hit.
            If LCase(t.Tag) = LCase(f) Then
                SearchTree = True
                If del Then
                    t.Remove()
                    ' After a removal, the check counter is refreshed and the next track is picked
                    ' again, because the removed node may have held the current or checked tracks.
                    UpdateCheckCounter()
                    GetNextTrack(False, False)
                End If
                ' The early exit on a match skips the cursor reset at the end, so the caller's
                ' wait cursor stays in place.
                Exit Function
            Else
                ' NextNode walks siblings only, so nested nodes are never compared.
                Do Until t.NextNode Is Nothing
                    t = t.NextNode
                    If LCase(t.Tag) = LCase(f) Then
                        SearchTree = True
                        If del Then
                            t.Remove()
                            UpdateCheckCounter()
                            GetNextTrack(False, False)
                        End If
                        Exit Function
                    End If
                Loop
            End If
        End If

        ' This line is reached only when nothing matched.
        Cursor.Current = Cursors.Default
    End Function

    Private Sub btnRemix11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix11.Click

        ' Each press flips the flag. Turning off only greys this button and leaves iRemix as it
        ' was.
        bRemix11 = Not bRemix11
        If Not bRemix11 Then
            btnRemix11.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        ' Buttons 11, 12 and 13 form one exclusive group that sets iRemix to 7, 10 or 13.
        ' Switching one on switches off the other two in its group.
        iRemix = 7
        btnRemix11.ForeColor = System.Drawing.Color.FromName("Red")
        btnRemix12.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix13.ForeColor = System.Drawing.Color.FromName("Black")
        bRemix12 = False
        bRemix13 = False

    End Sub

    Private Sub btnRemix12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix12.Click

        bRemix12 = Not bRemix12
        If Not bRemix12 Then
            btnRemix12.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        iRemix = 10
        btnRemix11.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix12.ForeColor = System.Drawing.Color.FromName("Red")
        btnRemix13.ForeColor = System.Drawing.Color.FromName("Black")
        bRemix11 = False
        bRemix13 = False

    End Sub

    Private Sub btnRemix13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix13.Click

        bRemix13 = Not bRemix13
        If Not bRemix13 Then
            btnRemix13.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        iRemix = 13
        btnRemix11.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix12.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix13.ForeColor = System.Drawing.Color.FromName("Red")
        bRemix11 = False
        bRemix12 = False

    End Sub

    Private Sub btnRemix21_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix21.Click

        bRemix21 = Not bRemix21
        If Not bRemix21 Then
            btnRemix21.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        ' Group 2x shares iRemix with group 1x. Whichever group's button was turned on last
        ' decides its value.
        iRemix = 7
        btnRemix21.ForeColor = System.Drawing.Color.FromName("Red")
        btnRemix22.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix23.ForeColor = System.Drawing.Color.FromName("Black")
        bRemix22 = False
        bRemix23 = False

    End Sub

    Private Sub btnRemix22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix22.Click

        bRemix22 = Not bRemix22
        If Not bRemix22 Then
            btnRemix22.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        iRemix = 10
        btnRemix21.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix22.ForeColor = System.Drawing.Color.FromName("Red")
        btnRemix23.ForeColor = System.Drawing.Color.FromName("Black")
        bRemix21 = False
        bRemix23 = False

    End Sub

    Private Sub btnRemix23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemix23.Click

        bRemix23 = Not bRemix23
        If Not bRemix23 Then
            btnRemix23.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        iRemix = 13
        btnRemix21.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix22.ForeColor = System.Drawing.Color.FromName("Black")
        btnRemix23.ForeColor = System.Drawing.Color.FromName("Red")
        bRemix21 = False
        bRemix22 = False

    End Sub

    Private Sub btnReverb1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReverb1.Click

        ' Each press toggles reverb on deck 1. Turning off removes the reverb DSP from the current
        ' hDeck1.
        bReverb1 = Not bReverb1
        If Not bReverb1 Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB)
            btnReverb1.ForeColor = System.Drawing.Color.FromName("Black")
            Exit Sub
        End If
        ' The DSP is attached only when a deck-1 stream handle exists (non-zero). The button still
        ' turns red, so the flag can read on while no DSP is attached.
        If hDeck1 Then
            Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB, EFFECT_PRIORITY)
        End If
        btnReverb1.ForeColor = System.Drawing.Color.FromName("Red")

    End Sub

End Class
