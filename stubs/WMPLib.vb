' Stand-in for Windows Media Player's library (WMPLib), a host program that can't be had here: a
' plain media library whose collection is the .wpl playlists under the user's My Music folder.
Imports System.IO

Namespace WMPLib

    Public Interface WindowsMediaPlayer
        ReadOnly Property mediaCollection() As IWMPMediaCollection
    End Interface

    Public Class WindowsMediaPlayerClass
        Implements WindowsMediaPlayer

        Public ReadOnly Property mediaCollection() As IWMPMediaCollection Implements WindowsMediaPlayer.mediaCollection
            Get
                Return New IWMPMediaCollection
            End Get
        End Property
    End Class

    Public Class IWMPMediaCollection
        ''' <summary>
        ''' Every .wpl playlist in My Music and its subfolders (the player keeps them in My
        ''' Music\My Playlists).
        ''' </summary>
        Public Function getAll() As IWMPPlaylist
            Dim list As New IWMPPlaylist
            Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
            If Len(folder) > 0 AndAlso Directory.Exists(folder) Then
                For Each f As String In Directory.GetFiles(folder, "*.wpl", SearchOption.AllDirectories)
                    list.Items.Add(New IWMPMedia(f))
                Next
            End If
            Return list
        End Function
    End Class

    Public Class IWMPPlaylist
        Friend Items As New List(Of IWMPMedia)

        Public ReadOnly Property count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function Item(ByVal lIndex As Integer) As IWMPMedia
            Return Items(lIndex)
        End Function
    End Class

    Public Class IWMPMedia
        Private url As String

        Friend Sub New(ByVal file As String)
            url = file
        End Sub

        Public ReadOnly Property sourceURL() As String
            Get
                Return url
            End Get
        End Property

        ''' <summary>
        ''' The media type (atoms 53 and 26 in the player's attribute list); every item here is a
        ''' playlist.
        ''' </summary>
        Public Function getItemInfoByAtom(ByVal lAtom As Integer) As String
            If lAtom = 53 Or lAtom = 26 Then Return "playlist"
            Return ""
        End Function
    End Class

End Namespace
