' Plays the application's sound effects through the BASS audio library and handles the main menu
' commands. PlaySound picks an MP3 from the Sounds folder under the application base directory. In
' auto mode it steps round-robin through 25 sound menu items; otherwise it uses whichever item is
' checked. It keeps its stream handle in a Static variable between calls. The menu handlers toggle
' their own check marks and then call shared form routines or relabel the root nodes of TreeView1,
' whose Tag holds the full path or source marker and whose Text is rebuilt from it with a
' child-count suffix.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports WMPLib
Imports Un4seen.Bass
Imports WMFSDKWrapper
Imports WMFSDKWrapper.constants_enums
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts one sound effect unless the previous one is still playing, so effects never overlap
    ''' or cut each other off. The chosen menu item's Text doubles as the file name, so renaming a
    ''' menu item changes which file is loaded.
    ''' </summary>
    Sub PlaySound()
        Dim sFile As String = ""
        ' Static keeps the last BASS stream handle alive across calls; it starts at 0, so the
        ' first call's activity check, stop and free run against handle 0.
        Static sample As Integer = 0

        ' BASS reports a channel as stopped with value 0, so any other state (playing, stalled,
        ' paused) makes this call return at once without advancing iSound or touching the menu.
        If Bass.BASS_ChannelIsActive(sample) Then Exit Sub
        ' Stops and releases the previous stream before a new handle is stored in sample, so the
        ' old handle is not left allocated.
        Bass.BASS_ChannelStop(sample)
        Bass.BASS_StreamFree(sample)

        ' Auto mode advances to the next sound on every call and moves the check mark to it, so
        ' the menu always shows which sound played last.
        If mnuSoundAuto.Checked Then
            iSound += 1
            ' Wraps the counter back to 1. For example, with maxSound = 5 and iSound = 5, the
            ' increment gives 6, which resets to 1. Only values 1 to 25 have a Case below, so a
            ' counter outside that range leaves sFile empty and nothing plays.
            If iSound > maxSound Then iSound = 1

            ' Called before the chosen item is checked below, so the check mark ends up only on
            ' the new sound.
            UncheckSounds(0)

            ' Each Case builds the path as BaseDirectory + "Sounds\" + menu text + ".mp3", checks
            ' that item and shows its name in currentSound.
            Select Case iSound
                Case 1
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound01.Text & ".mp3"
                    mnuSound01.Checked = True
                    currentSound.Text = mnuSound01.Text
                Case 2
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound02.Text & ".mp3"
                    mnuSound02.Checked = True
                    currentSound.Text = mnuSound02.Text
                Case 3
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound03.Text & ".mp3"
                    mnuSound03.Checked = True
                    currentSound.Text = mnuSound03.Text
                Case 4
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound04.Text & ".mp3"
                    mnuSound04.Checked = True
                    currentSound.Text = mnuSound04.Text
                Case 5
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound05.Text & ".mp3"
                    mnuSound05.Checked = True
                    currentSound.Text = mnuSound05.Text
                Case 6
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound06.Text & ".mp3"
                    mnuSound06.Checked = True
                    currentSound.Text = mnuSound06.Text
                Case 7
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound07.Text & ".mp3"
                    mnuSound07.Checked = True
                    currentSound.Text = mnuSound07.Text
                Case 8
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound08.Text & ".mp3"
                    mnuSound08.Checked = True
                    currentSound.Text = mnuSound08.Text
                Case 9
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound09.Text & ".mp3"
                    mnuSound09.Checked = True
                    currentSound.Text = mnuSound09.Text
                Case 10
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound10.Text & ".mp3"
                    mnuSound10.Checked = True
                    currentSound.Text = mnuSound10.Text
                Case 11
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound11.Text & ".mp3"
                    mnuSound11.Checked = True
                    currentSound.Text = mnuSound11.Text
                Case 12
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound12.Text & ".mp3"
                    mnuSound12.Checked = True
                    currentSound.Text = mnuSound12.Text
                Case 13
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound13.Text & ".mp3"
                    mnuSound13.Checked = True
                    currentSound.Text = mnuSound13.Text
                Case 14
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound14.Text & ".mp3"
                    mnuSound14.Checked = True
                    currentSound.Text = mnuSound14.Text
                Case 15
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound15.Text & ".mp3"
                    mnuSound15.Checked = True
                    currentSound.Text = mnuSound15.Text
                Case 16
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound16.Text & ".mp3"
                    mnuSound16.Checked = True
                    currentSound.Text = mnuSound16.Text
                Case 17
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound17.Text & ".mp3"
                    mnuSound17.Checked = True
                    currentSound.Text = mnuSound17.Text
                Case 18
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound18.Text & ".mp3"
                    mnuSound18.Checked = True
                    currentSound.Text = mnuSound18.Text
                Case 19
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound19.Text & ".mp3"
                    mnuSound19.Checked = True
                    currentSound.Text = mnuSound19.Text
                Case 20
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound20.Text & ".mp3"
                    mnuSound20.Checked = True
                    currentSound.Text = mnuSound20.Text
                Case 21
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound21.Text & ".mp3"
                    mnuSound21.Checked = True
                    currentSound.Text = mnuSound21.Text
                Case 22
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound22.Text & ".mp3"
                    mnuSound22.Checked = True
                    currentSound.Text = mnuSound22.Text
                Case 23
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound23.Text & ".mp3"
                    mnuSound23.Checked = True
                    currentSound.Text = mnuSound23.Text
                Case 24
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound24.Text & ".mp3"
                    mnuSound24.Checked = True
                    currentSound.Text = mnuSound24.Text
                Case 25
                    sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound25.Text & ".mp3"
                    mnuSound25.Checked = True
                    currentSound.Text = mnuSound25.Text
            End Select
        Else
            ' Manual mode: every item is tested in order and each checked one overwrites sFile, so
            ' if several are checked the highest-numbered one wins. If none is checked, sFile
            ' stays empty, currentSound keeps its old text and nothing plays.
            sFile = ""
            If mnuSound01.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound01.Text & ".mp3"
                currentSound.Text = mnuSound01.Text
            End If
            If mnuSound02.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound02.Text & ".mp3"
                currentSound.Text = mnuSound02.Text
            End If
            If mnuSound03.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound03.Text & ".mp3"
                currentSound.Text = mnuSound03.Text
            End If
            If mnuSound04.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound04.Text & ".mp3"
                currentSound.Text = mnuSound04.Text
            End If
            If mnuSound05.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound05.Text & ".mp3"
                currentSound.Text = mnuSound05.Text
            End If
            If mnuSound06.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound06.Text & ".mp3"
                currentSound.Text = mnuSound06.Text
            End If
            If mnuSound07.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound07.Text & ".mp3"
                currentSound.Text = mnuSound07.Text
            End If
            If mnuSound08.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound08.Text & ".mp3"
                currentSound.Text = mnuSound08.Text
            End If
            If mnuSound09.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound09.Text & ".mp3"
                currentSound.Text = mnuSound09.Text
            End If
            If mnuSound10.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound10.Text & ".mp3"
                currentSound.Text = mnuSound10.Text
            End If
            If mnuSound11.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound11.Text & ".mp3"
                currentSound.Text = mnuSound11.Text
            End If
            If mnuSound12.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound12.Text & ".mp3"
                currentSound.Text = mnuSound12.Text
            End If
            If mnuSound13.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound13.Text & ".mp3"
                currentSound.Text = mnuSound13.Text
            End If
            If mnuSound14.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound14.Text & ".mp3"
                currentSound.Text = mnuSound14.Text
            End If
            If mnuSound15.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound15.Text & ".mp3"
                currentSound.Text = mnuSound15.Text
            End If
            If mnuSound16.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound16.Text & ".mp3"
                currentSound.Text = mnuSound16.Text
            End If
            If mnuSound17.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound17.Text & ".mp3"
                currentSound.Text = mnuSound17.Text
            End If
            If mnuSound18.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound18.Text & ".mp3"
                currentSound.Text = mnuSound18.Text
            End If
            If mnuSound19.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound19.Text & ".mp3"
                currentSound.Text = mnuSound19.Text
            End If
            If mnuSound20.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound20.Text & ".mp3"
                currentSound.Text = mnuSound20.Text
            End If
            If mnuSound21.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound21.Text & ".mp3"
                currentSound.Text = mnuSound21.Text
            End If
            If mnuSound22.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound22.Text & ".mp3"
                currentSound.Text = mnuSound22.Text
            End If
            If mnuSound23.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound23.Text & ".mp3"
                currentSound.Text = mnuSound23.Text
            End If
            If mnuSound24.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound24.Text & ".mp3"
                currentSound.Text = mnuSound24.Text
            End If
            If mnuSound25.Checked Then
                sFile = AppDomain.CurrentDomain.BaseDirectory & "Sounds\" & mnuSound25.Text & ".mp3"
                currentSound.Text = mnuSound25.Text
            End If
        End If

        ' The MP3 is opened as a stream with AUTOFREE, so BASS releases it itself when playback
        ' ends, and with float samples.
        If Len(sFile) > 0 Then
            ' try streaming the file
            sample = Bass.BASS_StreamCreateFile(0, sFile, 0, 0, BASSFlag.BASS_STREAM_AUTOFREE Or BASSFlag.BASS_SAMPLE_FLOAT)
            ' A zero handle means the MP3 could not be opened. The fallback strips the last four
            ' characters of the path (".mp3") and tries the same name with ".wav", using default
            ' flags.
            If sample = 0 Then
                Debug.WriteLine("StreamCreateFile '" & sFile & "' returned error=" & Bass.BASS_ErrorGetCode())
                ' fall back to the WAV version of the file
                sample = Bass.BASS_StreamCreateFile(0, Strings.Left(sFile, Len(sFile) - 4) & ".wav", 0, 0, BASSFlag.BASS_DEFAULT)
                If sample = 0 Then
                    Debug.WriteLine("StreamCreateFile WAV '" & sFile & "' returned error=" & Bass.BASS_ErrorGetCode())
                End If
            End If
            ' Playback is attempted only when one of the two streams opened. If both failed,
            ' sample stays 0 for the next call's checks.
            If Not sample = 0 Then
                Debug.WriteLine("Sound effect=" & sFile)
                ' In this BASS attribute call, -1 for frequency and -101 for pan leave those
                ' unchanged. Only the volume is set, to 60.
                Bass.BASS_ChannelSetAttributes(sample, -1, 60, -101)
                Bass.BASS_ChannelPlay(sample, 0)
                ' Slides the volume over a time in milliseconds derived from the fader bar,
                ' leaving frequency and pan alone. For example, a bar value of 3 gives 3 × 1000 ×
                ' 2 = 6000 ms.
                Bass.BASS_ChannelSlideAttributes(sample, -1, -2, -101, Convert.ToInt32(FaderValueBar.Value * 1000 * 2))
            End If
        End If

    End Sub

#Region "Menu_Click"

    ''' <summary>
    ''' Settings are written with SaveINI before Close, so they are saved whichever way the form's
    ''' closing is handled afterward.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        SaveINI()
        Close()
    End Sub

    ''' <summary>
    ''' Sorting is applied straight to TreeView1.Sorted. Turning it on reorders the existing nodes,
    ''' and turning it off does not restore their earlier order.
    ''' </summary>
    Private Sub mnuSortMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortMusic.Click
        AppendLog("mnuSortMusic_Click()")
        mnuSortMusic.Checked = Not mnuSortMusic.Checked
        Cursor.Current = Cursors.WaitCursor
        Me.TreeView1.Sorted = mnuSortMusic.Checked
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The tree's width is set by hand, so the two widths must match the layout. The 232-pixel
    ''' difference (840 vs 608) is the room given to the artwork panel when it is visible.
    ''' </summary>
    Private Sub mnuArtwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArtwork.Click
        AppendLog("mnuArtwork_Click()")
        mnuArtwork.Checked = Not mnuArtwork.Checked
        If mnuArtwork.Checked = False Then
            pArtwork.Visible = False
            TreeView1.Width = 840
        Else
            pArtwork.Visible = True
            TreeView1.Width = 608
        End If
    End Sub

    ''' <summary>
    ''' Apart from toggling its own check mark, this collapses the tree, updates the check counter
    ''' and rebuilds the text of every root node. Child nodes are not relabeled here.
    ''' </summary>
    Private Sub mnuUnavailable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnavailable.Click
        AppendLog("mnuUnavailable_Click()")
        mnuUnavailable.Checked = Not mnuUnavailable.Checked
        Dim sMsg As String
        Cursor.Current = Cursors.WaitCursor
        TreeView1.CollapseAll()
        UpdateCheckCounter()
        Dim tnParent As TreeNode
        TreeView1.BeginUpdate()
        ' The loop follows NextNode from the first root through its siblings.
        If TreeView1.Nodes.Count > 0 Then tnParent = TreeView1.Nodes(0)
        ' tnParent is left as Nothing when the tree has no nodes, so this test skips the loop on
        ' an empty tree.
        If Not tnParent Is Nothing Then
            Do
                ' The base text comes from Tag, either the full path or the result of
                ' Helper.getFileName, according to the full-paths menu item.
                If mnuFullFilePaths.Checked Then
                    tnParent.Text = tnParent.Tag
                Else
                    tnParent.Text = Helper.getFileName(tnParent.Tag)
                End If

                ' The suffix checks run in a fixed order and later matches overwrite earlier ones.
                ' For example, a root whose tag contains ITUNES_IMPORT but whose text also
                ' contains ".m3u" ends up labeled as an m3u playlist. Counts use
                ' GetNodeCount(False), so only direct children are counted.
                sMsg = ""
                If Strings.Left(tnParent.Tag, 8) = AUDIOCD_TEXT Then
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " tracks on CD]"
                End If
                If InStr(tnParent.Tag, WMP_TEXT) > 0 Then   'WMP
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in Windows Media Player]"
                End If
                If InStr(tnParent.Tag, WMP_IMPORT) > 0 Then   'WMP
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                If InStr(tnParent.Tag, ITUNES_IMPORT) > 0 Then   'iTunes
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                ' The playlist checks look at the lowercased Text just set from the Tag, so ".M3U"
                ' and ".WPL" also match.
                If InStr(LCase(tnParent.Text), ".m3u") > 0 Then   'M3U playlist
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in m3u playlist]"
                End If
                If InStr(LCase(tnParent.Text), ".wpl") > 0 Then   'WPL playlist
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                ' Any root that matched none of the markers is labeled as a folder.
                If Len(sMsg) = 0 Then
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in folder]"
                End If
                ' Audio CD roots always show their full Tag before the suffix, whatever the
                ' full-paths setting. With full paths on, a root tagged C:\Music\mix.m3u with 12
                ' children reads "C:\Music\mix.m3u  [12 entries in m3u playlist]".
                If Strings.Left(tnParent.Tag, 8) = AUDIOCD_TEXT Then
                    tnParent.Text = tnParent.Tag & sMsg
                Else
                    tnParent.Text = tnParent.Text & sMsg
                End If

                ' Only siblings of the first root are visited, through NextNode; the loop ends
                ' when the last root returns Nothing.
                tnParent = tnParent.NextNode
            Loop Until tnParent Is Nothing
        End If
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only the check mark changes here; the new state is read elsewhere.
    ''' </summary>
    Private Sub mnuMoveTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveTree.Click
        AppendLog("mnuMoveTree_Click()")
        mnuMoveTree.Checked = Not mnuMoveTree.Checked
    End Sub

    Private Sub mnuAudioCD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAudioCD.Click
        AppendLog("mnuAudioCD_Click()")
        'Audio CDs
        mnuAudioCD.Checked = Not mnuAudioCD.Checked
        ' Unchecking removes the CD entries through RemoveCDs. Checking does not add any CDs in
        ' this handler.
        If mnuAudioCD.Checked = False Then
            RemoveCDs()
        End If
    End Sub

    ''' <summary>
    ''' bBPM and the menu check are kept in step. Turning the option off also clears and hides both
    ''' BPM labels, while turning it on only sets the flag and check and leaves the labels as they
    ''' are.
    ''' </summary>
    Private Sub mnuBPM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBPM.Click
        AppendLog("mnuBPM_Click()")
        If bBPM Then
            bBPM = False
            mnuBPM.Checked = False
            BPM1.Text = ""
            BPM1.Visible = False
            BPM2.Text = ""
            BPM2.Visible = False
        Else
            bBPM = True
            mnuBPM.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick several M3U or WPL files at once. Each non-empty name is first looked up
    ''' with SearchTree, and a name already in the tree triggers a warning instead of being added
    ''' again.
    ''' </summary>
    Private Sub mnuFilePlaylistAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePlaylistAdd.Click
        Dim fOpen = New OpenFileDialog
        AppendLog("mnuFilePlaylistAdd_Click()")
        Dim iIndex As Int16

        fOpen.CheckFileExists = True
        fOpen.CheckPathExists = True
        fOpen.FilterIndex = 1
        fOpen.Filter = "M3U Playlist (*.m3u) |*.m3u| WPL Playlist (*.wpl) |*.wpl"
        fOpen.Title = "Select M3U or WPL playist files (or multiple files)"
        fOpen.Multiselect = True
        fOpen.RestoreDirectory = True
        If fOpen.ShowDialog() = DialogResult.OK Then
            For iIndex = 0 To UBound(fOpen.FileNames)
                If Len(fOpen.FileNames(iIndex)) > 0 Then
                    If SearchTree(fOpen.FileNames(iIndex), False) Then
                        MsgBox("Already in list" & vbCrLf & vbCrLf & fOpen.FileNames(iIndex), vbOKOnly + vbExclamation, sTitle)
                    Else
                        ' The file type is chosen by a substring test on the lowercased name, not
                        ' the true extension, so a name containing both ".m3u" and ".wpl" is
                        ' passed to both AddM3U and AddWPL.
                        If InStr(LCase(fOpen.FileNames(iIndex)), ".m3u") > 0 Then      'check for M3U
                            AddM3U(fOpen.FileNames(iIndex), True)
                        End If
                        If InStr(LCase(fOpen.FileNames(iIndex)), ".wpl") > 0 Then      'check for WPL
                            AddWPL(fOpen.FileNames(iIndex), True, False)
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' One folder is chosen without a new-folder button. It is checked against the tree with
    ''' SearchTree before AddFolder is called, so the same path is not listed twice.
    ''' </summary>
    Private Sub mnuFileFolderAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileFolderAdd.Click
        Dim fBrowse = New FolderBrowserDialog()
        AppendLog("mnuFileFolderAdd_Click()")
        fBrowse.ShowNewFolderButton = False
        If fBrowse.ShowDialog() = DialogResult.OK Then
            If Len(fBrowse.SelectedPath) > 0 Then
                If SearchTree(fBrowse.SelectedPath, False) Then
                    MsgBox("Already in list" & vbCrLf & vbCrLf & fBrowse.SelectedPath, vbOKOnly + vbExclamation, sTitle)
                Else
                    AddFolder(fBrowse.SelectedPath, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves settings immediately without closing the form, using the same SaveINI call as Exit.
    ''' </summary>
    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        SaveINI()
    End Sub

    ''' <summary>
    ''' Switches every node in the tree between full paths and short names, rebuilding root labels
    ''' with the same suffix rules as the unavailable-items handler and also relabeling each child.
    ''' </summary>
    Private Sub mnuFullFilePaths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFullFilePaths.Click
        AppendLog("mnuFullFilePaths_Click()")
        Cursor.Current = Cursors.WaitCursor
        TreeView1.CollapseAll()
        ' Repaints the active form so the collapsed tree is shown before the slower relabeling
        ' pass begins.
        If Not (Form.ActiveForm Is Nothing) Then Form.ActiveForm.Refresh()

        Dim sMsg As String
        Dim tnParent As TreeNode
        Dim tnChild As TreeNode
        TreeView1.BeginUpdate()
        ' The current sort state is saved in the shared bSortMusic field and sorting is switched
        ' off during relabeling. It is restored at the end, so the user's sort choice survives,
        ' and nodes are re-sorted by their new texts if it was on.
        bSortMusic = TreeView1.Sorted
        TreeView1.Sorted = False
        ' The check mark is toggled before the walk, so the loop below already uses the new
        ' setting.
        mnuFullFilePaths.Checked = Not mnuFullFilePaths.Checked
        If TreeView1.Nodes.Count > 0 Then tnParent = TreeView1.Nodes(0)
        If Not tnParent Is Nothing Then
            Do
                If mnuFullFilePaths.Checked Then
                    tnParent.Text = tnParent.Tag
                Else
                    tnParent.Text = Helper.getFileName(tnParent.Tag)
                End If

                sMsg = ""
                If Strings.Left(tnParent.Tag, 8) = AUDIOCD_TEXT Then
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " tracks on CD]"
                End If
                If InStr(tnParent.Tag, WMP_TEXT) > 0 Then   'WMP
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in Windows Media Player]"
                End If
                If InStr(tnParent.Tag, WMP_IMPORT) > 0 Then   'WMP
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                If InStr(tnParent.Tag, ITUNES_IMPORT) > 0 Then   'iTunes
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                If InStr(LCase(tnParent.Text), ".m3u") > 0 Then   'M3U playlist
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in m3u playlist]"
                End If
                If InStr(LCase(tnParent.Text), ".wpl") > 0 Then   'WPL playlist
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in playlist]"
                End If
                If Len(sMsg) = 0 Then
                    sMsg = "  [" & tnParent.GetNodeCount(False) & " entries in folder]"
                End If
                If Strings.Left(tnParent.Tag, 8) = AUDIOCD_TEXT Then
                    tnParent.Text = tnParent.Tag & sMsg
                Else
                    tnParent.Text = tnParent.Text & sMsg
                End If

                ' Child nodes get a plain label from their Tag with no count suffix, either the
                ' full path or the result of Helper.getFileName.
                For Each tnChild In tnParent.Nodes
                    If mnuFullFilePaths.Checked Then
                        tnChild.Text = tnChild.Tag
                    Else
                        tnChild.Text = Helper.getFileName(tnChild.Tag)
                    End If
                Next
                tnParent = tnParent.NextNode
            Loop Until tnParent Is Nothing
        End If
        ' Restoring Sorted before EndUpdate re-sorts with the new texts while repainting is still
        ' suspended, and the single repaint happens at EndUpdate.
        TreeView1.Sorted = bSortMusic
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

End Class
