' Writes track, track-artist, song and song-composer rows through module-level ADODB recordsets
' (rsTrack, rsTrackArtist, rsSong, rsSongComposer). Each routine positions a recordset by setting
' Filter, edits the current row and calls Update. Track routines take field values from the shared
' SelectedTrack object and the argument arrays, then rebuild child artist rows in array order with
' a 1-based Sequence. MaintainSongRecord compares clsSelectedSong with the stored song row field
' by field, raises change flags through the songMajorUpdate/songMinorUpdate-style calls, pushes
' name and instrumental changes down to the song's tracks, and rewrites composers only when they
' differ. Errors go to ErrorProcess and are not rethrown.
Imports ADODB

Partial Module modMaintainData

#Region "Track Maintenance"
    ''' <summary>
    ''' Inserts a new track row when TrackID is 0, otherwise edits the row with that id. Most field
    ''' values come from SelectedTrack rather than the arguments, so SelectedTrack must already hold
    ''' the album, disc, sequence, track number and flag values for this track.
    ''' </summary>
    Public Sub AddMultiTrackRecord(ByVal TrackID As Integer, ByVal SongID As Integer, ByVal SubNumber As String, ByVal Name As String, ByVal Length As String, _
                                   ByVal Instrumental As Boolean, ByVal arrArtistRole() As Integer, ByVal arrArtistID() As Integer)
        Try
            'process updates to the track record
            Dim ix As Short = 0
            Dim newTrackID As Integer = 0

            'if this is a new record, then get the sequence number
            Call CalculateMultiTrackSequence(SelectedTrack.FK_DiscID, SelectedTrack.Sequence)

            'insert a new track record
            If TrackID = 0 Then
                rsTrack.AddNew()
                rsTrack.Fields("FK_AlbumID").Value = SelectedTrack.FK_AlbumID
                rsTrack.Fields("FK_DiscID").Value = SelectedTrack.FK_DiscID
                rsTrack.Fields("Sequence").Value = SelectedTrack.Sequence
            Else
                ' For an existing track the field writes below apply to the row this filter leaves
                ' current, the one whose id equals TrackID.
                rsTrack.Filter = "id = " & TrackID
            End If

            rsTrack.Fields("MultiTrackSequence").Value = SelectedTrack.MultiTrackSequence
            rsTrack.Fields("FK_SongID").Value = SongID
            rsTrack.Fields("Name").Value = Name
            rsTrack.Fields("TrackSubNo").Value = SubNumber
            rsTrack.Fields("Instrumental").Value = Instrumental

            ' An empty Length string is stored as 0; otherwise CInt converts it, e.g. "245"
            ' becomes 245. A non-numeric string makes CInt throw, which jumps to the Catch before
            ' Update runs.
            If Len(Length) = 0 Then rsTrack.Fields("Length").Value = 0 Else rsTrack.Fields("Length").Value = CInt(Length)
            rsTrack.Fields("TrackNo").Value = SelectedTrack.TrackNo
            ' A blank or whitespace-only TrackNo gives SortTrackNo -1, e.g. "  " stores -1;
            ' otherwise the TrackNo value itself is stored, e.g. "7".
            If Len(Trim$(SelectedTrack.TrackNo)) = 0 Then rsTrack.Fields("SortTrackNo").Value = -1 Else rsTrack.Fields("SortTrackNo").Value = SelectedTrack.TrackNo
            rsTrack.Fields("Notes").Value = SelectedTrack.Notes
            rsTrack.Fields("Acoustic").Value = SelectedTrack.Acoustic
            rsTrack.Fields("BonusTrack").Value = SelectedTrack.BonusTrack
            rsTrack.Fields("Demo").Value = SelectedTrack.Demo
            rsTrack.Fields("Extended").Value = SelectedTrack.Extended
            rsTrack.Fields("Hidden").Value = SelectedTrack.Hidden
            rsTrack.Fields("Live").Value = SelectedTrack.Live
            rsTrack.Fields("Mono").Value = SelectedTrack.Mono
            rsTrack.Fields("Remastered").Value = SelectedTrack.Remastered
            rsTrack.Fields("Remix").Value = SelectedTrack.Remix
            rsTrack.Fields("Single").Value = SelectedTrack.SingleTrack
            rsTrack.Fields("Video").Value = SelectedTrack.Video
            ' Media location fields are blanked on every save, including saves of existing tracks.
            rsTrack.Fields("MediaDirectory").Value = ""
            rsTrack.Fields("MediaFilename").Value = ""

            rsTrack.Update()
            ' Read after Update, so for a new row this is the id the recordset now holds for it;
            ' for an existing row it equals TrackID.
            newTrackID = rsTrack.Fields("Id").Value

            'if we are updating an existing track, remove its track artists first
            If TrackID > 0 Then
                ' The existing artist rows are deleted so that the arrays become the complete
                ' artist list rather than being merged with it.
                rsTrackArtist.Filter = "FK_TrackID = " & TrackID
                Do While Not rsTrackArtist.EOF
                    rsTrackArtist.Delete()
                    rsTrackArtist.MoveNext()
                Loop
                rsTrackArtist.Filter = FilterGroupEnum.adFilterNone
            End If
            ' arrArtistRole must have at least as many elements as arrArtistID, paired by index;
            ' Sequence is ix + 1, so the first artist gets 1. An empty array (UBound -1) adds no
            ' artists.
            For ix = 0 To UBound(arrArtistID)
                AddTrackArtist(newTrackID, arrArtistID(ix), arrArtistRole(ix), ix + 1)
            Next
            rsArtistRole.Filter = FilterGroupEnum.adFilterNone
        Catch excError As Exception
            Call ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a placeholder track named clsReferenceData.TrackBonusText to the selected disc, with
    ''' no song, no track number, zero length and every flag False, saved through
    ''' MaintainTrackRecord using the album's artists.
    ''' </summary>
    Public Sub AddBonusTextTrack()
        Try
            Dim NewTrackID As Integer = 0

            'process updates to the track record

            'if this is a new record, then get the sequence number
            Call CalculateTrackNumber(clsSelectedDisc.ID)

            ' Every SelectedTrack field used by the save is set here so values from a previously
            ' selected track do not carry into the new row. Sequence is not assigned in this
            ' routine, so it keeps whatever value it holds after the CalculateTrackNumber call.
            SelectedTrack.TrackNo = ""
            SelectedTrack.TrackSubNo = ""
            SelectedTrack.Name = clsReferenceData.TrackBonusText
            SelectedTrack.FK_AlbumID = clsSelectedAlbum.ID
            SelectedTrack.FK_DiscID = clsSelectedDisc.ID
            SelectedTrack.FK_SongID = 0
            SelectedTrack.MultiTrackSequence = 0
            SelectedTrack.Length = 0
            SelectedTrack.Notes = ""
            SelectedTrack.Acoustic = False
            SelectedTrack.BonusTrack = False
            SelectedTrack.Demo = False
            SelectedTrack.Extended = False
            SelectedTrack.Hidden = False
            SelectedTrack.Instrumental = False
            SelectedTrack.Live = False
            SelectedTrack.Mono = False
            SelectedTrack.Remastered = False
            SelectedTrack.Remix = False
            SelectedTrack.SingleTrack = False
            SelectedTrack.Video = False


            ' The album's artist and role arrays are passed as the track's artists.
            Call MaintainTrackRecord(clsSelectedAlbum.arrArtistRoleID, clsSelectedAlbum.arrArtistID, Nothing, Nothing, Nothing, False)
            ' blnTrackAdded is True only around this grid refresh. The grid gets Sequence - 1,
            ' e.g. sequence 5 passes 4.
            blnTrackAdded = True
            frmMaintainDisc.PopulateTrackGrid(SelectedTrack.Sequence - 1)
            blnTrackAdded = False
            ' Runs after the grid call because that call's argument reads SelectedTrack.Sequence.
            ResetTrackVariables()

            Call trackMajorUpdate()
            Call trackMinorUpdate()
        Catch excError As Exception
            Call ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the role ids of the current rsTrack row's artist rows, and only when the stored
    ''' artists, in Sequence order, match arrArtistID position by position. Any difference in
    ''' artists returns without writing a role.
    ''' </summary>
    Public Sub updateTrackArtistRoles(ByVal trackId As Integer, ByVal intArtistRole() As Integer, ByVal arrArtistID() As Integer)
        Try
            rsTrackArtist.Filter = "FK_TrackID = " & rsTrack.Fields("Id").Value
            rsTrackArtist.Sort = "Sequence"
            Dim ix As Integer = 0
            'check that the track artists are unchanged
            Do While Not rsTrackArtist.EOF
                ' More stored rows than array elements simply stops the comparison; e.g. 3 stored
                ' rows and 2 ids that match the first two still lets roles be updated for those
                ' two.
                If ix >= arrArtistID.Length Then
                    Exit Do
                End If
                ' A differing artist id at any position ends the routine with no role written.
                If rsTrackArtist.Fields("FK_ArtistID").Value <> arrArtistID(ix) Then Return
                rsTrackArtist.MoveNext()
                ix += 1
            Loop
            ' check that we didnt break early - if so somethings changed, perhaps
            If ix < arrArtistID.Length Then Return

            ' Rewinds to the first row in Sequence order for the second pass; role i is applied to
            ' the artist at position i.
            rsTrackArtist.MoveFirst()
            ix = 0
            Do While Not rsTrackArtist.EOF
                ' If intArtistRole is shorter than the stored rows, the remaining rows keep their
                ' current roles.
                If ix >= intArtistRole.Length Then
                    Exit Do
                End If
                If rsTrackArtist.Fields("FK_ArtistRoleID").Value <> intArtistRole(ix) Then
                    rsTrackArtist.Fields("FK_ArtistRoleID").Value = intArtistRole(ix)
                    ' Only rows whose role actually differs are written.
                    rsTrackArtist.Update()
                End If
                rsTrackArtist.MoveNext()
                ix += 1
            Loop

            rsTrackArtist.Filter = FilterGroupEnum.adFilterNone
        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub
#End Region

#Region "Song Maintenance"
    'save the song record

    Public Function MaintainSongRecord(ByVal SaveSong As Boolean, ByVal blnValidateSong As Boolean, ByVal intComposerRole() As Integer, ByVal arrComposerID() As Integer) As Boolean
        ' Returns False when validation fails or an error is caught, True otherwise. In "Add" mode
        ' a new song row is filled from clsSelectedSong; in any other mode the stored row is found
        ' by ID and each field is compared, so only changed fields are written and the matching
        ' update flag is raised. With SaveSong False, only Instrumental, Lyrics and LyricSource
        ' are compared, and composers are left alone.
        Try
            Dim ix As Short = 0
            Dim blnUpdateComposer As Boolean = False
            Dim blnUpdateComposerRole As Boolean = False

            'validate that everything is OK with the data and record
            If SaveSong And blnValidateSong Then
                ' Validation runs only when both SaveSong and blnValidateSong are True.
                If ValidateSong(arrComposerID, True, False) = False Then
                    Return False
                End If
            End If

            'If this is a new record then add it
            If strMaintainSongMode = "Add" Then
                rsSong.AddNew()
                rsSong.Fields("Name").Value = Trim$(clsSelectedSong.Name)
                rsSong.Fields("Sortname").Value = Trim$(clsSelectedSong.SortName)
                rsSong.Fields("Notes").Value = clsSelectedSong.Notes
                rsSong.Fields("Instrumental").Value = clsSelectedSong.Instrumental
                rsSong.Fields("Lyrics").Value = Trim$(clsSelectedSong.Lyrics)
                rsSong.Fields("LyricSource").Value = clsSelectedSong.LyricSource
                Call songMajorUpdate()
            Else
                rsSong.Filter = "ID = " & clsSelectedSong.ID
                rsTrack.Filter = "FK_SongID = " & clsSelectedSong.ID

                ' An Instrumental change reaches only tracks whose Instrumental equals the song's
                ' old stored value. E.g. changing a song from False to True flips its False tracks
                ' to True, and tracks already marked True stay True. This works because rsSong's
                ' Instrumental field is overwritten only further down.
                If clsSelectedSong.Instrumental = rsSong.Fields("Instrumental").Value Then
                Else
                    While Not rsTrack.EOF
                        If rsSong.Fields("Instrumental").Value = rsTrack.Fields("Instrumental").Value Then
                            rsTrack.Fields("Instrumental").Value = clsSelectedSong.Instrumental
                        End If
                        rsTrack.MoveNext()
                    End While
                    Call trackMinorUpdate()
                End If

                If SaveSong Then
                    If clsSelectedSong.Name = rsSong.Fields("Name").Value Then
                    Else
                        ' Re-applying the filter returns to the first of the song's tracks, since
                        ' the instrumental loop may have left rsTrack at EOF.
                        rsTrack.Filter = "FK_SongID = " & clsSelectedSong.ID
                        While Not rsTrack.EOF
                            If SaveSong Then

                                ' Swaps the old song name inside each track name, e.g. track "Song
                                ' (Live)" with the song renamed from "Song" to "Tune" becomes
                                ' "Tune (Live)". This relies on rsSong's Name still holding the
                                ' old value, which is why Name is written only afterwards.
                                rsTrack.Fields("Name").Value = Replace(rsTrack.Fields("Name").Value, _
                                                                       rsSong.Fields("Name").Value, clsSelectedSong.Name)
                            End If
                            rsTrack.MoveNext()
                        End While
                        Call trackMajorUpdate()
                    End If

                    If rsSong.Fields("Name").Value = Trim$(clsSelectedSong.Name) Then
                    Else
                        Call songMajorUpdate()
                        rsSong.Fields("Name").Value = Trim$(clsSelectedSong.Name)
                    End If

                    If rsSong.Fields("Sortname").Value = Trim$(clsSelectedSong.SortName) Then
                    Else
                        Call songMajorUpdate()
                        rsSong.Fields("Sortname").Value = Trim$(clsSelectedSong.SortName)
                    End If

                    If rsSong.Fields("Notes").Value = clsSelectedSong.Notes Then
                    Else
                        Call songMinorUpdate()
                        rsSong.Fields("Notes").Value = clsSelectedSong.Notes
                    End If
                End If

                If rsSong.Fields("Instrumental").Value = clsSelectedSong.Instrumental Then
                Else
                    Call songMinorUpdate()
                    rsSong.Fields("Instrumental").Value = clsSelectedSong.Instrumental
                End If

                If rsSong.Fields("Lyrics").Value = Trim$(clsSelectedSong.Lyrics) Then
                Else
                    Call songMinorUpdate()
                    rsSong.Fields("Lyrics").Value = Trim$(clsSelectedSong.Lyrics)
                End If

                If rsSong.Fields("LyricSource").Value = clsSelectedSong.LyricSource Then
                Else
                    Call songMinorUpdate()
                    rsSong.Fields("LyricSource").Value = clsSelectedSong.LyricSource
                End If
            End If

            ' The flags are read from updateDetails, so a flag already set before this call also
            ' leads to Update; with no flag set the row is not written.
            If updateDetails.SongMajorUpdate Or updateDetails.SongMinorUpdate Or updateDetails.SongComposerRoleUpdate Or updateDetails.SongComposerUpdate Then
                rsSong.Update()
            End If

            If SaveSong Then
                ' Read back after Update; in "Add" mode this is the new song's id, which the
                ' composer rows below need.
                clsSelectedSong.ID = rsSong.Fields("Id").Value

                rsSong.Filter = FilterGroupEnum.adFilterNone
                ' Song-level composer rows are those with FK_TrackId 0; sorting by Sequence lets
                ' them be compared by position with the arrays.
                rsSongComposer.Filter = "FK_SongID = " & clsSelectedSong.ID & " and FK_TrackId = " & 0
                rsSongComposer.Sort = " Sequence"

                ' Equal counts are compared by position, so order matters: stored [12, 7] against
                ' array [7, 12] marks the composers changed. A different count marks both
                ' composers and roles changed.
                If arrComposerID.Length = rsSongComposer.RecordCount Then
                    For ix = 0 To UBound(arrComposerID)
                        If rsSongComposer.Fields("FK_ComposerId").Value <> arrComposerID(ix) Then
                            blnUpdateComposer = True
                        End If
                        If rsSongComposer.Fields("FK_ComposerRoleId").Value <> intComposerRole(ix) Then
                            blnUpdateComposerRole = True
                        End If
                        rsSongComposer.MoveNext()
                    Next ix
                Else
                    blnUpdateComposer = True
                    blnUpdateComposerRole = True
                End If

                If blnUpdateComposer Then
                    Call songComposerUpdate()
                End If

                If blnUpdateComposerRole Then
                    Call songComposerRoleUpdate()
                End If

                If blnUpdateComposer Or blnUpdateComposerRole Then
                    ' Only "Maintain" mode deletes the old song-level composer rows before all of
                    ' them are added again from the arrays.
                    If strMaintainSongMode = "Maintain" Then
                        rsSongComposer.Filter = "FK_SongID = " & clsSelectedSong.ID & " and FK_TrackId = " & 0
                        Do While Not rsSongComposer.EOF
                            rsSongComposer.Delete()
                            rsSongComposer.MoveNext()
                        Loop
                        rsSongComposer.Filter = FilterGroupEnum.adFilterNone
                    End If

                    For ix = 0 To UBound(arrComposerID)
                        ' Composers are added at song level (track 0) with Sequence ix + 1,
                        ' pairing arrComposerID and intComposerRole by index.
                        AddSongComposer(clsSelectedSong.ID, 0, arrComposerID(ix), intComposerRole(ix), ix + 1)
                    Next
                    rsComposerRole.Filter = FilterGroupEnum.adFilterNone
                End If
            Else
                rsSong.Filter = FilterGroupEnum.adFilterNone
            End If

            Return True
        Catch excError As Exception
            Call ErrorProcess(excError)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Inserts one composer row; the FK_ArtistRoleID argument is stored in the FK_ComposerRoleID
    ''' field. Errors are reported here, not rethrown, so the caller's loop goes on to the next
    ''' composer.
    ''' </summary>
    Private Sub AddSongComposer(ByVal FK_SongID As Integer, ByVal FK_TrackID As Integer, ByVal FK_ComposerID As Integer, ByVal FK_ArtistRoleID As Integer, ByVal sequence As Integer)
        'add the songcomposer 
        Try
            rsSongComposer.AddNew()
            rsSongComposer.Fields("FK_SongID").Value = FK_SongID
            rsSongComposer.Fields("FK_TrackID").Value = FK_TrackID
            rsSongComposer.Fields("FK_ComposerID").Value = FK_ComposerID
            rsSongComposer.Fields("FK_ComposerRoleID").Value = FK_ArtistRoleID
            rsSongComposer.Fields("Sequence").Value = sequence
            rsSongComposer.Update()
        Catch excError As Exception
            Call ErrorProcess(excError)
        End Try
    End Sub
#End Region

End Module
