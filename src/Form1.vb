' Declares the constants, designer control fields and shared public state of a Windows Forms
' window for a two-deck music player built on the BASS audio library, with its WMA and encoder
' add-ons and the Misc helpers. The code here declares no methods, so it describes what the form
' holds rather than how it acts. Controls and fields mostly come in numbered pairs, such as
' Visual1 and Visual2, Start1 and Start2, and sNameFull1 and sNameFull2, one set for each of the
' two decks named by DECK1_TEXT and DECK2_TEXT. The fields are Public, so any code holding a
' reference to the form can read or overwrite them, and they start as Nothing until something
' assigns them.
Imports WMFSDKWrapper
Imports Un4seen.Bass
Imports Un4seen.Bass.AddOn.Wma
Imports Un4seen.Bass.AddOn.Enc
Imports Un4seen.Bass.Misc
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region "CONSTANTS"
    ' CONSTANTS

    Private Const TITLE_TEXT As String = "Digital Music Jukebox v1.2 © 2007 R.Soltavo"

    ' The flags of the streams that are played: freed when they stop, with float samples
    Private Const MP3STREAM_ADJUST As Int32 = BASSFlag.BASS_STREAM_AUTOFREE Or BASSFlag.BASS_SAMPLE_FLOAT
    ''' <summary>
    ''' This holds the same flags as MP3STREAM_ADJUST but is a separate constant, so the CD stream
    ''' flags can be changed without changing the MP3 ones.
    ''' </summary>
    Private Const CDSTREAM_ADJUST As Int32 = BASSFlag.BASS_STREAM_AUTOFREE Or BASSFlag.BASS_SAMPLE_FLOAT

    ''' <summary>
    ''' Integer and Int32 are the same type in VB, so SOUND_VOLUME and REMIX_VOLUME can be mixed
    ''' without conversion even though they are declared differently.
    ''' </summary>
    Private Const SOUND_VOLUME As Int32 = 50
    Private Const REMIX_VOLUME As Integer = 65
    Private Const CROSSFADE_DEFAULT As Int32 = 4
    Private Const FADEIN_ADJUST As Int32 = 30
    ''' <summary>
    ''' With no access modifier, a Const in a class is Private by default, just like the constants
    ''' around it that say Private explicitly.
    ''' </summary>
    Const FAINT_ADJUST As Integer = 20
    Private Const AUDIOCD_TEXT As String = "Audio CD"

    ''' <summary>
    ''' The three vbCrLf pairs are carriage return and line feed sequences, so in a multi-line
    ''' control the word appears three lines down.
    ''' </summary>
    Private Const RECORD_TEXT As String = vbCrLf & vbCrLf & vbCrLf & "Record"

    ''' <summary>
    ''' As a Const String it can be used anywhere a String is expected, and changing it changes
    ''' every place that builds or splits text with it.
    ''' </summary>
    Private Const TREEVIEW_SEPARATOR As String = "*"

    Private Const WMP_TEXT As String = "Windows Media Player"
    Private Const WMP_IMPORT As String = " (WindowsMediaPlayer Import)"
    Private Const ITUNES_TEXT As String = "iTunes"
    Private Const ITUNES_IMPORT As String = " (iTunes Import)"
    ''' <summary>
    ''' Because this is a Const, the choice is fixed when the program is built, and no runtime
    ''' setting can switch it on.
    ''' </summary>
    Private Const ITUNES_ALL As Boolean = False            ' Special feature: Import ALL tracks from iTunes?

    Private Const DRAGDROP_TEXT As String = "Drag'n'Drop"

    Private Const DECK1_TEXT As String = "[  Virtual Deck 1  ]"
    Private Const DECK2_TEXT As String = "[  Virtual Deck 2  ]"

#End Region

