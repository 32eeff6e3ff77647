' Rebuilds five saved queries in the Access database through an ADOX catalog. Each routine drops
' the query of a fixed name, builds a Jet SQL SELECT in the module-level strSQl and passes it with
' the name to CreateQuery. Errors from the drop are ignored, so a query that does not exist yet
' does not stop its creation. Any other failure goes to CreateDatabaseErrorProcessing, except in
' the albums-with-same-song routine, which passes the exception to ErrorProcess.
' WishlistWithLookupData reads from the WishlistArtistDetails query, so that query has to be
' present for it to return artist data.
#Region "Imports"

Imports System.Data.OleDb
Imports dao
Imports ADOX

#End Region

Partial Module modMaintainDatabaseVersion

#Region "Add Queries To Database"

    ''' <summary>
    ''' Builds AlbumSummary, which has one row per track and track-artist pair, together with its
    ''' disc, album, media, song and role details, plus the Sort* columns taken from the first part
    ''' of the track's multi-track group.
    ''' </summary>
    Private Sub AddAlbumSummaryQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Const cstrTableName As String = "AlbumSummary"

            ' An empty Catch swallows every error from DeleteQuery, including the one raised when
            ' the query is absent on a first build; a real problem still surfaces when CreateQuery
            ' runs.
            Try
                DeleteQuery(catQuataBexDatabase, cstrTableName)
            Catch ex As Exception

            End Try


            ' strSQl is shared by every routine in the module, so it is cleared before building.
            ' Each later fragment starts with spaces, so Trim only strips the outer ends of the
            ' text built so far, and the fragment's own leading space keeps tokens apart.
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Album.ID AS AlbumID"
            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Disc.ID AS DiscID"
            strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS DiscSequence"
            strSQl = Trim(strSQl) & "      , Disc.BonusDisc AS DiscBonusDisc"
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
            ' A Null or non-positive length fails the test (Null > 0 yields Null, which IIf treats
            ' as false), so the column holds an empty string instead of a formatted time.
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
            ' Jet's & treats Null as empty. For example, TrackNo 3 with TrackSubNo "a" gives "3a",
            ' and TrackNo 3 with a Null sub-number gives "3".
            strSQl = Trim(strSQl) & "      , Track.TrackNo & Track.TrackSubNo AS TrackNoSubNo"
            ' Track_Sort is a second alias of Track. It matches on album, disc, TrackNo and
            ' Sequence, and the WHERE clause keeps only its MultiTrackSequence 0 row, so every
            ' part of a multi-track entry carries the first part's values in these Sort* columns.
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
            ' Len of a Null directory is Null, which takes the False branch, so Music is True only
            ' when MediaDirectory holds at least one character.
            strSQl = Trim(strSQl) & "      , IIf(Len(track.MediaDirectory)>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , IIf(Len(track_sort.MediaDirectory)>0,True,False) AS SortMusic"
            strSQl = Trim(strSQl) & "      , Song.Name AS SongName"
            ' A constant empty ComposerName is emitted so the column exists in the result set.
            strSQl = Trim(strSQl) & "      , '' AS ComposerName"
            ' Jet needs each extra join wrapped in its own parentheses. TrackArtist, Track,
            ' Artist, Disc and Album are inner joins, so a track with no artist is dropped and a
            ' track with two artists appears twice. ArtistRole, Song and Media are left joins and
            ' give Null columns when no match exists.
            strSQl = Trim(strSQl) & " FROM ((((Track AS Track_Sort "
            strSQl = Trim(strSQl) & "      INNER JOIN (((TrackArtist "
            strSQl = Trim(strSQl) & "      INNER JOIN Track ON TrackArtist.Fk_TrackID = Track.Id)"
            strSQl = Trim(strSQl) & "      INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN ArtistRole ON TrackArtist.FK_ArtistRoleID = ArtistRole.ID)"
            strSQl = Trim(strSQl) & "      ON (Track_Sort.FK_AlbumID = Track.FK_AlbumID) AND (Track_Sort.FK_DiscID = Track.FK_DiscID) AND (Track_Sort.TrackNo = Track.TrackNo) AND (Track_Sort.Sequence = Track.Sequence))"
            strSQl = Trim(strSQl) & "      INNER JOIN Disc ON Track.FK_DiscID = Disc.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Song ON Track.FK_SongID = Song.ID)"
            strSQl = Trim(strSQl) & "      INNER JOIN Album ON Disc.FK_AlbumID = Album.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN Media ON Album.FK_MediaID = Media.ID"
            ' This filter applies to Track_Sort and not to Track, so each Track row pairs with
            ' exactly the group-leading row whose MultiTrackSequence is 0.
            strSQl = Trim(strSQl) & " WHERE Track_Sort.MultiTrackSequence=0"

            CreateQuery(catQuataBexDatabase, strSQl, cstrTableName)

        Catch ex As Exception

            ' Called without the exception object, so only the module's own error handling sees
            ' the failure.
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Builds DiscographyWithLookupData, which has one row per discography entry and linked artist,
    ''' with the role, format and display group resolved from lookup tables.
    ''' </summary>
    Private Sub AddDiscographyWithLookupDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Const cstrTableName As String = "DiscographyWithLookupData"

            Try

                DeleteQuery(catQuataBexDatabase, cstrTableName)

            Catch ex As Exception

            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Artist.ID AS ArtistId"
            strSQl = Trim(strSQl) & "      , DiscographyArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , Discography.ID"
            strSQl = Trim(strSQl) & "      , Discography.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Discography.Name"
            strSQl = Trim(strSQl) & "      , Discography.Rating"
            strSQl = Trim(strSQl) & "      , Discography.Live"
            strSQl = Trim(strSQl) & "      , Discography.Compilation"
            strSQl = Trim(strSQl) & "      , Discography.Notes"
            strSQl = Trim(strSQl) & "      , Format.Name AS Format"
            strSQl = Trim(strSQl) & "      , Discography.Fk_AlbumID"
            ' The prefixes give a grouping key that sorts studio ("aa-"), live ("bb-"),
            ' compilation ("cc-") and then named groups ("zz-"). A named group wins first, and
            ' Compilation is tested before Live. For example, a group "Bootlegs" gives
            ' "zz-Bootlegs", while no group with both flags set gives "cc-Compilation Albums". A
            ' Null group name makes Len return Null, which falls through to the flag tests.
            strSQl = Trim(strSQl) & "      , IIf(len(DiscographyGroup.Name ) > 0,'zz-' & DiscographyGroup.Name, IIf(Discography.Compilation, 'cc-Compilation Albums', IIf(Discography.Live,'bb-Live Albums','aa-Studio Albums'))) AS DiscographyGroup"
            ' The inner joins to Discography and Artist keep only entries with at least one
            ' artist. Role, format and group are left joins, so missing lookups become Null.
            strSQl = Trim(strSQl) & " FROM ((((DiscographyArtist "
            strSQl = Trim(strSQl) & "          INNER JOIN Discography ON DiscographyArtist.FK_DiscographyID = Discography.ID)"
            strSQl = Trim(strSQl) & "         INNER JOIN Artist ON DiscographyArtist.FK_ArtistID = Artist.ID)"
            strSQl = Trim(strSQl) & "        LEFT JOIN ArtistRole ON DiscographyArtist.FK_ArtistRoleID = ArtistRole.ID)"
            strSQl = Trim(strSQl) & "       LEFT JOIN Format ON Discography.FK_FormatID = Format.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN DiscographyGroup ON Discography.FK_DiscographyGroupID = DiscographyGroup.ID"

            CreateQuery(catQuataBexDatabase, strSQl, cstrTableName)

        Catch ex As Exception

            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Builds WishlistArtistDetails, which has one row per wishlist-artist link. Artist.Name is
    ''' aliased ArtistRecordName so it does not clash with Wishlist.ArtistName when
    ''' WishlistWithLookupData selects both.
    ''' </summary>
    Private Sub AddWishlistArtistDetailsQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Const cstrTableName As String = "WishlistArtistDetails"

            Try

                DeleteQuery(catQuataBexDatabase, cstrTableName)

            Catch ex As Exception

            End Try


            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Artist.ID AS ArtistID"
            strSQl = Trim(strSQl) & "      , WishlistArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistRecordName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , WishlistArtist.FK_WishlistID"
            strSQl = Trim(strSQl) & " FROM (WishlistArtist "
            strSQl = Trim(strSQl) & "       INNER JOIN Artist ON WishlistArtist.FK_ArtistID = Artist.ID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN ArtistRole ON WishlistArtist.FK_ArtistRoleID = ArtistRole.ID"

            CreateQuery(catQuataBexDatabase, strSQl, cstrTableName)

        Catch ex As Exception

            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Builds WishlistWithLookupData on top of the WishlistArtistDetails query rather than the raw
    ''' tables, so that query's column aliases must stay unchanged.
    ''' </summary>
    Private Sub AddWishlistWithLookupDataQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Const cstrTableName As String = "WishlistWithLookupData"

            Try

                DeleteQuery(catQuataBexDatabase, cstrTableName)

            Catch ex As Exception

            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT WishlistArtistDetails.ArtistID"
            strSQl = Trim(strSQl) & "      , WishlistArtistDetails.ArtistSequence"
            strSQl = Trim(strSQl) & "      , WishlistArtistDetails.ArtistRecordName"
            strSQl = Trim(strSQl) & "      , WishlistArtistDetails.ArtistSortName"
            strSQl = Trim(strSQl) & "      , WishlistArtistDetails.ArtistRole"
            strSQl = Trim(strSQl) & "      , Wishlist.ID, Wishlist.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Wishlist.AlbumName"
            strSQl = Trim(strSQl) & "      , Wishlist.ArtistName"
            strSQl = Trim(strSQl) & "      , Wishlist.Live"
            strSQl = Trim(strSQl) & "      , Wishlist.Compilation"
            strSQl = Trim(strSQl) & "      , Wishlist.Notes"
            strSQl = Trim(strSQl) & "      , Format.Name AS Format"
            ' Wishlist is the base of two left joins, so every wishlist row appears. A row with no
            ' linked artists appears once with Null artist columns, and a row with several artists
            ' appears once per artist.
            strSQl = Trim(strSQl) & " FROM (Wishlist"
            strSQl = Trim(strSQl) & "       LEFT JOIN Format ON Wishlist.FK_FormatID = Format.ID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN WishlistArtistDetails ON Wishlist.ID = WishlistArtistDetails.FK_WishlistID"

            CreateQuery(catQuataBexDatabase, strSQl, cstrTableName)

        Catch ex As Exception

            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    ''' <summary>
    ''' Builds MainForm_AlbumsWithSameSong, which has one row per album-artist and track pair,
    ''' carrying the song ID, track flags, picture paths and media type, so albums can be matched by
    ''' SongID.
    ''' </summary>
    Private Sub AddMainFormAlbumsWithSameSongQuery(ByVal catQuataBexDatabase As ADOX.Catalog)

        Try

            Const cstrTableName As String = "MainForm_AlbumsWithSameSong"

            Try
                DeleteQuery(catQuataBexDatabase, cstrTableName)
            Catch ex As Exception

            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_ArtistID AS ArtistID"
            strSQl = Trim(strSQl) & "      , AlbumArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
            strSQl = Trim(strSQl) & "      , Album.ID, Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name"
            strSQl = Trim(strSQl) & "      , Album.PictureThumbnailDirectory"
            strSQl = Trim(strSQl) & "      , Album.PictureThumbnailFileName"
            ' Directory and file name are trimmed and joined without a separator, so the directory
            ' text has to end with its own path separator. A Null part becomes empty through &.
            strSQl = Trim(strSQl) & "      , Trim(Album.PictureThumbnailDirectory) & Trim(Album.PictureThumbnailFileName) AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , Album.PictureDirectory"
            strSQl = Trim(strSQl) & "      , Album.PictureFileName"
            strSQl = Trim(strSQl) & "      , Trim(Album.PictureDirectory) & Trim(Album.PictureFilename) AS Picture"
            strSQl = Trim(strSQl) & "      , Track.FK_DiscID"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.Id AS TrackID"
            strSQl = Trim(strSQl) & "      , Track.TrackNo, Track.Sequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.SortTrackNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' The bracketed names are unqualified here, so TrackNo and TrackSubNo must stay unique
            ' among the joined tables or Jet reports an ambiguous reference.
            strSQl = Trim(strSQl) & "      , [TrackNo] & [TrackSubNo] AS TrackNoSubNo"
            ' The track name is blanked when it equals the song name, so only differing titles
            ' show. If either name is Null the comparison is Null, and the track name is returned.
            strSQl = Trim(strSQl) & "      , IIf([Track].[Name]=[song].[name],'',[track].[name]) AS TrackName"
            strSQl = Trim(strSQl) & "      , IIf([Track].[Length]>0,Format([track].[length],'0:00'),'') AS TrackFormattedLength"
            strSQl = Trim(strSQl) & "      , Track.Length AS TrackLength"
            strSQl = Trim(strSQl) & "      , Track.Live AS TrackLive"
            strSQl = Trim(strSQl) & "      , Track.Remastered AS TrackRemastered"
            strSQl = Trim(strSQl) & "      , Track.Mono AS TrackMono"
            strSQl = Trim(strSQl) & "      , Track.BonusTrack AS TrackBonusTrack"
            strSQl = Trim(strSQl) & "      , Track.Hidden AS TrackHidden"
            strSQl = Trim(strSQl) & "      , Track.Instrumental AS TrackInstrumental"
            strSQl = Trim(strSQl) & "      , Track.Extended AS TrackExtended"
            strSQl = Trim(strSQl) & "      , Track.Remix AS TrackRemix"
            strSQl = Trim(strSQl) & "      , Track.Single AS TrackSingle"
            strSQl = Trim(strSQl) & "      , Track.Acoustic AS TrackAcoustic"
            strSQl = Trim(strSQl) & "      , Track.Demo AS TrackDemo"
            strSQl = Trim(strSQl) & "      , Track.Video AS TrackVideo"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS MediaType"
            ' The Media RIGHT JOIN Album keeps albums that have no media. The inner join from
            ' AlbumArtist to Album then keeps only albums with an artist link, although the Artist
            ' row itself may be missing (left join). Track is inner-joined to Song, so tracks
            ' without a song are dropped.
            strSQl = Trim(strSQl) & " FROM ((((AlbumArtist "
            strSQl = Trim(strSQl) & "         LEFT JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID) "
            strSQl = Trim(strSQl) & "        INNER JOIN (Media "
            strSQl = Trim(strSQl) & "         RIGHT JOIN Album ON Media.ID = Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "        ON AlbumArtist.FK_AlbumID = Album.ID) "
            strSQl = Trim(strSQl) & "       LEFT JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID = ArtistRole.ID) "
            strSQl = Trim(strSQl) & "       INNER JOIN (Track "
            strSQl = Trim(strSQl) & "        INNER JOIN Song ON Track.FK_SongID = Song.ID) "
            strSQl = Trim(strSQl) & "       ON Album.ID = Track.FK_AlbumID)"
            ' MediaType is reached only through Media, so it is Null whenever the album has no
            ' media or the media has no type.
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"


            CreateQuery(catQuataBexDatabase, strSQl, cstrTableName)

        Catch ex As Exception

            ' Unlike the other routines, this one hands the caught exception to ErrorProcess
            ' instead of calling CreateDatabaseErrorProcessing.
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

End Module
