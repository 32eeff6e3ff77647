''' <summary>
''' Describes one media type record: an integer ID, a name, a row highlight colour kept as text, an
''' image location and an edit flag. AllowEdit is typed String but backed by a Boolean. Setting it
''' converts the text to Boolean, so "True" or a number is accepted and other text raises
''' InvalidCastException. Reading it gives "True" or "False". The other properties store their
''' values unchanged.
''' </summary>
Public Class clsMediaType
    Private intID As Integer = 0
    Private strName As String = ""
    Private strDataGridRowHighlightColour As String = ""
    Private strImageLocation As String = ""
    Private blnAllowEdit As Boolean = False

    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(ByVal Value As Integer)
            intID = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property
    Public Property DataGridRowHighlightColour() As String
        Get
            Return strDataGridRowHighlightColour
        End Get
        Set(ByVal Value As String)
            strDataGridRowHighlightColour = Value
        End Set
    End Property

    Public Property ImageLocation() As String
        Get
            Return strImageLocation
        End Get
        Set(ByVal Value As String)
            strImageLocation = Value
        End Set
    End Property

    Public Property AllowEdit() As String
        Get
            Return blnAllowEdit
        End Get
        Set(ByVal Value As String)
            blnAllowEdit = Value
        End Set
    End Property

End Class
