Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnRewind1 = New System.Windows.Forms.Button
        Me.btnRemix13 = New System.Windows.Forms.Button
        Me.btnRemix12 = New System.Windows.Forms.Button
        Me.BPM1 = New System.Windows.Forms.Label
        Me.End1 = New System.Windows.Forms.Label
        Me.Start1 = New System.Windows.Forms.Label
        Me.btnRestart1 = New System.Windows.Forms.Button
        Me.btnEnd1 = New System.Windows.Forms.Button
        Me.Visual1 = New System.Windows.Forms.PictureBox
        Me.btnChorus1 = New System.Windows.Forms.Button
        Me.btnEcho12 = New System.Windows.Forms.Button
        Me.btnEcho13 = New System.Windows.Forms.Button
        Me.btnFlanger1 = New System.Windows.Forms.Button
        Me.btnWah1 = New System.Windows.Forms.Button
        Me.btnRemix11 = New System.Windows.Forms.Button
        Me.btnPhaser1 = New System.Windows.Forms.Button
        Me.btnReverb1 = New System.Windows.Forms.Button
        Me.btnEcho11 = New System.Windows.Forms.Button
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Mp3Tag1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnRemix23 = New System.Windows.Forms.Button
        Me.btnRemix22 = New System.Windows.Forms.Button
        Me.BPM2 = New System.Windows.Forms.Label
        Me.End2 = New System.Windows.Forms.Label
        Me.Start2 = New System.Windows.Forms.Label
        Me.btnEnd2 = New System.Windows.Forms.Button
        Me.btnRestart2 = New System.Windows.Forms.Button
        Me.Visual2 = New System.Windows.Forms.PictureBox
        Me.btnRemix21 = New System.Windows.Forms.Button
        Me.btnReverb2 = New System.Windows.Forms.Button
        Me.btnEcho21 = New System.Windows.Forms.Button
        Me.btnFlanger2 = New System.Windows.Forms.Button
        Me.btnEcho22 = New System.Windows.Forms.Button
        Me.btnChorus2 = New System.Windows.Forms.Button
        Me.btnPhaser2 = New System.Windows.Forms.Button
        Me.btnWah2 = New System.Windows.Forms.Button
        Me.btnEcho23 = New System.Windows.Forms.Button
        Me.TrackBar2 = New System.Windows.Forms.TrackBar
        Me.Mp3Tag2 = New System.Windows.Forms.Label
        Me.btnRewind2 = New System.Windows.Forms.Button
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.btnCrossFade = New System.Windows.Forms.Button
        Me.FaderValueBar = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuFilePlaylistAdd = New System.Windows.Forms.MenuItem
        Me.mnuFileFolderAdd = New System.Windows.Forms.MenuItem
        Me.mnuImportiTunes = New System.Windows.Forms.MenuItem
        Me.mnuImportWMP = New System.Windows.Forms.MenuItem
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuMP3 = New System.Windows.Forms.MenuItem
        Me.mnuWMA = New System.Windows.Forms.MenuItem
        Me.mnuWAV = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuSoundNone = New System.Windows.Forms.MenuItem
        Me.mnuSoundAuto = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuSound01 = New System.Windows.Forms.MenuItem
        Me.mnuSound02 = New System.Windows.Forms.MenuItem
        Me.mnuSound03 = New System.Windows.Forms.MenuItem
        Me.mnuSound04 = New System.Windows.Forms.MenuItem
        Me.mnuSound05 = New System.Windows.Forms.MenuItem
        Me.mnuSound06 = New System.Windows.Forms.MenuItem
        Me.mnuSound07 = New System.Windows.Forms.MenuItem
        Me.mnuSound08 = New System.Windows.Forms.MenuItem
        Me.mnuSound09 = New System.Windows.Forms.MenuItem
        Me.mnuSound10 = New System.Windows.Forms.MenuItem
        Me.mnuSound11 = New System.Windows.Forms.MenuItem
        Me.mnuSound12 = New System.Windows.Forms.MenuItem
        Me.mnuSound13 = New System.Windows.Forms.MenuItem
        Me.mnuSound14 = New System.Windows.Forms.MenuItem
        Me.mnuSound15 = New System.Windows.Forms.MenuItem
        Me.mnuSound16 = New System.Windows.Forms.MenuItem
        Me.mnuSound17 = New System.Windows.Forms.MenuItem
        Me.mnuSound18 = New System.Windows.Forms.MenuItem
        Me.mnuSound19 = New System.Windows.Forms.MenuItem
        Me.mnuSound20 = New System.Windows.Forms.MenuItem
        Me.mnuSound21 = New System.Windows.Forms.MenuItem
        Me.mnuSound22 = New System.Windows.Forms.MenuItem
        Me.mnuSound23 = New System.Windows.Forms.MenuItem
        Me.mnuSound24 = New System.Windows.Forms.MenuItem
        Me.mnuSound25 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuMC = New System.Windows.Forms.MenuItem
        Me.mnuPunk = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuAudioCD = New System.Windows.Forms.MenuItem
        Me.mnuArtwork = New System.Windows.Forms.MenuItem
        Me.mnuBPM = New System.Windows.Forms.MenuItem
        Me.mnuFullFilePaths = New System.Windows.Forms.MenuItem
        Me.mnuUnavailable = New System.Windows.Forms.MenuItem
        Me.mnuMoveTree = New System.Windows.Forms.MenuItem
        Me.mnuSortMusic = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuManual = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.currentSound = New System.Windows.Forms.Label
        Me.MusicSelector = New System.Windows.Forms.GroupBox
        Me.pArtwork = New System.Windows.Forms.PictureBox
        Me.trkVolume = New System.Windows.Forms.TrackBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnScratch01 = New System.Windows.Forms.Button
        Me.btnScratch02 = New System.Windows.Forms.Button
        Me.btnScratch03 = New System.Windows.Forms.Button
        Me.btnSpeech1 = New System.Windows.Forms.Button
        Me.btnSpeech2 = New System.Windows.Forms.Button
        Me.btnSpeech3 = New System.Windows.Forms.Button
        Me.btnSpeech4 = New System.Windows.Forms.Button
        Me.btnSpeech5 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnCrowd = New System.Windows.Forms.Button
        Me.btnApplause = New System.Windows.Forms.Button
        Me.btnScratch14 = New System.Windows.Forms.Button
        Me.btnScratch13 = New System.Windows.Forms.Button
        Me.btnScratch12 = New System.Windows.Forms.Button
        Me.btnScratch11 = New System.Windows.Forms.Button
        Me.btnScratch15 = New System.Windows.Forms.Button
        Me.btnVinylHiss = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnRecord = New System.Windows.Forms.Button
        Me.btnLastFM = New System.Windows.Forms.Button
        Me.btnAmazon = New System.Windows.Forms.Button
        Me.btnLyricsFreak = New System.Windows.Forms.Button
        Me.btnCoversProject = New System.Windows.Forms.Button
        Me.btnRollingStone = New System.Windows.Forms.Button
        Me.btnRateYourMusic = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblRecording = New System.Windows.Forms.Label
        Me.gboxInternet = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FaderValueBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.MusicSelector.SuspendLayout()
        CType(Me.trkVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.gboxInternet.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.CausesValidation = False
        Me.GroupBox1.Controls.Add(Me.btnRewind1)
        Me.GroupBox1.Controls.Add(Me.btnRemix13)
        Me.GroupBox1.Controls.Add(Me.btnRemix12)
        Me.GroupBox1.Controls.Add(Me.BPM1)
        Me.GroupBox1.Controls.Add(Me.End1)
        Me.GroupBox1.Controls.Add(Me.Start1)
        Me.GroupBox1.Controls.Add(Me.btnRestart1)
        Me.GroupBox1.Controls.Add(Me.btnEnd1)
        Me.GroupBox1.Controls.Add(Me.Visual1)
        Me.GroupBox1.Controls.Add(Me.btnChorus1)
        Me.GroupBox1.Controls.Add(Me.btnEcho12)
        Me.GroupBox1.Controls.Add(Me.btnEcho13)
        Me.GroupBox1.Controls.Add(Me.btnFlanger1)
        Me.GroupBox1.Controls.Add(Me.btnWah1)
        Me.GroupBox1.Controls.Add(Me.btnRemix11)
        Me.GroupBox1.Controls.Add(Me.btnPhaser1)
        Me.GroupBox1.Controls.Add(Me.btnReverb1)
        Me.GroupBox1.Controls.Add(Me.btnEcho11)
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Controls.Add(Me.Mp3Tag1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 368)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "[  Virtual Deck 1  ]"
        Me.ToolTip.SetToolTip(Me.GroupBox1, "Virtual Deck 1")
        '
        'btnRewind1
        '
        Me.btnRewind1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRewind1.Location = New System.Drawing.Point(8, 248)
        Me.btnRewind1.Name = "btnRewind1"
        Me.btnRewind1.Size = New System.Drawing.Size(16, 24)
        Me.btnRewind1.TabIndex = 33
        Me.btnRewind1.Text = "{"
        Me.ToolTip.SetToolTip(Me.btnRewind1, "Re-start with REWIND effect")
        '
        'btnRemix13
        '
        Me.btnRemix13.BackColor = System.Drawing.Color.Transparent
        Me.btnRemix13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix13.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix13.ForeColor = System.Drawing.Color.Black
        Me.btnRemix13.Location = New System.Drawing.Point(120, 344)
        Me.btnRemix13.Name = "btnRemix13"
        Me.btnRemix13.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix13.TabIndex = 32
        Me.btnRemix13.Text = "Shouts 3"
        Me.ToolTip.SetToolTip(Me.btnRemix13, "Add SHOUT effect")
        '
        'btnRemix12
        '
        Me.btnRemix12.BackColor = System.Drawing.Color.Transparent
        Me.btnRemix12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix12.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix12.ForeColor = System.Drawing.Color.Black
        Me.btnRemix12.Location = New System.Drawing.Point(64, 344)
        Me.btnRemix12.Name = "btnRemix12"
        Me.btnRemix12.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix12.TabIndex = 31
        Me.btnRemix12.Text = "Shouts 2"
        Me.ToolTip.SetToolTip(Me.btnRemix12, "Add SHOUT effect")
        '
        'BPM1
        '
        Me.BPM1.BackColor = System.Drawing.Color.Transparent
        Me.BPM1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPM1.Location = New System.Drawing.Point(80, 275)
        Me.BPM1.Name = "BPM1"
        Me.BPM1.Size = New System.Drawing.Size(80, 16)
        Me.BPM1.TabIndex = 11
        Me.BPM1.Text = "BPM"
        Me.BPM1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'End1
        '
        Me.End1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.End1.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.End1.Location = New System.Drawing.Point(176, 275)
        Me.End1.Name = "End1"
        Me.End1.Size = New System.Drawing.Size(64, 17)
        Me.End1.TabIndex = 10
        Me.End1.Text = "End1"
        Me.End1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Start1
        '
        Me.Start1.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Start1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Start1.Location = New System.Drawing.Point(16, 275)
        Me.Start1.Name = "Start1"
        Me.Start1.Size = New System.Drawing.Size(56, 17)
        Me.Start1.TabIndex = 9
        Me.Start1.Text = "Start1"
        '
        'btnRestart1
        '
        Me.btnRestart1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestart1.Location = New System.Drawing.Point(8, 224)
        Me.btnRestart1.Name = "btnRestart1"
        Me.btnRestart1.Size = New System.Drawing.Size(16, 24)
        Me.btnRestart1.TabIndex = 12
        Me.btnRestart1.Text = "<"
        Me.ToolTip.SetToolTip(Me.btnRestart1, "Move to the start")
        '
        'btnEnd1
        '
        Me.btnEnd1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnd1.Location = New System.Drawing.Point(232, 224)
        Me.btnEnd1.Name = "btnEnd1"
        Me.btnEnd1.Size = New System.Drawing.Size(16, 24)
        Me.btnEnd1.TabIndex = 13
        Me.btnEnd1.Text = ">"
        Me.ToolTip.SetToolTip(Me.btnEnd1, "Move to the end")
        '
        'Visual1
        '
        Me.Visual1.BackColor = System.Drawing.Color.Transparent
        Me.Visual1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Visual1.Location = New System.Drawing.Point(24, 152)
        Me.Visual1.Name = "Visual1"
        Me.Visual1.Size = New System.Drawing.Size(208, 64)
        Me.Visual1.TabIndex = 6
        Me.Visual1.TabStop = False
        '
        'btnChorus1
        '
        Me.btnChorus1.BackColor = System.Drawing.Color.Transparent
        Me.btnChorus1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChorus1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChorus1.ForeColor = System.Drawing.Color.Black
        Me.btnChorus1.Location = New System.Drawing.Point(8, 296)
        Me.btnChorus1.Name = "btnChorus1"
        Me.btnChorus1.Size = New System.Drawing.Size(56, 20)
        Me.btnChorus1.TabIndex = 21
        Me.btnChorus1.TabStop = False
        Me.btnChorus1.Text = "Chorus"
        Me.ToolTip.SetToolTip(Me.btnChorus1, "Add CHORUS effect")
        '
        'btnEcho12
        '
        Me.btnEcho12.BackColor = System.Drawing.Color.Transparent
        Me.btnEcho12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho12.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho12.ForeColor = System.Drawing.Color.Black
        Me.btnEcho12.Location = New System.Drawing.Point(64, 320)
        Me.btnEcho12.Name = "btnEcho12"
        Me.btnEcho12.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho12.TabIndex = 24
        Me.btnEcho12.TabStop = False
        Me.btnEcho12.Text = "Echo 2"
        Me.ToolTip.SetToolTip(Me.btnEcho12, "Add ECHO effect")
        '
        'btnEcho13
        '
        Me.btnEcho13.BackColor = System.Drawing.Color.Transparent
        Me.btnEcho13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho13.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho13.ForeColor = System.Drawing.Color.Black
        Me.btnEcho13.Location = New System.Drawing.Point(120, 320)
        Me.btnEcho13.Name = "btnEcho13"
        Me.btnEcho13.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho13.TabIndex = 25
        Me.btnEcho13.TabStop = False
        Me.btnEcho13.Text = "Echo 3"
        Me.ToolTip.SetToolTip(Me.btnEcho13, "Add ECHO effect")
        '
        'btnFlanger1
        '
        Me.btnFlanger1.BackColor = System.Drawing.Color.Transparent
        Me.btnFlanger1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFlanger1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFlanger1.ForeColor = System.Drawing.Color.Black
        Me.btnFlanger1.Location = New System.Drawing.Point(64, 296)
        Me.btnFlanger1.Name = "btnFlanger1"
        Me.btnFlanger1.Size = New System.Drawing.Size(56, 20)
        Me.btnFlanger1.TabIndex = 20
        Me.btnFlanger1.TabStop = False
        Me.btnFlanger1.Text = "Flanger"
        Me.ToolTip.SetToolTip(Me.btnFlanger1, "Add FLANGER effect")
        '
        'btnWah1
        '
        Me.btnWah1.BackColor = System.Drawing.Color.Transparent
        Me.btnWah1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWah1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWah1.ForeColor = System.Drawing.Color.Black
        Me.btnWah1.Location = New System.Drawing.Point(176, 320)
        Me.btnWah1.Name = "btnWah1"
        Me.btnWah1.Size = New System.Drawing.Size(56, 20)
        Me.btnWah1.TabIndex = 23
        Me.btnWah1.TabStop = False
        Me.btnWah1.Text = "Wah"
        Me.ToolTip.SetToolTip(Me.btnWah1, "Add WAH effect")
        '
        'btnRemix11
        '
        Me.btnRemix11.BackColor = System.Drawing.Color.Transparent
        Me.btnRemix11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix11.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix11.ForeColor = System.Drawing.Color.Black
        Me.btnRemix11.Location = New System.Drawing.Point(8, 344)
        Me.btnRemix11.Name = "btnRemix11"
        Me.btnRemix11.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix11.TabIndex = 26
        Me.btnRemix11.Text = "Shouts 1"
        Me.ToolTip.SetToolTip(Me.btnRemix11, "Add SHOUT effect")
        '
        'btnPhaser1
        '
        Me.btnPhaser1.BackColor = System.Drawing.Color.Transparent
        Me.btnPhaser1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPhaser1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPhaser1.ForeColor = System.Drawing.Color.Black
        Me.btnPhaser1.Location = New System.Drawing.Point(120, 296)
        Me.btnPhaser1.Name = "btnPhaser1"
        Me.btnPhaser1.Size = New System.Drawing.Size(56, 20)
        Me.btnPhaser1.TabIndex = 22
        Me.btnPhaser1.TabStop = False
        Me.btnPhaser1.Text = "Phaser"
        Me.ToolTip.SetToolTip(Me.btnPhaser1, "Add PHASER effect")
        '
        'btnReverb1
        '
        Me.btnReverb1.BackColor = System.Drawing.Color.Transparent
        Me.btnReverb1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReverb1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReverb1.ForeColor = System.Drawing.Color.Black
        Me.btnReverb1.Location = New System.Drawing.Point(176, 296)
        Me.btnReverb1.Name = "btnReverb1"
        Me.btnReverb1.Size = New System.Drawing.Size(56, 20)
        Me.btnReverb1.TabIndex = 16
        Me.btnReverb1.TabStop = False
        Me.btnReverb1.Text = "Reverb"
        Me.ToolTip.SetToolTip(Me.btnReverb1, "Add REVERB effect")
        '
        'btnEcho11
        '
        Me.btnEcho11.BackColor = System.Drawing.Color.Transparent
        Me.btnEcho11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho11.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho11.ForeColor = System.Drawing.Color.Black
        Me.btnEcho11.Location = New System.Drawing.Point(8, 320)
        Me.btnEcho11.Name = "btnEcho11"
        Me.btnEcho11.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho11.TabIndex = 18
        Me.btnEcho11.TabStop = False
        Me.btnEcho11.Text = "Echo 1"
        Me.ToolTip.SetToolTip(Me.btnEcho11, "Add ECHO effect")
        '
        'TrackBar1
        '
        Me.TrackBar1.BackColor = System.Drawing.Color.Silver
        Me.TrackBar1.CausesValidation = False
        Me.TrackBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar1.LargeChange = 0
        Me.TrackBar1.Location = New System.Drawing.Point(32, 224)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(192, 45)
        Me.TrackBar1.SmallChange = 0
        Me.TrackBar1.TabIndex = 8
        Me.TrackBar1.TabStop = False
        Me.TrackBar1.TickFrequency = 10
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.ToolTip.SetToolTip(Me.TrackBar1, "Adjust playback position")
        '
        'Mp3Tag1
        '
        Me.Mp3Tag1.BackColor = System.Drawing.Color.Transparent
        Me.Mp3Tag1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mp3Tag1.ForeColor = System.Drawing.Color.Black
        Me.Mp3Tag1.Location = New System.Drawing.Point(8, 24)
        Me.Mp3Tag1.Name = "Mp3Tag1"
        Me.Mp3Tag1.Size = New System.Drawing.Size(240, 120)
        Me.Mp3Tag1.TabIndex = 30
        Me.Mp3Tag1.Text = "Mp3Tag1"
        Me.Mp3Tag1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.CausesValidation = False
        Me.GroupBox2.Controls.Add(Me.btnRemix23)
        Me.GroupBox2.Controls.Add(Me.btnRemix22)
        Me.GroupBox2.Controls.Add(Me.BPM2)
        Me.GroupBox2.Controls.Add(Me.End2)
        Me.GroupBox2.Controls.Add(Me.Start2)
        Me.GroupBox2.Controls.Add(Me.btnEnd2)
        Me.GroupBox2.Controls.Add(Me.btnRestart2)
        Me.GroupBox2.Controls.Add(Me.Visual2)
        Me.GroupBox2.Controls.Add(Me.btnRemix21)
        Me.GroupBox2.Controls.Add(Me.btnReverb2)
        Me.GroupBox2.Controls.Add(Me.btnEcho21)
        Me.GroupBox2.Controls.Add(Me.btnFlanger2)
        Me.GroupBox2.Controls.Add(Me.btnEcho22)
        Me.GroupBox2.Controls.Add(Me.btnChorus2)
        Me.GroupBox2.Controls.Add(Me.btnPhaser2)
        Me.GroupBox2.Controls.Add(Me.btnWah2)
        Me.GroupBox2.Controls.Add(Me.btnEcho23)
        Me.GroupBox2.Controls.Add(Me.TrackBar2)
        Me.GroupBox2.Controls.Add(Me.Mp3Tag2)
        Me.GroupBox2.Controls.Add(Me.btnRewind2)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(616, 248)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 368)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "[  Virtual Deck 2  ]"
        Me.ToolTip.SetToolTip(Me.GroupBox2, "Virtual Deck 2")
        '
        'btnRemix23
        '
        Me.btnRemix23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix23.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix23.ForeColor = System.Drawing.Color.Black
        Me.btnRemix23.Location = New System.Drawing.Point(120, 344)
        Me.btnRemix23.Name = "btnRemix23"
        Me.btnRemix23.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix23.TabIndex = 33
        Me.btnRemix23.Text = "Shouts 3"
        Me.ToolTip.SetToolTip(Me.btnRemix23, "Add SHOUT effect")
        '
        'btnRemix22
        '
        Me.btnRemix22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix22.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix22.ForeColor = System.Drawing.Color.Black
        Me.btnRemix22.Location = New System.Drawing.Point(64, 344)
        Me.btnRemix22.Name = "btnRemix22"
        Me.btnRemix22.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix22.TabIndex = 32
        Me.btnRemix22.Text = "Shouts 2"
        Me.ToolTip.SetToolTip(Me.btnRemix22, "Add SHOUT effect")
        '
        'BPM2
        '
        Me.BPM2.BackColor = System.Drawing.Color.Transparent
        Me.BPM2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPM2.ForeColor = System.Drawing.Color.Black
        Me.BPM2.Location = New System.Drawing.Point(96, 275)
        Me.BPM2.Name = "BPM2"
        Me.BPM2.Size = New System.Drawing.Size(72, 16)
        Me.BPM2.TabIndex = 12
        Me.BPM2.Text = "BPM"
        Me.BPM2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'End2
        '
        Me.End2.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.End2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.End2.Location = New System.Drawing.Point(184, 275)
        Me.End2.Name = "End2"
        Me.End2.Size = New System.Drawing.Size(56, 17)
        Me.End2.TabIndex = 11
        Me.End2.Text = "End2"
        Me.End2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Start2
        '
        Me.Start2.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Start2.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Start2.Location = New System.Drawing.Point(16, 275)
        Me.Start2.Name = "Start2"
        Me.Start2.Size = New System.Drawing.Size(64, 17)
        Me.Start2.TabIndex = 10
        Me.Start2.Text = "Start2"
        '
        'btnEnd2
        '
        Me.btnEnd2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEnd2.Location = New System.Drawing.Point(232, 224)
        Me.btnEnd2.Name = "btnEnd2"
        Me.btnEnd2.Size = New System.Drawing.Size(16, 24)
        Me.btnEnd2.TabIndex = 14
        Me.btnEnd2.Text = ">"
        Me.ToolTip.SetToolTip(Me.btnEnd2, "Move to the end")
        '
        'btnRestart2
        '
        Me.btnRestart2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestart2.Location = New System.Drawing.Point(8, 224)
        Me.btnRestart2.Name = "btnRestart2"
        Me.btnRestart2.Size = New System.Drawing.Size(16, 24)
        Me.btnRestart2.TabIndex = 13
        Me.btnRestart2.Text = "<"
        Me.ToolTip.SetToolTip(Me.btnRestart2, "Move to the start")
        '
        'Visual2
        '
        Me.Visual2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Visual2.Location = New System.Drawing.Point(24, 152)
        Me.Visual2.Name = "Visual2"
        Me.Visual2.Size = New System.Drawing.Size(208, 64)
        Me.Visual2.TabIndex = 7
        Me.Visual2.TabStop = False
        '
        'btnRemix21
        '
        Me.btnRemix21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemix21.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemix21.ForeColor = System.Drawing.Color.Black
        Me.btnRemix21.Location = New System.Drawing.Point(8, 344)
        Me.btnRemix21.Name = "btnRemix21"
        Me.btnRemix21.Size = New System.Drawing.Size(56, 20)
        Me.btnRemix21.TabIndex = 27
        Me.btnRemix21.Text = "Shouts 1"
        Me.ToolTip.SetToolTip(Me.btnRemix21, "Add SHOUT effect")
        '
        'btnReverb2
        '
        Me.btnReverb2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReverb2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReverb2.ForeColor = System.Drawing.Color.Black
        Me.btnReverb2.Location = New System.Drawing.Point(176, 296)
        Me.btnReverb2.Name = "btnReverb2"
        Me.btnReverb2.Size = New System.Drawing.Size(56, 20)
        Me.btnReverb2.TabIndex = 17
        Me.btnReverb2.TabStop = False
        Me.btnReverb2.Text = "Reverb"
        Me.ToolTip.SetToolTip(Me.btnReverb2, "Add REVERB effect")
        '
        'btnEcho21
        '
        Me.btnEcho21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho21.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho21.ForeColor = System.Drawing.Color.Black
        Me.btnEcho21.Location = New System.Drawing.Point(8, 320)
        Me.btnEcho21.Name = "btnEcho21"
        Me.btnEcho21.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho21.TabIndex = 19
        Me.btnEcho21.TabStop = False
        Me.btnEcho21.Text = "Echo 1"
        Me.ToolTip.SetToolTip(Me.btnEcho21, "Add ECHO effect")
        '
        'btnFlanger2
        '
        Me.btnFlanger2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFlanger2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFlanger2.ForeColor = System.Drawing.Color.Black
        Me.btnFlanger2.Location = New System.Drawing.Point(64, 296)
        Me.btnFlanger2.Name = "btnFlanger2"
        Me.btnFlanger2.Size = New System.Drawing.Size(56, 20)
        Me.btnFlanger2.TabIndex = 21
        Me.btnFlanger2.TabStop = False
        Me.btnFlanger2.Text = "Flanger"
        Me.ToolTip.SetToolTip(Me.btnFlanger2, "Add FLANGER effect")
        '
        'btnEcho22
        '
        Me.btnEcho22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho22.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho22.ForeColor = System.Drawing.Color.Black
        Me.btnEcho22.Location = New System.Drawing.Point(64, 320)
        Me.btnEcho22.Name = "btnEcho22"
        Me.btnEcho22.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho22.TabIndex = 25
        Me.btnEcho22.TabStop = False
        Me.btnEcho22.Text = "Echo 2"
        Me.ToolTip.SetToolTip(Me.btnEcho22, "Add ECHO effect")
        '
        'btnChorus2
        '
        Me.btnChorus2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChorus2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChorus2.ForeColor = System.Drawing.Color.Black
        Me.btnChorus2.Location = New System.Drawing.Point(8, 296)
        Me.btnChorus2.Name = "btnChorus2"
        Me.btnChorus2.Size = New System.Drawing.Size(56, 20)
        Me.btnChorus2.TabIndex = 22
        Me.btnChorus2.TabStop = False
        Me.btnChorus2.Text = "Chorus"
        Me.ToolTip.SetToolTip(Me.btnChorus2, "Add CHORUS effect")
        '
        'btnPhaser2
        '
        Me.btnPhaser2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPhaser2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPhaser2.ForeColor = System.Drawing.Color.Black
        Me.btnPhaser2.Location = New System.Drawing.Point(120, 296)
        Me.btnPhaser2.Name = "btnPhaser2"
        Me.btnPhaser2.Size = New System.Drawing.Size(56, 20)
        Me.btnPhaser2.TabIndex = 23
        Me.btnPhaser2.TabStop = False
        Me.btnPhaser2.Text = "Phaser"
        Me.ToolTip.SetToolTip(Me.btnPhaser2, "Add PHASER effect")
        '
        'btnWah2
        '
        Me.btnWah2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWah2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWah2.ForeColor = System.Drawing.Color.Black
        Me.btnWah2.Location = New System.Drawing.Point(176, 320)
        Me.btnWah2.Name = "btnWah2"
        Me.btnWah2.Size = New System.Drawing.Size(56, 20)
        Me.btnWah2.TabIndex = 24
        Me.btnWah2.TabStop = False
        Me.btnWah2.Text = "Wah"
        Me.ToolTip.SetToolTip(Me.btnWah2, "Add WAH effect")
        '
        'btnEcho23
        '
        Me.btnEcho23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEcho23.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEcho23.ForeColor = System.Drawing.Color.Black
        Me.btnEcho23.Location = New System.Drawing.Point(120, 320)
        Me.btnEcho23.Name = "btnEcho23"
        Me.btnEcho23.Size = New System.Drawing.Size(56, 20)
        Me.btnEcho23.TabIndex = 26
        Me.btnEcho23.TabStop = False
        Me.btnEcho23.Text = "Echo 3"
        Me.ToolTip.SetToolTip(Me.btnEcho23, "Add ECHO effect")
        '
        'TrackBar2
        '
        Me.TrackBar2.BackColor = System.Drawing.Color.Silver
        Me.TrackBar2.CausesValidation = False
        Me.TrackBar2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar2.LargeChange = 0
        Me.TrackBar2.Location = New System.Drawing.Point(32, 224)
        Me.TrackBar2.Maximum = 100
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(192, 45)
        Me.TrackBar2.SmallChange = 0
        Me.TrackBar2.TabIndex = 9
        Me.TrackBar2.TabStop = False
        Me.TrackBar2.TickFrequency = 10
        Me.TrackBar2.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.ToolTip.SetToolTip(Me.TrackBar2, "Adjust playback position")
        '
        'Mp3Tag2
        '
        Me.Mp3Tag2.BackColor = System.Drawing.Color.Transparent
        Me.Mp3Tag2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mp3Tag2.Location = New System.Drawing.Point(8, 24)
        Me.Mp3Tag2.Name = "Mp3Tag2"
        Me.Mp3Tag2.Size = New System.Drawing.Size(240, 120)
        Me.Mp3Tag2.TabIndex = 31
        Me.Mp3Tag2.Text = "Mp3Tag2"
        Me.Mp3Tag2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnRewind2
        '
        Me.btnRewind2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRewind2.Location = New System.Drawing.Point(8, 248)
        Me.btnRewind2.Name = "btnRewind2"
        Me.btnRewind2.Size = New System.Drawing.Size(16, 24)
        Me.btnRewind2.TabIndex = 34
        Me.btnRewind2.Text = "{"
        Me.ToolTip.SetToolTip(Me.btnRewind2, "Re-start with REWIND effect")
        '
        'Timer2
        '
        Me.Timer2.Interval = 35
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BackColor = System.Drawing.Color.Black
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeView1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.White
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(16, 16)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(608, 208)
        Me.TreeView1.TabIndex = 6
        Me.TreeView1.TabStop = False
        Me.ToolTip.SetToolTip(Me.TreeView1, "Add or Delete Playlist and Folders")
        '
        'btnCrossFade
        '
        Me.btnCrossFade.BackColor = System.Drawing.Color.Transparent
        Me.btnCrossFade.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCrossFade.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCrossFade.Image = CType(resources.GetObject("btnCrossFade.Image"), System.Drawing.Image)
        Me.btnCrossFade.Location = New System.Drawing.Point(440, 408)
        Me.btnCrossFade.Name = "btnCrossFade"
        Me.btnCrossFade.Size = New System.Drawing.Size(80, 48)
        Me.btnCrossFade.TabIndex = 8
        Me.btnCrossFade.Text = "Play/Mix"
        Me.btnCrossFade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnCrossFade, "Start playing or mix next available track")
        '
        'FaderValueBar
        '
        Me.FaderValueBar.BackColor = System.Drawing.Color.Silver
        Me.FaderValueBar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FaderValueBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FaderValueBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FaderValueBar.Location = New System.Drawing.Point(72, 20)
        Me.FaderValueBar.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.FaderValueBar.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FaderValueBar.Name = "FaderValueBar"
        Me.FaderValueBar.Size = New System.Drawing.Size(48, 16)
        Me.FaderValueBar.TabIndex = 9
        Me.FaderValueBar.TabStop = False
        Me.FaderValueBar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip.SetToolTip(Me.FaderValueBar, "Adjust period when both decks play at once")
        Me.FaderValueBar.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 24)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Crossfade (secs)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.Label1, "Adjust period when both decks play at once")
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.FaderValueBar)
        Me.GroupBox3.Location = New System.Drawing.Point(280, 344)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 48)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.ToolTip.SetToolTip(Me.GroupBox3, "Adjust period when both decks play at once")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem9, Me.MenuItem2, Me.MenuItem5, Me.mnuHelp})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFilePlaylistAdd, Me.mnuFileFolderAdd, Me.mnuImportiTunes, Me.mnuImportWMP, Me.mnuFileSave, Me.mnuExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuFilePlaylistAdd
        '
        Me.mnuFilePlaylistAdd.Index = 0
        Me.mnuFilePlaylistAdd.Text = "Add &Playlist"
        '
        'mnuFileFolderAdd
        '
        Me.mnuFileFolderAdd.Index = 1
        Me.mnuFileFolderAdd.Text = "Add &Folder"
        '
        'mnuImportiTunes
        '
        Me.mnuImportiTunes.Index = 2
        Me.mnuImportiTunes.Text = "Import iTunes"
        '
        'mnuImportWMP
        '
        Me.mnuImportWMP.Index = 3
        Me.mnuImportWMP.Text = "&Import Windows Media Player"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Index = 4
        Me.mnuFileSave.Text = "&Save Settings"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 5
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMP3, Me.mnuWMA, Me.mnuWAV})
        Me.MenuItem9.Text = "&Record"
        '
        'mnuMP3
        '
        Me.mnuMP3.Checked = True
        Me.mnuMP3.Index = 0
        Me.mnuMP3.Text = "MP3"
        '
        'mnuWMA
        '
        Me.mnuWMA.Index = 1
        Me.mnuWMA.Text = "WMA"
        '
        'mnuWAV
        '
        Me.mnuWAV.Index = 2
        Me.mnuWAV.Text = "WAV"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSoundNone, Me.mnuSoundAuto, Me.MenuItem8, Me.mnuSound01, Me.mnuSound02, Me.mnuSound03, Me.mnuSound04, Me.mnuSound05, Me.mnuSound06, Me.mnuSound07, Me.mnuSound08, Me.mnuSound09, Me.mnuSound10, Me.mnuSound11, Me.mnuSound12, Me.mnuSound13, Me.mnuSound14, Me.mnuSound15, Me.mnuSound16, Me.mnuSound17, Me.mnuSound18, Me.mnuSound19, Me.mnuSound20, Me.mnuSound21, Me.mnuSound22, Me.mnuSound23, Me.mnuSound24, Me.mnuSound25})
        Me.MenuItem2.Text = "&Crossfade"
        '
        'mnuSoundNone
        '
        Me.mnuSoundNone.Index = 0
        Me.mnuSoundNone.Text = "--- None ---"
        '
        'mnuSoundAuto
        '
        Me.mnuSoundAuto.Checked = True
        Me.mnuSoundAuto.Index = 1
        Me.mnuSoundAuto.Text = "--- Auto ---"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "-"
        '
        'mnuSound01
        '
        Me.mnuSound01.Enabled = False
        Me.mnuSound01.Index = 3
        Me.mnuSound01.Text = "1"
        Me.mnuSound01.Visible = False
        '
        'mnuSound02
        '
        Me.mnuSound02.Enabled = False
        Me.mnuSound02.Index = 4
        Me.mnuSound02.Text = "2"
        Me.mnuSound02.Visible = False
        '
        'mnuSound03
        '
        Me.mnuSound03.Enabled = False
        Me.mnuSound03.Index = 5
        Me.mnuSound03.Text = "3"
        Me.mnuSound03.Visible = False
        '
        'mnuSound04
        '
        Me.mnuSound04.Enabled = False
        Me.mnuSound04.Index = 6
        Me.mnuSound04.Text = "4"
        Me.mnuSound04.Visible = False
        '
        'mnuSound05
        '
        Me.mnuSound05.Enabled = False
        Me.mnuSound05.Index = 7
        Me.mnuSound05.Text = "5"
        Me.mnuSound05.Visible = False
        '
        'mnuSound06
        '
        Me.mnuSound06.Enabled = False
        Me.mnuSound06.Index = 8
        Me.mnuSound06.Text = "6"
        Me.mnuSound06.Visible = False
        '
        'mnuSound07
        '
        Me.mnuSound07.Enabled = False
        Me.mnuSound07.Index = 9
        Me.mnuSound07.Text = "7"
        Me.mnuSound07.Visible = False
        '
        'mnuSound08
        '
        Me.mnuSound08.Enabled = False
        Me.mnuSound08.Index = 10
        Me.mnuSound08.Text = "8"
        Me.mnuSound08.Visible = False
        '
        'mnuSound09
        '
        Me.mnuSound09.Enabled = False
        Me.mnuSound09.Index = 11
        Me.mnuSound09.Text = "9"
        Me.mnuSound09.Visible = False
        '
        'mnuSound10
        '
        Me.mnuSound10.Enabled = False
        Me.mnuSound10.Index = 12
        Me.mnuSound10.Text = "10"
        Me.mnuSound10.Visible = False
        '
        'mnuSound11
        '
        Me.mnuSound11.Enabled = False
        Me.mnuSound11.Index = 13
        Me.mnuSound11.Text = "11"
        Me.mnuSound11.Visible = False
        '
        'mnuSound12
        '
        Me.mnuSound12.Enabled = False
        Me.mnuSound12.Index = 14
        Me.mnuSound12.Text = "12"
        Me.mnuSound12.Visible = False
        '
        'mnuSound13
        '
        Me.mnuSound13.Enabled = False
        Me.mnuSound13.Index = 15
        Me.mnuSound13.Text = "13"
        Me.mnuSound13.Visible = False
        '
        'mnuSound14
        '
        Me.mnuSound14.Enabled = False
        Me.mnuSound14.Index = 16
        Me.mnuSound14.Text = "14"
        Me.mnuSound14.Visible = False
        '
        'mnuSound15
        '
        Me.mnuSound15.Enabled = False
        Me.mnuSound15.Index = 17
        Me.mnuSound15.Text = "15"
        Me.mnuSound15.Visible = False
        '
        'mnuSound16
        '
        Me.mnuSound16.Enabled = False
        Me.mnuSound16.Index = 18
        Me.mnuSound16.Text = "16"
        Me.mnuSound16.Visible = False
        '
        'mnuSound17
        '
        Me.mnuSound17.Enabled = False
        Me.mnuSound17.Index = 19
        Me.mnuSound17.Text = "17"
        Me.mnuSound17.Visible = False
        '
        'mnuSound18
        '
        Me.mnuSound18.Enabled = False
        Me.mnuSound18.Index = 20
        Me.mnuSound18.Text = "18"
        Me.mnuSound18.Visible = False
        '
        'mnuSound19
        '
        Me.mnuSound19.Enabled = False
        Me.mnuSound19.Index = 21
        Me.mnuSound19.Text = "19"
        Me.mnuSound19.Visible = False
        '
        'mnuSound20
        '
        Me.mnuSound20.Enabled = False
        Me.mnuSound20.Index = 22
        Me.mnuSound20.Text = "20"
        Me.mnuSound20.Visible = False
        '
        'mnuSound21
        '
        Me.mnuSound21.Enabled = False
        Me.mnuSound21.Index = 23
        Me.mnuSound21.Text = "21"
        Me.mnuSound21.Visible = False
        '
        'mnuSound22
        '
        Me.mnuSound22.Enabled = False
        Me.mnuSound22.Index = 24
        Me.mnuSound22.Text = "22"
        Me.mnuSound22.Visible = False
        '
        'mnuSound23
        '
        Me.mnuSound23.Enabled = False
        Me.mnuSound23.Index = 25
        Me.mnuSound23.Text = "23"
        Me.mnuSound23.Visible = False
        '
        'mnuSound24
        '
        Me.mnuSound24.Enabled = False
        Me.mnuSound24.Index = 26
        Me.mnuSound24.Text = "24"
        Me.mnuSound24.Visible = False
        '
        'mnuSound25
        '
        Me.mnuSound25.Enabled = False
        Me.mnuSound25.Index = 27
        Me.mnuSound25.Text = "25"
        Me.mnuSound25.Visible = False
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMC, Me.mnuPunk, Me.MenuItem3, Me.mnuAudioCD, Me.mnuArtwork, Me.mnuBPM, Me.mnuFullFilePaths, Me.mnuUnavailable, Me.mnuMoveTree, Me.mnuSortMusic})
        Me.MenuItem5.Text = "&View"
        '
        'mnuMC
        '
        Me.mnuMC.Index = 0
        Me.mnuMC.Text = "Animated MC"
        '
        'mnuPunk
        '
        Me.mnuPunk.Index = 1
        Me.mnuPunk.Text = "Animated Punk"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuAudioCD
        '
        Me.mnuAudioCD.Index = 3
        Me.mnuAudioCD.Text = "Audio CD"
        '
        'mnuArtwork
        '
        Me.mnuArtwork.Checked = True
        Me.mnuArtwork.Index = 4
        Me.mnuArtwork.Text = "Artwork Files"
        '
        'mnuBPM
        '
        Me.mnuBPM.Checked = True
        Me.mnuBPM.Index = 5
        Me.mnuBPM.Text = "BPM"
        '
        'mnuFullFilePaths
        '
        Me.mnuFullFilePaths.Index = 6
        Me.mnuFullFilePaths.Text = "Full File Paths"
        '
        'mnuUnavailable
        '
        Me.mnuUnavailable.Index = 7
        Me.mnuUnavailable.Text = "List Unavailable Files"
        '
        'mnuMoveTree
        '
        Me.mnuMoveTree.Index = 8
        Me.mnuMoveTree.Text = "Move Tree To Playing Track"
        '
        'mnuSortMusic
        '
        Me.mnuSortMusic.Index = 9
        Me.mnuSortMusic.Text = "Sort Music"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 4
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuManual, Me.mnuAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuManual
        '
        Me.mnuManual.Index = 0
        Me.mnuManual.Text = "&Manual"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 1
        Me.mnuAbout.Text = "&About"
        '
        'currentSound
        '
        Me.currentSound.BackColor = System.Drawing.Color.Transparent
        Me.currentSound.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.currentSound.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.currentSound.ForeColor = System.Drawing.Color.White
        Me.currentSound.Location = New System.Drawing.Point(384, 464)
        Me.currentSound.Name = "currentSound"
        Me.currentSound.Size = New System.Drawing.Size(104, 16)
        Me.currentSound.TabIndex = 14
        Me.currentSound.Text = "currentSound"
        Me.currentSound.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MusicSelector
        '
        Me.MusicSelector.BackColor = System.Drawing.Color.Transparent
        Me.MusicSelector.Controls.Add(Me.TreeView1)
        Me.MusicSelector.Controls.Add(Me.pArtwork)
        Me.MusicSelector.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MusicSelector.ForeColor = System.Drawing.Color.Blue
        Me.MusicSelector.Location = New System.Drawing.Point(8, 8)
        Me.MusicSelector.Name = "MusicSelector"
        Me.MusicSelector.Size = New System.Drawing.Size(864, 232)
        Me.MusicSelector.TabIndex = 15
        Me.MusicSelector.TabStop = False
        Me.MusicSelector.Text = "MusicSelector"
        '
        'pArtwork
        '
        Me.pArtwork.BackColor = System.Drawing.Color.Transparent
        Me.pArtwork.Location = New System.Drawing.Point(640, 16)
        Me.pArtwork.Name = "pArtwork"
        Me.pArtwork.Size = New System.Drawing.Size(216, 208)
        Me.pArtwork.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pArtwork.TabIndex = 7
        Me.pArtwork.TabStop = False
        Me.pArtwork.Visible = False
        '
        'trkVolume
        '
        Me.trkVolume.BackColor = System.Drawing.Color.Silver
        Me.trkVolume.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trkVolume.Location = New System.Drawing.Point(448, 352)
        Me.trkVolume.Maximum = 100
        Me.trkVolume.Name = "trkVolume"
        Me.trkVolume.Size = New System.Drawing.Size(152, 45)
        Me.trkVolume.TabIndex = 24
        Me.trkVolume.TabStop = False
        Me.trkVolume.TickFrequency = 10
        Me.trkVolume.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.ToolTip.SetToolTip(Me.trkVolume, "Adjust volume")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(448, 336)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Master Volume"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 5000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        Me.ToolTip.ShowAlways = True
        '
        'btnScratch01
        '
        Me.btnScratch01.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch01.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch01.ForeColor = System.Drawing.Color.Black
        Me.btnScratch01.Location = New System.Drawing.Point(8, 48)
        Me.btnScratch01.Name = "btnScratch01"
        Me.btnScratch01.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch01.TabIndex = 27
        Me.btnScratch01.TabStop = False
        Me.btnScratch01.Text = "Scratch 01"
        Me.ToolTip.SetToolTip(Me.btnScratch01, "Add SCRATCH effect")
        '
        'btnScratch02
        '
        Me.btnScratch02.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch02.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch02.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch02.ForeColor = System.Drawing.Color.Black
        Me.btnScratch02.Location = New System.Drawing.Point(72, 48)
        Me.btnScratch02.Name = "btnScratch02"
        Me.btnScratch02.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch02.TabIndex = 29
        Me.btnScratch02.TabStop = False
        Me.btnScratch02.Text = "Scratch 02"
        Me.ToolTip.SetToolTip(Me.btnScratch02, "Add SCRATCH effect")
        '
        'btnScratch03
        '
        Me.btnScratch03.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch03.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch03.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch03.ForeColor = System.Drawing.Color.Black
        Me.btnScratch03.Location = New System.Drawing.Point(136, 48)
        Me.btnScratch03.Name = "btnScratch03"
        Me.btnScratch03.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch03.TabIndex = 30
        Me.btnScratch03.TabStop = False
        Me.btnScratch03.Text = "Scratch 03"
        Me.ToolTip.SetToolTip(Me.btnScratch03, "Add SCRATCH effect")
        '
        'btnSpeech1
        '
        Me.btnSpeech1.BackColor = System.Drawing.Color.Transparent
        Me.btnSpeech1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpeech1.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpeech1.ForeColor = System.Drawing.Color.Black
        Me.btnSpeech1.Location = New System.Drawing.Point(8, 96)
        Me.btnSpeech1.Name = "btnSpeech1"
        Me.btnSpeech1.Size = New System.Drawing.Size(64, 24)
        Me.btnSpeech1.TabIndex = 31
        Me.btnSpeech1.TabStop = False
        Me.btnSpeech1.Text = "Speech 1"
        Me.ToolTip.SetToolTip(Me.btnSpeech1, "Add SPEECH effect")
        '
        'btnSpeech2
        '
        Me.btnSpeech2.BackColor = System.Drawing.Color.Transparent
        Me.btnSpeech2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpeech2.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpeech2.ForeColor = System.Drawing.Color.Black
        Me.btnSpeech2.Location = New System.Drawing.Point(72, 96)
        Me.btnSpeech2.Name = "btnSpeech2"
        Me.btnSpeech2.Size = New System.Drawing.Size(64, 24)
        Me.btnSpeech2.TabIndex = 32
        Me.btnSpeech2.TabStop = False
        Me.btnSpeech2.Text = "Speech 2"
        Me.ToolTip.SetToolTip(Me.btnSpeech2, "Add SPEECH effect")
        '
        'btnSpeech3
        '
        Me.btnSpeech3.BackColor = System.Drawing.Color.Transparent
        Me.btnSpeech3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpeech3.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpeech3.ForeColor = System.Drawing.Color.Black
        Me.btnSpeech3.Location = New System.Drawing.Point(136, 96)
        Me.btnSpeech3.Name = "btnSpeech3"
        Me.btnSpeech3.Size = New System.Drawing.Size(64, 24)
        Me.btnSpeech3.TabIndex = 33
        Me.btnSpeech3.TabStop = False
        Me.btnSpeech3.Text = "Speech 3"
        Me.ToolTip.SetToolTip(Me.btnSpeech3, "Add SPEECH effect")
        '
        'btnSpeech4
        '
        Me.btnSpeech4.BackColor = System.Drawing.Color.Transparent
        Me.btnSpeech4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpeech4.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpeech4.ForeColor = System.Drawing.Color.Black
        Me.btnSpeech4.Location = New System.Drawing.Point(200, 96)
        Me.btnSpeech4.Name = "btnSpeech4"
        Me.btnSpeech4.Size = New System.Drawing.Size(64, 24)
        Me.btnSpeech4.TabIndex = 34
        Me.btnSpeech4.TabStop = False
        Me.btnSpeech4.Text = "Speech 4"
        Me.ToolTip.SetToolTip(Me.btnSpeech4, "Add SPEECH effect")
        '
        'btnSpeech5
        '
        Me.btnSpeech5.BackColor = System.Drawing.Color.Transparent
        Me.btnSpeech5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSpeech5.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpeech5.ForeColor = System.Drawing.Color.Black
        Me.btnSpeech5.Location = New System.Drawing.Point(264, 96)
        Me.btnSpeech5.Name = "btnSpeech5"
        Me.btnSpeech5.Size = New System.Drawing.Size(64, 24)
        Me.btnSpeech5.TabIndex = 35
        Me.btnSpeech5.TabStop = False
        Me.btnSpeech5.Text = "Speech 5"
        Me.ToolTip.SetToolTip(Me.btnSpeech5, "Add SPEECH effect")
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.btnCrowd)
        Me.GroupBox4.Controls.Add(Me.btnApplause)
        Me.GroupBox4.Controls.Add(Me.btnScratch14)
        Me.GroupBox4.Controls.Add(Me.btnScratch13)
        Me.GroupBox4.Controls.Add(Me.btnScratch12)
        Me.GroupBox4.Controls.Add(Me.btnScratch11)
        Me.GroupBox4.Controls.Add(Me.btnScratch15)
        Me.GroupBox4.Controls.Add(Me.btnVinylHiss)
        Me.GroupBox4.Controls.Add(Me.btnSpeech2)
        Me.GroupBox4.Controls.Add(Me.btnSpeech5)
        Me.GroupBox4.Controls.Add(Me.btnSpeech3)
        Me.GroupBox4.Controls.Add(Me.btnSpeech1)
        Me.GroupBox4.Controls.Add(Me.btnScratch01)
        Me.GroupBox4.Controls.Add(Me.btnScratch02)
        Me.GroupBox4.Controls.Add(Me.btnScratch03)
        Me.GroupBox4.Controls.Add(Me.btnSpeech4)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(272, 488)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(336, 128)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "[  Sound Effects  ]"
        Me.ToolTip.SetToolTip(Me.GroupBox4, "Play sound effects by pressing the buttons")
        '
        'btnCrowd
        '
        Me.btnCrowd.BackColor = System.Drawing.Color.Transparent
        Me.btnCrowd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCrowd.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCrowd.ForeColor = System.Drawing.Color.Black
        Me.btnCrowd.Location = New System.Drawing.Point(72, 24)
        Me.btnCrowd.Name = "btnCrowd"
        Me.btnCrowd.Size = New System.Drawing.Size(64, 24)
        Me.btnCrowd.TabIndex = 43
        Me.btnCrowd.TabStop = False
        Me.btnCrowd.Text = "Crowd"
        Me.ToolTip.SetToolTip(Me.btnCrowd, "Add CROWD effect")
        '
        'btnApplause
        '
        Me.btnApplause.BackColor = System.Drawing.Color.Transparent
        Me.btnApplause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnApplause.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApplause.ForeColor = System.Drawing.Color.Black
        Me.btnApplause.Location = New System.Drawing.Point(8, 24)
        Me.btnApplause.Name = "btnApplause"
        Me.btnApplause.Size = New System.Drawing.Size(64, 24)
        Me.btnApplause.TabIndex = 42
        Me.btnApplause.TabStop = False
        Me.btnApplause.Text = "Applause"
        Me.ToolTip.SetToolTip(Me.btnApplause, "Add APPLAUSE effect")
        '
        'btnScratch14
        '
        Me.btnScratch14.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch14.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch14.ForeColor = System.Drawing.Color.Black
        Me.btnScratch14.Location = New System.Drawing.Point(200, 72)
        Me.btnScratch14.Name = "btnScratch14"
        Me.btnScratch14.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch14.TabIndex = 41
        Me.btnScratch14.TabStop = False
        Me.btnScratch14.Text = "Scratch 14"
        Me.ToolTip.SetToolTip(Me.btnScratch14, "Add SCRATCH effect")
        '
        'btnScratch13
        '
        Me.btnScratch13.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch13.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch13.ForeColor = System.Drawing.Color.Black
        Me.btnScratch13.Location = New System.Drawing.Point(136, 72)
        Me.btnScratch13.Name = "btnScratch13"
        Me.btnScratch13.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch13.TabIndex = 40
        Me.btnScratch13.TabStop = False
        Me.btnScratch13.Text = "Scratch 13"
        Me.ToolTip.SetToolTip(Me.btnScratch13, "Add SCRATCH effect")
        '
        'btnScratch12
        '
        Me.btnScratch12.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch12.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch12.ForeColor = System.Drawing.Color.Black
        Me.btnScratch12.Location = New System.Drawing.Point(72, 72)
        Me.btnScratch12.Name = "btnScratch12"
        Me.btnScratch12.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch12.TabIndex = 39
        Me.btnScratch12.TabStop = False
        Me.btnScratch12.Text = "Scratch 12"
        Me.ToolTip.SetToolTip(Me.btnScratch12, "Add SCRATCH effect")
        '
        'btnScratch11
        '
        Me.btnScratch11.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch11.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch11.ForeColor = System.Drawing.Color.Black
        Me.btnScratch11.Location = New System.Drawing.Point(8, 72)
        Me.btnScratch11.Name = "btnScratch11"
        Me.btnScratch11.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch11.TabIndex = 38
        Me.btnScratch11.TabStop = False
        Me.btnScratch11.Text = "Scratch 11"
        Me.ToolTip.SetToolTip(Me.btnScratch11, "Add SCRATCH effect")
        '
        'btnScratch15
        '
        Me.btnScratch15.BackColor = System.Drawing.Color.Transparent
        Me.btnScratch15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnScratch15.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScratch15.ForeColor = System.Drawing.Color.Black
        Me.btnScratch15.Location = New System.Drawing.Point(264, 72)
        Me.btnScratch15.Name = "btnScratch15"
        Me.btnScratch15.Size = New System.Drawing.Size(64, 24)
        Me.btnScratch15.TabIndex = 37
        Me.btnScratch15.TabStop = False
        Me.btnScratch15.Text = "Scratch 15"
        Me.ToolTip.SetToolTip(Me.btnScratch15, "Add SCRATCH effect")
        '
        'btnVinylHiss
        '
        Me.btnVinylHiss.BackColor = System.Drawing.Color.Transparent
        Me.btnVinylHiss.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVinylHiss.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVinylHiss.ForeColor = System.Drawing.Color.Black
        Me.btnVinylHiss.Location = New System.Drawing.Point(264, 24)
        Me.btnVinylHiss.Name = "btnVinylHiss"
        Me.btnVinylHiss.Size = New System.Drawing.Size(64, 24)
        Me.btnVinylHiss.TabIndex = 36
        Me.btnVinylHiss.TabStop = False
        Me.btnVinylHiss.Text = "Vinyl Hiss"
        Me.ToolTip.SetToolTip(Me.btnVinylHiss, "Add VINYL effect")
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.Color.Transparent
        Me.btnStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
        Me.btnStop.Location = New System.Drawing.Point(280, 412)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(64, 40)
        Me.btnStop.TabIndex = 30
        Me.btnStop.Text = "Stop"
        Me.btnStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnStop, "Stop all playback")
        '
        'btnPause
        '
        Me.btnPause.BackColor = System.Drawing.Color.Transparent
        Me.btnPause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPause.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPause.Image = CType(resources.GetObject("btnPause.Image"), System.Drawing.Image)
        Me.btnPause.Location = New System.Drawing.Point(360, 412)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(64, 40)
        Me.btnPause.TabIndex = 31
        Me.btnPause.Text = "Pause"
        Me.btnPause.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnPause, "Pause all playback")
        '
        'btnRecord
        '
        Me.btnRecord.BackColor = System.Drawing.Color.Transparent
        Me.btnRecord.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRecord.Enabled = False
        Me.btnRecord.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRecord.Image = CType(resources.GetObject("btnRecord.Image"), System.Drawing.Image)
        Me.btnRecord.Location = New System.Drawing.Point(536, 412)
        Me.btnRecord.Name = "btnRecord"
        Me.btnRecord.Size = New System.Drawing.Size(64, 40)
        Me.btnRecord.TabIndex = 32
        Me.btnRecord.Text = "Record"
        Me.btnRecord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnRecord, "Start recording the mix")
        '
        'btnLastFM
        '
        Me.btnLastFM.BackColor = System.Drawing.Color.Transparent
        Me.btnLastFM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLastFM.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLastFM.Location = New System.Drawing.Point(16, 48)
        Me.btnLastFM.Name = "btnLastFM"
        Me.btnLastFM.Size = New System.Drawing.Size(88, 24)
        Me.btnLastFM.TabIndex = 33
        Me.btnLastFM.Text = "Last.FM"
        Me.btnLastFM.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnLastFM, "Search for 'Artist' on the Internet")
        '
        'btnAmazon
        '
        Me.btnAmazon.BackColor = System.Drawing.Color.Transparent
        Me.btnAmazon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAmazon.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAmazon.Location = New System.Drawing.Point(16, 24)
        Me.btnAmazon.Name = "btnAmazon"
        Me.btnAmazon.Size = New System.Drawing.Size(88, 24)
        Me.btnAmazon.TabIndex = 34
        Me.btnAmazon.Text = "Amazon"
        Me.btnAmazon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnAmazon, "Search for 'Artist' on the Internet")
        '
        'btnLyricsFreak
        '
        Me.btnLyricsFreak.BackColor = System.Drawing.Color.Transparent
        Me.btnLyricsFreak.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLyricsFreak.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLyricsFreak.Location = New System.Drawing.Point(240, 24)
        Me.btnLyricsFreak.Name = "btnLyricsFreak"
        Me.btnLyricsFreak.Size = New System.Drawing.Size(88, 24)
        Me.btnLyricsFreak.TabIndex = 35
        Me.btnLyricsFreak.Text = "LyricsFreak"
        Me.btnLyricsFreak.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnLyricsFreak, "Search for 'Artist' on the Internet")
        '
        'btnCoversProject
        '
        Me.btnCoversProject.BackColor = System.Drawing.Color.Transparent
        Me.btnCoversProject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCoversProject.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCoversProject.Location = New System.Drawing.Point(240, 48)
        Me.btnCoversProject.Name = "btnCoversProject"
        Me.btnCoversProject.Size = New System.Drawing.Size(88, 24)
        Me.btnCoversProject.TabIndex = 36
        Me.btnCoversProject.Text = "CoversProject"
        Me.btnCoversProject.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnCoversProject, "Search for 'Artist' on the Internet")
        '
        'btnRollingStone
        '
        Me.btnRollingStone.BackColor = System.Drawing.Color.Transparent
        Me.btnRollingStone.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRollingStone.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRollingStone.Location = New System.Drawing.Point(104, 48)
        Me.btnRollingStone.Name = "btnRollingStone"
        Me.btnRollingStone.Size = New System.Drawing.Size(88, 24)
        Me.btnRollingStone.TabIndex = 37
        Me.btnRollingStone.Text = "RollingStone"
        Me.btnRollingStone.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnRollingStone, "Search for 'Artist' on the Internet")
        '
        'btnRateYourMusic
        '
        Me.btnRateYourMusic.BackColor = System.Drawing.Color.Transparent
        Me.btnRateYourMusic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRateYourMusic.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRateYourMusic.Location = New System.Drawing.Point(104, 24)
        Me.btnRateYourMusic.Name = "btnRateYourMusic"
        Me.btnRateYourMusic.Size = New System.Drawing.Size(88, 24)
        Me.btnRateYourMusic.TabIndex = 38
        Me.btnRateYourMusic.Text = "RateYourMusic"
        Me.btnRateYourMusic.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip.SetToolTip(Me.btnRateYourMusic, "Search for 'Artist' on the Internet")
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(60, 60)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblRecording
        '
        Me.lblRecording.BackColor = System.Drawing.Color.Transparent
        Me.lblRecording.Font = New System.Drawing.Font("Verdana", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecording.ForeColor = System.Drawing.Color.Red
        Me.lblRecording.Location = New System.Drawing.Point(504, 464)
        Me.lblRecording.Name = "lblRecording"
        Me.lblRecording.Size = New System.Drawing.Size(104, 16)
        Me.lblRecording.TabIndex = 28
        Me.lblRecording.Text = "Recording"
        Me.lblRecording.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gboxInternet
        '
        Me.gboxInternet.BackColor = System.Drawing.Color.Transparent
        Me.gboxInternet.Controls.Add(Me.btnRateYourMusic)
        Me.gboxInternet.Controls.Add(Me.btnRollingStone)
        Me.gboxInternet.Controls.Add(Me.btnAmazon)
        Me.gboxInternet.Controls.Add(Me.btnLyricsFreak)
        Me.gboxInternet.Controls.Add(Me.btnCoversProject)
        Me.gboxInternet.Controls.Add(Me.btnLastFM)
        Me.gboxInternet.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gboxInternet.Location = New System.Drawing.Point(272, 248)
        Me.gboxInternet.Name = "gboxInternet"
        Me.gboxInternet.Size = New System.Drawing.Size(336, 80)
        Me.gboxInternet.TabIndex = 37
        Me.gboxInternet.TabStop = False
        Me.gboxInternet.Text = "[  Internet Search  ]"
        Me.ToolTip.SetToolTip(Me.gboxInternet, "Search for 'Artist' on the Internet")
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(874, 619)
        Me.Controls.Add(Me.gboxInternet)
        Me.Controls.Add(Me.btnRecord)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRecording)
        Me.Controls.Add(Me.trkVolume)
        Me.Controls.Add(Me.MusicSelector)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCrossFade)
        Me.Controls.Add(Me.currentSound)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FaderValueBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.MusicSelector.ResumeLayout(False)
        CType(Me.trkVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.gboxInternet.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


#End Region


End Class
