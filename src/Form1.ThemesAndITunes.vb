' Handles the theme and help menu items and imports an iTunes music library into TreeView1. The
' two theme items swap the picture box's image and layout and record the chosen GIF name in
' sImage. The import reads the iTunes library XML line by line through file number 1. It first
' collects each audio track's Track ID and local path into an array, then walks the playlists
' section, resolving each playlist's Track IDs against that array and adding a node for each
' playlist that is not built in. Tree sorting is suspended during the import and restored
' afterwards.
Imports System.IO
Imports WMPLib

Imports Un4seen.Bass
Imports System.Drawing.Drawing2D


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "MENU"
    ''' <summary>
    ''' The two theme items act as a pair: checking one unchecks the other. sImage keeps the
    ''' full-size GIF name, while the picture box shows the small variant at a theme-specific size
    ''' and position.
    ''' </summary>
    Private Sub mnuMC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMC.Click
        AppendLog("mnuMC_Click()")
        Me.mnuMC.Checked = True
        Me.mnuPunk.Checked = False
        sImage = "mc.gif"
        pb.Size = New Size(200, 200)
        pb.Location = New Point(645, 25)
        ' The old bitmap is disposed before being replaced so its GDI resources and file lock are
        ' released; pb must already hold an image here.
        pb.Image.Dispose()
        pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/mc_small.gif")
    End Sub

    Private Sub mnuPunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPunk.Click
        AppendLog("mnuPunk_Click()")
        Me.mnuMC.Checked = False
        Me.mnuPunk.Checked = True
        sImage = "punk.gif"
        pb.Size = New Size(200, 190)
        pb.Location = New Point(650, 40)
        pb.Image.Dispose()
        pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/punk_small.gif")
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        AppendLog("mnuAbout_Click()")
        MsgBox("I hope you enjoy using this product" & vbNewLine & vbNewLine & "www.product-home.example", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, sTitle)
    End Sub

    Private Sub mnuManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManual.Click
        Dim manualApp As New Process()
        AppendLog("mnuManual_Click()")
        ' BaseDirectory ends with a separator. Shell execute opens the file with whatever program
        ' is associated with .rtf, or in the browser that BROWSER names.
        Dim manual As String = AppDomain.CurrentDomain.BaseDirectory & "Manual.rtf"
        manualApp.StartInfo.FileName = Helper.Browser(manual)
        ' When Helper.Browser returns the manual path unchanged, the shell opens the file
        ' directly; otherwise the returned program is started with the manual as its argument.
        If manualApp.StartInfo.FileName <> manual Then manualApp.StartInfo.Arguments = manual
        manualApp.StartInfo.UseShellExecute = True
        ' With shell execute and no error dialog, a failed start is raised to the caller as an
        ' exception rather than shown as a system message box.
        manualApp.StartInfo.ErrorDialog = False
        manualApp.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        manualApp.Start()
    End Sub

#End Region

#Region "IMPORT iTUNES"

    ''' <summary>
    ''' Works in two passes over the same open file, so the order matters: the Tracks section must
    ''' be read completely before the Playlists section, because playlist entries refer to tracks
    ''' only by Track ID.
    ''' </summary>
    Private Sub mnuImportiTunes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportiTunes.Click

        Dim sFolder As String = ""
        Dim sPlaylist As String
        Dim TrackLongVersion As String
        Dim i As Integer
        Dim entries As Integer = 0
        Dim iPath As Integer
        Dim TrackList() As String
        Dim TrackID As Integer


        AppendLog("mnuImportiTunes_Click()")

        Cursor.Current = Cursors.WaitCursor
        TreeView1.CollapseAll()
        SearchTree(ITUNES_TEXT, True)

        Cursor.Current = Cursors.WaitCursor

        Dim iTunesNode As New TreeNode(ITUNES_TEXT, 0, 0)
        iTunesNode.ForeColor = Color.FromName(NodeUnselectedColour)
        iTunesNode.Tag = ITUNES_TEXT


        ' get the "My Music" folder
        For Each sp As Environment.SpecialFolder In [Enum].GetValues(GetType(Environment.SpecialFolder))

            ' The folder is matched by the enum member's name, so sFolder stays empty if no member
            ' is called MyMusic.
            If sp.ToString() = "MyMusic" Then
                sFolder = Environment.GetFolderPath(sp)
                Exit For
            Else
            End If
        Next

        If Len(sFolder) = 0 Then
            MsgBox("Unable to determine 'MyMusic' folder path", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, sTitle)
            Exit Sub
        End If

        ' check that iTunes .xml file exists
        sFolder = sFolder & "\iTunes\iTunes Music Library.xml"
        ' Dir$ returns an empty string when the file is missing, so the import stops before any
        ' file is opened.
        If Len(Dir$(sFolder, FileAttribute.Normal)) = 0 Then
            MsgBox("Files does not exist" & vbNewLine & vbNewLine & sFolder, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, sTitle)
            Exit Sub
        End If


        ' go to list of tracks in Music Library
        FileOpen(1, sFolder, OpenMode.Input, OpenAccess.Read)
        sFolder = ""
        ' Skips the library header; afterwards the file position is just past the Tracks key.
        While InStr(sFolder, "<key>Tracks</key>") = 0 And EOF(1) = False
            sFolder = LineInput(1)
        End While

        ' Repaints the active form so it does not look frozen during the long read that follows.
        If Form.ActiveForm Is Nothing = False Then
            Form.ActiveForm.Refresh()
        End If


        ' load list of music tracks into arrays
        TreeView1.BeginUpdate()
        bSortMusic = TreeView1.Sorted
        ' Sorting is turned off so nodes keep the order of the file; the previous setting is saved
        ' in bSortMusic and restored at the end.
        TreeView1.Sorted = False

        Do While True

            sFolder = ""
            TrackID = 0
            ' Each track's Track ID line comes before its Location line. The ID is parsed from the
            ' previously read line at the top of each pass, so TrackID holds the last ID seen
            ' since it was reset to 0 for this track.
            Do While InStr(sFolder, "<key>Location</key><string>") = 0 And _
                     InStr(sFolder, "<key>Playlists</key>") = 0 And _
                     EOF(1) = False

                If InStr(sFolder, "<key>Track ID</key><integer>") > 0 Then
                    sFolder = Mid(sFolder, InStr(sFolder, "<key>Track ID</key><integer>") + Len("<key>Track ID</key><integer>"))
                    sFolder = Strings.Left(sFolder, InStr(sFolder, "<") - 1)
                    TrackID = CInt(Val(sFolder))
                End If

                sFolder = LineInput(1)

            Loop

            ' Reaching the Playlists key ends the track pass, leaving the file positioned for the
            ' playlist pass.
            If InStr(sFolder, "<key>Playlists</key>") > 0 Then Exit Do

            sFolder = Mid(sFolder, InStr(sFolder, "<key>Location</key><string>") + Len("<key>Location</key><string>"))
            sFolder = Strings.Left(sFolder, InStr(sFolder, "<") - 1)

            ' decode the XML entities (&#38; is '&') and the %-escapes of the URL (%20 is ' ')
            sFolder = Uri.UnescapeDataString(System.Net.WebUtility.HtmlDecode(sFolder))

            ' remove redundent bit
            sFolder = Replace(sFolder, "file://localhost", "")

            ' replace / with \
            sFolder = Replace(sFolder, "/", "\")

            If Strings.Left(sFolder, 1) = "\" Then sFolder = Mid(sFolder, 2)

            ' add to list
            If InStr(LCase(sFolder), ".wma") > 0 Or _
               InStr(LCase(sFolder), ".mp3") > 0 Or _
               InStr(LCase(sFolder), ".ogg") > 0 Then

                ReDim Preserve TrackList(entries + 3)
                ' Entries are stored from index 1 with a 10-digit zero-padded ID prefix. Track 123
                ' with path P is stored as "0000000123P", so the first 10 characters are the
                ' lookup key and Mid(..., 11) gives the path back.
                TrackList(entries + 1) = Format(TrackID, "0000000000") & sFolder
                Debug.WriteLine(TrackList(entries + 1))
                entries += 1

                If entries = 1 Then
                    iTunesNode.ForeColor = Color.FromName(NodeSelectedColour)
                End If

                If mnuFullFilePaths.Checked Then
                Else
                End If

            End If
        Loop

        If entries > 0 Then
            iTunesNode.Text = ITUNES_TEXT & "  [" & entries & " entries in iTunes]"
        End If

        ' import any playlists
        Do While EOF(1) = False

            sFolder = ""
            Do While InStr(sFolder, "<key>Name</key><string>") = 0 And EOF(1) = False
                sFolder = LineInput(1)
            Loop
            If EOF(1) = True Then Exit Do

            sFolder = Mid(sFolder, InStr(sFolder, "<key>Name</key><string>") + Len("<key>Name</key><string>"))
            sFolder = Strings.Left(sFolder, InStr(sFolder, "<") - 1)

            Select Case LCase(sFolder)
                Case "library"
                Case "90's music"
                Case "90â€™s music"
                Case "audiobooks"
                Case "movies"
                Case "music"
                Case "music videos"
                Case "my top rated"
                Case "party shuffle"
                Case "podcasts"
                Case "recently added"
                Case "recently played"
                Case "top 25 most played"
                Case "tv shows"
                Case Else
                    Debug.WriteLine("Found playlist " & sFolder)
                    ' Imported playlist names get the ITUNES_IMPORT suffix, and that suffixed name
                    ' is used as both the node text and its Tag.
                    sPlaylist = sFolder & ITUNES_IMPORT
                    SearchTree(sPlaylist, True)
                    Dim playlistNode As New TreeNode(sPlaylist, 0, 0)
                    playlistNode.ForeColor = Color.FromName(NodeUnselectedColour)
                    playlistNode.Tag = sPlaylist
                    i = 0
                    ' Reads the playlist's Track ID lines until its closing array tag. Each ID is
                    ' re-padded to 10 digits and compared against the stored prefixes with a
                    ' linear search.
                    Do While InStr(sFolder, "</array>") = 0 And EOF(1) = False
                        ' get Track ID
                        sFolder = ""
                        Do While InStr(sFolder, "<key>Track ID</key><integer>") = 0 And _
                                 InStr(sFolder, "</array>") = 0 And _
                                 EOF(1) = False
                            sFolder = LineInput(1)
                        Loop
                        If InStr(sFolder, "<key>Track ID</key><integer>") > 0 Then
                            sFolder = Mid(sFolder, InStr(sFolder, "<key>Track ID</key><integer>") + Len("<key>Track ID</key><integer>"))
                            sFolder = Strings.Left(sFolder, InStr(sFolder, "<") - 1)
                            Debug.WriteLine("Track=" & sFolder)

                            ' lookup music directory with a Track ID=xx
                            TrackLongVersion = ""
                            sPlaylist = Format(Val(sFolder), "0000000000")
                            For iPath = 1 To entries
                                If Strings.Left(TrackList(iPath), 10) = sPlaylist Then
                                    TrackLongVersion = Mid(TrackList(iPath), 11)
                                    Exit For
                                End If
                            Next

                            If Len(TrackLongVersion) > 0 Then
                                sFolder = TrackLongVersion
                                i += 1
                                ' The playlist node is added to the tree only when its first
                                ' resolvable track is found, so playlists with no matching audio
                                ' tracks never appear.
                                If i = 1 Then
                                    TreeView1.Nodes.Add(playlistNode)
                                    playlistNode.ForeColor = Color.FromName(NodeSelectedColour)
                                End If
                                If mnuFullFilePaths.Checked Then
                                    playlistNode.Nodes.Add(New TreeNode(sFolder, 1, 1))
                                Else
                                    playlistNode.Nodes.Add(New TreeNode(Helper.getFileName(sFolder), 1, 1))
                                End If
                                ' The Tag always holds the full path, even when the node text
                                ' shows only the file name.
                                playlistNode.LastNode.Tag = sFolder
                                playlistNode.LastNode.ForeColor = Color.FromName(NodeUnselectedColour)
                            End If

                        End If
                    Loop
                    If i > 0 Then
                        playlistNode.Text = playlistNode.Text & "  [" & i & " entries in playlist]"
                    End If
            End Select
        Loop


        ' Closes file number 1 and restores the sorting setting saved before the import, so the
        ' tree re-sorts in EndUpdate if it was sorted before.
        FileClose(1)
        TreeView1.Sorted = bSortMusic
        TreeView1.EndUpdate()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
