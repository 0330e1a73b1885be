' Fills the music tree view with sources and frees the audio library when the form closes. The
' sources are audio CD drives reported by BASS, M3U and WPL playlists, and folders. Each source
' becomes a top-level node whose Tag holds the source path or drive title, with one child per
' playable entry whose Tag holds a file path or a drive-root TrackNN.cda name. Every add routine
' works inside the same frame: wait cursor, BeginUpdate, the sort setting saved in bSortMusic and
' switched off, then restored before EndUpdate. In the playlist and folder routines, the parent
' node joins the tree only with its first entry, its label is rewritten with the entry count at
' the end, and warn chooses between a message box and a returned message.
Option Strict Off

Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports WMPLib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one drive node, or scans drive indices upward from 0 when drive is -1, each with a
    ''' child per audio track; nothing happens unless mnuAudioCD is checked. For a single drive, the
    ''' drive title is first rebuilt in the same form as the Tag given to drive nodes below and
    ''' passed to SearchTree, and the drive is then added again. In scan mode the loop ends at the
    ''' first index whose drive description is empty, so a gap in drive numbering stops the scan.
    ''' </summary>
    Public Sub AddCD(ByVal drive As Integer)
        Dim sTrackName, sTitle As String
        Dim TotalCDTracks As Integer
        Dim iCurrent As Integer = 0
        Dim i As Integer
        Dim iLength As Integer
        Dim sVolumeName As String
        Dim sVolumeDescription As String
        Dim iLetter As Integer

        Dim oNode As TreeNode

        If mnuAudioCD.Checked = False Then
            Exit Sub
        End If

        AppendLog("AddCD()")

        If drive = -1 Then ' cycle through all drives
            iCurrent = 0
        Else
            iCurrent = drive
            iCD(iCurrent) = Bass.BASS_CD_IsReady(iCurrent)
            iLetter = Bass.BASS_CD_GetDriveLetter(iCurrent)
            If iLetter <> -1 Then
                ' BASS numbers drive letters from 0 for A, so adding 65 gives the ASCII capital: 3
                ' becomes D:\. A drive with no letter gets the bare :\ root, which then also
                ' prefixes its track tags.
                sVolumeName = Chr(iLetter + 65) & ":\"
            Else
                sVolumeName = ":\"
            End If
            sTitle = Trim$(Marshal.PtrToStringAnsi(Bass.BASS_CD_GetDriveDescription(iCurrent)))
            sTitle = AUDIOCD_TEXT & Space(1) & sVolumeName & " is a " & sTitle
            SearchTree(sTitle, True)
        End If

        Do

            iCD(iCurrent) = Bass.BASS_CD_IsReady(iCurrent)
            sTitle = Marshal.PtrToStringAnsi(Bass.BASS_CD_GetDriveDescription(iCurrent))
            sTitle = Trim$(sTitle)

            ' An empty or missing description means there is no drive at this index, so no node is
            ' built and, in scan mode, the loop ends.
            If Len(sTitle) > 0 Then

                Cursor.Current = Cursors.WaitCursor
                If Not Form.ActiveForm Is Nothing Then Form.ActiveForm.Refresh()
                TreeView1.BeginUpdate()
                ' Sorting stays off while nodes are added so that each new child is the LastNode
                ' used to tag it; the saved setting is put back before EndUpdate.
                bSortMusic = TreeView1.Sorted
                TreeView1.Sorted = False

                iLetter = Bass.BASS_CD_GetDriveLetter(iCurrent)
                If iLetter <> -1 Then
                    sVolumeName = Chr(iLetter + 65) & ":\"
                Else
                    sVolumeName = ":\"
                End If
                sTitle = AUDIOCD_TEXT & Space(1) & sVolumeName & " is a " & sTitle

                TotalCDTracks = 0
                ' Tracks are counted only when the drive is ready; otherwise the node reads No
                ' disk present and gets no children.
                If Bass.BASS_CD_IsReady(iCurrent) Then
                    TotalCDTracks = Bass.BASS_CD_GetTracks(iCurrent)
                    If TotalCDTracks > 0 Then
                        ' A last track with no positive length is treated as a data track and
                        ' dropped from the count: 12 tracks whose index 11 has length 0 give 11.
                        If Bass.BASS_CD_GetTrackLength(iCurrent, TotalCDTracks - 1) <= 0 Then
                            TotalCDTracks -= 1 ' ignore data track
                        End If
                        sVolumeDescription = "  [" & TotalCDTracks & " tracks on CD]"
                    Else
                        sVolumeDescription = "  [No tracks on CD]"
                    End If
                Else
                    sVolumeDescription = "  [No disk present]"
                End If

                ' Image index 0 marks source nodes and 1 marks entries, here and in the other
                ' routines. The Tag keeps the title without the track count, so it has the same
                ' form as the string built for SearchTree here and in RemoveCDs.
                oNode = New TreeNode(sTitle & sVolumeDescription, 0, 0)
                oNode.ForeColor = Color.FromName(NodeUnselectedColour)
                oNode.Tag = sTitle
                TreeView1.Nodes.Add(oNode)
                ' The node ends with the selected colour; the unselected colour set before the Add
                ' is replaced.
                oNode.ForeColor = Color.FromName(NodeSelectedColour)

                For i = 0 To TotalCDTracks - 1 ' for each track

                    ' Tracks are named by position only: index 2 gives Track03 and the label 03 -
                    ' Track03.
                    sTrackName = "Track" & Format$(i + 1, "00")
                    sTitle = Format$(i + 1, "00") & " - " & sTrackName
                    iLength = Bass.BASS_CD_GetTrackLength(iCurrent, i)
                    ' A track whose length is zero or less gets no node, while later tracks keep
                    ' their own numbers.
                    If iLength > 0 Then
                        ' Lengths come back in bytes; 176400 is one second of CD audio (44,100
                        ' samples, 2 channels, 2 bytes each). A 35,280,000-byte track rounds to
                        ' 200 seconds and shows as [3m20s]; a track that rounds to 0 seconds shows
                        ' no duration.
                        iLength = CInt(Bass.BASS_CD_GetTrackLength(iCurrent, i) / 176400)
                        If iLength > 0 Then
                            sVolumeDescription = "  [" & Format$(Int(iLength / 60), "###0") & "m" & Format$(iLength Mod 60, "#00") & "s]"
                        Else
                            sVolumeDescription = ""
                        End If
                        oNode.Nodes.Add(New TreeNode(sTitle & sVolumeDescription, 1, 1))
                        ' The tag is the drive root plus the track name with .cda, e.g.
                        ' D:\Track03.cda.
                        oNode.LastNode.Tag = sVolumeName & sTrackName & ".cda"
                        oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                    End If
                Next

                TreeView1.Sorted = bSortMusic
                TreeView1.EndUpdate()
                Cursor.Current = Cursors.Default

            End If

            iCurrent += 1
            ' A single-drive call stops after one pass. In scan mode sTitle is non-empty after any
            ' drive that was added, and empty otherwise, which ends the loop.
            If drive <> -1 Then Exit Do

        Loop While Len(sTitle) > 0

    End Sub

    ''' <summary>
    ''' Clears the readiness flags for drive indices 0 to 9 and, for each index with a drive
    ''' description, rebuilds the drive title exactly as AddCD does and passes it to SearchTree.
    ''' Indices past 9 are not visited, and iCD must hold at least ten entries.
    ''' </summary>
    Public Sub RemoveCDs()

        AppendLog("RemoveCDs()")

        Dim i As Integer
        Dim iLetter As Integer
        Dim sTitle As String
        Dim sVolumeName As String

        For i = 0 To 9
            iCD(i) = 0
            sTitle = Marshal.PtrToStringAnsi(Bass.BASS_CD_GetDriveDescription(i))
            sTitle = Trim$(sTitle)
            If Len(sTitle) > 0 Then
                iLetter = Bass.BASS_CD_GetDriveLetter(i)
                If iLetter <> -1 Then
                    sVolumeName = Chr(iLetter + 65) & ":\"
                Else
                    sVolumeName = ":\"
                End If
                sTitle = AUDIOCD_TEXT & Space(1) & sVolumeName & " is a " & sTitle
                SearchTree(sTitle, True)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads an M3U playlist line by line and adds a node with one child per music entry that
    ''' resolves to a file, either as written or relative to the playlist's folder. Returns Nothing
    ''' on success; on failure it shows a message box when warn is True and otherwise returns the
    ''' message text. warn also decides whether new nodes start checked in the selected colour or
    ''' unchecked in the unselected colour.
    ''' </summary>
    Public Function AddM3U(ByVal m3u As String, ByVal warn As Boolean) As String

        Dim sFileName As String
        Dim sLine As String
        Dim oNode As TreeNode
        ' Counts entries added, including unavailable ones shown in red; as a Short it overflows
        ' past 32,767.
        Dim iCount As Short
        Dim sPath As String

        iCount = 0

        AppendLog("AddM3U - " & m3u)

        Cursor.Current = Cursors.WaitCursor
        If Not Form.ActiveForm Is Nothing Then Form.ActiveForm.Refresh()
        TreeView1.BeginUpdate()
        bSortMusic = TreeView1.Sorted
        TreeView1.Sorted = False

        ' Dir returns an empty string when no file matches, so an empty result means the playlist
        ' is missing.
        If Len(Dir(m3u)) > 0 Then

            ' The file stays open on file number 1 until FileClose after the loop.
            FileOpen(1, m3u, OpenMode.Input, OpenAccess.Read, OpenShare.Default)

            ' The short label drops a trailing .m3u in any letter case: mix.M3U becomes mix.
            sFileName = Trim(Helper.getFileName(m3u))
            If LCase(Strings.Right(sFileName, 4)) = ".m3u" Then
                sFileName = Strings.Left(sFileName, Len(sFileName) - 4)
            End If
            If mnuFullFilePaths.Checked Then
                sLine = m3u
            Else
                sLine = sFileName
            End If
            oNode = New TreeNode(sLine, 0, 0)
            oNode.ForeColor = Color.FromName(NodeSelectedColour)
            oNode.Tag = m3u
            If warn = False Then
                oNode.Checked = False
            Else
                oNode.Checked = True
            End If

            While Not EOF(1)
                sLine = Trim(LineInput(1))
                ' A line is taken when it contains .mp3, .wma or .ogg anywhere, in any case; every
                ' other line is skipped.
                If Len(sLine) > 0 And (InStr(LCase(sLine), ".mp3") > 0 Or InStr(LCase(sLine), ".wma") > 0 Or InStr(LCase(sLine), ".ogg") > 0) Then
                    If File.Exists(sLine) Then
                        iCount += 1
                        ' The parent joins the tree only with its first entry, so a playlist with
                        ' nothing usable leaves no node behind.
                        If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                        If mnuFullFilePaths.Checked Then
                            oNode.Nodes.Add(New TreeNode(sLine, 1, 1))
                        Else
                            oNode.Nodes.Add(New TreeNode(Helper.getFileName(sLine), 1, 1))
                        End If
                        oNode.LastNode.Tag = sLine
                        If warn = False Then
                            oNode.LastNode.Checked = False
                            oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                        Else
                            oNode.LastNode.Checked = True
                            oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                        End If

                    Else

                        ' A path that does not exist as written gets the playlist's folder in
                        ' front: C:\Music\mix.m3u with line a\b.mp3 gives C:\Music\a\b.mp3. The
                        ' prefix is the text of m3u before the first occurrence of the name
                        ' Helper.getFileName returns.
                        sPath = Strings.Left(m3u, InStr(m3u, Helper.getFileName(m3u)) - 1)
                        sPath &= sLine
                        ' relative path ?
                        If File.Exists(sPath) Then
                            iCount += 1
                            If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                            If mnuFullFilePaths.Checked Then
                                oNode.Nodes.Add(New TreeNode(sPath, 1, 1))
                            Else
                                oNode.Nodes.Add(New TreeNode(Helper.getFileName(sPath), 1, 1))
                            End If
                            oNode.LastNode.Tag = sPath
                            If warn = False Then
                                oNode.LastNode.Checked = False
                                oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                            Else
                                oNode.LastNode.Checked = True
                                oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                            End If

                        Else

                            ' Unresolved entries are listed only when mnuUnavailable is checked;
                            ' they are shown red, tagged with the prefixed path and counted, and
                            ' their check state is left as created.
                            If mnuUnavailable.Checked Then
                                iCount += 1
                                If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                                If mnuFullFilePaths.Checked Then
                                    oNode.Nodes.Add(New TreeNode(sPath, 1, 1))
                                Else
                                    oNode.Nodes.Add(New TreeNode(Helper.getFileName(sPath), 1, 1))
                                End If
                                oNode.LastNode.Tag = sPath
                                oNode.LastNode.ForeColor = Color.Red
                            End If
                        End If
                    End If
                End If
            End While
            FileClose(1)


            ' With no entries the parent was never added, so only the message remains. Otherwise
            ' the label gets the count and the whole tree, not just this node, is collapsed.
            If iCount = 0 Then
                If warn Then
                    MsgBox("No valid entries in playlist" & vbCrLf & vbCrLf & m3u, MsgBoxStyle.Exclamation, sTitle)
                Else
                    AddM3U = "No valid entries in playlist - " & m3u
                End If
            Else
                If mnuFullFilePaths.Checked Then
                    oNode.Text = m3u & "  [" & iCount & " entries in m3u playlist]"
                Else
                    oNode.Text = sFileName & "  [" & iCount & " entries in m3u playlist]"
                End If
                TreeView1.CollapseAll()
            End If

        Else
            If warn Then
                MsgBox("File not found" & vbCrLf & vbCrLf & m3u, MsgBoxStyle.Exclamation, sTitle)
            Else
                AddM3U = "File not found - " & m3u
            End If
        End If

        TreeView1.Sorted = bSortMusic
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Handles WPL playlists the same way as AddM3U, but takes paths only from lines containing
    ''' &lt;media src= and a music extension. When WMP is True, WMP_IMPORT is appended to both the
    ''' label and the Tag, so the node is tagged differently from the same file added without the
    ''' flag.
    ''' </summary>
    Public Function AddWPL(ByVal wpl As String, ByVal warn As Boolean, ByVal WMP As Boolean) As String

        Dim sFileName As String
        Dim sLine As String
        Dim oNode As TreeNode
        Dim iCount As Short
        Dim sPath As String

        iCount = 0

        AppendLog("AddWPL - " & wpl)

        Cursor.Current = Cursors.WaitCursor
        If Not Form.ActiveForm Is Nothing Then Form.ActiveForm.Refresh()
        TreeView1.BeginUpdate()
        bSortMusic = TreeView1.Sorted
        TreeView1.Sorted = False

        If Len(Dir(wpl)) > 0 Then

            FileOpen(1, wpl, OpenMode.Input, OpenAccess.Read, OpenShare.Default)

            sFileName = Trim(Helper.getFileName(wpl))
            If LCase(Strings.Right(sFileName, 4)) = ".wpl" Then
                sFileName = Strings.Left(sFileName, Len(sFileName) - 4)
            End If
            If mnuFullFilePaths.Checked Then
                sLine = wpl
            Else
                sLine = sFileName
            End If
            If WMP Then
                sLine = sLine & WMP_IMPORT
            End If
            oNode = New TreeNode(sLine, 0, 0)
            oNode.ForeColor = Color.FromName(NodeSelectedColour)
            If WMP Then
                oNode.Tag = wpl & WMP_IMPORT
            Else
                oNode.Tag = wpl
            End If
            If warn = False Then
                oNode.Checked = False
            Else
                oNode.Checked = True
            End If

            While Not EOF(1)
                sLine = Trim(LineInput(1))
                ' Each media entry must sit on its own line, since the path is read only from the
                ' line holding the tag.
                If Len(sLine) > 0 And InStr(LCase(sLine), "<media src=") > 0 Then
                    If InStr(LCase(sLine), ".mp3") > 0 Or InStr(LCase(sLine), ".wma") > 0 Or InStr(LCase(sLine), ".ogg") > 0 Then

                        ' Only the &apos; entity is turned back into an apostrophe before the path
                        ' is cut out.
                        sLine = Replace(sLine, "&apos;", "'")
                        ' <media src= is 11 characters, so starting 12 past its position skips the
                        ' tag and the opening quote.
                        sLine = Mid(sLine, InStr(LCase(sLine), "<media src=") + 12)
                        ' Cuts the path off before the tid attribute. For <media src="C:\a.mp3"
                        ' tid="{x}"/>, the Mid above leaves C:\a.mp3" tid=..., where tid= starts
                        ' at 11. Taking 11 - 3 = 8 characters drops the closing quote and the
                        ' space, leaving C:\a.mp3. A media line without tid= is cut at its
                        ' closing quote.
                        If InStr(LCase(sLine), "tid=") > 0 Then
                            sLine = Strings.Left(sLine, InStr(LCase(sLine), "tid=") - 3)
                        Else
                            ' Appending a quote guarantees InStr finds one, so a line with no
                            ' closing quote is kept whole.
                            sLine = Strings.Left(sLine, InStr(sLine & Chr(34), Chr(34)) - 1)
                        End If

                        ' A quote still left at either end of the path is stripped.
                        If Strings.Left(sLine, 1) = Chr(34) Then
                            sLine = Mid(sLine, 2)
                        End If
                        If Strings.Right(sLine, 1) = Chr(34) Then
                            sLine = Strings.Left(sLine, Len(sLine) - 1)
                        End If

                        If File.Exists(sLine) Then
                            iCount += 1
                            If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                            If mnuFullFilePaths.Checked Then
                                oNode.Nodes.Add(New TreeNode(sLine, 1, 1))
                            Else
                                oNode.Nodes.Add(New TreeNode(Helper.getFileName(sLine), 1, 1))
                            End If
                            oNode.LastNode.Tag = sLine
                            If warn = False Then
                                oNode.LastNode.Checked = False
                                oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                            Else
                                oNode.LastNode.Checked = True
                                oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                            End If

                        Else

                            ' Relative paths resolve against the playlist's folder, as in AddM3U.
                            sPath = Strings.Left(wpl, InStr(wpl, Helper.getFileName(wpl)) - 1)
                            sPath &= sLine
                            ' relative path ?
                            If File.Exists(sPath) Then
                                iCount += 1
                                If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                                If mnuFullFilePaths.Checked Then
                                    oNode.Nodes.Add(New TreeNode(sPath, 1, 1))
                                Else
                                    oNode.Nodes.Add(New TreeNode(Helper.getFileName(sPath), 1, 1))
                                End If
                                oNode.LastNode.Tag = sPath
                                If warn = False Then
                                    oNode.LastNode.Checked = False
                                    oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                                Else
                                    oNode.LastNode.Checked = True
                                    oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                                End If

                            Else

                                If mnuUnavailable.Checked Then
                                    iCount += 1
                                    If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                                    If mnuFullFilePaths.Checked Then
                                        oNode.Nodes.Add(New TreeNode(sPath, 1, 1))
                                    Else
                                        oNode.Nodes.Add(New TreeNode(Helper.getFileName(sPath), 1, 1))
                                    End If
                                    oNode.LastNode.Tag = sPath
                                    oNode.LastNode.ForeColor = Color.Red
                                End If
                            End If
                        End If
                    End If
                End If
            End While
            FileClose(1)

            If iCount = 0 Then
                If warn Then
                    MsgBox("No valid entries in playlist" & vbCrLf & vbCrLf & wpl, MsgBoxStyle.Exclamation, sTitle)
                Else
                    AddWPL = "No valid entries in playlist - " & wpl
                End If
            Else
                If mnuFullFilePaths.Checked Then
                    If WMP Then
                        oNode.Text = wpl & WMP_IMPORT & "  [" & iCount & " entries in playlist]"
                    Else
                        oNode.Text = wpl & "  [" & iCount & " entries in playlist]"
                    End If
                Else
                    ' The short label puts .wpl back before WMP_IMPORT, so imported playlists show
                    ' their extension while plain ones do not; the label given when the node was
                    ' created lacks it.
                    If WMP Then
                        oNode.Text = sFileName & ".wpl" & WMP_IMPORT & "  [" & iCount & " entries in playlist]"
                    Else
                        oNode.Text = sFileName & "  [" & iCount & " entries in playlist]"
                    End If
                End If
                TreeView1.CollapseAll()
            End If

        Else
            If warn Then
                MsgBox("File not found" & vbCrLf & vbCrLf & wpl, MsgBoxStyle.Exclamation, sTitle)
            Else
                AddWPL = "File not found - " & wpl
            End If
        End If

        TreeView1.Sorted = bSortMusic
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Adds a node for the files directly inside one folder whose extension is .mp3, .wma or .ogg
    ''' in any case; subfolders are not searched. Returns Nothing on success or the message text on
    ''' failure; warn picks a message box only for the no-music case and, as in the playlist
    ''' routines, sets the initial check state and colour.
    ''' </summary>
    Public Function AddFolder(ByVal dir As String, ByVal warn As Boolean) As String

        Dim sFileName As String
        Dim oDI As DirectoryInfo
        Dim oNode As TreeNode
        Dim iCount As Short
        Dim sPath As String

        iCount = 0

        AppendLog("AddFolder - " & dir)

        Cursor.Current = Cursors.WaitCursor
        If Not Form.ActiveForm Is Nothing Then Form.ActiveForm.Refresh()
        TreeView1.BeginUpdate()
        bSortMusic = TreeView1.Sorted
        TreeView1.Sorted = False

        If mnuFullFilePaths.Checked Then
            sFileName = dir
        Else
            sFileName = Helper.getFileName(dir)
        End If
        ' The node starts with the full folder path as its text; the label chosen above replaces
        ' it only once files are counted.
        oNode = New TreeNode(dir, 0, 0)
        oNode.ForeColor = Color.FromName(NodeSelectedColour)
        oNode.Tag = dir
        If warn = False Then
            oNode.Checked = False
        Else
            oNode.Checked = True
        End If

        ' Both C:\Music and C:\Music\ give C:\Music\., which names the folder itself.
        If Strings.Right(dir, 1) <> "\" Then
            sPath = dir & "\."
        Else
            sPath = dir & "."
        End If

        ' Dir finds no "." entry in an empty folder under Mono, so the folder itself is tested.
        If Not Directory.Exists(sPath) Then
            ' A missing folder is reported only through the return value, even when warn is True.
            AddFolder = "Folder does not exist - " & dir
        Else

            ' Any exception while listing or adding ends the work without a message and returns
            ' Nothing; nodes already added stay in the tree, and the sort setting is still
            ' restored below.
            Try
                oDI = New DirectoryInfo(dir)
                For Each fi As FileInfo In oDI.GetFiles()
                    If LCase(Path.GetExtension(fi.FullName)) = ".mp3" Or _
                        LCase(Path.GetExtension(fi.FullName)) = ".wma" Or _
                        LCase(Path.GetExtension(fi.FullName)) = ".ogg" Then

                        iCount += 1
                        If iCount = 1 Then TreeView1.Nodes.Add(oNode) ' add when contains mp3 entries
                        If mnuFullFilePaths.Checked Then
                            oNode.Nodes.Add(New TreeNode(fi.FullName, 1, 1))
                        Else
                            oNode.Nodes.Add(New TreeNode(Helper.getFileName(fi.FullName), 1, 1))
                        End If
                        oNode.LastNode.Tag = fi.FullName
                        If warn = False Then
                            oNode.LastNode.Checked = False
                            oNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                        Else
                            oNode.LastNode.Checked = True
                            oNode.LastNode.ForeColor = Color.FromName(NodeSelectedColour)
                        End If
                    End If
                Next fi

                If iCount = 0 Then
                    If warn Then
                        MsgBox("No music files found" & vbCrLf & vbCrLf & dir, MsgBoxStyle.Exclamation, sTitle)
                    Else
                        AddFolder = "No music files found - " & dir
                    End If

                Else
                    oNode.Text = sFileName & "  [" & iCount & " entries in folder]"
                    TreeView1.CollapseAll()
                End If

            Catch e As Exception
                ' ignore
            End Try
        End If

        TreeView1.Sorted = bSortMusic
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Shutdown order: the WADSP add-on is released first, SaveINI runs while both decks still
    ''' exist, output is stopped, the two deck streams are freed, and BASS_Free comes last because
    ''' it ends the library session the stream handles belong to.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Bass.BASS_WADSP_Free()

        SaveINI()
        Bass.BASS_Stop() ' Pause the music.
        Bass.BASS_StreamFree(hDeck1) ' Frees all resources used by the sample.
        Bass.BASS_StreamFree(hDeck2)
        Bass.BASS_Free()

        AppendLog("Stopped")

    End Sub

End Class
