' Starts the player's main window: Form1_Load shows a splash screen, resets controls and menus to
' defaults, starts the BASS audio library and its CD and WMA plugins, logs the sound device, and
' sets trial mode from a computer-name check. It then loads effects, remix data, sounds,
' Settings.ini and the CD drive, so the menu states that ReadINI sets are applied only after those
' calls return. ReadINI reads the settings file line by line, adding playlists and folders and
' checking menu items. Load warnings are collected in the splash screen's status label and shown
' once the splash wait ends.
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " BASS dsp options wa "

    ' BASS-dsp variables
#End Region

#Region " Controls "
#End Region

#Region "Form1_Load"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplashScreen.Show()
        SplashScreen.txtStatus.Visible = False
        SplashScreen.txtStatus.Text = vbNewLine & "Loading..." & vbNewLine & vbNewLine

        Dim bassinfo As New Bass.BASS_INFO
        Dim sTmp As String

        Dim s As Integer

        Dim st As New DateTime
        st = DateTime.Now
        ' Deadline for the splash wait: a tick is 100 ns, so 10000000 * 6 ticks is six seconds
        ' after load began.
        Dim MyDisplayTime As Long = st.Ticks + (10000000 * 6)

        ' Len of a string is used as a Boolean here, so any non-empty splash image name replaces
        ' sImage.
        If Len(SplashScreen.sImage) Then sImage = SplashScreen.sImage

        Try
            ' Deletes the previous run's log so each start writes a fresh Log.txt; the error
            ' thrown when the file is absent is ignored.
            Kill(System.AppDomain.CurrentDomain.BaseDirectory & "Log.txt")
        Catch ex As Exception
        End Try
        AppendLog("Started - " & System.AppDomain.CurrentDomain.BaseDirectory)
        sTitle = TITLE_TEXT

        ' Both timers stay off until the splash screen has closed near the end of this method.
        Timer1.Enabled = False
        Timer2.Enabled = False

        BPM1.Visible = False
        BPM2.Visible = False

        Mp3Tag1.Text = ""
        Mp3Tag2.Text = ""

        Start1.Text = ""
        Start2.Text = ""
        End1.Text = ""
        End2.Text = ""

        TreeView1.CheckBoxes = True
        TreeView1.PathSeparator = TREEVIEW_SEPARATOR

        FaderValueBar.Value = CROSSFADE_DEFAULT
        mnuSoundAuto.Checked = True
        mnuSoundNone.Checked = False
        mnuBPM.Checked = False
        bBPM = False
        MusicSelector.Text = "  [  No tracks selected  ]"
        currentSound.Text = ""

        mnuSortMusic.Checked = True
        TreeView1.Sorted = True
        lblRecording.Text = ""
        mnuAudioCD.Checked = True
        mnuMP3.Checked = False
        mnuWMA.Checked = False
        mnuWAV.Checked = False
        btnRecord.Enabled = False
        mnuArtwork.Checked = True

        gGraphics1 = Visual1.CreateGraphics()
        gGraphics2 = Visual2.CreateGraphics()

        ' The crossfade button starts with the first image in ImageList1.
        btnCrossFade.Image = ImageList1.Images.Item(0)
        NodeUnselectedColour = sColourUnselected
        NodeUnselectedColour = "Gray"
        NodeSelectedColour = sColourSelected
        NodeSelectedColour = "White"

        ' Leaves sArtwork with a single element at index 0.
        ReDim sArtwork(0)

        ' Fills Frequencies at indexes 0 to 24 with fixed values in ascending order; SetValue
        ' takes the value first and the index second.
        Frequencies.SetValue(1, 0)
        Frequencies.SetValue(2, 1)
        Frequencies.SetValue(3, 2)
        Frequencies.SetValue(6, 3)
        Frequencies.SetValue(12, 4)
        Frequencies.SetValue(18, 5)
        Frequencies.SetValue(24, 6)
        Frequencies.SetValue(30, 7)
        Frequencies.SetValue(36, 8)
        Frequencies.SetValue(42, 9)
        Frequencies.SetValue(48, 10)
        Frequencies.SetValue(54, 11)
        Frequencies.SetValue(60, 12)
        Frequencies.SetValue(66, 13)
        Frequencies.SetValue(72, 14)
        Frequencies.SetValue(78, 15)
        Frequencies.SetValue(84, 16)
        Frequencies.SetValue(90, 17)
        Frequencies.SetValue(96, 18)
        Frequencies.SetValue(102, 19)
        Frequencies.SetValue(108, 20)
        Frequencies.SetValue(120, 21)
        Frequencies.SetValue(132, 22)
        Frequencies.SetValue(156, 23)
        Frequencies.SetValue(180, 24)

        ' Clears iCD at indexes 0 to 10, eleven entries.
        For s = 0 To 10
            iCD.SetValue(0, s)
        Next

        ' initialize default output device
        If Bass.BASS_Init(-1, 44100, 0, 0, 0) = 0 Then
            AppendLog("BASS_Init error - " & Bass.BASS_ErrorGetCode)
            MsgBox("BASS_Init error=" & Bass.BASS_ErrorGetCode, MsgBoxStyle.Critical, sTitle)
            ' Leaving here skips everything below, so the splash screen stays open and the timers
            ' stay disabled; the same holds for the later Exit Sub branches.
            Exit Sub
        End If

        If Bass.BASS_Start = 0 Then
            AppendLog("BASS_Start error - " & Bass.BASS_ErrorGetCode)
            MsgBox("BASS_Start error=" & Bass.BASS_ErrorGetCode, MsgBoxStyle.Critical, sTitle)
            Exit Sub
        End If

        ' set the global volume level
        Bass.BASS_SetVolume(100)
        ' Reads the level back so the volume trackbar matches what BASS actually applied.
        trkVolume.Value = Bass.BASS_GetVolume()

        ' The DSP plugin layer is tied to this window's handle and must be set up before a plugin
        ' can be loaded; the load result in bass_wadsp is not checked.
        Bass.BASS_WADSP_Init(Me.Handle.ToInt32)
        ' setup the VolumeReplayGain plugin
        bass_wadsp = Bass.BASS_WADSP_Load(System.AppDomain.CurrentDomain.BaseDirectory & "plugins\dsp_vr.dll", 50, 50, 100, 100, 0)

        sTmp = System.AppDomain.CurrentDomain.BaseDirectory & "BASS Dlls\bass_cd.dll"
        ' Plugins load from the "BASS Dlls" folder under the program directory; a 0 return means
        ' failure and aborts the rest of the load.
        If Bass.BASS_PluginLoad(sTmp, 0) = 0 Then
            AppendLog("BASS_PluginLoad 'BASS Dlls\bass_cd.dll' error - " & Bass.BASS_ErrorGetCode)
            MsgBox("BASS_PluginLoad 'BASS Dlls\bass_cd.dll' error=" & Bass.BASS_ErrorGetCode, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, sTitle)
            Exit Sub
        End If

        sTmp = System.AppDomain.CurrentDomain.BaseDirectory & "BASS Dlls\bass_wma.dll"
        If Bass.BASS_PluginLoad(sTmp, 0) = 0 Then
            AppendLog("BASS_PluginLoad 'BASS Dlls\bass_wma.dll' error - " & Bass.BASS_ErrorGetCode)
            MsgBox("BASS_PluginLoad 'BASS Dlls\bass_wma.dll' error=" & Bass.BASS_ErrorGetCode, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, sTitle)
            Exit Sub
        End If

        ' Get Sound Card Properties
        Bass.BASS_GetInfo(bassinfo)

        ' BASS returns the device description and driver name as unmanaged ANSI string pointers,
        ' so they are converted with PtrToStringAnsi.
        cfgDevice = Marshal.PtrToStringAnsi(Bass.BASS_GetDeviceDescription(Bass.BASS_GetDevice))
        cfgDriver = Marshal.PtrToStringAnsi(bassinfo.driver)
        cfgDirectX = CStr(bassinfo.dsver)
        AppendLog("Device - " & cfgDevice)
        AppendLog("Driver - " & cfgDriver)
        AppendLog("DirectX - " & cfgDirectX)

        ' Icons load from the Icons folder; a missing file throws here.
        Icon0 = New Icon(System.AppDomain.CurrentDomain.BaseDirectory & "Icons\Default.ico")
        Icon1 = New Icon(System.AppDomain.CurrentDomain.BaseDirectory & "Icons\Play1.ico")
        Icon2 = New Icon(System.AppDomain.CurrentDomain.BaseDirectory & "Icons\Play2.ico")
        iIcon = 1

        ' Builds strComputerName by joining the 25 parts in order 01 to 25; ValidComputerName then
        ' decides whether the program runs in trial mode.
        strComputerName = strComputerName01
        strComputerName = strComputerName & strComputerName02
        strComputerName = strComputerName & strComputerName03
        strComputerName = strComputerName & strComputerName04
        strComputerName = strComputerName & strComputerName05
        strComputerName = strComputerName & strComputerName06
        strComputerName = strComputerName & strComputerName07
        strComputerName = strComputerName & strComputerName08
        strComputerName = strComputerName & strComputerName09
        strComputerName = strComputerName & strComputerName10
        strComputerName = strComputerName & strComputerName11
        strComputerName = strComputerName & strComputerName12
        strComputerName = strComputerName & strComputerName13
        strComputerName = strComputerName & strComputerName14
        strComputerName = strComputerName & strComputerName15
        strComputerName = strComputerName & strComputerName16
        strComputerName = strComputerName & strComputerName17
        strComputerName = strComputerName & strComputerName18
        strComputerName = strComputerName & strComputerName19
        strComputerName = strComputerName & strComputerName20
        strComputerName = strComputerName & strComputerName21
        strComputerName = strComputerName & strComputerName22
        strComputerName = strComputerName & strComputerName23
        strComputerName = strComputerName & strComputerName24
        strComputerName = strComputerName & strComputerName25

        If Not ValidComputerName() Then
            MsgBox("This computer is not registered to use this program" & vbNewLine & _
            "          and will run in Trial/Demo mode", MsgBoxStyle.Critical, sTitle)
            bTrialVersion = True
        Else
            bTrialVersion = False
        End If
        ' Trial mode only changes the title text here.
        If bTrialVersion Then sTitle = sTitle & " - Trial version"
        Me.Text = sTitle

        ' ReadINI comes after the effect, remix and sound loaders, and the menu states it sets are
        ' applied just below it.
        ReadEffects()
        ReadRemix()
        FindSounds()
        ReadINI()
        AddCD(-1)
        ' Reapplies sorting from the menu state, which ReadINI may have set.
        TreeView1.Sorted = mnuSortMusic.Checked

        ' Any image name other than punk.gif, in any case, falls back to mc.gif.
        If LCase(sImage) <> "punk.gif" Then
            mnuMC.Checked = True
            mnuPunk.Checked = False
            sImage = "mc.gif"
        Else
            mnuMC.Checked = False
            mnuPunk.Checked = True
            sImage = "punk.gif"
        End If

        If mnuBPM.Checked Then
            bBPM = True
            BPM1.Text = ""
            BPM2.Text = ""
            BPM1.Visible = True
            BPM2.Visible = True
        End If

        If mnuArtwork.Checked = False Then
            pArtwork.Visible = False
            ' The tree view widens to 840 to take the space of the hidden artwork panel, and
            ' narrows to 608 when it is shown.
            TreeView1.Width = 840
        Else
            pArtwork.Visible = True
            TreeView1.Width = 608
        End If

        ' Keeps the splash screen responsive until it sets bCloseSplash or the six-second deadline
        ' passes; the deadline counts from the start of load, so if loading took seven seconds the
        ' loop body runs once and ends.
        Do
            Application.DoEvents()
            If SplashScreen.bCloseSplash Then ' if the splash screen says.. close now
                ' A splash-screen choice made during the wait overrides the image settled above.
                If Len(SplashScreen.sImage) Then sImage = SplashScreen.sImage
                Exit Do
            End If
            st = DateTime.Now
        Loop Until st.Ticks >= MyDisplayTime

        ' The status text starts as newline, "Loading...", newline, newline, which is 16
        ' characters, so more than 20 means ReadINI appended at least one warning; the label is
        ' then made visible in place of the progress bar.
        If Len(SplashScreen.txtStatus.Text) > 20 Then
            SplashScreen.pb.Visible = False
            SplashScreen.txtStatus.Visible = True
            MsgBox("Please check warnings", MsgBoxStyle.Information, sTitle)
        End If
        SplashScreen.Close()

        ' Timers start only after the splash has closed and all settings are in place.
        Timer1.Enabled = True
        Timer2.Enabled = True

        Me.Show()
        Me.Refresh()

        ' Both deck turntables share one image and size, are placed on either side of the form,
        ' sent behind the other controls and hidden.
        pbDeck1.BackColor = Color.Transparent
        pbDeck1.Size = New Size(135, 85)
        pbDeck1.Location = New Point(75, 380)
        pbDeck1.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/Turntable.gif")
        Me.Controls.Add(pbDeck1)
        pbDeck1.SendToBack()
        pbDeck1.Visible = False

        pbDeck2.BackColor = Color.Transparent
        pbDeck2.Size = New Size(135, 85)
        pbDeck2.Location = New Point(685, 380)
        pbDeck2.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/Turntable.gif")
        Me.Controls.Add(pbDeck2)
        pbDeck2.SendToBack()
        pbDeck2.Visible = False

        ' The artwork picture box takes its size, position and bitmap from the final sImage, so it
        ' must be built after the splash wait; its backdrop is transparent when artwork is on and
        ' silver otherwise.
        pb = New PictureBox
        If mnuArtwork.Checked = True Then
            pArtwork.Visible = False
            pb.BackColor = Color.Transparent
        Else
            pb.BackColor = Color.FromName("Silver")
        End If
        If LCase(sImage) = "punk.gif" Then
            pb.Size = New Size(200, 190)
            pb.Location = New Point(650, 40)
            pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/punk_small.gif")
        Else
            pb.Size = New Size(200, 200)
            sImage = "mc.gif"
            pb.Location = New Point(645, 25)
            pb.Image = New Bitmap(AppDomain.CurrentDomain.BaseDirectory & "GIFs/mc_small.gif")
        End If
        pb.Visible = False
        Me.Controls.Add(pb)
        pb.Visible = False
    End Sub
