Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' constants
    Private Const BPM_ADJUST As Integer = 2097152
    ''' <summary>
    ''' The maximum number of characters shown for each tag line.
    ''' </summary>
    Private Const TAG_SIZE As Integer = 41

    ' variables

    ' effect switches

    Private r As Integer


#Region "File info"
    Private Function FileInfo1(ByVal f As String) As Boolean

        ' find file size, duration and 
        If Len(f) = 0 Then Return False

        If Len(Dir(f)) > 0 Then
            Dim fi As New System.IO.FileInfo(f)

            ' add useful data
            Dim s As String
            ' The file type is chosen by the first match anywhere in the lower-cased path: ".mp3",
            ' then ".wma"/".ogg", then ".cda".
            If InStr(LCase(f), ".mp3") > 0 Then

                ' use WMF and look for TAG's
                Dim AudioFileInfo1 As MusicFileInfo = WMFSDKCalls.GetAttributes(f)

                ' set global varibale
                sArtist1 = AudioFileInfo1.Authors

                ' key artist to top of listing if no ID3 artist tag
                If Len(AudioFileInfo1.Authors) = 0 Then
                    ' With no artist tag, the file name takes the first line, so the listing never
                    ' starts blank.
                    Mp3Tag1.Text = Microsoft.VisualBasic.Left(Helper.getFileName(f), TAG_SIZE) & vbNewLine
                Else
                    Mp3Tag1.Text = ""   ' reset text
                End If

                ' display tags
                s = AudioFileInfo1.Authors
                ' Each tag line is cut to TAG_SIZE characters, and empty tags add no line.
                If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                s = AudioFileInfo1.Title
                If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                s = AudioFileInfo1.AlbumTitle
                If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine

                'from restricted types n years......
                If AudioFileInfo1.Year > 0 Then Mp3Tag1.Text &= AudioFileInfo1.Year & vbNewLine

                Mp3Tag1.Text &= AudioFileInfo1.DurationText & vbNewLine
                ' The bitrate is shown in thousands, so 128000 shows as "128k" and 320500 as
                ' "320.5k".
                Mp3Tag1.Text &= (AudioFileInfo1.Bitrate / 1000) & "k" & vbNewLine


            Else
                If InStr(LCase(f), ".wma") > 0 Or InStr(LCase(f), ".ogg") > 0 Then
                    ' extract tags using BASS
                    lBPM1 = Bass.BASS_StreamCreateFile(0, f, 0, 0, BPM_ADJUST)   ' do not stream from the internet, use a file pointer, decode data
                    sArtist1 = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM1, "%ARTI"))

                    ' key artist to top of listing if no ID3 artist tag
                    If Len(sArtist1) = 0 Then
                        Mp3Tag1.Text = Microsoft.VisualBasic.Left(Helper.getFileName(f), TAG_SIZE) & vbNewLine
                    Else
                        Mp3Tag1.Text = ""   ' reset text
                    End If

                    ' display tags
                    s = sArtist1
                    If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM1, "%TITL"))
                    If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM1, "%ALBM"))
                    If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM1, "%YEAR"))
                    If Len(s) > 0 Then Mp3Tag1.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine

                    Bass.BASS_StreamFree(lBPM1)
                Else
                    ' perhaps a CD
                    If InStr(LCase(f), ".cda") > 0 Then
                        ' An existing .cda file shows only this line and skips the size, date and
                        ' BPM lines.
                        Mp3Tag1.Text = "Audio CD" & vbNewLine
                        Return True
                    End If

                    ' unknown file type
                    MsgBox("Unknown file type passed" & vbNewLine & vbNewLine & f, MsgBoxStyle.Exclamation, sTitle)
                    Return False

                End If
            End If

            ' file size
            Mp3Tag1.Text &= Format(FileLen(f) / 1024 / 1024, "#,###,###,##0.0Mb") & vbNewLine

            'date created
            Mp3Tag1.Text &= FileDateTime(f)

            ' BPM
            If bBPM Then
                Dim cColourLive As Color

                lBPM1 = Bass.BASS_StreamCreateFile(0, f, 0, 0, BPM_ADJUST) 'do not stream from the internet, use a file pointer, decode data
                BPM1.Text = Format(Helper.BASS_GetBPM(lBPM1), "###.#") & " bpm"

                ' match the bpm colour to the deck colour
                cColourLive = BPM1.ForeColor
                ' Colours are compared by their string form and reassigned only when they differ.
                If cColourLive.ToString <> GroupBox1.ForeColor.ToString Then
                    BPM1.ForeColor = GroupBox1.ForeColor
                End If
                ' show as appropriate
                If BPM1.Visible = False Then BPM1.Visible = True

                ' Frees the decode stream used only for the tempo reading, so lBPM1 is left
                ' holding a freed handle.
                Bass.BASS_StreamFree(lBPM1)
            End If

            Return True

        Else
            ' no file found, perhaps a CD
            If InStr(LCase(f), ".cda") > 0 Then
                ' A .cda path that is not found on disk still returns True and leaves the display
                ' unchanged.
                Return True
            End If

        End If

        ' reset info display
        Mp3Tag1.Text = ""
        BPM1.Text = ""
        BPM1.Visible = False
        Return False
    End Function

    ''' <summary>
    ''' Same steps as FileInfo1, for deck 2's labels and globals.
    ''' </summary>
    Private Function FileInfo2(ByVal f As String) As Boolean

        ' find file size, duration and 
        If Len(f) = 0 Then Return False

        If Len(Dir(f)) > 0 Then
            Dim fi As New System.IO.FileInfo(f)
            ' add useful data

            Dim s As String
            If InStr(LCase(f), ".mp3") > 0 Then

                ' use WMF and look for TAG's
                Dim AudioFileInfo2 As MusicFileInfo = WMFSDKCalls.GetAttributes(f)

                ' set global varibale
                sArtist2 = AudioFileInfo2.Authors

                ' key artist to top of listing if no ID3 artist tag
                If Len(AudioFileInfo2.Authors) = 0 Then
                    Mp3Tag2.Text = Microsoft.VisualBasic.Left(Helper.getFileName(f), TAG_SIZE) & vbNewLine
                Else
                    Mp3Tag2.Text = ""   ' reset text
                End If

                ' display tags
                s = AudioFileInfo2.Authors
                If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                s = AudioFileInfo2.Title
                If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                s = AudioFileInfo2.AlbumTitle
                If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine

                'from restricted types n years......
                If AudioFileInfo2.Year > 0 Then Mp3Tag2.Text &= AudioFileInfo2.Year & vbNewLine

                ' duration of track
                Mp3Tag2.Text &= AudioFileInfo2.DurationText & vbNewLine

                ' bitrate of track
                Mp3Tag2.Text &= (AudioFileInfo2.Bitrate / 1000) & "k" & vbNewLine

            Else
                ' extract tags of unknown filetype using BASS

                If InStr(LCase(f), ".wma") > 0 Or InStr(LCase(f), ".ogg") > 0 Then
                    ' extract tags using BASS
                    lBPM2 = Bass.BASS_StreamCreateFile(0, f, 0, 0, BPM_ADJUST)   ' do not stream from the internet, use a file pointer, decode data
                    sArtist2 = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM2, "%ARTI"))

                    ' key artist to top of listing if no ID3 artist tag
                    If Len(sArtist2) = 0 Then
                        Mp3Tag2.Text = Microsoft.VisualBasic.Left(Helper.getFileName(f), TAG_SIZE) & vbNewLine
                    Else
                        Mp3Tag2.Text = ""   ' reset text
                    End If

                    ' display tags
                    s = sArtist2
                    If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM2, "%TITL"))
                    If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM2, "%ALBM"))
                    If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine
                    s = Marshal.PtrToStringAnsi(Bass.TAGS_Read(lBPM2, "%YEAR"))
                    If Len(s) > 0 Then Mp3Tag2.Text &= Microsoft.VisualBasic.Left(s, TAG_SIZE) & vbNewLine

                    Bass.BASS_StreamFree(lBPM2)
                Else
                    ' perhaps a CD track
                    If InStr(LCase(f), ".cda") > 0 Then
                        Mp3Tag2.Text = "Audio CD" & vbNewLine
                        Return True
                    End If

                    ' unknown filetype
                    MsgBox("Unknown file type passed" & vbNewLine & vbNewLine & f, MsgBoxStyle.Exclamation, sTitle)
                    Return False

                End If
            End If

            ' file size
            Mp3Tag2.Text &= Format(FileLen(f) / 1024 / 1024, "#,###,###,##0.0Mb") & vbNewLine

            'date created
            Mp3Tag2.Text &= FileDateTime(f)

            ' BPM
            If bBPM Then
                Dim cColourLive As Color


                lBPM2 = Bass.BASS_StreamCreateFile(0, f, 0, 0, BPM_ADJUST) 'do not stream from the internet, use a file pointer, decode data
                BPM2.Text = Format(Helper.BASS_GetBPM(lBPM2), "###.#") & " bpm"

                ' match the bpm colour to the deck colour
                cColourLive = BPM2.ForeColor
                If cColourLive.ToString <> GroupBox2.ForeColor.ToString Then
                    BPM2.ForeColor = GroupBox2.ForeColor
                End If

                ' show as appropriate
                If BPM2.Visible = False Then BPM2.Visible = True

                Bass.BASS_StreamFree(lBPM2)
            End If

            Return True

        Else
            ' no file found, perhaps a CD
            If InStr(LCase(f), ".cda") > 0 Then
                Return True
            End If

        End If

        ' reset info display
        Mp3Tag2.Text = ""
        BPM2.Text = ""
        BPM2.Visible = False
        Return False
    End Function
