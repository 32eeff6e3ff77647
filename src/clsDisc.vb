''' <summary>
''' Disc class
''' </summary>
Public Class clsDisc
    ''' <summary>
    ''' These five fields have no initializers. The Integers start at 0, BonusDisc at False and
    ''' strName at Nothing, so Name returns Nothing rather than an empty string until it is set,
    ''' unlike the two picture fields.
    ''' </summary>
    Private intID As Integer
    Private strName As String
    Private intFK_AlbumID As Integer
    Private intSequence As Integer
    Private blnBonusDisc As Boolean
    Private strPictureDirectory As String = ""
    Private strPictureFileName As String = ""

    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(ByVal value As Integer)
            intID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    ''' <summary>
    ''' Sequence is stored without a range or uniqueness check and defaults to 0. Two discs can hold
    ''' the same value.
    ''' </summary>
    Public Property Sequence() As Integer
        Get
            Return intSequence
        End Get
        Set(ByVal value As Integer)
            intSequence = value
        End Set
    End Property

    ''' <summary>
    ''' The album link is a plain integer defaulting to 0, and nothing here checks it against any
    ''' album's ID.
    ''' </summary>
    Public Property FK_AlbumID() As Integer
        Get
            Return intFK_AlbumID
        End Get
        Set(ByVal value As Integer)
            intFK_AlbumID = value
        End Set
    End Property

    ''' <summary>
    ''' BonusDisc is independent of Sequence. Setting one never affects the other.
    ''' </summary>
    Public Property BonusDisc() As Boolean
        Get
            Return blnBonusDisc
        End Get
        Set(ByVal value As Boolean)
            blnBonusDisc = value
        End Set
    End Property

    Public Property PictureDirectory() As String
        Get
            Return strPictureDirectory
        End Get
        Set(ByVal value As String)
            strPictureDirectory = value
        End Set
    End Property

    Public Property PictureFileName() As String
        Get
            Return strPictureFileName
        End Get
        Set(ByVal value As String)
            strPictureFileName = value
        End Set
    End Property

End Class
