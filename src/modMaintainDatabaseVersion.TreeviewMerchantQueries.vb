' Defines five stored queries in an Access/Jet catalog, each feeding one tree grouping of albums,
' discs and tracks (by album and artist, media, merchant, merchant and purchase year, and
' packaging). Every routine follows the same sequence: drop any existing query of that name with
' failures ignored, build the SQL text in the shared strSQl variable, then pass catalog, text and
' name to CreateQuery. strSQl is not declared in these routines, so a call overwrites whatever
' text an earlier call left there. Any other failure is handed to the error routines, so one bad
' query does not stop the caller.
Partial Module modMaintainDatabaseVersion
    ''' <summary>
    ''' Creates a query with one row per track–artist pairing, carrying album, disc, track, artist
    ''' and role columns, ordered album → disc → track → artist.
    ''' </summary>
    Private Sub AddTreeviewMaintainDiscQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String

            ' The name is the key for both the delete and the create, so it must match exactly in
            ' both calls.
            strQueryName = "Treeview_MaintainDisc"
            ' The delete is wrapped so that a missing query, as on a first run, does not stop the
            ' rebuild; any error from it is discarded.
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
            End Try

            ' Each fragment begins with a space and Trim strips only the ends of the text built so
            ' far, so tokens stay separated. For example, "" becomes " SELECT Album.ID AS
            ' AlbumId", which becomes "SELECT Album.ID AS AlbumId      , Album.Name…". A fragment
            ' without a leading space would fuse with the previous token.
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Album.ID AS AlbumId"
            strSQl = Trim(strSQl) & "      , Album.Name AS AlbumName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS DiscID"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS DiscSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS DiscName"
            strSQl = Trim(strSQl) & "      , Track.Id AS TrackID"
            strSQl = Trim(strSQl) & "      , Track.Sequence AS TrackSequence"
            strSQl = Trim(strSQl) & "      , Track.TrackNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' In Jet SQL, & joins the values as text, so TrackNo 5 and TrackSubNo "b" give "5b".
            strSQl = Trim(strSQl) & "      , Track.TrackNo & Track.TrackSubNo AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.Name AS TrackName"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence AS TrackMultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistID"
            strSQl = Trim(strSQl) & "      , TrackArtist.Sequence AS ArtistSequence"
            strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
            strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
            strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"

            ' Jet needs multiple joins nested in parentheses, one pair per join. The inner joins
            ' drop any track that has no TrackArtist row, and any track whose disc or album is
            ' missing. A track with three artists yields three rows.
            strSQl = Trim(strSQl) & " FROM ((((TrackArtist INNER JOIN Track ON TrackArtist.Fk_TrackID = Track.Id)"
            strSQl = Trim(strSQl) & "         INNER JOIN Artist ON TrackArtist.FK_ArtistID = Artist.ID)"
            ' LEFT JOIN keeps artists whose TrackArtist row has no role, with ArtistRole returned
            ' as Null.
            strSQl = Trim(strSQl) & "        LEFT JOIN ArtistRole ON TrackArtist.FK_ArtistRoleID = ArtistRole.ID)"
            strSQl = Trim(strSQl) & "       INNER JOIN Disc ON Track.FK_DiscID = Disc.ID)"
            strSQl = Trim(strSQl) & "      INNER JOIN Album ON Disc.FK_AlbumID = Album.ID"

            ' Sorting by IDs and Sequence columns, not names, keeps each album's discs, tracks and
            ' artists adjacent and in stored order.
            strSQl = Trim(strSQl) & " ORDER BY Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "        , TrackArtist.Sequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            ' This routine passes the exception itself to ErrorProcess, while the other four call
            ' CreateDatabaseErrorProcessing with no argument.
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the media → album → disc → track listing, including albums that have no media, discs
    ''' or tracks.
    ''' </summary>
    Private Sub AddTreeviewMediaAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String

            strQueryName = "Treeview_Media_Album"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & "  SELECT Media.Name AS mediaName"
            strSQl = Trim(strSQl) & "      , Media.ID AS mediaId"
            strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
            ' Unlike the first query, these columns are unqualified, so they resolve against
            ' whichever joined table has them.
            strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' Music is True only when MediaDirectory holds non-blank text. A Null makes the
            ' condition Null, and IIf then takes the False branch.
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' RIGHT JOIN keeps every album even when Album.FK_MediaID matches no Media row; media
            ' columns are then Null. The LEFT JOINs keep albums without discs and discs without
            ' tracks, giving rows with Null disc or track columns.
            strSQl = Trim(strSQl) & "  FROM (((Media RIGHT JOIN Album ON Media.ID = Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "  LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim(strSQl) & "  LEFT JOIN Track ON Disc.ID = Track.FK_DiscID)"
            strSQl = Trim(strSQl) & "  LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Sorting by name and then ID keeps two media, or two albums, that share a name in
            ' separate, contiguous groups.
            strSQl = Trim(strSQl) & "  ORDER BY Media.Name"
            strSQl = Trim(strSQl) & "         , Media.ID"
            strSQl = Trim(strSQl) & "         , Album.Name"
            strSQl = Trim(strSQl) & "         , Album.ID"
            strSQl = Trim(strSQl) & "         , Disc.Sequence"
            strSQl = Trim(strSQl) & "         , Track.Sequence"
            strSQl = Trim(strSQl) & "         , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            ' Errors here go to CreateDatabaseErrorProcessing without the exception object.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Groups albums by merchant and supplies a placeholder group for albums that have no merchant.
    ''' </summary>
    Private Sub AddTreeviewMerchantAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String

            strQueryName = "Treeview_Merchant_Album"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
            End Try

            strSQl = ""
            ' With the LEFT JOIN to Merchant, an album without a merchant gets Null here; -1 and
            ' 'No Merchant' give such rows a usable key and label.
            strSQl = Trim(strSQl) & " SELECT IIf(IsNull(Merchant.Id),-1,Merchant.Id) AS MerchantID"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Merchant.Name),'No Merchant',Merchant.Name) AS MerchantName"
            ' The sort name 'ZZZZZZZZZZ' puts the no-merchant group after names that sort lower in
            ' ascending order, which covers most names.
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Merchant.Name),'ZZZZZZZZZZ',Merchant.Name) AS MerchantSortName"
            strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
            strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' The album/disc/track chain is joined first and then right-joined to Media, so every
            ' album survives whether or not it has media. The merchant and media-type joins are
            ' applied to that result afterwards.
            strSQl = Trim(strSQl) & " FROM ((Media RIGHT JOIN "
            strSQl = Trim(strSQl) & "      ((Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) "
            strSQl = Trim(strSQl) & "      ON Media.ID = Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN Merchant ON Album.Fk_MerchantID = Merchant.Id)"
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' The IIf expression is repeated rather than naming the MerchantSortName alias,
            ' because Jet does not resolve SELECT aliases in ORDER BY.
            strSQl = Trim(strSQl) & " ORDER BY IIf(IsNull(Merchant.Name),'ZZZZZZZZZZ',Merchant.Name)"
            strSQl = Trim(strSQl) & "        , Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Same grouping as the merchant query, with a purchase-year level between merchant and album.
    ''' </summary>
    Private Sub AddTreeviewMerchantYearAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String

            strQueryName = "Treeview_Merchant_Year_Album"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
            End Try

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT IIf(IsNull(Merchant.Id),-1,Merchant.Id) AS MerchantID"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Merchant.Name),'No Merchant',Merchant.Name) AS MerchantName"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Merchant.Name),'ZZZZZZZZZZ',Merchant.Name) AS MerchantSortName"
            strSQl = Trim(strSQl) & "      , Album.Name AS albumName, Album.ID AS albumId, Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
            strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            ' Characters 7–10 of PurchaseDate are taken as the year. For "25/12/2003", Mid(…,7,4)
            ' gives "2003". A value shorter than 7 characters gives '', which is shown as 'No
            ' Year'.
            strSQl = Trim(strSQl) & "      , iif(Mid(Album.PurchaseDate,7,4) = '', 'No Year' ,Mid(Album.PurchaseDate,7,4)) AS PurchaseYear"
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            strSQl = Trim(strSQl) & " FROM ((Media RIGHT JOIN ("
            strSQl = Trim(strSQl) & "      (Album LEFT JOIN Disc ON Album.ID=Disc.FK_AlbumID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID=Track.FK_DiscID) "
            strSQl = Trim(strSQl) & "      ON Media.ID=Album.FK_MediaID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN Merchant ON Album.Fk_MerchantID=Merchant.Id)"
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Years sort as text. Four-character years like "1998" and "2003" still order
            ' correctly, and the empty result sorts first within a merchant.
            strSQl = Trim(strSQl) & " ORDER BY IIf(IsNull(Merchant.Name),'ZZZZZZZZZZ',Merchant.Name), Mid(Album.PurchaseDate,7,4)"
            strSQl = Trim(strSQl) & "        , Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
    ''' <summary>
    ''' Groups albums by packaging, mirroring the merchant query with the Packaging table in place
    ''' of Merchant.
    ''' </summary>
    Private Sub AddTreeviewPackagingAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        Try
            Dim strQueryName As String

            strQueryName = "Treeview_Packaging_Album"
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
            End Try

            strSQl = ""
            ' An album whose Fk_PackagingID matches no Packaging row gets -1 and 'No Packaging'
            ' here, so it still forms its own group.
            strSQl = Trim(strSQl) & " SELECT IIf(IsNull(Packaging.Id),-1,Packaging.Id) AS PackagingID"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Packaging.Name),'No Packaging',Packaging.Name) AS PackagingName"
            strSQl = Trim(strSQl) & "      , IIf(IsNull(Packaging.Name),'ZZZZZZZZZZ',Packaging.Name) AS PackagingSortName"
            strSQl = Trim(strSQl) & "      , Album.Name AS albumName"
            strSQl = Trim(strSQl) & "      , Album.ID AS albumId"
            strSQl = Trim(strSQl) & "      , Disc.Sequence AS discSequence"
            strSQl = Trim(strSQl) & "      , Disc.Name AS discName"
            strSQl = Trim(strSQl) & "      , Disc.ID AS discId"
            strSQl = Trim(strSQl) & "      , Track.Sequence AS trackSequence"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence as trackMultiTrackSequence"
            strSQl = Trim(strSQl) & "      , Track.Name AS trackName"
            strSQl = Trim(strSQl) & "      , Track.Id AS trackId"
            strSQl = Trim(strSQl) & "      , trackno & tracksubno AS TrackNoSubNo"
            strSQl = Trim(strSQl) & "      , Track.TrackSubNo"
            strSQl = Trim(strSQl) & "      , IIf(Len(Trim([MediaDirectory]))>0,True,False) AS Music"
            strSQl = Trim(strSQl) & "      , Track.FK_SongID AS SongID"
            strSQl = Trim(strSQl) & "      , Track.MultiTrackSequence"
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            strSQl = Trim(strSQl) & " FROM ((Media RIGHT JOIN "
            strSQl = Trim(strSQl) & "      ((Album LEFT JOIN Disc ON Album.ID = Disc.FK_AlbumID) "
            strSQl = Trim(strSQl) & "      LEFT JOIN Track ON Disc.ID = Track.FK_DiscID) "
            strSQl = Trim(strSQl) & "      ON Media.ID = Album.FK_MediaID) "
            ' LEFT JOIN keeps albums without packaging; Packaging columns are Null for them, which
            ' the IIf expressions above replace.
            strSQl = Trim(strSQl) & "      LEFT JOIN Packaging ON Album.Fk_PackagingID = Packaging.Id)"
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' 'ZZZZZZZZZZ' again pushes the placeholder group after most real packaging names, and
            ' Album.Name then Album.ID order the albums within each group.
            strSQl = Trim(strSQl) & " ORDER BY IIf(IsNull(Packaging.Name),'ZZZZZZZZZZ',Packaging.Name)"
            strSQl = Trim(strSQl) & "        , Album.Name"
            strSQl = Trim(strSQl) & "        , Album.ID"
            strSQl = Trim(strSQl) & "        , Disc.Sequence"
            strSQl = Trim(strSQl) & "        , Track.Sequence"
            strSQl = Trim(strSQl) & "        , Track.MultiTrackSequence"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            ' Any failure other than the ignored delete ends up here, and the query is then not
            ' created.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub
End Module
