' Builds the stored selection-list queries in the database through an ADOX catalog, with one
' private procedure per list. Each procedure follows the same sequence. It first tries to delete
' any stored query of the same name and ignores every exception from that attempt. It then
' rebuilds the Jet SQL text in the shared strSQl variable and hands the catalog, the SQL and the
' name to CreateQuery. Because strSQl is not local, each procedure empties it before appending,
' and any other exception goes to CreateDatabaseErrorProcessing. Most lists return an ID and a
' name ordered by name, while the album list joins Album to its lookup tables and derives display
' columns.
Partial Module modMaintainDatabaseVersion

    '============================================================================================================================
    Private Sub AddSelectionListAlbumQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListAlbumQuery                       *
        ' * created   : 11 Jun 10                                        *
        ' ****************************************************************

        Try
            ' The same name is used for both the delete and the create. Changing it here renames
            ' the stored query and leaves any query under the old name in place.
            Dim strQueryName As String = "SelectionList_Album"

            ' Exceptions from DeleteQuery are swallowed, so creation goes ahead whether or not the
            ' delete succeeded. Only failures after this point reach the outer handler.
            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            ' strSQl is shared by every procedure in this module, so it must be cleared first.
            ' Otherwise the previous procedure's query text would become the prefix of this one.
            strSQl = ""
            ' Each step trims the text built so far and appends a fragment that starts with
            ' whitespace. That leading space is what keeps tokens apart. For example, " SELECT
            ' Album.ID" is trimmed to "SELECT Album.ID" and then gets "      , Album.ReleaseYear"
            ' appended.
            strSQl = Trim(strSQl) & " SELECT Album.ID"
            strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
            strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
            strSQl = Trim(strSQl) & "      , Album.Name"
            strSQl = Trim(strSQl) & "      , Album.CatalogueNumber"
            strSQl = Trim(strSQl) & "      , Album.Barcode"
            strSQl = Trim(strSQl) & "      , Album.Notes"
            ' Directory and file name are trimmed separately before being joined, so padding
            ' stored in either column does not end up inside the path. The aliases
            ' PictureThumbnail and Picture are reused by DatagridHeight further down.
            strSQl = Trim(strSQl) & "      , Trim(Album.PictureThumbnailDirectory) & Trim(Album.PictureThumbnailFileName) AS PictureThumbnail"
            strSQl = Trim(strSQl) & "      , trim(Album.PictureDirectory) & Trim(Album.PictureFilename) AS Picture"
            strSQl = Trim(strSQl) & "      , Album.PurchasePrice"
            strSQl = Trim(strSQl) & "      , Album.CurrentValue"
            strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
            strSQl = Trim(strSQl) & "      , Album.Live"
            strSQl = Trim(strSQl) & "      , Album.Expanded"
            strSQl = Trim(strSQl) & "      , Album.Remastered"
            strSQl = Trim(strSQl) & "      , Album.Bootleg"
            strSQl = Trim(strSQl) & "      , Album.Mono"
            strSQl = Trim(strSQl) & "      , Album.Compilation"
            strSQl = Trim(strSQl) & "      , Album.Enhanced"
            strSQl = Trim(strSQl) & "      , Album.Soundtrack"
            ' Lookup names are renamed to their table names, such as Packaging and Media, so the
            ' result exposes one plain column per lookup instead of several columns called Name.
            strSQl = Trim(strSQl) & "      , Packaging.Name AS Packaging"
            strSQl = Trim(strSQl) & "      , Media.Name AS Media"
            strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
            strSQl = Trim(strSQl) & "      , RecordLabel.Name AS RecordLabel"
            strSQl = Trim(strSQl) & "      , Album.Rating"
            strSQl = Trim(strSQl) & "      , Genre.Name AS Genre"
            strSQl = Trim(strSQl) & "      , Country.Name AS Country"
            ' Joins the label name and catalogue number with one space, so label "X" and number
            ' "123" give "X 123". In Jet SQL, & treats Null as an empty string, so an album with
            ' no matching label gives " 123".
            strSQl = Trim(strSQl) & "      , RecordLabel.Name & ' ' & CatalogueNumber AS LabelCatalogue"
            ' Returns an empty string when Name1 is Null, for example when no row joins from
            ' AlbumWithLookupData_Artist_Seq1. Otherwise it concatenates the three name parts,
            ' with any Null part adding nothing.
            strSQl = Trim(strSQl) & "      , IIf(IsNull(name1),'',Name1 & Name2 & Name3) AS ArtistName"
            ' Tested on sortname1 independently of ArtistName. This means an album can have a name
            ' without a sort name, or the reverse, depending on which columns are Null.
            strSQl = Trim(strSQl) & "      , IIf(IsNull(sortname1),'',SortName1 & SortName2 & SortName3) AS ArtistSortName"
            ' Splits the purchase date by character position, which assumes its text form is
            ' dd/mm/yyyy. For example, "25/12/2009" gives PurchaseYear "2009", PurchaseMonth "12"
            ' and PurchaseDay "25". Any other date layout yields misplaced fragments.
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,7,4) AS PurchaseYear"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,4,2) AS PurchaseMonth"
            strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,1,2) AS PurchaseDay"
            ' One artist ID comes from each of the three sequence lookups. Because they are left
            ' joins, a missing lookup row leaves that ID Null without dropping the album.
            strSQl = Trim(strSQl) & "      , AlbumWithLookupData_Artist_Seq1.ArtistId1"
            strSQl = Trim(strSQl) & "      , AlbumWithLookupData_Artist_Seq2.ArtistId2"
            strSQl = Trim(strSQl) & "      , AlbumWithLookupData_Artist_Seq3.ArtistId3"
            ' Gives 'N' only when Name3 is exactly a single space, and 'Y' for any other value.
            strSQl = Trim(strSQl) & "      , IIf(Name3=' ','N','Y') AS MoreArtists"
            ' Row height is 50 when either derived picture path has a length above zero, and 17
            ' otherwise. For example, an album with a thumbnail but no full picture still gets 50.
            strSQl = Trim(strSQl) & "      , IIf(len(Picture)>0 Or len(PictureThumbnail)>0,50,17) AS DatagridHeight"
            ' MediaType is reached through Media rather than Album. It is Null when the album has
            ' no media row, or when that media has no type. ImageKey carries the media type's
            ' name.
            strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
            strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
            ' Jet requires every join beyond the first to be wrapped in parentheses, hence the
            ' five opening brackets. Each RIGHT JOIN keeps the Album side, so albums without a
            ' label, packaging, merchant, media or country still appear with Nulls in those
            ' columns.
            strSQl = Trim(strSQl) & " FROM (((((RecordLabel "
            strSQl = Trim(strSQl) & "       RIGHT JOIN (Packaging "
            strSQl = Trim(strSQl) & "        RIGHT JOIN (Merchant "
            strSQl = Trim(strSQl) & "         RIGHT JOIN (Media "
            strSQl = Trim(strSQl) & "          RIGHT JOIN (Country "
            ' The innermost join starts from Album and Country. Each enclosing RIGHT JOIN then
            ' adds one lookup while keeping all album rows.
            strSQl = Trim(strSQl) & "           RIGHT JOIN Album ON Country.ID = Album.FK_CountryID)"
            strSQl = Trim(strSQl) & "          ON Media.ID = Album.FK_MediaID)"
            strSQl = Trim(strSQl) & "         ON Merchant.Id = Album.Fk_MerchantID)"
            strSQl = Trim(strSQl) & "        ON Packaging.ID = Album.FK_PackagingID)"
            strSQl = Trim(strSQl) & "       ON RecordLabel.ID = Album.FK_RecordLabelID)"
            ' These left joins also keep every album row. If any of the three sequence sources
            ' held more than one row per FK_AlbumID, the album would be repeated once per match.
            strSQl = Trim(strSQl) & "      LEFT JOIN AlbumWithLookupData_Artist_Seq1 ON Album.ID = AlbumWithLookupData_Artist_Seq1.FK_AlbumID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN AlbumWithLookupData_Artist_Seq2 ON Album.ID = AlbumWithLookupData_Artist_Seq2.FK_AlbumID)"
            strSQl = Trim(strSQl) & "      LEFT JOIN AlbumWithLookupData_Artist_Seq3 ON Album.ID = AlbumWithLookupData_Artist_Seq3.FK_AlbumID)"
            ' Genre is matched on Album.Fk_GenreID. An album with no genre keeps its row, with
            ' Genre Null.
            strSQl = Trim(strSQl) & "      LEFT JOIN Genre ON Album.Fk_GenreID = Genre.Id)"
            ' This last join depends on the Media table already being joined above, because it
            ' matches on Media.FK_MediaTypeID.
            strSQl = Trim(strSQl) & "      LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
            ' Albums sort by release year, then re-release year, then name. The trailing space on
            ' this fragment is removed by the next Trim, so the following fragment must begin with
            ' whitespace.
            strSQl = Trim(strSQl) & " ORDER BY Album.Releaseyear "
            strSQl = Trim(strSQl) & "         ,Album.RereleaseYear"
            strSQl = Trim(strSQl) & "         ,Album.Name"

            ' The finished SQL is stored under strQueryName. Any exception from this call or from
            ' building the text goes to the handler below.
            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            ' The exception object is not passed on, so CreateDatabaseErrorProcessing receives no
            ' details about which query failed.
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '============================================================================================================================
    Private Sub AddSelectionListArtistQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListArtistQuery                      *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Artist"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            '==== SELECT ====
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Artist.ID"
            ' The sort name is returned as Sort_Name. The composer list uses the same alias, so
            ' both lists return the same column names.
            strSQl = Trim(strSQl) & "     , Artist.SortName as Sort_Name"
            strSQl = Trim(strSQl) & " FROM Artist"
            ' Ordering is by the underlying SortName column, which matches the Sort_Name value
            ' returned.
            strSQl = Trim(strSQl) & " ORDER BY Artist.SortName"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListArtistRoleQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListArtistRoleQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Artist_Role"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            '==== SELECT ====

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT ArtistRole.ID"
            strSQl = Trim(strSQl) & "      , ArtistRole.Name"
            strSQl = Trim(strSQl) & " FROM ArtistRole"
            ' The comparison with an empty string drops roles whose name is empty. A Null name
            ' does not satisfy the comparison either, so those rows are excluded too.
            strSQl = Trim(strSQl) & " WHERE ArtistRole.Name >''"
            strSQl = Trim(strSQl) & " ORDER BY ArtistRole.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListArtistTypeQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListArtistTypeQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Artist_Type"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            '==== SELECT ====
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT ArtistType.ID"
            ' The alias repeats the column name, so the result column is called Name.
            strSQl = Trim(strSQl) & "      , ArtistType.Name AS Name"
            strSQl = Trim(strSQl) & " FROM ArtistType"
            strSQl = Trim(strSQl) & " ORDER BY ArtistType.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '============================================================================================================================
    Private Sub AddSelectionListColourSchemeQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListColourSchemeQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Dim strQueryName As String

        Try
            strQueryName = "SelectionList_Colour_Scheme"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' DefaultScheme is returned even though the filter below fixes it to False for every
            ' row.
            strSQl = Trim(strSQl) & " SELECT ColourScheme.ID"
            strSQl = Trim(strSQl) & "      , ColourScheme.Name"
            strSQl = Trim(strSQl) & "      , ColourScheme.DefaultScheme"
            strSQl = Trim(strSQl) & " FROM ColourScheme"
            ' Only non-default schemes are listed. There is no ORDER BY, so the query defines no
            ' row order.
            strSQl = Trim(strSQl) & " WHERE ColourScheme.DefaultScheme=False"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListComposerQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListComposerQuery              *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Composer"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            '==== SELECT ====
            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT Composer.ID"
            ' As in the artist list, the sort name is returned as Sort_Name and rows are ordered
            ' by it.
            strSQl = Trim(strSQl) & "      , Composer.Sortname AS Sort_Name"
            strSQl = Trim(strSQl) & " FROM Composer"
            strSQl = Trim(strSQl) & " ORDER BY Composer.Sortname"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListComposerRoleQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListComposerRoleQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Composer_Role"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            '==== SELECT ====

            strSQl = ""
            strSQl = Trim(strSQl) & " SELECT ComposerRole.ID"
            strSQl = Trim(strSQl) & "      , ComposerRole.Name"
            strSQl = Trim(strSQl) & " FROM ComposerRole"
            ' As with artist roles, empty or Null role names are excluded from the list.
            strSQl = Trim(strSQl) & " WHERE ComposerRole.Name >''"
            strSQl = Trim(strSQl) & " ORDER BY ComposerRole.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub


    '============================================================================================================================
    Private Sub AddSelectionListCountryQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListCountryQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Dim strQueryName As String

        Try
            strQueryName = "SelectionList_Country"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every country by ID and name, in name order, with no filter.
            strSQl = Trim(strSQl) & " SELECT Country.ID"
            strSQl = Trim(strSQl) & "      , Country.Name"
            strSQl = Trim(strSQl) & " FROM Country"
            strSQl = Trim(strSQl) & " ORDER BY Country.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListGenreQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListGenreQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Genre"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every genre ordered by name. The ID column is written as Genre.Id here.
            strSQl = Trim(strSQl) & " SELECT Genre.Id"
            strSQl = Trim(strSQl) & "      , Genre.Name"
            strSQl = Trim(strSQl) & " FROM Genre"
            strSQl = Trim(strSQl) & " ORDER BY Genre.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListDiscographyGroupQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListDiscographyGroupQuery                                 *
        ' * created   : 13 Jun 10                                        *
        ' *Modifications: 08 Jan 13: CBC1126 Added DiscographyGroup      *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Discography_Group"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every discography group by ID and name, ordered by name.
            strSQl = Trim(strSQl) & " SELECT DiscographyGroup.ID"
            strSQl = Trim(strSQl) & "      , DiscographyGroup.Name"
            strSQl = Trim(strSQl) & " FROM DiscographyGroup"
            strSQl = Trim(strSQl) & " ORDER BY DiscographyGroup.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListFormatQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListFormatQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Format"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every format by ID and name, ordered by name, with no filter.
            strSQl = Trim(strSQl) & " SELECT Format.ID"
            strSQl = Trim(strSQl) & "      , Format.Name"
            strSQl = Trim(strSQl) & " FROM Format"
            strSQl = Trim(strSQl) & " ORDER BY Format.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListMediaQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListMediaQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Media"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Lists media rows, not media types. The types have their own list in the next
            ' procedure.
            strSQl = Trim(strSQl) & " SELECT Media.ID"
            strSQl = Trim(strSQl) & "      , Media.Name"
            strSQl = Trim(strSQl) & " FROM Media"
            strSQl = Trim(strSQl) & " ORDER BY Media.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListMediaTypeQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListMediaTypeQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Media_Type"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every media type ordered by name. These are the same rows the album list
            ' joins through Media to get ImageKey.
            strSQl = Trim(strSQl) & " SELECT MediaType.ID"
            strSQl = Trim(strSQl) & "      , MediaType.Name"
            strSQl = Trim(strSQl) & " FROM MediaType"
            strSQl = Trim(strSQl) & " ORDER BY MediaType.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListMerchantQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListMerchantQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Merchant"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every merchant by ID and name in name order. The ID column is written as
            ' Merchant.Id.
            strSQl = Trim(strSQl) & " SELECT Merchant.Id"
            strSQl = Trim(strSQl) & "      , Merchant.Name"
            strSQl = Trim(strSQl) & " FROM Merchant"
            strSQl = Trim(strSQl) & " ORDER BY Merchant.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

    '===========================================================================================================
    Private Sub AddSelectionListPackagingQuery(ByVal catQuataBexDatabase As ADOX.Catalog)
        ' ****************************************************************
        ' * procedure : AddSelectionListPackagingQuery                           *
        ' * created   : 13 Jun 10                                        *
        ' ****************************************************************

        Try
            Dim strQueryName As String = "SelectionList_Packaging"

            Try
                DeleteQuery(catQuataBexDatabase, strQueryName)
            Catch ex As Exception
                'Deliberate Ignore
            End Try

            strSQl = ""
            ' Returns every packaging row by ID and name, ordered by name, with no filter.
            strSQl = Trim(strSQl) & " SELECT Packaging.ID"
            strSQl = Trim(strSQl) & "      , Packaging.Name"
            strSQl = Trim(strSQl) & " FROM Packaging"
            strSQl = Trim(strSQl) & " ORDER BY Packaging.Name"

            CreateQuery(catQuataBexDatabase, strSQl, strQueryName)

        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try

    End Sub

End Module