#End Region

#Region "Deck players"
    Private Sub PlayDeck1(ByVal repeat As Boolean)
        ' Virtual Deck 1 - the semi-automatic player version

        ' reset the "play next track queued" flag
        bNextQueued = False


        ' Reset globals for this Deck
        '-----------------------------
        sArtist1 = ""   ' new deck1 load so blow away the current ARTIST tag name for the search for artwork


        ' The load block runs only when the deck has no stream. Otherwise only the artist, the
        ' queued flag and the next-track check are reset.
        If hDeck1 = 0 Then
            ' define and play a NEW TRACK
            '----------------------------

            ' nothing selected
            If Len(sNextPlay) = 0 Then

                Return
            End If


            ' anything else queued ? 
            GetNextTrack(True, False)    ' yes, so take the next path ready for next time  

            ' get and save currently selected track info
            sNameFull1 = sNextPlay

            ' clear next track
            sNextPlay = ""

            ' format short track name for future reference
            sNameShort1 = Helper.getFileName(sNameFull1)

            ' reset info display whilst setting globals for Info & BPM
            '----------------------------------------------------------
            If Not FileInfo1(sNameFull1) Then Return

            ' load track
            If hDeck1 <> 0 Then Bass.BASS_StreamFree(hDeck1)
            hDeck1 = Bass.BASS_StreamCreateFile(0, sNameFull1, 0, 0, MP3STREAM_ADJUST)
            ' If neither the file stream nor the CD stream is created, hDeck1 stays 0. The next
            ' call on this deck then loads a new track.
            If hDeck1 = 0 Then
                Debug.WriteLine("StreamCreateFile error=" & Bass.BASS_ErrorGetCode)

                ' play entire CD from cd "current track"
                If InStr(LCase(sNameFull1), ".cda") > 0 Then
                    Debug.WriteLine("Access CD by track number...")
                    ' Takes the two characters just before ".cda" as the track number. For
                    ' example, "D:\Track05.cda" gives "05", so n = 5 and BASS track index 4. The
                    ' name must have two digits before the extension.
                    Dim n As Integer = Int(Mid(sNameFull1, InStr(LCase(sNameFull1), ".cda") - 2, 2)) ' n=track number
                    hDeck1 = Bass.BASS_CD_StreamCreate(0, n - 1, CDSTREAM_ADJUST) ' channel 0, track "n"-1 (0-based)
                End If

            End If

            Me.Text = sTitle & Space(10) & "Playing: " & sNameShort1

            ' globally count ALL plays across BOTH decks
            nPlays = nPlays + 1

            ' start quieter while the other deck fades out
            If bFadingOut2 Then
                If hDeck2 <> 0 Then
                    Debug.WriteLine("Deck1 volume start=" & ((100 / (FaderValueBar.Value * 1000 / Timer1.Interval)) + FADEIN_ADJUST))
                    ' The start volume is 100 divided by the number of timer ticks in the fade,
                    ' plus 30. For example, a fader value of 5 with a 100 ms interval gives
                    ' 5*1000/100 = 50 ticks, so 100/50 + 30 = 32. The fader value must be nonzero
                    ' here, or the division by zero throws.
                    Bass.BASS_ChannelSetAttributes(hDeck1, -1, CInt((100 / (FaderValueBar.Value * 1000 / Timer1.Interval)) + FADEIN_ADJUST), -101) ' -1 means leave the frequency as it is
                Else
                    Debug.WriteLine("Deck1 volume start=100")
                    ' The other deck is marked as fading but has no stream, so start at 100. When
                    ' the other deck is not fading, the volume is not set here at all.
                    Bass.BASS_ChannelSetAttributes(hDeck1, -1, 100, -101) ' -1 means leave the frequency as it is
                End If
            End If

            ' play channel
            If Bass.BASS_ChannelPlay(hDeck1, 0) = 0 Then
                Debug.WriteLine("ChannelPlay error=" & Bass.BASS_ErrorGetCode)
            Else
                AppendLog("Playing on Deck1 - " & sNameFull1)
            End If

            GroupBox1.Text = "[  Virtual Deck 1 - playing  ]"

            GroupBox1.ForeColor = Color.FromName(sColourSelected)
            Mp3Tag1.ForeColor = Color.FromName(sColourSelected)
            BPM1.ForeColor = Color.FromName(sColourSelected)
            btnRewind1.ForeColor = Color.FromName(sColourSelected)

            Visual1.Visible = False
            pbDeck1.Visible = True

            ' Bring picturebox forward that has been made invisible
            ' above(behind) the bugerised Visual control.
            ' Only one can be in front, so the other must be sent back.
            ' NOTE: Single long form of BringToFront() handles this 
            pbDeck1.BringToFront()

            ' reset VisuPeaks() LEFT FX's
            For n As Integer = 0 To 24
                Peak1(n) = 0
            Next

            ' start last effect during load
            If bReverb1 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB, EFFECT_PRIORITY)
            If bEcho11 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO, EFFECT_PRIORITY)
            If bEcho12 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2, EFFECT_PRIORITY)
            If bEcho13 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3, EFFECT_PRIORITY)
            If bFlanger1 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER, EFFECT_PRIORITY)
            If bChorus1 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS, EFFECT_PRIORITY)
            If bPhaser1 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER, EFFECT_PRIORITY)
            If bWah1 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH, EFFECT_PRIORITY)

            ' reset hidden fades
            bFadingOut1 = False
            lFaint1 = 0

            ' get track duration for CountDown display - must be AFTER lDeck#
            lDuration1 = Helper.BASS_ChannelGetLengthSeconds(hDeck1)

            ' find artwork
            FindArtwork(Microsoft.VisualBasic.Left(sNameFull1, InStr(sNameFull1, sNameShort1) - 1))


        End If

        ' Runs on every call, including when deck 1 already has a stream and the load block is
        ' skipped.
        GetNextTrack(False, False)

    End Sub

    Private Sub PlayDeck2(ByVal repeat As Boolean)
        ' Virtual Deck 2 - the semi-automatic player version


        ' reset the "play next track queued" flag
        bNextQueued = False


        ' Reset globals for this Deck
        '-----------------------------
        sArtist2 = ""   ' new deck 2 load so blow away the current ARTIST tag name for the search for artwork


        If hDeck2 = 0 Then
            ' define and play a NEW TRACK
            '----------------------------

            ' nothing selected
            If Len(sNextPlay) = 0 Then

                Return
            End If


            ' anything else queued ? 
            GetNextTrack(True, False)   ' yes so take the next path ready for next time  

            ' get Deck2-1 selections and save info
            sNameFull2 = sNextPlay

            ' clear next track
            sNextPlay = ""

            ' format short track name for future reference
            sNameShort2 = Helper.getFileName(sNameFull2)

            ' reset info display and global cariables for Info & BPM
            '--------------------------------------------------------
            If Not FileInfo2(sNameFull2) Then Return

            ' load track
            If hDeck2 <> 0 Then Bass.BASS_StreamFree(hDeck2)
            hDeck2 = Bass.BASS_StreamCreateFile(0, sNameFull2, 0, 0, MP3STREAM_ADJUST)
            If hDeck2 = 0 Then
                Debug.WriteLine("StreamCreateFile error=" & Bass.BASS_ErrorGetCode)

                ' play entire CD from cd "current track"
                If InStr(LCase(sNameFull2), ".cda") > 0 Then
                    Debug.WriteLine("Access CD by track number...")
                    Dim n As Integer = Int(Mid(sNameFull2, InStr(LCase(sNameFull2), ".cda") - 2, 2)) ' n=track number
                    hDeck2 = Bass.BASS_CD_StreamCreate(0, n - 1, CDSTREAM_ADJUST) ' channel 0, track "n"-1 (0-based)
                End If

            End If

            Me.Text = sTitle & Space(10) & "Playing: " & sNameShort2

            ' globally count ALL plays across BOTH decks
            nPlays = nPlays + 1

            ' start quieter while the other deck fades out
            If bFadingOut1 Then
                If hDeck1 <> 0 Then
                    Debug.WriteLine("Deck2 volume start=" & ((100 / (FaderValueBar.Value * 1000 / Timer1.Interval)) + FADEIN_ADJUST))
                    ' Same start-volume formula as deck 1, driven by deck 1's fade flag. A fader
                    ' value of 5 with a 100 ms interval starts deck 2 at 32.
                    Bass.BASS_ChannelSetAttributes(hDeck2, -1, CInt((100 / (FaderValueBar.Value * 1000 / Timer1.Interval)) + FADEIN_ADJUST), -101) ' -1 means leave the frequency as it is
                Else
                    Debug.WriteLine("Deck2 volume start=100")
                    Bass.BASS_ChannelSetAttributes(hDeck2, -1, 100, -101) ' -1 means leave the frequency as it is

                End If
            End If

            ' play channel
            If Bass.BASS_ChannelPlay(hDeck2, 0) = 0 Then
                Debug.WriteLine("ChannelPlay error=" & Bass.BASS_ErrorGetCode)
            Else
                AppendLog("Playing on Deck2 - " & sNameFull2)
            End If

            GroupBox2.Text = "[  Virtual Deck 2 - playing  ]"

            ' set text colouring for all possible objects
            GroupBox2.ForeColor = Color.FromName(sColourSelected)
            Mp3Tag2.ForeColor = Color.FromName(sColourSelected)
            BPM2.ForeColor = Color.FromName(sColourSelected)
            btnRewind2.ForeColor = Color.FromName(sColourSelected)

            Visual2.Visible = False
            pbDeck2.Visible = True

            ' Bring picturebox forward that has been made invisible
            ' above(behind) the bugerised Visual control.
            ' Only one can be in front, so the other must be sent back.
            ' NOTE: Single long form of BringToFront() handles this 
            pbDeck2.BringToFront()

            ' reset VisuPeaks() RIGHT
            For n As Integer = 0 To 24
                Peak2(n) = 0
            Next

            ' start last effect during load
            If bReverb2 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB, EFFECT_PRIORITY)
            If bEcho21 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO, EFFECT_PRIORITY)
            If bEcho22 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2, EFFECT_PRIORITY)
            If bEcho23 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3, EFFECT_PRIORITY)
            If bFlanger2 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER, EFFECT_PRIORITY)
            If bChorus2 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS, EFFECT_PRIORITY)
            If bPhaser2 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER, EFFECT_PRIORITY)
            If bWah2 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH, EFFECT_PRIORITY)

            ' reset hidden fades
            bFadingOut2 = False
            lFaint2 = 0

            ' get track duration for CountDown display - must be AFTER lDeck#
            lDuration2 = Helper.BASS_ChannelGetLengthSeconds(hDeck2)

            ' find artwork
            FindArtwork(Microsoft.VisualBasic.Left(sNameFull2, InStr(sNameFull2, sNameShort2) - 1))


        End If

        ' get next selected track
        GetNextTrack(False, False)

        ' set text colouring for all possible objects
        GroupBox2.ForeColor = Color.FromName(sColourSelected)
        Mp3Tag2.ForeColor = Color.FromName(sColourSelected)
    End Sub
#End Region

End Class