#End Region

#Region "ReadINI"
    ''' <summary>
    ''' Matches each line against known keys: FILE= and FOLDER= load music, and the remaining keys
    ''' need the whole line to match exactly after upper-casing, so surrounding spaces or other
    ''' values are ignored.
    ''' </summary>
    Sub ReadINI()
        'Called By:     Form1_Load
        'Calls:         AddM3U, AddWPL, AddFolder, UpdateCheckCounter, AppendLog
        'Function:      Reads all variables from the Settings.ini file

        Dim sINI As String
        Dim strTemp As String
        Dim lbl As System.Windows.Forms.Label

        AppendLog("ReadIni()")

        ' -----------------INI-------------------------------
        sINI = System.AppDomain.CurrentDomain.BaseDirectory & "Settings.ini"

        ' Dir returns an empty string for a missing file, which skips all parsing and leaves the
        ' defaults from Form1_Load.
        If Len(Dir(sINI)) > 0 Then
            ' Uses the fixed file number 2, which must not be open elsewhere while this runs.
            FileOpen(2, sINI, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(2)
                sINI = LineInput(2)
                ' remove unwanted " characters (option in older Win2000?)
                If Strings.Left(sINI, 1) = Chr(34) Then sINI = Mid(sINI, 2)
                If Strings.Right(sINI, 1) = Chr(34) Then sINI = Strings.Left(sINI, Len(sINI) - 1)

                ' Only the key is compared case-insensitively; Mid(sINI, 6) passes the path after
                ' "FILE=" in its original case. The .m3u and .wpl tests are separate, so a path
                ' containing both loads twice.
                If Strings.Left(UCase(sINI), 5) = "FILE=" Then
                    If InStr(LCase(sINI), ".m3u") > 0 Then
                        ' A non-empty return from a loader is a message, which is added to the
                        ' splash status and later triggers the "check warnings" prompt.
                        strTemp = AddM3U(Mid(sINI, 6), False)
                        If Len(strTemp) > 0 Then
                            lbl = SplashScreen.txtStatus
                            lbl.Text = lbl.Text & strTemp & vbNewLine & vbNewLine
                        End If
                    End If
                    If InStr(LCase(sINI), ".wpl") > 0 Then
                        strTemp = AddWPL(Mid(sINI, 6), False, False)
                        If Len(strTemp) > 0 Then
                            lbl = SplashScreen.txtStatus
                            lbl.Text = lbl.Text & strTemp & vbNewLine & vbNewLine
                        End If
                    End If
                End If
                If Strings.Left(UCase(sINI), 7) = "FOLDER=" Then
                    ' Mid(sINI, 8) passes the path after "FOLDER=".
                    strTemp = AddFolder(Mid(sINI, 8), False)
                    If Len(strTemp) > 0 Then
                        lbl = SplashScreen.txtStatus
                        lbl.Text = lbl.Text & strTemp & vbNewLine & vbNewLine
                    End If
                End If
                ' Upper-casing happens only after the paths are read, so they keep their case
                ' while all later keys compare in upper case.
                sINI = UCase(sINI)

                ' ------ artwork ------
                If Strings.Left(sINI, 7) = "SPLASH=" Then sImage = Mid(sINI, 8)
                ' Runs on every line; SPLASH=punk.gif yields PUNK.GIF, which still matches after
                ' LCase, and any other value becomes mc.gif.
                If LCase(sImage) <> "punk.gif" Then sImage = "mc.gif"

                ' ----------- SOUND -------------
                If sINI = "SOUNDS=NONE" Then mnuSoundNone.Checked = True
                ' These lines only ever check a menu item and never uncheck one.
                If sINI = "SOUNDS=AUTO" Then mnuSoundAuto.Checked = True
                If sINI = "SOUND=01" Then mnuSound01.Checked = True
                If sINI = "SOUND=02" Then mnuSound02.Checked = True
                If sINI = "SOUND=03" Then mnuSound03.Checked = True
                If sINI = "SOUND=04" Then mnuSound04.Checked = True
                If sINI = "SOUND=05" Then mnuSound05.Checked = True
                If sINI = "SOUND=06" Then mnuSound06.Checked = True
                If sINI = "SOUND=07" Then mnuSound07.Checked = True
                If sINI = "SOUND=08" Then mnuSound08.Checked = True
                If sINI = "SOUND=09" Then mnuSound09.Checked = True
                If sINI = "SOUND=10" Then mnuSound10.Checked = True
                If sINI = "SOUND=11" Then mnuSound11.Checked = True
                If sINI = "SOUND=12" Then mnuSound12.Checked = True
                If sINI = "SOUND=13" Then mnuSound13.Checked = True
                If sINI = "SOUND=14" Then mnuSound14.Checked = True
                If sINI = "SOUND=15" Then mnuSound15.Checked = True
                If sINI = "SOUND=16" Then mnuSound16.Checked = True
                If sINI = "SOUND=17" Then mnuSound17.Checked = True
                If sINI = "SOUND=18" Then mnuSound18.Checked = True
                If sINI = "SOUND=19" Then mnuSound19.Checked = True
                If sINI = "SOUND=20" Then mnuSound20.Checked = True
                If sINI = "SOUND=21" Then mnuSound21.Checked = True
                If sINI = "SOUND=22" Then mnuSound22.Checked = True
                If sINI = "SOUND=23" Then mnuSound23.Checked = True
                If sINI = "SOUND=24" Then mnuSound24.Checked = True
                If sINI = "SOUND=25" Then mnuSound25.Checked = True

                ' ----------- OTHER -------------
                If sINI = "AUDIO-CD=TRUE" Then mnuAudioCD.Checked = True
                If sINI = "ARTWORK=TRUE" Then mnuArtwork.Checked = True
                If sINI = "BPM=TRUE" Then mnuBPM.Checked = True
                If sINI = "FULLFILEPATHS=TRUE" Then mnuFullFilePaths.Checked = True
                If sINI = "SORTED=TRUE" Then mnuSortMusic.Checked = True
                If sINI = "UNAVAILABLE=TRUE" Then mnuUnavailable.Checked = True
                If sINI = "MOVETREE=TRUE" Then mnuMoveTree.Checked = True
                ' Only crossfade values 1 to 10 are recognised; anything else leaves the fader at
                ' CROSSFADE_DEFAULT.
                If sINI = "CROSSFADE=1" Then FaderValueBar.Value = 1
                If sINI = "CROSSFADE=2" Then FaderValueBar.Value = 2
                If sINI = "CROSSFADE=3" Then FaderValueBar.Value = 3
                If sINI = "CROSSFADE=4" Then FaderValueBar.Value = 4
                If sINI = "CROSSFADE=5" Then FaderValueBar.Value = 5
                If sINI = "CROSSFADE=6" Then FaderValueBar.Value = 6
                If sINI = "CROSSFADE=7" Then FaderValueBar.Value = 7
                If sINI = "CROSSFADE=8" Then FaderValueBar.Value = 8
                If sINI = "CROSSFADE=9" Then FaderValueBar.Value = 9
                If sINI = "CROSSFADE=10" Then FaderValueBar.Value = 10
            Loop

            FileClose(2)
        Else
            'file does not exist
        End If

        ' Runs whether or not the settings file exists.
        UpdateCheckCounter()
    End Sub
#End Region

End Class
