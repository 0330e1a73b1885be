' Picks the next track to play from the checked child nodes of TreeView1, lets the user seek the
' two BASS decks with their sliders, starts a crossfade, and fills and manages the sound menu from
' the Sounds folder. GetNextTrack walks the top-level nodes in order and calls the recursive
' GetNextNode on each. It leaves the chosen file path, taken from a node's Tag, in the form field
' sNextPlay, and btnCrossFade_Click reads that field when neither deck is loaded. GetNextNode
' raises the shared bChecking flag while it unchecks a node, and GetNextTrack does no search while
' that flag is set. FindSounds enables, shows and captions up to 25 sound items, and after any
' item click at most one of them stays checked.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ' BASS

    'Treeview

    'Spectrum analyser

    Private Function GetNextNode(ByVal rootNode As System.Windows.Forms.TreeNode, ByVal Uncheck As Boolean, ByVal ChangeColour As Boolean) As String

        ' Depth-first, each node before its children. A checked node with a parent gives its Tag
        ' as the answer and, when Uncheck is set, is unchecked and recoloured. A top-level node is
        ' never an answer and is only recoloured. Without ChangeColour the search stops at the
        ' first non-empty answer. With ChangeColour the early return is skipped, so every node in
        ' the subtree is recoloured, and the value returned is whatever the last child gave.
        Dim nodeTreeNode As TreeNode

        ' Local to this call and hides the form field of the same name; only GetNextTrack copies a
        ' result into the field.
        Dim sNextPlay As String
        sNextPlay = ""

        If rootNode Is Nothing Then
            Return ""
        End If

        If rootNode.Checked Then
            If ChangeColour Then
                rootNode.ForeColor = Color.FromName(NodeSelectedColour)
            End If
            ' Only child nodes count as playable, so a checked top-level node gives no answer, but
            ' its children are still searched.
            If Not (rootNode.Parent Is Nothing) Then
                sNextPlay = rootNode.Tag
                If Uncheck Then
                    ' bChecking is held True only while this node is unchecked, so a GetNextTrack
                    ' call made during that window returns without searching and only refreshes
                    ' the counter.
                    bChecking = True
                    rootNode.Checked = False
                    rootNode.ForeColor = Color.FromName(NodeUnselectedColour)
                    bChecking = False
                    ' With this menu option checked, the tree scrolls so the track just taken is
                    ' in view.
                    If Me.mnuMoveTree.Checked Then
                        rootNode.EnsureVisible()
                    End If
                End If
            End If
        Else
            If ChangeColour Then
                rootNode.ForeColor = Color.FromName(NodeUnselectedColour)
            End If
        End If

        ' The early return is tested before each child, so a node's own answer wins over its
        ' children and a child's answer stops the later siblings. Example: children A (unchecked,
        ' no checked descendants) and B (checked): A gives "", B is tried next and its Tag is
        ' returned at the start of the next pass or at the end.
        For Each nodeTreeNode In rootNode.Nodes
            ' we are getting the next one
            If ChangeColour = False Then
                If Len(sNextPlay) > 0 Then
                    ' we got a good answer so return it
                    Return sNextPlay
                End If
            End If
            ' The child's result overwrites sNextPlay even when empty; in search mode a non-empty
            ' value has already been returned before this line runs again.
            sNextPlay = GetNextNode(nodeTreeNode, Uncheck, ChangeColour)
        Next

        ' Reached for a node with no children, after every child gave nothing (the last, possibly
        ' empty, result), or always in colour mode.
        Return sNextPlay

    End Function

    ''' <summary>
    ''' With Uncheck the track found is consumed, so repeated calls move down the checked list; with
    ''' Uncheck False the same track is found again on the next call. With ChangeColour it only
    ''' recolours the whole tree and leaves sNextPlay as it was.
    ''' </summary>
    Public Sub GetNextTrack(ByVal Uncheck As Boolean, ByVal ChangeColour As Boolean)

        Dim thisNode As TreeNode


        ' While bChecking is set no search is done, but UpdateCheckCounter below still runs.
        If Not bChecking Then
            ' The search starts at the first root, wherever the tree is scrolled, then moves
            ' forward through its siblings.
            If Me.TreeView1.Nodes.Count > 0 Then thisNode = Me.TreeView1.Nodes(0)

            ' thisNode stays Nothing when the tree has no nodes, so nothing is searched.
            If Not (thisNode Is Nothing) Then

                ' Only the search branch stores the result in the form field; the colour branch
                ' discards the return value.
                If ChangeColour = False Then
                    sNextPlay = GetNextNode(thisNode, Uncheck, False)
                Else
                    ' we are changing colours so start from the beginning
                    Call GetNextNode(thisNode, Uncheck, True)
                End If

                ' if we still don't have an answer and we have more 
                ' nodes to look at then loop
                Do While (ChangeColour Or Len(sNextPlay) = 0) And Not (thisNode.NextNode Is Nothing)
                    ' In colour mode every top-level node is visited; in search mode the loop
                    ' stops at the first sibling whose subtree gives a path.
                    thisNode = thisNode.NextNode
                    If ChangeColour = False Then
                        sNextPlay = GetNextNode(thisNode, Uncheck, False)
                    Else
                        Call GetNextNode(thisNode, Uncheck, True)
                    End If
                Loop

            End If

        End If

        ' Runs on every call, including when bChecking blocked the search.
        Call UpdateCheckCounter()

    End Sub

    ''' <summary>
    ''' Sets every node in the subtree to bCheck, then tests each non-root node's Tag against the
    ''' disk with Dir. A missing file is forced unchecked and painted red; an existing one gets the
    ''' selected or unselected colour. Top-level nodes take bCheck but keep their colour.
    ''' </summary>
    Private Sub CheckNodes(ByVal rootNode As System.Windows.Forms.TreeNode, ByVal bCheck As Boolean)

        Dim nodeTreeNode As TreeNode

        If rootNode Is Nothing Then
            Exit Sub
        End If

        rootNode.Checked = bCheck
        ' FullPath equals Text only for a top-level node, so this branch handles nodes that have a
        ' parent.
        If rootNode.FullPath <> rootNode.Text Then
            ' Dir returns an empty string when no file matches, so even with bCheck True a missing
            ' file ends up unchecked.
            If Len(Dir(rootNode.Tag)) = 0 Then
                If rootNode.Checked Then
                    rootNode.Checked = False
                End If
                rootNode.ForeColor = Color.Red
            Else
                If rootNode.Checked Then
                    rootNode.ForeColor = Color.FromName(NodeSelectedColour)
                Else
                    rootNode.ForeColor = Color.FromName(NodeUnselectedColour)
                End If
            End If
        End If

        For Each nodeTreeNode In rootNode.Nodes
            CheckNodes(nodeTreeNode, bCheck)
        Next
    End Sub

#Region "Track Scroller"

    ''' <summary>
    ''' Seeks deck 1 to the slider position, read as a percentage of lDuration1 seconds: value 25 on
    ''' a 200-second track gives 50 seconds, which BASS converts to a byte offset. The channel is
    ''' paused around the seek and resumed with restart False, so it carries on from the new point.
    ''' While paused nothing happens, while deck 1 fades out the slider moves but playback is not
    ''' moved, and with no deck loaded the slider snaps back to 0.
    ''' </summary>
    Private Sub TrackBar1_Adjust()
        If bPaused Then
        Else
            If hDeck1 <> 0 Then
                If bFadingOut1 = False Then
                    Call BASS_ChannelPause(hDeck1)
                    ' BASS_ChannelSetPosition returns 0 on failure; the error code goes only to
                    ' the debug output and playback resumes from where it was.
                    If BASS_ChannelSetPosition(hDeck1, BASS_ChannelSeconds2Bytes(hDeck1, (Me.TrackBar1.Value / 100.0F) * lDuration1)) = 0 Then
                        Debug.WriteLine("ChannelSetPosition error=" & BASS_ErrorGetCode())
                    End If
                    Call BASS_ChannelPlay(hDeck1, False)
                End If
            Else
                Me.TrackBar1.Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scroll fires repeatedly while the thumb is dragged, so each step pauses, seeks and resumes
    ''' deck 1.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Call TrackBar1_Adjust()
    End Sub

    ''' <summary>
    ''' Same steps as TrackBar1_Adjust for deck 2, using lDuration2 and bFadingOut2.
    ''' </summary>
    Private Sub TrackBar2_Adjust()
        If bPaused Then
        Else
            If hDeck2 <> 0 Then
                If bFadingOut2 = False Then
                    Call BASS_ChannelPause(hDeck2)
                    If BASS_ChannelSetPosition(hDeck2, BASS_ChannelSeconds2Bytes(hDeck2, (Me.TrackBar2.Value / 100.0F) * lDuration2)) = 0 Then
                        Debug.WriteLine("ChannelSetPosition error=" & BASS_ErrorGetCode())
                    End If
                    Call BASS_ChannelPlay(hDeck2, False)
                End If
            Else
                Me.TrackBar2.Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each drag step of the second slider seeks deck 2 the same way.
    ''' </summary>
    Private Sub TrackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        Call TrackBar2_Adjust()
    End Sub

#End Region

    ''' <summary>
    ''' Does nothing while paused or while bCrossfading is set. If deck 1 is loaded it calls
    ''' CrossFade_1_to_2; otherwise, if deck 2 is loaded, it calls CrossFade_2_to_1.
    ''' </summary>
    Private Sub btnCrossFade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCrossFade.Click
        If bPaused = False Then
            AppendLog("btnCrossFade_Click()")
            ' but if it isnt
            If bCrossfading = False Then
                ' reset the fade image icon
                iFadeImageCount = 0

                If Me.hDeck1 <> 0 Then

                    Call Me.CrossFade_1_to_2()

                Else
                    ' if one of the decks is running then we can proceed
                    If Me.hDeck2 <> 0 Then

                        Call Me.CrossFade_2_to_1()
                    Else
                        ' Neither deck is loaded: GetNextTrack with Uncheck False finds the next
                        ' checked track without unchecking it, and a fade starts only if a path
                        ' came back.
                        Debug.WriteLine("btnCrossFade_Click - GetNextTrack")
                        Call GetNextTrack(False, False)
                        If Len(sNextPlay) > 0 Then
                            ' When a track was found, CrossFade_2_to_1 runs and the button is
                            ' reset at once afterwards: bCrossfading is cleared, the hand cursor
                            ' restored and the first ImageList1 image shown.
                            Call Me.CrossFade_2_to_1()

                            'btnCrossFade
                            bCrossfading = False
                            Me.btnCrossFade.Cursor = System.Windows.Forms.Cursors.Hand
                            Me.btnCrossFade.Image = ImageList1.Images(0)

                        End If

                    End If
                End If

            End If
        End If
    End Sub


#Region "Sound Menu"

    ''' <summary>
    ''' Fills the sound slots in the order Directory.GetFiles lists the Sounds folder under the
    ''' application base directory; GetFiles throws if that folder does not exist.
    ''' </summary>
    Public Sub FindSounds()

        ' SEARCH THROUGH DIRECTORY TO FIND ALL FILES WITH CORRECT EXTENSION
        Dim i As Short
        Dim j As Integer
        Dim searchfilename As String
        Dim fullfilename As String
        Dim shortfilename As String

        For Each fullfilename In System.IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory & "Sounds", "*.*")

            shortfilename = Trim(getFileName(fullfilename))
            searchfilename = shortfilename
            ' Names with .mp3 or .wav lose their last four characters for the caption:
            ' "Applause.mp3" becomes "Applause". The extension test looks anywhere in the name,
            ' but the cut always takes the last four characters. Any other file keeps its full
            ' path as its caption.
            j = InStr(LCase(searchfilename), ".mp3")

            If j > 0 Or InStr(LCase(searchfilename), ".wav") > 0 Then
                'remove the last 3 characters and the dot ".mp3" = 4
                searchfilename = Microsoft.VisualBasic.Left(searchfilename, Len(searchfilename) - 4)
            Else
                searchfilename = fullfilename
            End If

            ' A caption containing "goodbye", in any letter case, is left out and takes no slot,
            ' so later files move up to fill the numbering.
            If InStr(LCase(searchfilename), "goodbye") = 0 Then

                ' i counts the accepted files; only slots 1 to 25 exist, so a 26th accepted file
                ' gets no menu item but is still counted.
                i = i + 1

                Select Case i
                    Case 1
                        Me.mnuSound01.Enabled = True
                        Me.mnuSound01.Visible = True
                        Me.mnuSound01.Text = searchfilename

                    Case 2
                        Me.mnuSound02.Enabled = True
                        Me.mnuSound02.Visible = True
                        Me.mnuSound02.Text = searchfilename

                    Case 3
                        Me.mnuSound03.Enabled = True
                        Me.mnuSound03.Visible = True
                        Me.mnuSound03.Text = searchfilename
                    Case 4
                        Me.mnuSound04.Enabled = True
                        Me.mnuSound04.Visible = True
                        Me.mnuSound04.Text = searchfilename

                    Case 5
                        Me.mnuSound05.Enabled = True
                        Me.mnuSound05.Visible = True
                        Me.mnuSound05.Text = searchfilename

                    Case 6
                        Me.mnuSound06.Enabled = True
                        Me.mnuSound06.Visible = True
                        Me.mnuSound06.Text = searchfilename
                    Case 7
                        Me.mnuSound07.Enabled = True
                        Me.mnuSound07.Visible = True
                        Me.mnuSound07.Text = searchfilename

                    Case 8
                        Me.mnuSound08.Enabled = True
                        Me.mnuSound08.Visible = True
                        Me.mnuSound08.Text = searchfilename
                    Case 9
                        Me.mnuSound09.Enabled = True
                        Me.mnuSound09.Visible = True
                        Me.mnuSound09.Text = searchfilename

                    Case 10
                        Me.mnuSound10.Enabled = True
                        Me.mnuSound10.Visible = True
                        Me.mnuSound10.Text = searchfilename

                    Case 11
                        Me.mnuSound11.Enabled = True
                        Me.mnuSound11.Visible = True
                        Me.mnuSound11.Text = searchfilename

                    Case 12
                        Me.mnuSound12.Enabled = True
                        Me.mnuSound12.Visible = True
                        Me.mnuSound12.Text = searchfilename
                    Case 13
                        Me.mnuSound13.Enabled = True
                        Me.mnuSound13.Visible = True
                        Me.mnuSound13.Text = searchfilename

                    Case 14
                        Me.mnuSound14.Enabled = True
                        Me.mnuSound14.Visible = True
                        Me.mnuSound14.Text = searchfilename

                    Case 15
                        Me.mnuSound15.Enabled = True
                        Me.mnuSound15.Visible = True
                        Me.mnuSound15.Text = searchfilename

                    Case 16
                        Me.mnuSound16.Enabled = True
                        Me.mnuSound16.Visible = True
                        Me.mnuSound16.Text = searchfilename
                    Case 17
                        Me.mnuSound17.Enabled = True
                        Me.mnuSound17.Visible = True
                        Me.mnuSound17.Text = searchfilename

                    Case 18
                        Me.mnuSound18.Enabled = True
                        Me.mnuSound18.Visible = True
                        Me.mnuSound18.Text = searchfilename
                    Case 19
                        Me.mnuSound19.Enabled = True
                        Me.mnuSound19.Visible = True
                        Me.mnuSound19.Text = searchfilename

                    Case 20
                        Me.mnuSound20.Enabled = True
                        Me.mnuSound20.Visible = True
                        Me.mnuSound20.Text = searchfilename

                    Case 21
                        Me.mnuSound21.Enabled = True
                        Me.mnuSound21.Visible = True
                        Me.mnuSound21.Text = searchfilename

                    Case 22
                        Me.mnuSound22.Enabled = True
                        Me.mnuSound22.Visible = True
                        Me.mnuSound22.Text = searchfilename
                    Case 23
                        Me.mnuSound23.Enabled = True
                        Me.mnuSound23.Visible = True
                        Me.mnuSound23.Text = searchfilename

                    Case 24
                        Me.mnuSound24.Enabled = True
                        Me.mnuSound24.Visible = True
                        Me.mnuSound24.Text = searchfilename
                    Case 25
                        Me.mnuSound25.Enabled = True
                        Me.mnuSound25.Visible = True
                        Me.mnuSound25.Text = searchfilename

                End Select

            End If

        Next fullfilename
        ' maxSound is the count of accepted files and can exceed 25. Slots above it are not hidden
        ' or disabled here, so they keep whatever state they already had.
        maxSound = i

    End Sub


    ''' <summary>
    ''' Clears the check on every sound item except slot i; 0, or any value outside 1 to 25, clears
    ''' them all. The item at i keeps its state so its click handler can toggle it afterwards.
    ''' </summary>
    Public Sub UncheckSounds(ByVal i As Short)
        If i <> 1 Then
            Me.mnuSound01.Checked = False
        End If
        If i <> 2 Then
            Me.mnuSound02.Checked = False
        End If
        If i <> 3 Then
            Me.mnuSound03.Checked = False
        End If
        If i <> 4 Then
            Me.mnuSound04.Checked = False
        End If
        If i <> 5 Then
            Me.mnuSound05.Checked = False
        End If
        If i <> 6 Then
            Me.mnuSound06.Checked = False
        End If
        If i <> 7 Then
            Me.mnuSound07.Checked = False
        End If
        If i <> 8 Then
            Me.mnuSound08.Checked = False
        End If
        If i <> 9 Then
            Me.mnuSound09.Checked = False
        End If
        If i <> 10 Then
            Me.mnuSound10.Checked = False
        End If
        If i <> 11 Then
            Me.mnuSound11.Checked = False
        End If
        If i <> 12 Then
            Me.mnuSound12.Checked = False
        End If
        If i <> 13 Then
            Me.mnuSound13.Checked = False
        End If
        If i <> 14 Then
            Me.mnuSound14.Checked = False
        End If
        If i <> 15 Then
            Me.mnuSound15.Checked = False
        End If
        If i <> 16 Then
            Me.mnuSound16.Checked = False
        End If
        If i <> 17 Then
            Me.mnuSound17.Checked = False
        End If
        If i <> 18 Then
            Me.mnuSound18.Checked = False
        End If
        If i <> 19 Then
            Me.mnuSound19.Checked = False
        End If
        If i <> 20 Then
            Me.mnuSound20.Checked = False
        End If
        If i <> 21 Then
            Me.mnuSound21.Checked = False
        End If
        If i <> 22 Then
            Me.mnuSound22.Checked = False
        End If
        If i <> 23 Then
            Me.mnuSound23.Checked = False
        End If
        If i <> 24 Then
            Me.mnuSound24.Checked = False
        End If
        If i <> 25 Then
            Me.mnuSound25.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Clears every sound item and also switches automatic mode off.
    ''' </summary>
    Private Sub mnuSoundNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSoundNone.Click
        UncheckSounds(0)
        Me.mnuSoundAuto.Checked = False
    End Sub


    ''' <summary>
    ''' Clear the others, then toggle this one: clicking the checked item leaves none checked, and
    ''' clicking another moves the check to it. Items 02 to 25 follow the same pattern.
    ''' </summary>
    Private Sub mnuSound01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound01.Click
        UncheckSounds(1)
        Me.mnuSound01.Checked = Not Me.mnuSound01.Checked
    End Sub

    Private Sub mnuSound02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound02.Click
        UncheckSounds(2)
        Me.mnuSound02.Checked = Not Me.mnuSound02.Checked
    End Sub

    Private Sub mnuSound03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound03.Click
        UncheckSounds(3)
        Me.mnuSound03.Checked = Not Me.mnuSound03.Checked
    End Sub

    Private Sub mnuSound04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound04.Click
        UncheckSounds(4)
        Me.mnuSound04.Checked = Not Me.mnuSound04.Checked
    End Sub

    Private Sub mnuSound05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound05.Click
        UncheckSounds(5)
        Me.mnuSound05.Checked = Not Me.mnuSound05.Checked
    End Sub

    Private Sub mnuSound06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound06.Click
        UncheckSounds(6)
        Me.mnuSound06.Checked = Not Me.mnuSound06.Checked
    End Sub

    Private Sub mnuSound07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound07.Click
        UncheckSounds(7)
        Me.mnuSound07.Checked = Not Me.mnuSound07.Checked
    End Sub

    Private Sub mnuSound08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound08.Click
        UncheckSounds(8)
        Me.mnuSound08.Checked = Not Me.mnuSound08.Checked
    End Sub

    Private Sub mnuSound09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound09.Click
        UncheckSounds(9)
        Me.mnuSound09.Checked = Not Me.mnuSound09.Checked
    End Sub

    Private Sub mnuSound10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound10.Click
        UncheckSounds(10)
        Me.mnuSound10.Checked = Not Me.mnuSound10.Checked
    End Sub

    Private Sub mnuSound11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound11.Click
        UncheckSounds(11)
        Me.mnuSound11.Checked = Not Me.mnuSound11.Checked
    End Sub

    Private Sub mnuSound12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound12.Click
        UncheckSounds(12)
        Me.mnuSound12.Checked = Not Me.mnuSound12.Checked
    End Sub

    Private Sub mnuSound13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound13.Click
        UncheckSounds(13)
        Me.mnuSound13.Checked = Not Me.mnuSound13.Checked
    End Sub

    Private Sub mnuSound14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound14.Click
        UncheckSounds(14)
        Me.mnuSound14.Checked = Not Me.mnuSound14.Checked
    End Sub

    Private Sub mnuSound15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound15.Click
        UncheckSounds(15)
        Me.mnuSound15.Checked = Not Me.mnuSound15.Checked
    End Sub

    Private Sub mnuSound16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound16.Click
        UncheckSounds(16)
        Me.mnuSound16.Checked = Not Me.mnuSound16.Checked
    End Sub

    Private Sub mnuSound17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound17.Click
        UncheckSounds(17)
        Me.mnuSound17.Checked = Not Me.mnuSound17.Checked
    End Sub

    Private Sub mnuSound18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound18.Click
        UncheckSounds(18)
        Me.mnuSound18.Checked = Not Me.mnuSound18.Checked
    End Sub

    Private Sub mnuSound19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound19.Click
        UncheckSounds(19)
        Me.mnuSound19.Checked = Not Me.mnuSound19.Checked
    End Sub

    Private Sub mnuSound20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound20.Click
        UncheckSounds(20)
        Me.mnuSound20.Checked = Not Me.mnuSound20.Checked
    End Sub

    Private Sub mnuSound21_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound21.Click
        UncheckSounds(21)
        Me.mnuSound21.Checked = Not Me.mnuSound21.Checked

    End Sub

    Private Sub mnuSound22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound22.Click
        UncheckSounds(22)
        Me.mnuSound22.Checked = Not Me.mnuSound22.Checked
    End Sub

    Private Sub mnuSound23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound23.Click
        UncheckSounds(23)
        Me.mnuSound23.Checked = Not Me.mnuSound23.Checked
    End Sub

    Private Sub mnuSound24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound24.Click
        UncheckSounds(24)
        Me.mnuSound24.Checked = Not Me.mnuSound24.Checked
    End Sub

    Private Sub mnuSound25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSound25.Click
        UncheckSounds(25)
        Me.mnuSound25.Checked = Not Me.mnuSound25.Checked

    End Sub

    ''' <summary>
    ''' Only toggles automatic mode and sets iSound to 0; any individual sound item that is checked
    ''' stays checked.
    ''' </summary>
    Private Sub mnuSoundAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSoundAuto.Click
        Me.mnuSoundAuto.Checked = Not Me.mnuSoundAuto.Checked
        iSound = 0
    End Sub

#End Region

End Class
