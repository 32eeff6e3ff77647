' Stand-in for the org.lyricwiki web service proxy (LyricWiki SOAP service), which can't be had here.
Namespace org.lyricwiki

    Public Class LyricsResult
        Public url As String = ""
        Public lyrics As String = ""
    End Class

    Public Class LyricWiki
        Public Function checkSongExists(ByVal artist As String, ByVal song As String) As Boolean
            Return False
        End Function

        Public Function getSong(ByVal artist As String, ByVal song As String) As LyricsResult
            Return New LyricsResult
        End Function
    End Class
End Namespace
