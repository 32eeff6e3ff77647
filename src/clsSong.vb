''' <summary>
''' Carries one song's data as plain properties, each backed by a private field with no validation.
''' ID starts at 0 and the strings start empty, so a fresh instance reads as blank until callers
''' fill it.
''' </summary>
Public Class clsSong

    ''' <summary>
    ''' Starts at 0. The class assigns no ID itself, so any other value comes only from a caller.
    ''' </summary>
    Private intID As Integer = 0
    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(value As Integer)
            intID = value
        End Set
    End Property

    Private strName As String = ""
    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(value As String)
            strName = value
        End Set
    End Property

    Private strSortname As String = ""
    ''' <summary>
    ''' Kept separately from Name and not derived from it. Setting Name leaves SortName unchanged,
    ''' so callers must update both.
    ''' </summary>
    Public Property SortName() As String
        Get
            Return strSortname
        End Get
        Set(value As String)
            strSortname = value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of Lyrics, so a song marked instrumental may still hold lyric text
    ''' unless callers clear it.
    ''' </summary>
    Private blnInstrumental As Boolean = False
    Public Property Instrumental() As Boolean
        Get
            Return blnInstrumental
        End Get
        Set(value As Boolean)
            blnInstrumental = value
        End Set
    End Property

    Private strLyrics As String = ""
    Public Property Lyrics() As String
        Get
            Return strLyrics
        End Get
        Set(value As String)
            strLyrics = value
        End Set
    End Property

    ''' <summary>
    ''' Not tied to Lyrics, so clearing the lyrics leaves the source text in place.
    ''' </summary>
    Private strLyricSource As String = ""
    Public Property LyricSource() As String
        Get
            Return strLyricSource
        End Get
        Set(value As String)
            strLyricSource = value
        End Set
    End Property

    Private strNotes As String = ""
    Public Property Notes() As String
        Get
            Return strNotes
        End Get
        Set(value As String)
            strNotes = value
        End Set
    End Property

End Class
