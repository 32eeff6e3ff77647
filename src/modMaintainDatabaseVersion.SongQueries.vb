' Each Private Sub rebuilds one saved query in the ADOX catalog it is given. It first tries to
' delete any query of the same name and ignores a failure there, then builds the SQL text in the
' module-level strSQl and hands the text and the name to CreateQuery. strSQl is shared by every
' routine and overwritten on each call. SelectionList_Song reads the three SongComposer_Seq
' queries, so it can only return rows once those exist. Failures in the song and selection queries
' go to CreateDatabaseErrorProcessing, while the two track queries pass the exception to
' ErrorProcess.
Partial Module modMaintainDatabaseVersion
    Private Sub AddSelectionListRecordLabelQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '========================================================================================
        Try
            Dim strName As String = "SelectionList_Record_Label"

            'delete query
            Try
                ' The delete has its own Try so that any exception from DeleteQuery, for example
                ' when the query does not exist yet, is discarded and creation still goes ahead.
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT RecordLabel.ID"
            strSQl = Trim(strSQl) & "      , RecordLabel.Name"
            strSQl = Trim(strSQl) & " FROM RecordLabel"
            strSQl = Trim(strSQl) & " ORDER BY RecordLabel.Name"

            ' The new query is stored under strName, so the same name deleted above is recreated.
            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            ' Only the delete failure is ignored. A failure while building or creating the query
            ' goes to the shared handler, which receives no exception details.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddSelectionListSongQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '=============================================================================
        Try
            Dim strName As String = "SelectionList_Song"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' Each song carries its first three composers flattened into single text columns,
            ' taken from the SongComposer_Seq01..03 queries.
            strSQl = Trim(strSQl) & " SELECT Song.ID"
            strSQl = Trim(strSQl) & "      , Song.Name"
            strSQl = Trim(strSQl) & "      , Song.Sortname"
            ' ComposerName is empty when the song has no sequence-1 composer. Otherwise it joins
            ' Name1, Name2 and Name3. In Access SQL & treats Null as empty, so a missing second or
            ' third composer simply drops out. Name2 and Name3 already begin with the role text
            ' and a space. With Name1 "X" and a sequence-2 role "with" for "Y", the result would
            ' be "X with Y".
            strSQl = Trim(strSQl) & "      , trim(IIf(IsNull(songcomposer_Seq01.name1),'',name1 & name2 & name3)) AS ComposerName"
            ' The sort and display variants follow the same rule as ComposerName, but test
            ' SortName1 and DisplayName1 for Null instead of the sequence-1 name.
            strSQl = Trim(strSQl) & "      , trim(IIf(IsNull(sortname1),'',sortname1 & sortname2 & sortname3)) AS ComposerSortName"
            strSQl = Trim(strSQl) & "      , trim(IIf(IsNull(Displayname1),'',Displayname1 & Displayname2 & Displayname3)) AS ComposerDisplayName"
            ' 'Y' means a third composer row exists. Name3 is a single space when both the role
            ' text and the composer name are Null or empty, because & turns Null into "". That
            ' case also counts as no third composer.
            strSQl = Trim(strSQl) & "      , IIf(IsNull(name3) Or name3=' ','N','Y') AS MoreComposers"
            ' LEFT JOINs keep songs that have no composers. Jet needs the extra parentheses when
            ' it chains more than one join.
            strSQl = Trim(strSQl) & " FROM ((Song LEFT JOIN SongComposer_Seq01 ON Song.ID=SongComposer_Seq01.FK_SongID)"
            strSQl = Trim(strSQl) & "        LEFT JOIN SongComposer_Seq02 ON Song.ID=SongComposer_Seq02.FK_SongID)"
            strSQl = Trim(strSQl) & "        LEFT JOIN SongComposer_Seq03 ON Song.ID=SongComposer_Seq03.FK_SongID"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '========================= 
    Private Sub AddSongWithLookupDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '=====================================================================================
        Try
            Dim strName As String = "SongWithLookupData"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' The result has one row for each song-composer link with its composer, role and song
            ' fields.
            strSQl = Trim(strSQl) & " SELECT Composer.ID AS ComposerID"
            strSQl = Trim(strSQl) & "      , SongComposer.Sequence AS ComposerSequence"
            strSQl = Trim(strSQl) & "      , Composer.Name AS ComposerName"
            strSQl = Trim(strSQl) & "      , Composer.Sortname AS ComposerSortName"
            strSQl = Trim(strSQl) & "      , Composer.DisplayName AS ComposerDisplayName"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName AS ComposerRole"
            strSQl = Trim(strSQl) & "      , Song.ID"
            strSQl = Trim(strSQl) & "      , Song.Name"
            strSQl = Trim(strSQl) & "      , Song.SortName"
            strSQl = Trim(strSQl) & "      , Song.Instrumental"
            strSQl = Trim(strSQl) & " FROM ((SongComposer "
            ' The INNER JOIN drops links whose composer row is missing. The LEFT JOINs keep a link
            ' even when its role or song row is missing, and those columns are then Null.
            strSQl = Trim(strSQl) & "        INNER JOIN Composer ON SongComposer.FK_ComposerID = Composer.ID)"
            strSQl = Trim(strSQl) & "        LEFT JOIN ComposerRole ON SongComposer.FK_ComposerRoleID = ComposerRole.ID)"
            strSQl = Trim(strSQl) & "       LEFT JOIN Song ON SongComposer.FK_SongID = Song.ID"
            ' This filter removes links whose song key is zero, negative or Null.
            strSQl = Trim(strSQl) & " WHERE SongComposer.FK_SongID > 0"


            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddSongComposerSeq01Query(ByVal catQuataBexDatabase As ADOX.Catalog)
        '=========================================================================================
        Try
            Dim strName As String = "SongComposer_Seq01"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' This query picks the composer at sequence 1 for each song. SelectionList_Song joins
            ' it by FK_SongID.
            strSQl = Trim(strSQl) & " SELECT SongComposer.FK_SongID"
            ' With no role, the plain name is used. With a role, the role text comes first
            ' followed by a space. For example, role Null with name "X" gives "X", and role "arr."
            ' gives "arr. X".
            strSQl = Trim(strSQl) & "      , IIf(isnull(ComposerRole.AlternateName),composer.name,ComposerRole.AlternateName & ' ' & Composer.Name) AS Name1"
            strSQl = Trim(strSQl) & "      , IIf(isnull(ComposerRole.AlternateName),composer.sortname,ComposerRole.AlternateName & ' ' & Composer.sortName) AS SortName1"
            strSQl = Trim(strSQl) & "      , IIf(isnull(ComposerRole.AlternateName),composer.displayname,ComposerRole.AlternateName & ' ' & Composer.displayName) AS DisplayName1"
            strSQl = Trim(strSQl) & "      , Composer.ID AS ComposerId1"
            strSQl = Trim(strSQl) & " FROM (SongComposer INNER JOIN Composer ON SongComposer.FK_ComposerID = Composer.ID)"
            ' A LEFT JOIN is used here, so a first composer without a role is still listed.
            strSQl = Trim(strSQl) & "       LEFT JOIN ComposerRole ON SongComposer.FK_ComposerRoleID = ComposerRole.ID"
            strSQl = Trim(strSQl) & " WHERE SongComposer.Sequence=1"


            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddSongComposerSeq02Query(ByVal catQuataBexDatabase As ADOX.Catalog)
        '===========================================================================
        Try
            Dim strName As String = "SongComposer_Seq02"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' Sequence 2 has no IIf and uses an INNER JOIN on ComposerRole. A sequence-2 composer
            ' without a matching role row is therefore missing from this query. The leading role
            ' text and space are what separate it from Name1 once SelectionList_Song concatenates
            ' the names.
            strSQl = Trim(strSQl) & " SELECT SongComposer.FK_SongID"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & Composer.Name AS Name2"
            ' Sortname and DisplayName are not qualified by a table name, so Jet resolves each one
            ' to whichever joined table has a column of that name.
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & Sortname AS SortName2"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & DisplayName AS DisplayName2"
            strSQl = Trim(strSQl) & "      , Composer.ID AS ComposerId2"
            strSQl = Trim(strSQl) & " FROM (SongComposer INNER JOIN Composer ON SongComposer.FK_ComposerID = Composer.ID)"
            strSQl = Trim(strSQl) & "       INNER JOIN ComposerRole ON SongComposer.FK_ComposerRoleID = ComposerRole.ID"
            strSQl = Trim(strSQl) & " WHERE SongComposer.Sequence=2"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddSongComposerSeq03Query(ByVal catQuataBexDatabase As ADOX.Catalog)
        '====================================================================================
        Try
            Dim strName As String = "SongComposer_Seq03"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' This works the same way as the sequence-2 query, but for the third composer. Its
            ' Name3 drives the MoreComposers flag in SelectionList_Song.
            strSQl = Trim(strSQl) & " SELECT SongComposer.FK_SongID"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & Composer.Name AS Name3"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & Sortname AS SortName3"
            strSQl = Trim(strSQl) & "      , ComposerRole.AlternateName & ' ' & DisplayName AS DisplayName3"
            strSQl = Trim(strSQl) & "      , Composer.ID AS ComposerId3"
            strSQl = Trim(strSQl) & " FROM (SongComposer INNER JOIN Composer ON SongComposer.FK_ComposerID = Composer.ID)"
            strSQl = Trim(strSQl) & "       INNER JOIN ComposerRole ON SongComposer.FK_ComposerRoleID = ComposerRole.ID"
            ' The nested parentheses do not change the filter. It still keeps only sequence 3.
            strSQl = Trim(strSQl) & " WHERE (((SongComposer.Sequence)=3))"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddSongSaveValidationQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '======================================================================================
        Try
            Dim strName As String = "SongSaveValidation"

            'delete query
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' The query returns one row for each song-composer link. A song with no composers
            ' still gives one row because of the LEFT JOIN.
            strSQl = Trim(strSQl) & " SELECT Song.ID AS SongID"
            strSQl = Trim(strSQl) & "      , Song.Name AS SongName"
            ' When no link exists, the Null composer ID and sequence become -1. A caller can
            ' therefore test for a number instead of Null.
            strSQl = Trim(strSQl) & "      , IIf(IsNull([FK_ComposerID]),-1,[FK_ComposerID]) AS ComposerID"
            strSQl = Trim(strSQl) & "      , IIf(IsNull([Sequence]),-1,[Sequence]) AS ComposerSequence"
            strSQl = Trim(strSQl) & " FROM Song LEFT JOIN SongComposer ON Song.ID = SongComposer.FK_SongID"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    '====================================
    Private Sub AddTrackWithLookupDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '====================================================================================
        Try
            Dim strName As String = "TrackWithLookupData"

            'delete query.
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try


            strSQl = ""
            ' Each track row is listed once for every TrackArtist row it has, together with its
            ' artist, optional role and disc. The fields of a second copy of Track, named
            ' Track_Sort, are added to each row.
            strSQl = Trim(strSQl) & " SELECT Disc.ID AS DiscID"
            strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS DiscSequence"
            strSQl = Trim(strSQl) & "      , Disc.BonusDisc AS DiscBonusDisc"
            strSQl = Trim(strSQl) & "      , Disc.PictureDirectory & Disc.PictureFilename AS DiscPicture"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistID"
            strSQl = Trim(strSQl) & "      , TrackArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , Track.Id"
            strSQl = Trim(strSQl) & "      , Track.Name"
            strSQl = Trim(strSQl) & "      , Track.FK_AlbumID"
            strSQl = Trim(strSQl) & "      , Track.FK_DiscID"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID"
            strSQl = Trim(strSQl) & "      , Track.SortTrackNo"
            strSQl = Trim(strSQl) & "      , Track.TrackNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim(strSQl) & "      , Track.Sequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.Length"
            ' A length that is zero, negative or Null gives an empty string. A Null comparison
            ' counts as false in IIf.
            strSQl = Trim(strSQl) & "      , IIf(Track.Length>0,Format(track.length,'0:00'),'') AS FormattedLength"
            strSQl = Trim(strSQl) & "      , Track.Notes"
            strSQl = Trim(strSQl) & "      , Track.Live"
            strSQl = Trim(strSQl) & "      , Track.Remastered"
            strSQl = Trim(strSQl) & "      , Track.Mono"
            strSQl = Trim(strSQl) & "      , Track.BonusTrack"
            strSQl = Trim(strSQl) & "      , Track.Hidden"
            strSQl = Trim(strSQl) & "      , Track.Instrumental"
            strSQl = Trim(strSQl) & "      , Track.Extended"
            strSQl = Trim(strSQl) & "      , Track.Remix"
            strSQl = Trim(strSQl) & "      , Track.Single"
            strSQl = Trim(strSQl) & "      , Track.Acoustic"
            strSQl = Trim(strSQl) & "      , Track.Demo"
            strSQl = Trim(strSQl) & "      , Track.Video"
            ' The track number and sub-number are joined as text. For example, 5 and "a" give
            ' "5a", and a Null sub-number leaves just "5".
            strSQl = Trim(strSQl) & "      , Track.TrackNo & Track.TrackSubNo AS TrackNoSubNo"
            ' The Sort columns come from the Track_Sort copy, which is the track with
            ' MultiTrackSequence 0 in the same album, disc, TrackNo and Sequence.
            strSQl = Trim(strSQl) & "      , Track_Sort.SortTrackNo AS SortSortTrackNo"
            strSQl = Trim(strSQl) & "      , Track_Sort.TrackSubNo AS SortTrackSubNo"
            strSQl = Trim(strSQl) & "      , Track_Sort.Name AS SortName"
            strSQl = Trim(strSQl) & "      , Track_Sort.Length AS SortLength"
            strSQl = Trim(strSQl) & "      , Track_Sort.Live AS SortLive"
            strSQl = Trim(strSQl) & "      , Track_Sort.Remastered AS SortRemastered"
            strSQl = Trim(strSQl) & "      , Track_Sort.Mono AS SortMono"
            strSQl = Trim(strSQl) & "      , Track_Sort.BonusTrack AS SortBonusTrack"
            strSQl = Trim(strSQl) & "      , Track_Sort.Hidden AS SortHidden"
            strSQl = Trim(strSQl) & "      , Track_Sort.Instrumental AS SortInstrumental"
            strSQl = Trim(strSQl) & "      , Track_Sort.Extended AS SortExtended"
            strSQl = Trim(strSQl) & "      , Track_Sort.Remix AS SortRemix"
            strSQl = Trim(strSQl) & "      , Track_Sort.Acoustic AS SortAcoustic"
            strSQl = Trim(strSQl) & "      , Track_Sort.Single AS SortSingle"
            strSQl = Trim(strSQl) & "      , Track_Sort.Demo AS SortDemo"
            strSQl = Trim(strSQl) & "      , Track_Sort.Video AS SortVideo"
            ' Music is True only when MediaDirectory has text. Len(Null) is Null, so IIf falls to
            ' False.
            strSQl = Trim(strSQl) & "      , IIf(Len(track.MediaDirectory)>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , IIf(Len([track_sort].[MediaDirectory])>0,True,False) AS SortMusic"
            ' Tracks without a TrackArtist row, without an Artist, or whose disc is missing drop
            ' out because of the INNER JOINs. Only the artist role is optional.
            strSQl = Trim(strSQl) & " FROM (Track AS Track_Sort "
            strSQl = Trim(strSQl) & "       INNER JOIN (((TrackArtist "
            strSQl = Trim(strSQl) & "       INNER JOIN Track ON TrackArtist.Fk_TrackID = Track.Id) "
            strSQl = Trim(strSQl) & "       INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID) "
            strSQl = Trim(strSQl) & "       LEFT JOIN ArtistRole ON TrackArtist.FK_ArtistRoleID = ArtistRole.ID) "
            ' Track_Sort is matched on album, disc, track number and sequence. Every multi-track
            ' part therefore pairs with the same Track_Sort row.
            strSQl = Trim(strSQl) & "       ON (Track_Sort.FK_AlbumID = Track.FK_AlbumID) AND (Track_Sort.FK_DiscID = Track.FK_DiscID) AND (Track_Sort.TrackNo = Track.TrackNo) AND (Track_Sort.Sequence = Track.Sequence))"
            strSQl = Trim(strSQl) & "      INNER JOIN Disc ON Track.FK_DiscID = Disc.ID"
            ' This filter keeps only Track_Sort rows with MultiTrackSequence 0. A track group
            ' without such a row returns nothing.
            strSQl = Trim(strSQl) & " WHERE Track_Sort.MultiTrackSequence=0"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            ' Unlike the song queries, this routine passes the exception object to the handler.
            ErrorProcess(ex)
        End Try
    End Sub
    '====================================
    Private Sub AddTrackWithMediaDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        '===================================================================================
        Try
            Dim strName As String = "TrackWithMediaData"

            'delete query.
            Try
                DeleteQuery(catQuataBexDatabase, strName)
            Catch ex As Exception

            End Try

            strSQl = ""
            ' The query lists one row for each track and each artist of that track's album. A
            ' track is repeated once per AlbumArtist row.
            strSQl = Trim(strSQl) & " SELECT Artist.ID AS ArtistID"
            strSQl = Trim(strSQl) & "      , AlbumArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Disc.ID AS DiscID"
            strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS DiscSequence"
            strSQl = Trim(strSQl) & "      , Track.Id"
            strSQl = Trim(strSQl) & "      , Track.Name"
            strSQl = Trim(strSQl) & "      , Track.FK_AlbumID"
            strSQl = Trim(strSQl) & "      , Track.FK_DiscID"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID"
            strSQl = Trim(strSQl) & "      , Track.TrackNo"
            strSQl = Trim(strSQl) & "      , Track.Sequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.MediaDirectory"
            strSQl = Trim(strSQl) & "      , Track.MediaFileName"
            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' The INNER JOINs drop tracks whose disc, album, album artist, artist or media row is
            ' missing. MediaType is a LEFT JOIN, so MediaTypeID and ImageKey may be Null.
            strSQl = Trim(strSQl) & " FROM (((((Track INNER JOIN Disc ON Track.FK_DiscID = Disc.ID)"
            strSQl = Trim(strSQl) & " INNER JOIN Album ON Track.FK_AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & " INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
            strSQl = Trim(strSQl) & " INNER JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID)"
            strSQl = Trim(strSQl) & " INNER JOIN Media ON Album.FK_MediaID = Media.ID )"
            strSQl = Trim(strSQl) & " LEFT JOIN MediaType ON Media.FK_MediaTypeID=MediaType.ID"

            CreateQuery(catQuataBexDatabase, strSQl, strName)
        Catch ex As Exception
            ' As with the track lookup query, the exception itself is passed to ErrorProcess.
            ErrorProcess(ex)
        End Try
    End Sub
End Module
