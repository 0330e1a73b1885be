''' <summary>
''' Plain holder filled by GetAttributes. Unset strings are Nothing and unset numbers are 0.
''' </summary>
Public Class MusicFileInfo

    Public Property Authors() As String
        Get
            Return m_Authors
        End Get
        Set(ByVal Value As String)
            m_Authors = Value
        End Set
    End Property

    Public Property Genre() As String
        Get
            Return m_Genre
        End Get
        Set(ByVal Value As String)
            m_Genre = Value
        End Set
    End Property

    ''' <summary>
    ''' One-based when filled from WM/Track, and 0 when the tag is absent or unreadable.
    ''' </summary>
    Public Property Track() As Integer
        Get
            Return m_Track
        End Get
        Set(ByVal Value As Integer)
            m_Track = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property

    Public Property TOC() As String
        Get
            Return m_TOC
        End Get
        Set(ByVal Value As String)
            m_TOC = Value
        End Set
    End Property

    Public Property Composers() As String
        Get
            Return m_Composers
        End Get
        Set(ByVal Value As String)
            m_Composers = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw header value in 100-nanosecond units, not seconds.
    ''' </summary>
    Public Property Duration() As Decimal
        Get
            Return m_Duration
        End Get
        Set(ByVal Value As Decimal)
            ' Setting Duration is the only way to change what DurationText returns, because that
            ' getter recomputes its text from this field on every read.
            m_Duration = Value
        End Set
    End Property

    Public Property Year() As Integer
        Get
            Return m_Year
        End Get
        Set(ByVal Value As Integer)
            m_Year = Value
        End Set
    End Property

    Public Property Bitrate() As Long
        Get
            Return m_Bitrate
        End Get
        Set(ByVal Value As Long)
            m_Bitrate = Value
        End Set
    End Property

    Public Property AlbumTitle() As String
        Get
            Return m_AlbumTitle
        End Get
        Set(ByVal Value As String)
            m_AlbumTitle = Value
        End Set
    End Property


    ''' <summary>
    ''' Backing fields for the properties above; each property reads and writes its field directly
    ''' with no checks, so any value, including Nothing or a negative number, is stored as given.
    ''' </summary>
    Private m_Bitrate As Long
    Private m_AlbumTitle As String
    Private m_Authors As String
    Private m_Genre As String
    Private m_Track As Integer
    Private m_Title As String
    Private m_TOC As String
    Private m_Composers As String
    Private m_Duration As Decimal
    Private m_Year As Integer
    ''' <summary>
    ''' These are scratch fields, so every read of DurationText overwrites them.
    ''' </summary>
    Private mins, secs As Integer

    Public Property DurationText() As String
        Get
            ' Convert.ToInt64 rounds a fractional Decimal to a whole number first; dividing by
            ' 10,000,000 turns 100-nanosecond units into whole seconds, and the integer division
            ' by 60 gives whole minutes, so 1,850,000,000 becomes 185 seconds and 3 minutes.
            mins = Int(Convert.ToInt64(m_Duration) \ 10000000 \ 60)
            ' Leftover seconds are total seconds minus the seconds in the whole minutes, for
            ' example 185 - 3 * 60 = 5.
            secs = (Convert.ToInt64(m_Duration) \ 10000000) - (mins * 60)
            ' The "00" format pads seconds to two digits, giving "3m05s" for the example above;
            ' minutes are not padded, and a zero Duration gives "0m00s".
            Return mins & "m" & Format(secs, "00") & "s"
        End Get
        Set(ByVal Value As String)
            m_DurationText = Value
        End Set
    End Property
    Private m_DurationText As String

End Class
