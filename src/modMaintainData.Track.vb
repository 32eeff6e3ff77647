' Writes the currently selected track, held in SelectedTrack, into the shared ADODB recordsets for
' tracks, track artists and song composers, and adds any multi-track entries listed in a grid.
' MaintainTrackRecord first inserts or updates the track row. It then uses the track ID it ends up
' with to rebuild the artist and composer rows whenever the stored lists differ from the lists
' passed in, with AddTrackArtist writing each artist row. Each change is reported through
' trackMajorUpdate, trackMinorUpdate, trackComposerUpdate or trackComposerRoleUpdate, and the
' track row is saved only when the updateDetails flags show a change. The recordsets are narrowed
' with Filter and are set back to adFilterNone afterwards so that other code sees all rows.
Imports System.Data.OleDb
Imports ADODB

Partial Module modMaintainData

    ''' <summary>
    ''' The two artist arrays are read in parallel by index, so arrArtistRoleID must be at least as
    ''' long as arrArtistID, and intComposerRole is indexed by composer grid row. Passing Nothing
    ''' for a grid skips that section, and UpdateMainFieldsOnly stops the sub once the track row
    ''' itself has been handled.
    ''' </summary>
    Public Sub MaintainTrackRecord(ByVal arrArtistRoleID() As Integer, ByVal arrArtistID() As Integer, ByVal intComposerRole() As Integer, ByVal dgvComposers As DataGridView, _
                                   ByVal dgvMultiTrack As DataGridView, ByVal UpdateMainFieldsOnly As Boolean)

        'This sub maintains the record in the Track DB including any track artists, track composers, and multi-tracks

        Dim intArtists As Short = 0
        Dim i As Integer = 0
        Dim blnArtistUpdate As Boolean = False
        Dim blnArtistRoleUpdate As Boolean = False
        Dim blnComposerUpdate As Boolean = False
        Dim blnComposerRoleUpdate As Boolean = False
        Dim row As DataGridViewRow
        Dim blnInstrumental As Boolean

        Try

            ' Add (or Update) the track record in the track database
            ' --------------------------------------------------------------------------
            If SelectedTrack.ID = 0 Then
                ' New Data
                rsTrack.AddNew()
                ' A new record is recognised by an ID of zero; every field is written from
                ' SelectedTrack and the change is always treated as major.
                rsTrack.Fields("FK_AlbumID").Value = SelectedTrack.FK_AlbumID
                rsTrack.Fields("FK_DiscID").Value = SelectedTrack.FK_DiscID
                rsTrack.Fields("Sequence").Value = SelectedTrack.Sequence
                rsTrack.Fields("MultiTrackSequence").Value = SelectedTrack.MultiTrackSequence
                If Not IsDBNull(rsTrack.Fields("FK_SongID").Value) Then i = rsTrack.Fields("FK_SongID").Value
                rsTrack.Fields("FK_SongID").Value = SelectedTrack.FK_SongID
                rsTrack.Fields("TrackNo").Value = SelectedTrack.TrackNo
                ' A blank or whitespace-only TrackNo gets a fixed sort key of -1, below any
                ' positive track number; otherwise the TrackNo text itself is stored as the sort
                ' key. For example, "" or "  " gives SortTrackNo -1, while "7" stores 7.
                If Len(Trim(SelectedTrack.TrackNo)) = 0 Then
                    rsTrack.Fields("SortTrackNo").Value = -1
                Else
                    rsTrack.Fields("SortTrackNo").Value = SelectedTrack.TrackNo
                End If
                rsTrack.Fields("TrackSubNo").Value = SelectedTrack.TrackSubNo
                rsTrack.Fields("Name").Value = SelectedTrack.Name
                rsTrack.Fields("Length").Value = SelectedTrack.Length
                rsTrack.Fields("Notes").Value = SelectedTrack.Notes
                rsTrack.Fields("Acoustic").Value = SelectedTrack.Acoustic
                rsTrack.Fields("BonusTrack").Value = SelectedTrack.BonusTrack
                rsTrack.Fields("Demo").Value = SelectedTrack.Demo
                rsTrack.Fields("Extended").Value = SelectedTrack.Extended
                rsTrack.Fields("Hidden").Value = SelectedTrack.Hidden
                rsTrack.Fields("Instrumental").Value = SelectedTrack.Instrumental
                rsTrack.Fields("Live").Value = SelectedTrack.Live
                rsTrack.Fields("Mono").Value = SelectedTrack.Mono
                rsTrack.Fields("Remastered").Value = SelectedTrack.Remastered
                rsTrack.Fields("Remix").Value = SelectedTrack.Remix
                rsTrack.Fields("Single").Value = SelectedTrack.SingleTrack
                rsTrack.Fields("Video").Value = SelectedTrack.Video
                rsTrack.Fields("MediaDirectory").Value = SelectedTrack.MediaDirectory
                rsTrack.Fields("MediaFilename").Value = SelectedTrack.MediaFilename
                trackMajorUpdate()
            Else
                ' Existing Data
                rsTrack.Filter = "id = " & SelectedTrack.ID
                ' Setting the filter makes the matching track the current row. Each field is then
                ' compared with SelectedTrack and written only when it differs. Changes to song,
                ' track number, sub-number or name count as major updates, and every other field
                ' counts as minor.
                If rsTrack.Fields("FK_SongID").Value = SelectedTrack.FK_SongID Then
                    'No update required
                Else
                    i = rsTrack.Fields("FK_SongID").Value
                    rsTrack.Fields("FK_SongID").Value = SelectedTrack.FK_SongID
                    trackMajorUpdate()
                End If
                If rsTrack.Fields("TrackNo").Value = SelectedTrack.TrackNo Then
                    'No update required
                Else
                    ' The same sort-key rule as for a new record applies whenever TrackNo changes.
                    If Len(Trim(SelectedTrack.TrackNo)) = 0 Then
                        rsTrack.Fields("SortTrackNo").Value = -1
                    Else
                        rsTrack.Fields("SortTrackNo").Value = SelectedTrack.TrackNo
                    End If
                    rsTrack.Fields("TrackNo").Value = SelectedTrack.TrackNo
                    trackMajorUpdate()
                End If
                If rsTrack.Fields("TrackSubNo").Value = SelectedTrack.TrackSubNo Then
                    'No update required
                Else
                    rsTrack.Fields("TrackSubNo").Value = SelectedTrack.TrackSubNo
                    trackMajorUpdate()
                End If
                If rsTrack.Fields("Name").Value = SelectedTrack.Name Then
                    'No update required
                Else
                    rsTrack.Fields("Name").Value = SelectedTrack.Name
                    trackMajorUpdate()
                End If


                ' Length, Notes, MediaDirectory and MediaFilename can be stored as Null. A Null
                ' stored value skips the comparison and is always overwritten, so it always raises
                ' a minor update.
                If Not IsDBNull(rsTrack.Fields("Length").Value) AndAlso rsTrack.Fields("Length").Value = SelectedTrack.Length Then
                    'No update required
                Else
                    rsTrack.Fields("Length").Value = SelectedTrack.Length
                    trackMinorUpdate()
                End If
                If Not IsDBNull(rsTrack.Fields("Notes").Value) AndAlso rsTrack.Fields("Notes").Value = SelectedTrack.Notes Then
                    'No update required
                Else
                    rsTrack.Fields("Notes").Value = SelectedTrack.Notes
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Acoustic").Value = SelectedTrack.Acoustic Then
                    'No update required
                Else
                    rsTrack.Fields("Acoustic").Value = SelectedTrack.Acoustic
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("BonusTrack").Value = SelectedTrack.BonusTrack Then
                    'No update required
                Else
                    rsTrack.Fields("BonusTrack").Value = SelectedTrack.BonusTrack
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Demo").Value = SelectedTrack.Demo Then
                    'No update required
                Else
                    rsTrack.Fields("Demo").Value = SelectedTrack.Demo
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Extended").Value = SelectedTrack.Extended Then
                    'No update required
                Else
                    rsTrack.Fields("Extended").Value = SelectedTrack.Extended
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Hidden").Value = SelectedTrack.Hidden Then
                    'No update required
                Else
                    rsTrack.Fields("Hidden").Value = SelectedTrack.Hidden
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Instrumental").Value = SelectedTrack.Instrumental Then
                    'No update required
                Else
                    rsTrack.Fields("Instrumental").Value = SelectedTrack.Instrumental
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Live").Value = SelectedTrack.Live Then
                    'No update required
                Else
                    rsTrack.Fields("Live").Value = SelectedTrack.Live
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Mono").Value = SelectedTrack.Mono Then
                    'No update required
                Else
                    rsTrack.Fields("Mono").Value = SelectedTrack.Mono
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Remastered").Value = SelectedTrack.Remastered Then
                    'No update required
                Else
                    rsTrack.Fields("Remastered").Value = SelectedTrack.Remastered
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Remix").Value = SelectedTrack.Remix Then
                    'No update required
                Else
                    rsTrack.Fields("Remix").Value = SelectedTrack.Remix
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Single").Value = SelectedTrack.SingleTrack Then
                    'No update required
                Else
                    rsTrack.Fields("Single").Value = SelectedTrack.SingleTrack
                    trackMinorUpdate()
                End If
                If rsTrack.Fields("Video").Value = SelectedTrack.Video Then
                    'No update required
                Else
                    rsTrack.Fields("Video").Value = SelectedTrack.Video
                    trackMinorUpdate()
                End If
                If Not IsDBNull(rsTrack.Fields("MediaDirectory").Value) AndAlso rsTrack.Fields("MediaDirectory").Value = SelectedTrack.MediaDirectory Then
                    'No update required
                Else
                    rsTrack.Fields("MediaDirectory").Value = SelectedTrack.MediaDirectory
                    trackMinorUpdate()
                End If
                If Not IsDBNull(rsTrack.Fields("MediaFilename").Value) AndAlso rsTrack.Fields("MediaFilename").Value = SelectedTrack.MediaFilename Then
                    'No update required
                Else
                    rsTrack.Fields("MediaFilename").Value = SelectedTrack.MediaFilename
                    trackMinorUpdate()
                End If
            End If

            ' The track row is written back only when one of the four updateDetails flags is True.
            ' The composer flags are read here, before this sub's own composer comparison below
            ' can set them.
            If (updateDetails.TrackMajorUpdate = True) Or (updateDetails.TrackMinorUpdate = True) Or (updateDetails.TrackComposerRoleUpdate = True) Or
                (updateDetails.TrackComposerUpdate = True) Then
                rsTrack.Update()
            End If
            ' The ID is read while the recordset is still on this row; for a new record this is
            ' the key assigned on saving. Everything below links artist, composer and multi-track
            ' rows through it.
            SelectedTrack.ID = rsTrack.Fields("ID").Value
            ' Clearing the filter restores the full recordset for the other code that uses it.
            rsTrack.Filter = FilterGroupEnum.adFilterNone

            ' Add (or Update) any track artists
            ' --------------------------------------------------------------------------
            If UpdateMainFieldsOnly Then GoTo Exit_MaintainTrackRecord

            ' With UpdateMainFieldsOnly, the artist, composer and multi-track sections are all
            ' skipped. Otherwise the stored artists for this track are listed in Sequence order so
            ' they can be compared position by position with the arrays.
            rsTrackArtist.Filter = "FK_TrackID = " & SelectedTrack.ID
            rsTrackArtist.Sort = "Sequence"

            ' When the counts match, each stored row is compared with the array entry at the same
            ' index. Any difference in artist or role, or any difference in count, marks the whole
            ' list for rebuilding. Example: stored [A,B] and passed [B,A] have equal counts but
            ' differ at index 0, so both rows are rewritten. With an empty array and no stored
            ' rows the loop runs zero times and nothing changes.
            If arrArtistID.Length = rsTrackArtist.RecordCount Then
                'Same number of track artists as stored Data
                For intArtists = 0 To UBound(arrArtistID)
                    If rsTrackArtist.Fields("FK_ArtistId").Value = arrArtistID(intArtists) Then
                    Else
                        blnArtistUpdate = True
                    End If
                    If rsTrackArtist.Fields("FK_ArtistRoleId").Value = arrArtistRoleID(intArtists) Then
                    Else
                        blnArtistRoleUpdate = True
                    End If
                    rsTrackArtist.MoveNext()
                Next intArtists
            Else
                'Different number of track artists to stored data
                blnArtistUpdate = True
                blnArtistRoleUpdate = True
            End If
            If (blnArtistUpdate Or blnArtistRoleUpdate) Then
                trackMinorUpdate()
                ' Existing rows are deleted only in "Maintain" mode; in any other mode the new
                ' artist rows are added without removing any.
                If strMaintainTrackMode = "Maintain" Then
                    'delete all existing track artists with the given trackID
                    rsTrackArtist.Filter = "FK_TrackID = " & SelectedTrack.ID
                    Do While Not rsTrackArtist.EOF
                        ' Delete with adAffectCurrent removes the current row, and MoveNext then
                        ' steps on until EOF is reached.
                        rsTrackArtist.Delete(AffectEnum.adAffectCurrent)
                        rsTrackArtist.MoveNext()
                    Loop
                    rsTrackArtist.Filter = FilterGroupEnum.adFilterNone
                End If

                'add all track artists with the given trackID
                For intArtists = 0 To UBound(arrArtistID)
                    ' Sequence numbers are 1-based, so the first array entry is stored with
                    ' Sequence 1.
                    AddTrackArtist(SelectedTrack.ID, arrArtistID(intArtists), arrArtistRoleID(intArtists), intArtists + 1)
                Next intArtists

                rsArtistRole.Filter = FilterGroupEnum.adFilterNone

            End If

            ' Add (or Update) any track composers
            ' --------------------------------------------------------------------------
            rsSongComposer.Filter = "FK_TrackId = " & SelectedTrack.ID
            ' Composer rows for the track are kept in rsSongComposer, selected by FK_TrackId and
            ' walked in Sequence order.
            rsSongComposer.Sort = " Sequence"

            ' A Nothing grid skips all composer handling and leaves the stored composers
            ' untouched.
            If dgvComposers Is Nothing Then
            Else
                If dgvComposers.RowCount = rsSongComposer.RecordCount Then
                    'Same number of composers as stored Data
                    intArtists = 0
                    For Each row In dgvComposers.Rows
                        ' Each grid row's Id cell is compared with the stored composer at the same
                        ' position. intComposerRole is indexed by the same running counter, so it
                        ' needs one entry per grid row.
                        If rsSongComposer.Fields("FK_ComposerId").Value = row.Cells("Id").Value Then
                        Else
                            blnComposerUpdate = True
                        End If
                        If rsSongComposer.Fields("FK_ComposerRoleId").Value = intComposerRole(intArtists) Then
                        Else
                            blnComposerRoleUpdate = True
                        End If
                        rsSongComposer.MoveNext()
                        intArtists = intArtists + 1
                    Next
                Else
                    'Different number of composers to stored data
                    blnComposerUpdate = True
                    blnComposerRoleUpdate = True
                End If

                ' Composer and role changes are reported separately, but either one causes all
                ' composer rows for the track to be rebuilt.
                If blnComposerUpdate Then trackComposerUpdate()
                If blnComposerRoleUpdate Then trackComposerRoleUpdate()

                If (blnComposerUpdate Or blnComposerRoleUpdate) Then
                    If strMaintainTrackMode = "Maintain" Then
                        ' i.e. remove all existing entries with the given TrackID
                        rsSongComposer.Filter = "FK_TrackId = " & SelectedTrack.ID
                        Do While Not rsSongComposer.EOF
                            rsSongComposer.Delete(AffectEnum.adAffectCurrent)
                            rsSongComposer.MoveNext()
                        Loop
                        rsSongComposer.Filter = FilterGroupEnum.adFilterNone
                    End If
                    If dgvComposers Is Nothing Then
                    Else
                        For intArtists = 0 To dgvComposers.RowCount - 1
                            ' Composer sequences start at 101: the first grid row is stored with
                            ' 100 + 0 + 1 = 101 and the second with 102. The first argument passed
                            ' is 0, and the track ID goes second.
                            AddSongComposer(0, SelectedTrack.ID, dgvComposers.Rows(intArtists).Cells("ID").Value, intComposerRole(intArtists), 100 + intArtists + 1)
                        Next
                    End If
                    rsComposerRole.Filter = FilterGroupEnum.adFilterNone
                End If

            End If

            ' Every multi-track grid row is added through AddMultiTrackRecord, and each one raises
            ' a major update. No existing multi-track rows are compared or removed here, and every
            ' row receives the same artist arrays as the main track.
            If dgvMultiTrack Is Nothing Then
            Else
                For intArtists = 0 To dgvMultiTrack.RowCount - 1
                    trackMajorUpdate()
                    blnInstrumental = False
                    ' The TrackInstrumental cell holds the text "a" for an instrumental row; any
                    ' other value is treated as not instrumental.
                    If dgvMultiTrack.Rows(intArtists).Cells("TrackInstrumental").Value = "a" Then blnInstrumental = True
                    AddMultiTrackRecord(dgvMultiTrack.Rows(intArtists).Cells("TrackID").Value, _
                                        dgvMultiTrack.Rows(intArtists).Cells("SongID").Value, _
                                        dgvMultiTrack.Rows(intArtists).Cells("TrackSubNumber").Value, _
                                        dgvMultiTrack.Rows(intArtists).Cells("Name").Value, _
                                        dgvMultiTrack.Rows(intArtists).Cells("TrackLength").Value, _
                                        blnInstrumental, arrArtistRoleID, arrArtistID)
                Next
            End If

