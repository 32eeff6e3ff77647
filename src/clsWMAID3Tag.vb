''' <summary>
''' Holds the tag details of one WMA file: the same properties as clsMP3Tag, filled by ReadTag from the
''' file's tags through TagLibSharp. Length is kept as ConvertSecondsToSaveTime gives it and TotalTime in
''' milliseconds, as the MP3 TLEN tag gives them.
''' </summary>
Public Class clsWMAID3Tag
    Inherits clsMP3Tag

    ''' <summary>Returns False when the file can't be read as a media file; empty tags stay "".</summary>
    Public Function ReadTag(ByVal FileName As String) As Boolean
        Try
            Using objFile As TagLib.File = TagLib.File.Create(FileName.Replace("\"c, IO.Path.DirectorySeparatorChar))
                With objFile.Tag
                    Name = If(.Title, "")
                    SongName = Name
                    Artist = If(.FirstPerformer, "")
                    Album = If(.Album, "")
                    Genre = If(.FirstGenre, "")
                    Composer = If(.FirstComposer, "")
                    If .Year > 0 Then Year = .Year
                    If .Track > 0 Then
                        TrackNo = .Track
                        SortTrackNo = .Track
                    End If
                    If .TrackCount > 0 Then NoTracks = .TrackCount
                End With
                Dim dblSeconds As Double = objFile.Properties.Duration.TotalSeconds
                If dblSeconds > 0 Then
                    Length = ConvertSecondsToSaveTime(dblSeconds)
                    TotalTime = CLng(dblSeconds * 1000)
                End If
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
