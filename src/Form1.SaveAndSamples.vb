' Saves the user's settings and library roots to an INI file, writes timestamped lines to a log
' file, and loads the scratch and voice samples as BASS streams. SaveINI truncates and rewrites
' Settings.ini under a section named by sTitle, then lists each root tree node as FILE= or
' FOLDER=. SaveINI calls AppendLog while its own file is open, so the two must keep distinct VB
' file numbers (2 and 1). ReadEffects and ReadRemix store stream handles in form fields and report
' each missing sample in the splash screen's status text instead of failing.
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports Un4seen.Bass


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output mode empties the file before anything is written, so an exception part way leaves
    ''' only the lines written so far. The empty Catch hides that failure from the caller.
    ''' </summary>
    Public Sub SaveINI()
        Dim bRemove As Boolean = False
        AppendLog("SaveINI()")

        Try
            ' File number 2 is reserved here because AppendLog, called inside the loop below,
            ' opens and closes number 1 on each call.
            FileOpen(2, AppDomain.CurrentDomain.BaseDirectory & "Settings.ini", OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)

            PrintLine(2, "[" & sTitle & "]")

            ' Every save leaves the tree collapsed on screen.
            TreeView1.CollapseAll()

            ' The sibling walk below runs over the root-level entries from the first, wherever the
            ' tree is scrolled.
            Dim tmpNode As TreeNode = Nothing
            If TreeView1.Nodes.Count > 0 Then tmpNode = TreeView1.Nodes(0)
            ' With no root nodes only the section header is written, so every setting below is
            ' lost from the file until a root exists.
            If tmpNode IsNot Nothing Then
                PrintLine(2, "DEVICE=" & cfgDevice)
                PrintLine(2, "DRIVER=" & cfgDriver)
                PrintLine(2, "DIRECTX=" & cfgDirectX)
                PrintLine(2, "SPLASH=" & sImage)
                ' Each checked menu item adds its own line, so if several items in this group are
                ' checked, several SOUNDS= or SOUND= lines are saved.
                If mnuSoundNone.Checked Then PrintLine(2, "SOUNDS=NONE")
                If mnuSoundAuto.Checked Then PrintLine(2, "SOUNDS=AUTO")
                If mnuSound01.Checked Then PrintLine(2, "SOUND=01")
                If mnuSound02.Checked Then PrintLine(2, "SOUND=02")
                If mnuSound03.Checked Then PrintLine(2, "SOUND=03")
                If mnuSound04.Checked Then PrintLine(2, "SOUND=04")
                If mnuSound05.Checked Then PrintLine(2, "SOUND=05")
                If mnuSound06.Checked Then PrintLine(2, "SOUND=06")
                If mnuSound07.Checked Then PrintLine(2, "SOUND=07")
                If mnuSound08.Checked Then PrintLine(2, "SOUND=08")
                If mnuSound09.Checked Then PrintLine(2, "SOUND=09")
                If mnuSound10.Checked Then PrintLine(2, "SOUND=10")
                If mnuSound11.Checked Then PrintLine(2, "SOUND=11")
                If mnuSound12.Checked Then PrintLine(2, "SOUND=12")
                If mnuSound13.Checked Then PrintLine(2, "SOUND=13")
                If mnuSound14.Checked Then PrintLine(2, "SOUND=14")
                If mnuSound15.Checked Then PrintLine(2, "SOUND=15")
                If mnuSound16.Checked Then PrintLine(2, "SOUND=16")
                If mnuSound17.Checked Then PrintLine(2, "SOUND=17")
                If mnuSound18.Checked Then PrintLine(2, "SOUND=18")
                If mnuSound19.Checked Then PrintLine(2, "SOUND=19")
                If mnuSound20.Checked Then PrintLine(2, "SOUND=20")
                If mnuSound21.Checked Then PrintLine(2, "SOUND=21")
                If mnuSound22.Checked Then PrintLine(2, "SOUND=22")
                If mnuSound23.Checked Then PrintLine(2, "SOUND=23")
                If mnuSound24.Checked Then PrintLine(2, "SOUND=24")
                If mnuSound25.Checked Then PrintLine(2, "SOUND=25")
                If mnuAudioCD.Checked Then PrintLine(2, "AUDIO-CD=TRUE")
                If mnuArtwork.Checked Then PrintLine(2, "ARTWORK=TRUE")
                If mnuBPM.Checked Then PrintLine(2, "BPM=TRUE")
                If mnuFullFilePaths.Checked Then PrintLine(2, "FULLFILEPATHS=TRUE")
                If mnuUnavailable.Checked Then PrintLine(2, "UNAVAILABLE=TRUE")
                If mnuMoveTree.Checked Then PrintLine(2, "MOVETREE=TRUE")
                ' Str puts a leading space before non-negative numbers, which Trim removes: a
                ' value of 5 becomes " 5" and then "CROSSFADE=5".
                PrintLine(2, "CROSSFADE=" & Trim(Str(FaderValueBar.Value)))
                PrintLine(2, "")
                PrintLine(2, "[FILEs and FOLDERs]")
                ' LCase makes the match case-blind, and InStr finds the text anywhere in the tag,
                ' so "C:\Music\Mix.M3U" counts as a playlist, as does any path that merely
                ' contains ".m3u".
                Dim bPlaylist As Boolean = InStr(LCase(tmpNode.Tag), ".m3u") > 0
                ' A .wpl tag counts as a file only if it lacks WMP_IMPORT. Anything that is not a
                ' file is treated as a folder if it passes the exclusions below.
                If bPlaylist Or (InStr(LCase(tmpNode.Tag), ".wpl") > 0 And InStr(tmpNode.Tag, WMP_IMPORT) = 0) Then
                    AppendLog("Saving File - " & tmpNode.Tag)
                    PrintLine(2, "FILE=" & tmpNode.Tag)
                Else
                    ' The prefix lengths 8 and 11 must equal the lengths of AUDIOCD_TEXT and
                    ' DRAGDROP_TEXT, or these comparisons can never match. Nodes that match any
                    ' entry here are not saved at all.
                    If Strings.Left(tmpNode.Tag, 8) <> AUDIOCD_TEXT And _
                    Strings.Left(tmpNode.Tag, 11) <> DRAGDROP_TEXT And _
                    tmpNode.Tag <> WMP_TEXT And _
                    InStr(tmpNode.Tag, WMP_IMPORT) = 0 And _
                    tmpNode.Tag <> ITUNES_TEXT And _
                    InStr(tmpNode.Tag, ITUNES_IMPORT) = 0 Then
                        AppendLog("Saving Folder - " & tmpNode.Tag)
                        PrintLine(2, "FOLDER=" & tmpNode.Tag)
                    End If
                End If
                ' The remaining roots get the same file or folder rules as the first node, so any
                ' change to those rules has to be made in both places.
                Do While tmpNode.NextNode IsNot Nothing
                    tmpNode = tmpNode.NextNode
                    bPlaylist = InStr(LCase(tmpNode.Tag), ".m3u") > 0
                    If bPlaylist Or (InStr(LCase(tmpNode.Tag), ".wpl") > 0 And InStr(tmpNode.Tag, WMP_IMPORT) = 0) Then
                        AppendLog("Saving File - " & tmpNode.Tag)
                        PrintLine(2, "FILE=" & tmpNode.Tag)
                    Else
                        If Strings.Left(tmpNode.Tag, 8) <> AUDIOCD_TEXT And _
                        Strings.Left(tmpNode.Tag, 11) <> DRAGDROP_TEXT And _
                        tmpNode.Tag <> WMP_TEXT And _
                        InStr(tmpNode.Tag, WMP_IMPORT) = 0 And _
                        tmpNode.Tag <> ITUNES_TEXT And _
                        InStr(tmpNode.Tag, ITUNES_IMPORT) = 0 Then
                            AppendLog("Saving Folder - " & tmpNode.Tag)
                            PrintLine(2, "FOLDER=" & tmpNode.Tag)
                        End If
                    End If
                Loop
            End If

        Catch ex As Exception

        Finally
            ' Closing in Finally releases file number 2 even after an error, so the next SaveINI
            ' can open it again.
            FileClose(2)
        End Try

    End Sub
    ''' <summary>
    ''' Opening and closing on each call puts each line on disk at once. Any I/O error is swallowed,
    ''' so logging never stops the caller.
    ''' </summary>
    Public Sub AppendLog(ByVal str As String)
        Try
            FileOpen(1, AppDomain.CurrentDomain.BaseDirectory & "Log.txt", OpenMode.Append, OpenAccess.Write, OpenShare.Default, -1)
            ' TimeOfDay.ToString begins "hh:mm:ss", so the first eight characters drop any
            ' fraction: "14:03:07.1234567" becomes "14:03:07".
            PrintLine(1, Format(Now.Date, "dd/MM/yyyy") & " " & Strings.Left(Now.TimeOfDay.ToString, 8) & ":  " & str)
            FileClose(1)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads seven scratch samples from the Scratch folder beside the executable into
    ''' hScratch01–03, hScratch11–14 and hScratch15, each at SOUND_VOLUME. A missing file leaves its
    ''' handle field unchanged and adds a line to the splash status.
    ''' </summary>
    Public Sub ReadEffects()
        AppendLog("ReadEffects()")
        Dim path As String = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch01.wav"
        ' Dir returns the matching file name, so a nonzero length means the file exists.
        If Len(Dir(path)) > 0 Then
            ' An offset and length of 0 make the stream cover the whole file.
            hScratch01 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            ' In this BASS call, -1 keeps the current frequency and -101 keeps the current pan, so
            ' only the volume changes.
            Bass.BASS_ChannelSetAttributes(hScratch01, -1, SOUND_VOLUME, -101)
        Else
            ' path is reused to hold the message. Each later block sets it back to the next file
            ' path before testing.
            path = "File not found '" & path & "'"
            ' Appends to the splash screen's text box, with a blank line between messages, so that
            ' form's status box must exist when this runs.
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        ' Same check, load and volume step as above, for the second WAV sample.
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch02.wav"
        If Len(Dir(path)) > 0 Then
            hScratch02 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch02, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch03.wav"
        If Len(Dir(path)) > 0 Then
            hScratch03 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch03, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If

        ' The MP3 samples are numbered 11 to 14, and their handles follow that numbering rather
        ' than continuing from 03.
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch11.mp3"
        If Len(Dir(path)) > 0 Then
            hScratch11 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch11, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch12.mp3"
        If Len(Dir(path)) > 0 Then
            hScratch12 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch12, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        ' Same pattern, for the third MP3 scratch sample.
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch13.mp3"
        If Len(Dir(path)) > 0 Then
            hScratch13 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch13, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch14.mp3"
        If Len(Dir(path)) > 0 Then
            hScratch14 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch14, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If

        ' The unnumbered Scratch.wav is loaded into hScratch15, the only case where the handle
        ' number does not match the file name.
        path = AppDomain.CurrentDomain.BaseDirectory & "Scratch\Scratch.wav"
        If Len(Dir(path)) > 0 Then
            hScratch15 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hScratch15, -1, SOUND_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
    End Sub
    ''' <summary>
    ''' Loads four voice samples from the Loops folder into hRemix01–04 at REMIX_VOLUME. Each uses
    ''' the same existence check, whole-file stream and volume-only attribute call as ReadEffects.
    ''' </summary>
    Public Sub ReadRemix()
        AppendLog("ReadRemix()")
        Dim path As String = AppDomain.CurrentDomain.BaseDirectory & "Loops\Voice_Scream.mp3"
        If Len(Dir(path)) > 0 Then
            hRemix01 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hRemix01, -1, REMIX_VOLUME, -101)
        Else
            ' Missing files are reported the same way as in ReadEffects, and the remix handle
            ' field is left unchanged.
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        path = AppDomain.CurrentDomain.BaseDirectory & "Loops\Voice_ScratchFresh.mp3"
        If Len(Dir(path)) > 0 Then
            hRemix02 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hRemix02, -1, REMIX_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        ' The third voice sample goes to hRemix03, following the same order as the file list.
        path = AppDomain.CurrentDomain.BaseDirectory & "Loops\Voice_Uhh.mp3"
        If Len(Dir(path)) > 0 Then
            hRemix03 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hRemix03, -1, REMIX_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
        ' The last voice sample fills hRemix04, so this method sets at most four handles.
        path = AppDomain.CurrentDomain.BaseDirectory & "Loops\Voice_EchoedHey.mp3"
        If Len(Dir(path)) > 0 Then
            hRemix04 = Bass.BASS_StreamCreateFile(0, path, 0, 0, 0) ' open a stream from disk
            Bass.BASS_ChannelSetAttributes(hRemix04, -1, REMIX_VOLUME, -101)
        Else
            path = "File not found '" & path & "'"
            SplashScreen.txtStatus.Text &= path & vbNewLine & vbNewLine
        End If
    End Sub

End Class