' This label is the target of the UpdateMainFieldsOnly jump; it sits inside the Try, so the sub
' simply ends.
Exit_MaintainTrackRecord:

        Catch ex As Exception
            ' Any exception stops the remaining steps and is passed to ErrorProcess instead of
            ' reaching the caller, and filters set before the failure are not cleared here.
            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the media location on the track row with the given ID, saves it at once, and copies the
    ''' same values into SelectedTrack so both agree. ID is inserted into the filter text as given,
    ''' so it must be a valid track ID string. The change is reported as minor only after the save.
    ''' </summary>
    Public Sub MaintainTrackMusicRecord(ByVal ID As String, ByVal Directory As String, ByVal Filename As String)

        'This sub saves a music file for the given track
        'SelectedTrack structures must have already been populated

        Try
            rsTrack.Filter = "ID = " & ID
            rsTrack.Fields("MediaDirectory").Value = Directory
            rsTrack.Fields("MediaFileName").Value = Filename
            SelectedTrack.MediaDirectory = Directory
            SelectedTrack.MediaFilename = Filename
            rsTrack.Update()
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
            trackMinorUpdate()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each call adds and saves exactly one row, with the sequence supplied by the caller. No check
    ''' is made for an existing row with the same track and artist, so calling it twice stores two
    ''' rows.
    ''' </summary>
    Public Sub AddTrackArtist(ByVal FK_TrackID As Integer, ByVal FK_ArtistID As Integer, ByVal FK_ArtistRoleID As Integer, ByVal sequence As Integer)

        'This sub adds a track artist to record in the track artist DB table

        Try
            rsTrackArtist.AddNew()
            rsTrackArtist.Fields("FK_TrackID").Value = FK_TrackID
            rsTrackArtist.Fields("FK_ArtistID").Value = FK_ArtistID
            rsTrackArtist.Fields("FK_ArtistRoleID").Value = FK_ArtistRoleID
            rsTrackArtist.Fields("Sequence").Value = sequence
            rsTrackArtist.Update()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


End Module