#Region "Variables"
    ' Windows Designer created form
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' WithEvents fields let methods with Handles clauses attach to the control automatically
    ''' whenever the field is assigned, and reassigning the field moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents btnRollingStone As System.Windows.Forms.Button
    Friend WithEvents gboxInternet As System.Windows.Forms.GroupBox
    Friend WithEvents btnCoversProject As System.Windows.Forms.Button
    Friend WithEvents btnLyricsFreak As System.Windows.Forms.Button
    Friend WithEvents mnuManual As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents btnCrowd As System.Windows.Forms.Button
    Friend WithEvents btnApplause As System.Windows.Forms.Button
    Friend WithEvents btnRewind2 As System.Windows.Forms.Button
    Friend WithEvents btnRewind1 As System.Windows.Forms.Button
    Friend WithEvents mnuPunk As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMC As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportiTunes As System.Windows.Forms.MenuItem
    Friend WithEvents btnRemix23 As System.Windows.Forms.Button
    Friend WithEvents btnRemix13 As System.Windows.Forms.Button
    Friend WithEvents btnRemix22 As System.Windows.Forms.Button
    Friend WithEvents btnRemix12 As System.Windows.Forms.Button
    Friend WithEvents btnScratch15 As System.Windows.Forms.Button
    Friend WithEvents btnScratch14 As System.Windows.Forms.Button
    Friend WithEvents btnScratch13 As System.Windows.Forms.Button
    Friend WithEvents btnScratch12 As System.Windows.Forms.Button
    Friend WithEvents btnScratch03 As System.Windows.Forms.Button
    Friend WithEvents btnScratch02 As System.Windows.Forms.Button
    Friend WithEvents btnScratch01 As System.Windows.Forms.Button
    Friend WithEvents btnScratch11 As System.Windows.Forms.Button
    Friend WithEvents btnAmazon As System.Windows.Forms.Button
    Friend WithEvents btnVinylHiss As System.Windows.Forms.Button
    Friend WithEvents btnLastFM As System.Windows.Forms.Button
    Friend WithEvents btnRecord As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents Mp3Tag2 As System.Windows.Forms.Label
    Friend WithEvents Mp3Tag1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSpeech5 As System.Windows.Forms.Button
    Friend WithEvents btnSpeech4 As System.Windows.Forms.Button
    Friend WithEvents btnSpeech3 As System.Windows.Forms.Button
    Friend WithEvents btnSpeech2 As System.Windows.Forms.Button
    Friend WithEvents btnSpeech1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnReverb1 As System.Windows.Forms.Button
    Friend WithEvents btnFlanger1 As System.Windows.Forms.Button
    Friend WithEvents btnEcho11 As System.Windows.Forms.Button
    Friend WithEvents btnChorus1 As System.Windows.Forms.Button
    Friend WithEvents btnPhaser1 As System.Windows.Forms.Button
    Friend WithEvents btnWah1 As System.Windows.Forms.Button
    Friend WithEvents btnEcho12 As System.Windows.Forms.Button
    Friend WithEvents btnEcho13 As System.Windows.Forms.Button
    Friend WithEvents btnRemix11 As System.Windows.Forms.Button
    Friend WithEvents mnuMP3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAudioCD As System.Windows.Forms.MenuItem
    Friend WithEvents lblRecording As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnRemix21 As System.Windows.Forms.Button
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWAV As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWMA As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This field has the same name as its type, so inside the class an unqualified ToolTip means
    ''' this field. That is why the declaration spells out the full System.Windows.Forms namespace.
    ''' </summary>
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A TrackBar Value is an Integer that always stays between its Minimum and Maximum. Code
    ''' reading it therefore needs no range check of its own.
    ''' </summary>
    Friend WithEvents trkVolume As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnEnd2 As System.Windows.Forms.Button
    Friend WithEvents btnEnd1 As System.Windows.Forms.Button
    Friend WithEvents mnuMoveTree As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnavailable As System.Windows.Forms.MenuItem
    Friend WithEvents btnRestart2 As System.Windows.Forms.Button
    Friend WithEvents btnRestart1 As System.Windows.Forms.Button
    Friend WithEvents mnuArtwork As System.Windows.Forms.MenuItem
    Friend WithEvents pArtwork As System.Windows.Forms.PictureBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents btnEcho23 As System.Windows.Forms.Button
    Friend WithEvents btnEcho22 As System.Windows.Forms.Button
    Friend WithEvents btnWah2 As System.Windows.Forms.Button
    Friend WithEvents btnPhaser2 As System.Windows.Forms.Button
    Friend WithEvents btnChorus2 As System.Windows.Forms.Button
    Friend WithEvents btnFlanger2 As System.Windows.Forms.Button
    Friend WithEvents btnEcho21 As System.Windows.Forms.Button
    Friend WithEvents btnReverb2 As System.Windows.Forms.Button
    Friend WithEvents mnuSortMusic As System.Windows.Forms.MenuItem
    Friend WithEvents MusicSelector As System.Windows.Forms.GroupBox
    Friend WithEvents mnuImportWMP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFullFilePaths As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSoundNone As System.Windows.Forms.MenuItem
    Friend WithEvents currentSound As System.Windows.Forms.Label
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileFolderAdd As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilePlaylistAdd As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSoundAuto As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound25 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound24 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound23 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound22 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound19 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound18 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound17 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound09 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound08 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound07 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound06 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound05 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound04 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound03 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers may touch controls
    ''' directly, but a slow handler stalls the whole window.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Visual1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Visual2 As System.Windows.Forms.PictureBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents btnCrossFade As System.Windows.Forms.Button
    Friend WithEvents Start1 As System.Windows.Forms.Label
    Friend WithEvents Start2 As System.Windows.Forms.Label
    Friend WithEvents End1 As System.Windows.Forms.Label
    Friend WithEvents End2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A NumericUpDown Value is a Decimal. Storing it in an Integer needs an explicit conversion,
    ''' and that conversion rounds any fractional part.
    ''' </summary>
    Friend WithEvents FaderValueBar As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRateYourMusic As System.Windows.Forms.Button
    Friend WithEvents BPM1 As System.Windows.Forms.Label
    Friend WithEvents BPM2 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound02 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBPM As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSound01 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Declared as an IContainer that is Nothing until assigned. Anything relying on it for
    ''' disposal must check it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ' Initial picture

    Public sImage As String                    ' name of the image file to display
    ''' <summary>
    ''' Public and starts as Nothing. Code using it before it is assigned gets a
    ''' NullReferenceException.
    ''' </summary>
    Public pb As PictureBox

    ' Objects used by the Bass.Net classes
    Public cfgDriver As String
    ''' <summary>
    ''' The cfg strings are plain Public strings and are Nothing until set. No constraint in the
    ''' declarations limits what values they may hold.
    ''' </summary>
    Public cfgDevice As String
    Public cfgDirectX As String

    ''' <summary>
    ''' The Full and Short names come in pairs, one for each numbered deck. They stay Nothing until
    ''' assigned, so reading them before a track is loaded gives Nothing.
    ''' </summary>
    Public sNameFull1 As String
    Public sNameShort1 As String
    Public sNameFull2 As String
    Public sNameShort2 As String
    Public sArtist1 As String
    Public sArtist2 As String

    ' Visual representation of each deck.

    ' Samples used for banking the scratch effects

    ' Pre-recorded digitised hoots and hollars and cheers

    Public strComputerName As String

    ''' <summary>
    ''' Being Public, any code can change the title, and the new value is seen by whatever reads it
    ''' next.
    ''' </summary>
    Public sTitle As String               ' the window title, also on every message box

    Public sStatus As String          ' current status on softwre
    ''' <summary>
    ''' Icons start as Nothing. Code showing one before it is loaded has nothing to draw, and each
    ''' loaded Icon holds a native handle that Dispose releases.
    ''' </summary>
    Public Icon0 As Icon              ' default icon for BPM stage
    Public Icon1 As Icon              ' icon for BPM1 stage (first beat)
    Public Icon2 As Icon              ' icon for BPM2 stage (second beat)

    ''' <summary>
    ''' Declared without a size, the array is Nothing until it is assigned or ReDim'd. Calling
    ''' Length or indexing it before then throws a NullReferenceException.
    ''' </summary>
    Public sArtwork() As String       ' the list of stored Artwork for Tracks on the CD

    ''' <summary>
    ''' Each Graphics object wraps a GDI+ drawing surface. One made for a control becomes invalid
    ''' once that control is recreated or disposed.
    ''' </summary>
    Public gGraphics1 As Graphics
    Public gGraphics2 As Graphics

    ' Effects variables
    Private Const EFFECT_PRIORITY As Integer = 100

    ''' <summary>
    ''' BASS handles are held as Integer values, and BASS returns 0 when creating a stream or sample
    ''' fails. So 0 here means that no usable handle is held.
    ''' </summary>
    Public hRemix01 As Integer        ' Loops\Voice_Scream.mp3
    Public hRemix02 As Integer        ' Loops\Voice_ScratchFresh.mp3
    Public hRemix03 As Integer        ' Loops\Voice_Uhh.mp3
    Public hRemix04 As Integer        ' Loops\Voice_EchoedHey.mp3

    ''' <summary>
    ''' Being a Const, BANDS can size arrays and bound loops at build time. Such a loop from 0 To
    ''' BANDS - 1 visits 25 entries.
    ''' </summary>
    Private Const BANDS As Integer = 25
    ''' <summary>
    ''' Because this is a Double, any product with an integer level is a Double too. For example, 10
    ''' × 0.15 gives 1.5, and putting that back into an Integer with CInt rounds it to 2 using
    ''' banker's rounding.
    ''' </summary>
    Private Const BOOST_ADJUST As Double = 0.15  ' how many decibels levels selected by 1 which are added onto lvl above
    ''' <summary>
    ''' An Integer constant, so arithmetic with other Integers stays integral unless a Double or the
    ''' / operator is involved.
    ''' </summary>
    Private Const SCALE_ADJUST As Integer = 80   ' Size of graph relative to window

    ''' <summary>
    ''' WaveWriter comes from Un4seen.Bass.Misc and writes sample data out as a WAV file. The field
    ''' is Nothing until a writer is created, and a file being written is finished only when the
    ''' writer is closed.
    ''' </summary>
    Public wavRecord As WaveWriter

#End Region

#End Region

End Class
