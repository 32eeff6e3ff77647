' Turns a duration in seconds into a minutes-times-100-plus-seconds integer, and counts an album's
' tracks using the shared rsTrack recordset.
Imports ADODB

Partial Module modMaintainData

#Region "'Track functions'"

    Public Function ConvertSecondsToSaveTime(ByVal dblTotalSeconds As Double) As Integer
        ConvertSecondsToSaveTime = 0
        Try
            Dim dblMinutes As Double
            Dim dblSeconds As Double
            Dim intSeconds As Integer

            ' CLng rounds before dividing, so 125.4 seconds gives 2 minutes and 5.4 seconds, which
            ' returns 205.
            dblMinutes = CLng(dblTotalSeconds) \ 60
            dblSeconds = dblTotalSeconds Mod 60
            intSeconds = dblSeconds
            ' A remainder that rounds to 60 is already counted in the rounded minutes.
            If intSeconds = 60 Then dblSeconds = 0

            ConvertSecondsToSaveTime = (dblMinutes * 100) + dblSeconds
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function


    Function CalculateNoTracksOnAlbum(ByVal AlbumID As Integer) As Integer
        Try
            rsTrack.Filter = "FK_AlbumID = " & AlbumID
            CalculateNoTracksOnAlbum = rsTrack.RecordCount
            ' Clears the filter so later users of rsTrack see every row.
            rsTrack.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

#End Region

End Module
