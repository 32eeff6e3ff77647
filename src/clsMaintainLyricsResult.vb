''' <summary>
''' Holds two independent Boolean outcomes, a cancelled flag and an instrumental flag. Both are
''' False until set, and the properties read and write the backing fields without checks.
''' </summary>
Public Class clsMaintainLyricsResult

    Private blnCancelled As Boolean = False
    Private blnIsInstrumental As Boolean = False

    Public Property isCancelled() As Boolean
        Get
            Return blnCancelled
        End Get
        Set(ByVal Value As Boolean)
            blnCancelled = Value
        End Set
    End Property
    Public Property isInstrumental() As Boolean
        Get
            Return blnIsInstrumental
        End Get
        Set(ByVal Value As Boolean)
            blnIsInstrumental = Value
        End Set
    End Property

End Class
