' Starts the application by running a Form1 instance on an STA thread, builds its controls in the
' constructor, and frees the designer component container on disposal. The rest of the class body
' declares form-wide state for the class's methods to share. Most of it comes in paired fields
' with the suffixes 1 and 2: handles, durations, fade flags, effect toggles, and spectrum and peak
' buffers. Alongside these are sound-effect handles and counters, colour names, and recording
' state. All of these are instance fields with initializers, so every value is set again each time
' a Form1 is constructed.
Option Strict On

Imports System.IO.File
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Runtime.InteropServices
Imports WMPLib
Imports WMFSDKWrapper

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for its COM-based features. Application.Run
    ''' blocks here, so Main returns only after the form closes and the message loop ends.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    Public Sub New()
        ' In VB, field initializers run right after this base call and before InitializeComponent.
        ' So the splash screen, the PictureBox instances and the brush already exist when the
        ' designer code runs.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose, not from the finalizer.
        ' The base call sits outside the If, so the form's own resources are released on both
        ' paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Created with every Form1 instance, whether or not the splash is ever shown.
    ''' </summary>
    Dim SplashScreen As New frmSplash

    ''' <summary>
    ''' Each handle field in the class starts at zero and keeps that value until something assigns
    ''' it.
    ''' </summary>
    Dim hDeck1 As Integer = 0
    Dim lDuration1 As Integer = 0
    Dim bFadingOut1 As Boolean = False

    Dim hDeck2 As Integer = 0
    Dim lDuration2 As Integer = 0
    Dim bFadingOut2 As Boolean = False

    Dim lBPM1 As Integer = 0
    Dim lFaint1 As Integer = 0
    Dim lBPM2 As Integer = 0
    Dim lFaint2 As Integer = 0
    Dim pbDeck1 As New PictureBox
    Dim pbDeck2 As New PictureBox

    Dim hScratch01 As Integer = 0
    Dim hScratch02 As Integer = 0
    Dim hScratch03 As Integer = 0
    Dim hScratch04 As Integer = 0

    Dim hScratch11 As Integer = 0
    Dim hScratch12 As Integer = 0
    Dim hScratch13 As Integer = 0
    Dim hScratch14 As Integer = 0
    Dim hScratch15 As Integer = 0

    Dim hRewind1 As Integer = 0
    Dim hRewind2 As Integer = 0
    Dim hApplause As Integer = 0
    Dim hCrowd As Integer = 0
    Dim hVinyl As Integer = 0
    Dim hSpeech1 As Integer = 0
    Dim hSpeech2 As Integer = 0
    Dim hSpeech3 As Integer = 0
    Dim hSpeech4 As Integer = 0
    Dim hSpeech5 As Integer = 0

    Dim iApplause As Integer = 0
    Dim iCrowd As Integer = 0

    ''' <summary>
    ''' The first four fields each hold one letter and the remaining twenty-one start empty.
    ''' </summary>
    Dim strComputerName01 As String = "H"
    Dim strComputerName02 As String = "O"
    Dim strComputerName03 As String = "S"
    Dim strComputerName04 As String = "T"
    Dim strComputerName05 As String = ""
    Dim strComputerName06 As String = ""
    Dim strComputerName07 As String = ""
    Dim strComputerName08 As String = ""
    Dim strComputerName09 As String = ""
    Dim strComputerName10 As String = ""
    Dim strComputerName11 As String = ""
    Dim strComputerName12 As String = ""
    Dim strComputerName13 As String = ""
    Dim strComputerName14 As String = ""
    Dim strComputerName15 As String = ""
    Dim strComputerName16 As String = ""
    Dim strComputerName17 As String = ""
    Dim strComputerName18 As String = ""
    Dim strComputerName19 As String = ""
    Dim strComputerName20 As String = ""
    Dim strComputerName21 As String = ""
    Dim strComputerName22 As String = ""
    Dim strComputerName23 As String = ""
    Dim strComputerName24 As String = ""
    Dim strComputerName25 As String = ""

    Dim cTimer1 As Long = 0

    Dim bPaused As Boolean = False
    Dim bChecking As Boolean = False   'To see if we are still checking trackbar value
    Dim bCrossfading As Boolean = False
    Dim sNextPlay As String = ""
    Dim iChecked As Integer = 0

    Dim iFadeImageCount As Integer = 0

    Dim bBPM As Boolean = True
    Dim iSound As Integer = 0
    Dim maxSound As Integer = 0

    Dim nPlays As Integer = 0
    Dim iSpeech As Integer = 0

    Dim iScratch As Integer = 0

    Dim iRewind1 As Integer = 0
    Dim iRewind2 As Integer = 0

    Dim bTrialVersion As Boolean = True

    Dim bNextQueued As Boolean = False

    Dim bSortMusic As Boolean = False

    Dim iIcon As Integer = 1

    ''' <summary>
    ''' VB array bounds are inclusive, so a bound of 10 gives 11 elements, indexes 0 through 10.
    ''' </summary>
    Dim iCD(10) As Integer

    Dim iArtwork As Integer = 0

    ''' <summary>
    ''' These colours are held as names in strings rather than as Color values.
    ''' </summary>
    Dim sColourSelected As String = "Blue"
    Dim sColourUnselected As String = "Black"

    Dim NodeSelectedColour As String = "White"
    Dim NodeUnselectedColour As String = "LightGray"
    Dim bMyBrush As New SolidBrush(System.Drawing.Color.White)

    ''''''''''''''''''''''''''''''''''''''''''''
    ''' DSP
    ''''''''''''''''''''''''''''''''''''''''''''

    'Echo 1
    Dim bEcho11 As Boolean = False
    Dim bEcho21 As Boolean = False

    'Echo 2
    Dim bEcho12 As Boolean = False
    Dim bEcho22 As Boolean = False

    Dim bEcho13 As Boolean = False
    Dim bEcho23 As Boolean = False

    'Chorus

    'deck1
    Dim bChorus1 As Boolean = False

    'deck2
    Dim bChorus2 As Boolean = False

    'Flanger

    'deck1
    Dim bFlanger1 As Boolean = False

    'deck2
    Dim bFlanger2 As Boolean = False

    'Phaser

    'deck1
    Dim bPhaser1 As Boolean = False

    'deck2
    Dim bPhaser2 As Boolean = False

    'Reverb

    'deck1
    Dim bReverb1 As Boolean = False

    'deck2
    Dim bReverb2 As Boolean = False

    'Wah

    'deck1
    Dim bWah1 As Boolean = False

    'deck2
    Dim bWah2 As Boolean = False

    'karaoke

    'deck1
    Dim bKaraoke1 As Boolean = False

    'deck2
    Dim bKaraoke2 As Boolean = False


    'Remix

    'deck1
    Dim bRemix11 As Boolean = False
    Dim bRemix12 As Boolean = False
    Dim bRemix13 As Boolean = False

    'deck2
    Dim bRemix21 As Boolean = False
    Dim bRemix22 As Boolean = False
    Dim bRemix23 As Boolean = False

    Dim iRemix As Integer = 0


    ''''''''''''''''''''''''''''''''''''''''''''
    'bass_winampvis & bass_wadsp
    'and FFT spectrum and Peak meters
    ''''''''''''''''''''''''''''''''''''''''''''

    Dim bass_winampvis As Integer = 0

    Dim bass_wadsp As Integer = 0


    Dim nRemix1 As Integer = 0

    ''' <summary>
    ''' With the inclusive bound, 511 gives 512 Single slots for each deck, indexes 0 to 511.
    ''' </summary>
    Dim FFT512_1(511) As Single
    Dim FFT512_2(511) As Single

    ''' <summary>
    ''' A bound of 25 gives 26 entries. Both peak arrays, Frequencies and BandOut share this size,
    ''' so one index from 0 to 25 fits all four.
    ''' </summary>
    Dim Peak1(25) As Single
    Dim Peak2(25) As Single
    Dim Frequencies(25) As Integer
    Dim BandOut(25) As Single

    Dim bRecording As Boolean = False
    Dim hRecord As Integer = 0
    Dim sRecordFile As String = ""
    Dim wmaRecord As Integer = 0
    ''' <summary>
    ''' The inclusive bound makes this 131073 sixteen-bit samples, one more than 131072.
    ''' </summary>
    Dim RecordingBuffer(131072) As Int16

End Class
