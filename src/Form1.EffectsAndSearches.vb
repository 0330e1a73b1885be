' Turns per-deck audio effects on and off through BASS, loads and cycles cover images from a
' track's folder, stops or pauses both decks, and opens web pages about the current artist. Every
' effect handler flips its own Boolean and then uses the new value to choose between removing a
' DSP from the deck's stream handle and adding one. The button colour is kept in step: red means
' on and black means off. The stream handles hDeck1 and hDeck2 are shared with the rest of the
' form, and zero means no stream is loaded. The web handlers prefer deck 1's artist and use deck
' 2's only when deck 1 is empty.
Imports System.IO
Imports Un4seen.Bass
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "DSP Effects"
#End Region

    ''' <summary>
    ''' The flag is flipped first, so its new value picks the branch. False removes the reverb DSP
    ''' from deck 2. True adds it at EFFECT_PRIORITY, but only when a stream is loaded. With no
    ''' stream, the flag and the red colour still change and no DSP is attached. The echo, flanger,
    ''' chorus and phaser handlers below follow the same shape, each with its own flag, deck handle
    ''' and DSP type.
    ''' </summary>
    Private Sub btnReverb2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReverb2.Click
        bReverb2 = Not bReverb2
        If bReverb2 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB)
            btnReverb2.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_REVERB, EFFECT_PRIORITY)
            btnReverb2.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' Deck 1 has three separate echo toggles: ECHO, ECHO2 and ECHO3. Each has its own flag and DSP
    ''' type, so each one is switched on or off independently of the other two.
    ''' </summary>
    Private Sub btnEcho11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho11.Click
        bEcho11 = Not bEcho11
        If bEcho11 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO)
            btnEcho11.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO, EFFECT_PRIORITY)
            btnEcho11.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnEcho12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho12.Click
        bEcho12 = Not bEcho12
        If bEcho12 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2)
            btnEcho12.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2, EFFECT_PRIORITY)
            btnEcho12.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnEcho13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho13.Click
        bEcho13 = Not bEcho13
        If bEcho13 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3)
            btnEcho13.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3, EFFECT_PRIORITY)
            btnEcho13.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' These mirror the deck 1 echo toggles, with each DSP applied to hDeck2 instead of hDeck1.
    ''' </summary>
    Private Sub btnEcho21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho21.Click
        bEcho21 = Not bEcho21
        If bEcho21 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO)
            btnEcho21.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO, EFFECT_PRIORITY)
            btnEcho21.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnEcho22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho22.Click
        bEcho22 = Not bEcho22
        If bEcho22 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2)
            btnEcho22.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO2, EFFECT_PRIORITY)
            btnEcho22.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnEcho23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEcho23.Click
        bEcho23 = Not bEcho23
        If bEcho23 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3)
            btnEcho23.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_ECHO3, EFFECT_PRIORITY)
            btnEcho23.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' The flanger toggle works like the reverb toggle, here for deck 1.
    ''' </summary>
    Private Sub btnFlanger1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlanger1.Click
        bFlanger1 = Not bFlanger1
        If bFlanger1 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER)
            btnFlanger1.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER, EFFECT_PRIORITY)
            btnFlanger1.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnFlanger2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlanger2.Click
        bFlanger2 = Not bFlanger2
        If bFlanger2 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER)
            btnFlanger2.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_FLANGER, EFFECT_PRIORITY)
            btnFlanger2.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' The chorus toggle works the same way, acting on deck 1's stream.
    ''' </summary>
    Private Sub btnChorus1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChorus1.Click
        bChorus1 = Not bChorus1
        If bChorus1 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS)
            btnChorus1.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS, EFFECT_PRIORITY)
            btnChorus1.ForeColor = Color.FromName("Red")
            btnChorus1.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnChorus2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChorus2.Click
        bChorus2 = Not bChorus2
        If bChorus2 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS)
            btnChorus2.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_CHORUS, EFFECT_PRIORITY)
            btnChorus2.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' The phaser toggles follow the same remove-or-add pattern, one per deck.
    ''' </summary>
    Private Sub btnPhaser1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPhaser1.Click
        bPhaser1 = Not bPhaser1
        If bPhaser1 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER)
            btnPhaser1.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck1 = 0 Then Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER, EFFECT_PRIORITY)
            btnPhaser1.ForeColor = Color.FromName("Red")
        End If
    End Sub
    Private Sub btnPhaser2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPhaser2.Click
        bPhaser2 = Not bPhaser2
        If bPhaser2 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER)
            btnPhaser2.ForeColor = Color.FromName("Black")
        Else
            If Not hDeck2 = 0 Then Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_PHASER, EFFECT_PRIORITY)
            btnPhaser2.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' The auto-wah is the one effect that also changes the deck's volume. It sets volume to 60
    ''' when turned on and back to 100 when turned off. Both values are absolute, so any other
    ''' volume level set on the deck is replaced.
    ''' </summary>
    Private Sub btnWah1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWah1.Click
        bWah1 = Not bWah1
        If bWah1 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH)
            btnWah1.ForeColor = Color.FromName("Black")
            ' Puts the volume back to 100 and leaves frequency (-1) and pan (-101) as they are.
            Bass.BASS_ChannelSetAttributes(hDeck1, -1, 100, -101)
        Else
            If Not hDeck1 = 0 Then
                ' The volume is lowered before the DSP is attached, and only inside the
                ' loaded-stream check. The restore in the off branch runs whether or not a stream
                ' is loaded.
                Bass.BASS_ChannelSetAttributes(hDeck1, -1, 60, -101)
                Bass.BASS_FX_DSP_Set(hDeck1, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH, EFFECT_PRIORITY)
            End If
            btnWah1.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' This is the deck 2 copy of the auto-wah toggle, with the same 60 and 100 volume levels.
    ''' </summary>
    Private Sub btnWah2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWah2.Click
        bWah2 = Not bWah2
        If bWah2 = False Then
            Bass.BASS_FX_DSP_Remove(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH)
            btnWah2.ForeColor = Color.FromName("Black")
            ' Deck 2 gets the same volume restore as deck 1.
            Bass.BASS_ChannelSetAttributes(hDeck2, -1, 100, -101)
        Else
            If Not hDeck2 = 0 Then
                Bass.BASS_ChannelSetAttributes(hDeck2, -1, 60, -101)
                Bass.BASS_FX_DSP_Set(hDeck2, BASS_FX_DSPTYPE.BASS_FX_DSP_AUTOWAH, EFFECT_PRIORITY)
            End If
            btnWah2.ForeColor = Color.FromName("Red")
        End If
    End Sub
    ''' <summary>
    ''' Turning karaoke on starts the bass_wadsp plugin against deck 1 and attaches it to that
    ''' channel. It then passes the deck's full path as both the song title and the file name. Both
    ''' karaoke handlers use the one bass_wadsp handle, so Stop acts on that single plugin whichever
    ''' deck started it.
    ''' </summary>
    Private Sub btnKaraoke1_Click(ByVal sender As Object, ByVal e As EventArgs)
        bKaraoke1 = Not bKaraoke1
        If bKaraoke1 = False Then
            Bass.BASS_WADSP_Stop(bass_wadsp)
        Else
            If Not hDeck1 = 0 Then
                Bass.BASS_WADSP_Start(bass_wadsp, 1.0F, hDeck1)
                Bass.BASS_WADSP_ChannelSetDSP(bass_wadsp, hDeck1, 1.0F)
                Bass.BASS_WADSP_SetSongTitle(bass_wadsp, sNameFull1)
                Bass.BASS_WADSP_SetFileName(bass_wadsp, sNameFull1)
            End If
        End If
    End Sub
    Private Sub btnKaraoke2_Click(ByVal sender As Object, ByVal e As EventArgs)
        bKaraoke2 = Not bKaraoke2
        If bKaraoke2 = False Then
            Bass.BASS_WADSP_Stop(bass_wadsp)
        Else
            If Not hDeck2 = 0 Then
                Bass.BASS_WADSP_Start(bass_wadsp, 1.0F, hDeck2)
                Bass.BASS_WADSP_ChannelSetDSP(bass_wadsp, hDeck2, 1.0F)
                Bass.BASS_WADSP_SetSongTitle(bass_wadsp, sNameFull2)
                Bass.BASS_WADSP_SetFileName(bass_wadsp, sNameFull2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' When dir is non-empty, the image list is rebuilt from that folder and the first image is
    ''' shown. An empty dir steps to the next image in the list already built. Nothing happens when
    ''' the artwork menu item is unchecked or while pb is visible. sArtwork is used from index 1, so
    ''' UBound(sArtwork) equals the number of images found.
    ''' </summary>
    Private Sub FindArtwork(ByVal dir As String)
        Dim j As Integer = 0
        Dim artworkName() As String
        Dim file As String
        Dim sTrackFolder As String
        'Click next/prev, or play new track?
        If mnuArtwork.Checked = False Or pb.Visible = True Then Exit Sub
        ' A CD track's folder is only its drive, ":\" when the drive has no letter: no artwork.
        If Len(dir) <> 0 And Not Directory.Exists(dir) Then Exit Sub
        If Len(dir) <> 0 Then
            'Find artwork to go in the window
            ReDim sArtwork(0)
            iArtwork = 0
            ' This takes the text of deck 1's full name that comes before its short name. For
            ' example, C:\Music\a.mp3 with a.mp3 gives C:\Music\. The result is only written to
            ' debug output.
            sTrackFolder = Strings.Left(sNameFull1, InStr(sNameFull1, sNameShort1) - 1)
            Debug.WriteLine(sTrackFolder)
            ' JPG files are added first and BMP files after them. j keeps counting across both
            ' loops, and each ReDim Preserve grows the array by one slot while keeping earlier
            ' entries.
            artworkName = Directory.GetFiles(dir, "*.jpg")
            For Each file In artworkName
                j += 1
                ReDim Preserve sArtwork(j)
                sArtwork(j) = file
            Next file
            Dim tempName() As String = Directory.GetFiles(dir, "*.bmp")
            For Each file In tempName
                j += 1
                ReDim Preserve sArtwork(j)
                sArtwork(j) = file
            Next file
            ' Length includes the unused slot 0, so it is one more than the number of images.
            Debug.WriteLine("Artwork files=" & sArtwork.Length)
            If UBound(sArtwork) > 0 Then
                ' The old image is disposed before it is replaced. Image.FromFile keeps its file
                ' open while the image is alive, so disposing also releases that file.
                If pArtwork.Image IsNot Nothing Then pArtwork.Image.Dispose()
                pArtwork.Image = Image.FromFile(sArtwork(1))
                pArtwork.Visible = True
            End If
        Else
            ' iArtwork runs from 0 to UBound-1, and the image shown is at iArtwork+1. With 3
            ' images, successive calls show images 2, 3 and then 1, because iArtwork reaches 3,
            ' equals UBound and wraps to 0.
            If UBound(sArtwork) > 0 Then
                iArtwork += 1
                If iArtwork = (UBound(sArtwork)) Then iArtwork = 0
                If pArtwork.Image IsNot Nothing Then pArtwork.Image.Dispose()
                pArtwork.Image = Image.FromFile(sArtwork(iArtwork + 1))
                pArtwork.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each deck's stream is stopped, then freed, and then its handle is set to 0. The zero handle
    ''' is what the effect and web handlers test to treat a deck as empty. The display of both decks
    ''' and the crossfade state are reset along with the streams.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        AppendLog("btnStop_Click()")
        Bass.BASS_ChannelStop(hDeck1)
        Bass.BASS_StreamFree(hDeck1)
        GroupBox1.Text = DECK1_TEXT
        Mp3Tag1.Text = ""
        BPM1.Visible = False
        Start1.Text = ""
        End1.Text = ""
        TrackBar1.Value = 0
        hDeck1 = 0
        btnRewind1.ForeColor = Color.FromName(sColourUnselected)
        bCrossfading = False
        Bass.BASS_ChannelStop(hDeck2)
        Bass.BASS_StreamFree(hDeck2)
        GroupBox2.Text = DECK2_TEXT
        Mp3Tag2.Text = ""
        BPM2.Visible = False
        Start2.Text = ""
        End2.Text = ""
        TrackBar2.Value = 0
        hDeck2 = 0
        btnRewind2.ForeColor = Color.FromName(sColourUnselected)
        bCrossfading = False
        btnCrossFade.Cursor = Cursors.Hand
        ' If the image list lookup fails, the exception is swallowed so the remaining reset steps
        ' still run.
        Try
            btnCrossFade.Image = ImageList1.Images(0)
        Catch ex As Exception
        End Try
        btnPause.ForeColor = Color.FromName("Black")
        btnCrossFade.Enabled = True
        pbDeck1.Visible = False
        pbDeck2.Visible = False
        ' Hiding pb is also wrapped so that a failure there does not interrupt the handler.
        Try
            pb.Visible = False
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' BASS_Pause and BASS_Start act on the whole output, so both decks pause and resume together.
    ''' Crossfading is disabled while paused, and bPaused records which of the two states is
    ''' current.
    ''' </summary>
    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        AppendLog("btnPause_Click()")
        If bPaused = True Then
            bPaused = False
            Bass.BASS_Start()
            btnPause.ForeColor = Color.FromName("Black")
            btnCrossFade.Enabled = True
        Else
            bPaused = True
            Bass.BASS_Pause()
            btnPause.ForeColor = Color.FromName("Red")
            btnCrossFade.Enabled = False
        End If
    End Sub

    Private Sub btnRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecord.Click
        AppendLog("btnRecord_Click()")
        Record()
    End Sub

    ''' <summary>
    ''' The handler exits when neither deck is loaded. Otherwise deck 1's artist is used whenever
    ''' deck 1 has a stream. Helper.Browser receives a fallback executable path, and UseShellExecute
    ''' lets the system launch it with the URL as its argument.
    ''' </summary>
    Private Sub btnAmazon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmazon.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnAmazon_Click()")
        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If Not hDeck1 = 0 Then
            ' The artist is lowercased and escaped. For example, The Beatles becomes
            ' the%20beatles. Appending "" turns a Nothing artist into an empty string before it
            ' reaches EscapeDataString.
            p.StartInfo.Arguments = "http://www.amazon.co.uk/gp/search?&index=music&keywords=" & Uri.EscapeDataString(LCase(sArtist1) & "")
        Else
            p.StartInfo.Arguments = "http://www.amazon.co.uk/gp/search?&index=music&keywords=" & Uri.EscapeDataString(LCase(sArtist2) & "")
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub

    ''' <summary>
    ''' This builds the same kind of launch, with the artist placed as a path segment after /music/.
    ''' </summary>
    Private Sub btnLastFM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLastFM.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnLastFM_Click()")
        Dim p As System.Diagnostics.Process
        p = New System.Diagnostics.Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If Not hDeck1 = 0 Then
            p.StartInfo.Arguments = "http://last.fm/music/" & Uri.EscapeDataString(LCase(sArtist1) & "")
        Else
            p.StartInfo.Arguments = "http://last.fm/music/" & Uri.EscapeDataString(LCase(sArtist2) & "")
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub
    ''' <summary>
    ''' Spaces are replaced with underscores before the name is lowercased and escaped. For example,
    ''' Pink Floyd becomes pink_floyd, which escaping leaves unchanged.
    ''' </summary>
    Private Sub btnRateYourMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRateYourMusic.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnRateYourMusic_Click")
        Dim p As New Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If hDeck1 <> 0 Then
            p.StartInfo.Arguments = "http://rateyourmusic.com/artist/" & Uri.EscapeDataString(LCase(Replace(sArtist1, " ", "_")) & "")
        Else
            p.StartInfo.Arguments = "http://rateyourmusic.com/artist/" & Uri.EscapeDataString(LCase(Replace(sArtist2, " ", "_")) & "")
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub
    ''' <summary>
    ''' Here spaces are removed entirely and /discography is appended. For example, Pink Floyd gives
    ''' pinkfloyd/discography.
    ''' </summary>
    Private Sub btnRollingStone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRollingStone.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnRollingStone_Click")
        Dim p As New Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If hDeck1 <> 0 Then
            p.StartInfo.Arguments = "http://www.rollingstone.com/artists/" & Uri.EscapeDataString(LCase(Replace(sArtist1, " ", "")) & "") & "/discography"
        Else
            p.StartInfo.Arguments = "http://www.rollingstone.com/artists/" & Uri.EscapeDataString(LCase(Replace(sArtist2, " ", "")) & "") & "/discography"
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub
    ''' <summary>
    ''' The first path segment is the artist's first character with its case kept, and the second is
    ''' the whole name lowercased. For example, Pink Floyd gives P/pink%20floyd. An empty artist
    ''' gives an empty initial, so the URL contains two slashes in a row.
    ''' </summary>
    Private Sub btnLyricsFreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLyricsFreak.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnLyricsFreak_Click")
        Dim sInitial As String
        Dim p As New Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If hDeck1 <> 0 Then
            sInitial = Strings.Left(sArtist1, 1)
            p.StartInfo.Arguments = "http://www.lyricsfreak.com/" & Uri.EscapeDataString(sInitial & "") & "/" & Uri.EscapeDataString(LCase(sArtist1) & "")
        Else
            sInitial = Strings.Left(sArtist2, 1)
            p.StartInfo.Arguments = "http://www.lyricsfreak.com/" & Uri.EscapeDataString(sInitial & "") & "/" & Uri.EscapeDataString(LCase(sArtist2) & "")
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub
    ''' <summary>
    ''' This follows the same deck choice and lowercase escaping as the other web handlers, with the
    ''' artist under /artist/.
    ''' </summary>
    Private Sub btnCoversProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCoversProject.Click
        If hDeck1 = 0 And hDeck2 = 0 Then Exit Sub
        AppendLog("btnCoversProject_Click")
        Dim p As New System.Diagnostics.Process
        p.StartInfo.FileName = Helper.Browser("C:\Program Files\Internet Explorer\iexplore.exe")
        If hDeck1 <> 0 Then
            p.StartInfo.Arguments = "http://www.coversproject.com/artist/" & Uri.EscapeDataString(LCase(sArtist1) & "")
        Else
            p.StartInfo.Arguments = "http://www.coversproject.com/artist/" & Uri.EscapeDataString(LCase(sArtist2) & "")
        End If
        p.StartInfo.UseShellExecute = True
        p.StartInfo.ErrorDialog = False
        p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        p.Start()
    End Sub

    ''' <summary>
    ''' The result is True whatever names are read. If either registry key is missing, OpenSubKey
    ''' returns Nothing: the computer is not registered and the result is False.
    ''' </summary>
    Public Function ValidComputerName() As Boolean
        Dim activeName, computerName As String
        ' Both variables start as the LocalMachine root only so that the subkeys can be opened
        ' from it. Each variable is then replaced by the opened subkey.
        Dim activeKey As RegistryKey = Registry.LocalMachine
        Dim nameKey As RegistryKey = Registry.LocalMachine
        activeKey = activeKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\ComputerName\ActiveComputerName")
        If activeKey Is Nothing Then Return False
        activeName = CStr(activeKey.GetValue("ComputerName"))
        ' Each key is closed right after its value is read, so only one registry handle is open at
        ' a time.
        activeKey.Close()
        nameKey = nameKey.OpenSubKey("SYSTEM\CurrentControlSet\Control\ComputerName\ComputerName")
        If nameKey Is Nothing Then Return False
        computerName = CStr(nameKey.GetValue("ComputerName"))
        nameKey.Close()
        Return True
    End Function

End Class
