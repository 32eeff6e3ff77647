Imports ADOX
Partial Module modMaintainDatabaseVersion

    ''' <summary>
    ''' Rebuilds the ContextMenu table in the catalogue behind catQuataBexDatabase, then
    ''' writes every right-click menu row. The rows come in blocks keyed by form, control and field
    ''' value. Each row gives the item's sequence, name, title, shortcut key and image. The method
    ''' returns nothing. Failures other than the first delete go to CreateDatabaseErrorProcessing
    ''' and are not passed back to the caller.
    ''' </summary>
    Private Sub AddContextMenuTable(ByVal catQuataBexDatabase As Catalog)

        ' The steps run in a fixed order: drop the old table, describe eight columns, create the
        ' table, open a recordset on it, write the rows, then close the recordset. Each step
        ' depends on the one before it. AddRowToTableFieldsArray fills the slots that ReDim has
        ' just made, CreateTable reads those slots, and SelectAllRecords opens a table that only
        ' exists once CreateTable has run. Any exception from these steps jumps straight to the
        ' outer Catch, so every step after the failing one is skipped.
        Try

            ' ReDim with an upper bound of 7 gives TableFields eight slots, indexes 0 to 7, one
            ' for each AddRowToTableFieldsArray call below. Without Preserve the array is
            ' reallocated, so field definitions left over from building another table are dropped
            ' before this one is filled. Adding or removing a column means changing this bound to
            ' match.
            ReDim TableFields(7)

            ' Column position handed to every AddRowToTableFieldsArray call. It starts at 0 to
            ' match the first slot of TableFields.
            Dim intColumnCounter As Integer = 0

            ' One name serves the delete, the create and the recordset opened for the inserts, so
            ' all three act on the same table.
            Dim strTableName As String = "ContextMenu"

            ' Errors from DeleteTable are caught here and dropped, so they never reach the outer
            ' handler. A database that has no ContextMenu table yet still goes on to the field
            ' setup and CreateTable. Only this one step is shielded; a failure in any later step
            ' still ends the method.
            Try

                ' The drop is given the same catalogue and table name as the CreateTable call
                ' further down, so both act on one table in one database. When the drop succeeds,
                ' running this method a second time does not stack a second copy of each row on
                ' the first. The table is rebuilt empty and receives the same rows again.
                DeleteTable(catQuataBexDatabase, strTableName)

            Catch ex As Exception

            End Try

            ' Each call gives the column name, an ADOX data type, a defined size and three flags
            ' that are False for every column here. The seven text columns are adVarWChar with a
            ' size of 50, so every string passed to AddContextMenuRecord must fit in 50
            ' characters. The longest used below are the 28-character form name
            ' frmSelectGenericSingleColumn and the 31-character title Album by Artist Detailed
            ' Report. The calls below pass their values in this same column order: form, control,
            ' field, sequence, name, title, shortcut key, image.
            AddRowToTableFieldsArray(intColumnCounter, "FormName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' FormName, ControlName and Field together group the rows into blocks, and none of the
            ' three identifies a block on its own. The Field value Album, for example, is paired
            ' with dgvAlbumDetails, pctArtistAlbumThumbnails and dgvWishlist on frmMain, and with
            ' dgvSelectAlbum on frmSelectAlbum. Each of those pairings carries a different list of
            ' items.
            AddRowToTableFieldsArray(intColumnCounter, "ControlName", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(intColumnCounter, "Field", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Sequence is the only numeric column. adInteger is a four-byte signed integer, hence
            ' the size 4, so it holds values up to 2,147,483,647, far above the 0 to 60 used
            ' below.
            AddRowToTableFieldsArray(intColumnCounter, "Sequence", ADOX.DataTypeEnum.adInteger, 4, False, False, False)
            ' Name is the column that tells items apart where titles repeat. The title Play, for
            ' example, is carried by five different names: MusicPlayArtistImageKey,
            ' MusicPlayArtist, MusicPlayAlbum, MusicPlayDisc and MusicPlayFile. The longest Name
            ' written is DiscographyAssociateAlbum at 25 characters.
            AddRowToTableFieldsArray(intColumnCounter, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Title holds the item's wording, and separator rows pass an empty string here. Titles
            ' repeat across rows and blocks. Remove Picture, for instance, appears in five rows,
            ' all named PictureDelete, spread over four forms.
            AddRowToTableFieldsArray(intColumnCounter, "Title", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Six rows put a value here: Ctrl+B, Ctrl+I, Ctrl+U, Ctrl+X, Ctrl+C and Ctrl+V. Every
            ' other row passes an empty string, so the longest value stored is six characters.
            AddRowToTableFieldsArray(intColumnCounter, "ShortcutKey", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Image values are chosen separately from Name. MusicPlayAlbum, MusicPlayDisc and
            ' MusicPlayFile all use the image MusicPlay. The lookup rows named LookupDataAdd take
            ' ArtistTypeAdd, CountryAdd or GenreAdd, depending on the field value. An empty string
            ' gives the row no image value, as on every DiscographyAdd and WishlistAdd row.
            AddRowToTableFieldsArray(intColumnCounter, "Image", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)

            ' Built from the eight field definitions collected above. It has to come after the
            ' last AddRowToTableFieldsArray call and before SelectAllRecords opens a recordset on
            ' the same table name.
            CreateTable(catQuataBexDatabase, TableFields, strTableName)

            ' Opens rsContextMenu on the new, empty table. AddContextMenuRecord is not handed a
            ' recordset, and every call to it comes after this line and before CloseRecordSet.
            ' Moving rows outside that span would place them where this recordset is not open.
            SelectAllRecords(rsContextMenu, strTableName)

            ' Each block that follows shares its form, control and field values and numbers its
            ' own rows with Sequence starting from 0. Sequence values are spaced out so a row can
            ' be slotted in later without renumbering. In this block, for example, any value from
            ' 5 to 9 falls between the separator at 4 and Play at 10.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")
            ' Separator rows all use the name Seperator with a blank title, shortcut key and
            ' image, so Name repeats within a block and does not identify a row on its own. Every
            ' block in this method begins and ends with a real item, with separators only between
            ' items. Keep that pattern when adding or removing rows.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 1, "Seperator", "", "", "")
            ' Every DiscographyAdd and WishlistAdd row in the method passes an empty image: here,
            ' and in the A, AS~A, ASNL~A and DA~A blocks. AlbumAdd at 0 passes its own image. In
            ' this block the two add rows sit at 2 and 3, packed between the separators at 1 and
            ' 4, so neither has a free Sequence value beside it.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 2, "DiscographyAdd", "Add Discography Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 3, "WishlistAdd", "Add Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 4, "Seperator", "", "", "")
            ' The Name here is MusicPlayArtistImageKey, while the A block uses MusicPlayArtist for
            ' the same title and image. Code that acts on Name sees two distinct values for these
            ' two Play items. Renaming one therefore leaves the other unchanged.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 10, "MusicPlayArtistImageKey", "Play", "", "MusicPlay")
            ' The separators at 13 and 18 set Import Music at 15 apart as a group of one. The
            ' spacing leaves 14, 16 and 17 free around it.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 15, "MusicImportArtist", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 18, "Seperator", "", "", "")
            ' In every block that carries both Maintain Artist and View Artist Pictures, Maintain
            ' Artist comes first and the two are exactly five apart. They sit at 20 and 25 here,
            ' at 35 and 40 in the A block, at 10 and 15 in ASNL~A, and at 30 and 35 in the
            ' Discography grid block.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 20, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 25, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            ' This separator at 28 opens the report group. The three reports follow at 30, 35 and
            ' 40, which leaves 29, 31 to 34 and 36 to 39 free for more reports.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 28, "Seperator", "", "", "")
            ' For report rows the Name is the report's own name, which may contain spaces, and the
            ' Title is that name followed by Report. Album Cover, for example, becomes Album Cover
            ' Report. Every report row in the method uses the Report image.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 30, "Album by Artist", "Album by Artist Report", "", "Report")
            ' Report rows pass the report name itself as Name, so this Name contains spaces,
            ' unlike action names such as ArtistMaintain. At 24 characters it is the longest
            ' report name in the method.
            AddContextMenuRecord("frmMain", "tvwMain", "I", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "I", 40, "Album Cover", "Album Cover Report", "", "Report")

            AddContextMenuRecord("frmMain", "tvwMain", "A", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 5, "DiscographyAdd", "Add Discography Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 10, "WishlistAdd", "Add Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 20, "MusicPlayArtist", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 23, "Seperator", "", "", "")
            ' Import Music at 30 is set off by the separators at 23 and 33. The AS~A block drops
            ' Play and puts Import Lyrics in this place, so its separator at 23 is gone as well.
            AddContextMenuRecord("frmMain", "tvwMain", "A", 30, "MusicImportArtist", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 43, "Seperator", "", "", "")
            ' The reports here run 45, 50 and 55, five apart. The same three reports take 45, 55
            ' and 60 in AS~A and 20, 25 and 30 in ASNL~A, so their Sequence values cannot be
            ' copied from one block to another.
            AddContextMenuRecord("frmMain", "tvwMain", "A", 45, "Album by Artist", "Album by Artist Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 50, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "A", 55, "Album Cover", "Album Cover Report", "", "Report")

            ' Compound field values have text before a tilde and end with one of the single-letter
            ' values used in this method, here A. This block follows the A block but swaps Play
            ' and Import Music for Import Lyrics. Its separator numbers shift so the reports land
            ' at 45, 55 and 60.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")
            ' Unlike the A block, the first separator here is at 1, so no value is free between
            ' Add Album and it. The two add rows then take 5 and 10, the same values as in the A
            ' block.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 5, "DiscographyAdd", "Add Discography Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 10, "WishlistAdd", "Add Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 18, "Seperator", "", "", "")
            ' Import Lyrics at 25 stands alone between the separators at 18 and 33. Its Name
            ' LyricsImportArtist is one of three Names for the Import Lyrics title. The album
            ' blocks use LyricsImportAlbum, and the track and song blocks use LyricsImport.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 25, "LyricsImportArtist", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 33, "Seperator", "", "", "")
            ' From here to the end of the block, Maintain Artist, View Artist Pictures and the
            ' separator at 43 use the same Sequence values as in the A block. Only the reports
            ' that follow them differ.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 43, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 45, "Album by Artist", "Album by Artist Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 55, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            ' Album Cover at 60 is the top of the Sequence range used anywhere in this method. No
            ' other row reaches it.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~A", 60, "Album Cover", "Album Cover Report", "", "Report")

            ' Same titles in the same order as the AS~A block, with the numbers packed closer: 0,
            ' 1, 2, 3, 5, 6, 7, then 10 to 30 in steps of five.
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 2, "DiscographyAdd", "Add Discography Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 3, "WishlistAdd", "Add Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 5, "Seperator", "", "", "")
            ' Import Lyrics at 6 sits between the separators at 5 and 7, with no free value on
            ' either side. The nearest free values are 4, before the separator at 5, and 8, after
            ' the separator at 7.
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 6, "LyricsImportArtist", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 10, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 15, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 18, "Seperator", "", "", "")
            ' The reports at 20, 25 and 30 make 30 the last Sequence in this block. That is half
            ' the 60 that AS~A reaches for the same final item.
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 20, "Album by Artist", "Album by Artist Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 25, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~A", 30, "Album Cover", "Album Cover Report", "", "Report")

            ' Unlike the other blocks ending in ~A, this one lists Add Discography Album and Add
            ' Wishlist Album before Add Album. It also offers only the Discography report.
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 0, "DiscographyAdd", "Add Discography Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 5, "WishlistAdd", "Add Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 8, "Seperator", "", "", "")
            ' Add Album at 10 is enclosed by the separators at 8 and 13, so it forms a group of
            ' one. It is the only row in this block that keeps its AlbumAdd image ahead of the
            ' artist items.
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 10, "AlbumAdd", "Add Album", "", "AlbumAdd")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 15, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 20, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 23, "Seperator", "", "", "")
            ' This is the only row in the method with the Name Discography. Its image is Report,
            ' like every other report row.
            AddContextMenuRecord("frmMain", "tvwMain", "DA~A", 25, "Discography", "Discography Report", "", "Report")

            ' The B block has thirteen rows. Its Play row uses the Name MusicPlayAlbum, which is
            ' shared with the five ~B copies, the album grid and thumbnail blocks on frmMain, and
            ' tvwMA~B on frmMaintainAlbum.
            AddContextMenuRecord("frmMain", "tvwMain", "B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 1, "Seperator", "", "", "")
            ' Import Lyrics and Import Music are packed at 2 and 3 between the separators at 1 and
            ' 4. The first five rows therefore use every value from 0 to 4, leaving no gap for an
            ' insertion.
            AddContextMenuRecord("frmMain", "tvwMain", "B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 4, "Seperator", "", "", "")
            ' Maintain Album at 5 and Delete Album at 10 form one group, closed by the separator
            ' at 13. The same pair sits at 15 and 20 in the C block and at 20 and 25 in the D
            ' block, ten and fifteen higher than here.
            AddContextMenuRecord("frmMain", "tvwMain", "B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 13, "Seperator", "", "", "")
            ' Every Album Summary row in the method passes an empty image: here, in the C and D
            ' families, and in the frmMain album and track grids.
            AddContextMenuRecord("frmMain", "tvwMain", "B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 23, "Seperator", "", "", "")
            ' The B block carries two of the three album reports. Album by Artist, present in the
            ' I, A, AS~A and ASNL~A blocks, has no row here.
            AddContextMenuRecord("frmMain", "tvwMain", "B", 25, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "B", 30, "Album Cover", "Album Cover Report", "", "Report")

            ' The AMA~B, AA~B, ATA~B, CA~B and SA~B blocks are identical apart from the field
            ' value. Each is the B block with Maintain Artist at 25 and View Artist Pictures at 30
            ' inserted after the separator at 23. That pushes the two reports from 25 and 30 to 35
            ' and 40, behind a new separator at 33. A change to one of these menus has to be
            ' repeated in all five.
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~B", 40, "Album Cover", "Album Cover Report", "", "Report")

            ' AA~B repeats the sixteen AMA~B rows, with separators at 1, 4, 13, 23 and 33 and the
            ' last row at 40. Comparing those values is a quick check that the copies still match.
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~B", 40, "Album Cover", "Album Cover Report", "", "Report")

            ' ATA~B carries the same sixteen rows again. Only the third argument tells it apart
            ' from AMA~B and AA~B.
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~B", 40, "Album Cover", "Album Cover Report", "", "Report")

            ' CA~B is the fourth copy and, like the others, runs from Play at 0 to Album Cover
            ' Report at 40.
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~B", 40, "Album Cover", "Album Cover Report", "", "Report")

            ' SA~B is the fifth copy. It has no ~D counterpart either: the C and D families use
            ' only AMA, AA, ATA and CA before the tilde.
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 35, "Album by Artist Detailed", "Album by Artist Detailed Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "SA~B", 40, "Album Cover", "Album Cover Report", "", "Report")

            ' The C block keeps the album rows of the B block but moves each one up by ten.
            ' Maintain Album is at 15 instead of 5, Delete Album at 20 instead of 10, Album
            ' Summary at 25 instead of 15, and View Album Art at 30 instead of 20. The freed low
            ' values hold Remove Music and Maintain Disc. The block has twelve rows and no report.
            AddContextMenuRecord("frmMain", "tvwMain", "C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            ' This separator sits at 3, leaving 1 and 2 free after Play. The B block uses those
            ' values for its packed import rows.
            AddContextMenuRecord("frmMain", "tvwMain", "C", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 5, "MusicImportDisc", "Import Music", "", "MusicImport")
            ' Remove Music, Name MusicRemoveDisc, appears only in the C block and its four ~C
            ' copies. It is always at 6, directly after Import Music at 5.
            AddContextMenuRecord("frmMain", "tvwMain", "C", 6, "MusicRemoveDisc", "Remove Music", "", "MusicRemove")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 8, "Seperator", "", "", "")
            ' Maintain Disc stands between the separators at 8 and 13 as a group of one. Its Name
            ' DiscMaintain is used only in the C family.
            AddContextMenuRecord("frmMain", "tvwMain", "C", 10, "DiscMaintain", "Maintain Disc", "", "DiscMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 15, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 20, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "C", 25, "AlbumSummary", "Album Summary", "", "")
            ' View Album Art at 30 ends the C block. The ~C copies continue past it from 33.
            AddContextMenuRecord("frmMain", "tvwMain", "C", 30, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' AMA~C, AA~C, ATA~C and CA~C repeat the C block row for row up to View Album Art at
            ' 30. They then add a separator at 33 and the two artist items at 35 and 40. All four
            ' must be kept alike; there is no SA~C block to match the SA~B one above.
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 5, "MusicImportDisc", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 6, "MusicRemoveDisc", "Remove Music", "", "MusicRemove")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 10, "DiscMaintain", "Maintain Disc", "", "DiscMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 15, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 20, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 25, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 30, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~C", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' AA~C carries the same fifteen rows as AMA~C, ending with View Artist Pictures at 40.
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 5, "MusicImportDisc", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 6, "MusicRemoveDisc", "Remove Music", "", "MusicRemove")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 10, "DiscMaintain", "Maintain Disc", "", "DiscMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 15, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 20, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 25, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 30, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~C", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' ATA~C is the third of the four identical ~C copies.
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 5, "MusicImportDisc", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 6, "MusicRemoveDisc", "Remove Music", "", "MusicRemove")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 10, "DiscMaintain", "Maintain Disc", "", "DiscMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 15, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 20, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 25, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 30, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~C", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' CA~C is the last ~C copy. Its rows and Sequence values match AMA~C, AA~C and ATA~C.
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 5, "MusicImportDisc", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 6, "MusicRemoveDisc", "Remove Music", "", "MusicRemove")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 10, "DiscMaintain", "Maintain Disc", "", "DiscMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 15, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 20, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 25, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 30, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 33, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 35, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~C", 40, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' The D block has fifteen rows. Its Play row uses the Name MusicPlayFile, shared with
            ' tvwMA~D, the dgvAlbumDiscTrack and dgvAlbumsWithSameSong grids, and the dgvTracks
            ' grid on frmMaintainDisc.
            AddContextMenuRecord("frmMain", "tvwMain", "D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 1, "Seperator", "", "", "")
            ' Import Lyrics here uses the plain Name LyricsImport, where the B block uses
            ' LyricsImportAlbum and AS~A uses LyricsImportArtist. LyricsImport is also the Name in
            ' the E blocks, the track grids and the frmSelectSong grid.
            AddContextMenuRecord("frmMain", "tvwMain", "D", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 4, "Seperator", "", "", "")
            ' Maintain Track at 5 stands alone between the separators at 4 and 7. In the
            ' dgvAlbumsWithSameSong grid that second separator is at 8 instead.
            AddContextMenuRecord("frmMain", "tvwMain", "D", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 7, "Seperator", "", "", "")
            ' Maintain Song and Maintain Lyrics at 10 and 15 make one group, closed by the
            ' separator at 18.
            AddContextMenuRecord("frmMain", "tvwMain", "D", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 18, "Seperator", "", "", "")
            ' The album rows here sit fifteen above the B block's values: Maintain Album 20,
            ' Delete Album 25, Album Summary 30 and View Album Art 35. Their separator is at 28.
            AddContextMenuRecord("frmMain", "tvwMain", "D", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "D", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' AMA~D, AA~D, ATA~D and CA~D copy the D block from Play at 0 to View Album Art at 35.
            ' They extend it with a separator at 38, Maintain Artist at 40 and View Artist
            ' Pictures at 45. An edit to the shared part belongs in the D block and in all four
            ' copies.
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 38, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 40, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AMA~D", 45, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' AA~D repeats AMA~D exactly, ending at View Artist Pictures 45.
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 38, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 40, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AA~D", 45, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' ATA~D is the third identical ~D copy.
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 38, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 40, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ATA~D", 45, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' CA~D is the fourth ~D copy. Its last row, at 45, is also the last ~D row in the
            ' method.
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 38, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 40, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CA~D", 45, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' E is the base song menu of five rows. AS~E and ASNL~E append a separator at 18 and
            ' the two artist items at 20 and 25. CS~E and CSNL~E append a separator at 18 and
            ' Maintain Composer at 20. Edits to the first five rows apply to all five blocks.
            AddContextMenuRecord("frmMain", "tvwMain", "E", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "E", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "E", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "E", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            ' Delete Song, Name SongDelete, appears only in the five E blocks and in the
            ' frmSelectSong grid. Here it is the final row of the plain E block.
            AddContextMenuRecord("frmMain", "tvwMain", "E", 15, "SongDelete", "Delete Song", "", "SongDelete")

            ' AS~E has eight rows. The five rows of E are followed by the separator at 18 and the
            ' artist pair at 20 and 25.
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 15, "SongDelete", "Delete Song", "", "SongDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 20, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "AS~E", 25, "ArtistViewPicture", "View Artist Pictures", "", "")

            ' ASNL~E follows AS~E row for row, with the same Sequence values from 0 to 25.
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 15, "SongDelete", "Delete Song", "", "SongDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 20, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "ASNL~E", 25, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' CS~E has seven rows. The two rows added to E are the separator at 18 and Maintain
            ' Composer at 20.
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 15, "SongDelete", "Delete Song", "", "SongDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CS~E", 20, "ComposerMaintain", "Maintain Composer", "", "ComposerMaintain")

            ' CSNL~E matches CS~E row for row and also ends with Maintain Composer at 20.
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 15, "SongDelete", "Delete Song", "", "SongDelete")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "CSNL~E", 20, "ComposerMaintain", "Maintain Composer", "", "ComposerMaintain")

            ' G, H and L share one three-row shape: a maintain item at 0, a separator at 3 and a
            ' report at 5. Here the report is Artist by Artist Type.
            AddContextMenuRecord("frmMain", "tvwMain", "G", 0, "ArtistTypeMaintain", "Maintain Artist Type", "", "ArtistTypeMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "G", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "G", 5, "Artist by Artist Type", "Artist by Artist Type Report", "", "Report")

            ' N, J, P, O, M and Q are one-row blocks, each at Sequence 0. A single item leaves no
            ' place for a separator.
            AddContextMenuRecord("frmMain", "tvwMain", "N", 0, "CountryMaintain", "Maintain Country", "", "CountryMaintain")

            AddContextMenuRecord("frmMain", "tvwMain", "J", 0, "GenreMaintain", "Maintain Genre", "", "")

            ' F has the same three-row shape as G, H and L, but the item after its separator at 3
            ' is Add Album rather than a report.
            AddContextMenuRecord("frmMain", "tvwMain", "F", 0, "MediaMaintain", "Maintain Media", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "F", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "F", 5, "AlbumAdd", "Add Album", "", "AlbumAdd")

            ' L keeps the G and H shape, with the Purchases by Merchant report at 5.
            AddContextMenuRecord("frmMain", "tvwMain", "L", 0, "MerchantMaintain", "Maintain Merchant", "", "MerchantMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "L", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "L", 5, "Purchases by Merchant", "Purchases by Merchant Report", "", "Report")

            ' M's only row is the Purchases by Year report. The MERYA~M block below puts the
            ' merchant report in front of it.
            AddContextMenuRecord("frmMain", "tvwMain", "M", 0, "Purchases by Year", "Purchases by Year Report", "", "Report")

            ' Combines the report from the L block with the report from the M block, at 0 and 5.
            AddContextMenuRecord("frmMain", "tvwMain", "MERYA~M", 0, "Purchases by Merchant", "Purchases by Merchant Report", "", "Report")
            AddContextMenuRecord("frmMain", "tvwMain", "MERYA~M", 5, "Purchases by Year", "Purchases by Year Report", "", "Report")

            ' P and O are single maintain rows, and both pass an empty image.
            AddContextMenuRecord("frmMain", "tvwMain", "P", 0, "PackagingMaintain", "Maintain Packaging", "", "")

            AddContextMenuRecord("frmMain", "tvwMain", "O", 0, "RecordLabelMaintain", "Maintain Record Label", "", "")

            ' H is the third block with the maintain, separator, report shape. Its report is Song
            ' by Composer, the only row in the method with that Name.
            AddContextMenuRecord("frmMain", "tvwMain", "H", 0, "ComposerMaintain", "Maintain Composer", "", "ComposerMaintain")
            AddContextMenuRecord("frmMain", "tvwMain", "H", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "tvwMain", "H", 5, "Song by Composer", "Song by Composer Report", "", "Report")

            ' Q holds only Add Album at 0. The same row opens the I, A, AS~A and ASNL~A blocks,
            ' but not DA~A.
            AddContextMenuRecord("frmMain", "tvwMain", "Q", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")

            ' These blocks belong to the tvwDiscs tree on frmMaintainAlbum and use field values
            ' prefixed tvwMA~. Unlike the frmMain tree menus, they put Stop at 5 straight after
            ' Play.
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~B", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            ' Stop, Name MusicStop, appears in just four rows: the three tvwMA blocks and the
            ' dgvTracks grid on frmMaintainDisc. In each of them Play comes first.
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~B", 5, "MusicStop", "Stop", "", "MusicStop")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~B", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~B", 10, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~B", 15, "MusicImportAlbum", "Import Music", "", "MusicImport")

            ' tvwMA~C has four rows. After the separator it offers only Import Music, where
            ' tvwMA~B also offers Import Lyrics.
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~C", 0, "MusicPlayDisc", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~C", 5, "MusicStop", "Stop", "", "MusicStop")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~C", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~C", 10, "MusicImportDisc", "Import Music", "", "MusicImport")

            ' tvwMA~D has ten rows and is the only one of the three tvwMA blocks to reach 30. Its
            ' groups are Play and Stop; the two imports at 10 and 15; Maintain Track alone at 20;
            ' and Maintain Song with Maintain Lyrics at 25 and 30.
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 5, "MusicStop", "Stop", "", "MusicStop")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 10, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 15, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 20, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 25, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMaintainAlbum", "tvwDiscs", "tvwMA~D", 30, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")

            ' The dgvAlbumDetails block and the first pctArtistAlbumThumbnails block share the
            ' field value Album and carry the same thirteen rows; only the control name tells them
            ' apart. Compared with the B tree block, the separator after Delete Album sits at 12
            ' instead of 13. The artist items take 25 and 30, where the tree block has its
            ' reports.
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            ' This separator at 12 is the one that differs from the B block's 13. Only 11 is free
            ' between it and Delete Album at 10.
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 12, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 23, "Seperator", "", "", "")
            ' Maintain Artist at 25 and View Artist Pictures at 30 end the block. There is no
            ' report row in either the grid block or the matching thumbnail block.
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDetails", "Album", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' The thumbnail block has the same thirteen rows as the dgvAlbumDetails block, with
            ' separators at the same values, under the control name pctArtistAlbumThumbnails.
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 12, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 23, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 25, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "Album", 30, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' Same rows as the Album block above for this control, stopping at View Album Art at
            ' 20. The separator at 23 and the two artist items are left out.
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 0, "MusicPlayAlbum", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 2, "LyricsImportAlbum", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 3, "MusicImportAlbum", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 12, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 15, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "pctArtistAlbumThumbnails", "AlbumNoArtist", 20, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' The Discography grid block has twelve rows. Four of its items pass an empty image:
            ' Maintain and Delete Discography Album, Associate Album, and Add To Wishlist. The
            ' album and artist items keep their usual images.
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 0, "DiscographyMaintain", "Maintain Discography Album", "", "")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 5, "DiscographyDelete", "Delete Discography Album", "", "")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 7, "Seperator", "", "", "")
            ' Associate Album stands alone between the separators at 7 and 12, which leaves 8, 9
            ' and 11 free beside it.
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 10, "DiscographyAssociateAlbum", "Associate Album", "", "")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 12, "Seperator", "", "", "")
            ' Add Album and Maintain Album at 15 and 20 form the album group, closed by the
            ' separator at 22.
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 15, "AlbumAdd", "Add Album", "", "AlbumAdd")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 22, "Seperator", "", "", "")
            ' Add To Wishlist at 25 is a group of one between the separators at 22 and 27.
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 25, "WishlsitAddTo", "Add To Wishlist", "", "")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 27, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 30, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmMain", "dgvDiscographyGrouping", "Discography", 35, "ArtistViewPicture", "View Artist Pictures", "", "ArtistViewPicture")

            ' Matches the D tree block row for row, Sequence for Sequence, from Play at 0 to View
            ' Album Art at 35. A change to the track menu usually needs making in both places.
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumDiscTrack", "Track", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' Same items and order as the D tree block and the dgvAlbumDiscTrack block above. The
            ' one difference is the separator after Maintain Track, which sits at 8 instead of 7.
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 1, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 2, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 3, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 4, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "dgvAlbumsWithSameSong", "AlbumWithSameSong", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' The multi-track grid drops Play and Import Music from the track menu and starts at
            ' Import Lyrics. Its separators sit at 3, 8, 18 and 28.
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 5, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 18, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 20, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 25, "AlbumDelete", "Delete Album", "", "AlbumDelete")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 28, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 30, "AlbumSummary", "Album Summary", "", "")
            AddContextMenuRecord("frmMain", "dgvMultiTrack", "MultiTrack", 35, "AlbumViewArt", "View Album Art", "", "AlbumViewArt")

            ' The dgvTracks block has eleven rows. The first seven use every value from 0 to 6, so
            ' nothing can be placed among them without renumbering. The first gap comes between
            ' Maintain Track at 6 and Delete Track at 10.
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 0, "MusicPlayFile", "Play", "", "MusicPlay")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 1, "MusicStop", "Stop", "", "MusicStop")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 2, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 3, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 4, "MusicImportFile", "Import Music", "", "MusicImport")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 5, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 6, "TrackMaintain", "Maintain Track", "", "TrackMaintain")
            ' Delete Track, Name TrackDelete, occurs only in this block.
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 10, "TrackDelete", "Delete Track", "", "TrackDelete")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 13, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 15, "SongMaintain", "Maintain Song", "", "SongMaintain")
            ' Maintain Lyrics at 20 is the last row. Unlike the frmMain track menus, this block
            ' has no album rows.
            AddContextMenuRecord("frmMaintainDisc", "dgvTracks", "Track", 20, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")

            ' The field value Album is used again here for frmMain. Only the control name
            ' dgvWishlist keeps these four rows apart from the album grid and thumbnail blocks
            ' above.
            AddContextMenuRecord("frmMain", "dgvWishlist", "Album", 0, "WishlistMaintain", "Maintain Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "dgvWishlist", "Album", 5, "WishlistDelete", "Delete Wishlist Album", "", "")
            AddContextMenuRecord("frmMain", "dgvWishlist", "Album", 7, "Seperator", "", "", "")
            AddContextMenuRecord("frmMain", "dgvWishlist", "Album", 10, "AlbumAdd", "Add Album", "", "AlbumAdd")

            ' These rows use the form value frmAll and the control value RichTextBox. They are the
            ' only rows in the method that fill ShortcutKey, which holds plain text such as
            ' Ctrl+B. Ctrl+V goes with Paste (Unformatted) at 30, while Paste at 25 has no
            ' shortcut. Both paste rows use the EditPaste image.
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 0, "FontBold", "Bold", "Ctrl+B", "FontBold")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 5, "FontItalic", "Italic", "Ctrl+I", "FontItalic")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 10, "FontUnderline", "Underline", "Ctrl+U", "FontUnderline")
            ' This separator at 13 divides the font styles from the clipboard items that start at
            ' 15.
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 13, "Seperator", "", "", "")
            ' Cut and Copy at 15 and 20 carry Ctrl+X and Ctrl+C. Each uses an image with the same
            ' text as its Name.
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 15, "EditCut", "Cut", "Ctrl+X", "EditCut")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 20, "EditCopy", "Copy", "Ctrl+C", "EditCopy")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 25, "EditPaste", "Paste", "", "EditPaste")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 30, "EditPasteUnformatted", "Paste (Unformatted)", "Ctrl+V", "EditPaste")
            ' Delete at 35 has no shortcut. It closes the editing group before the separator at
            ' 38.
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 35, "EditDelete", "Delete", "", "EditDelete")
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 38, "Seperator", "", "", "")
            ' Font at 40 ends the block as a group of one after the separator at 38.
            AddContextMenuRecord("frmAll", "RichTextBox", "Edit", 40, "Font", "Font", "", "Font")

            ' pctAlbum is the control name on three forms: frmMaintainArtist here, then
            ' frmMaintainAlbum and frmMaintainDisc. FormName is what tells these single-row menus
            ' apart. Each of them removes the picture under the name PictureDelete.
            AddContextMenuRecord("frmMaintainArtist", "pctAlbum", "Picture", 0, "PictureDelete", "Remove Picture", "", "PictureDelete")

            AddContextMenuRecord("frmMaintainAlbum", "pctAlbum", "Picture", 0, "PictureDelete", "Remove Picture", "", "PictureDelete")
            ' Among these rows, pctAlbumThumbnail appears only on frmMaintainAlbum. It carries the
            ' same single Remove Picture item, with the same Name and image.
            AddContextMenuRecord("frmMaintainAlbum", "pctAlbumThumbnail", "Picture", 0, "PictureDelete", "Remove Picture", "", "PictureDelete")

            AddContextMenuRecord("frmMaintainDisc", "pctAlbum", "Picture", 0, "PictureDelete", "Remove Picture", "", "PictureDelete")

            ' The composer grid rows go in with Sequence 0, 5 and 10 in that order. Insertion
            ' order and Sequence order agree here, unlike in the lookup grid rows further down.
            AddContextMenuRecord("frmMaintainSong", "dgvComposers", "Composer", 0, "ComposerAdd", "Add Composer", "", "ComposerAdd")
            AddContextMenuRecord("frmMaintainSong", "dgvComposers", "Composer", 5, "ComposerMaintain", "Maintain Composer", "", "ComposerMaintain")
            AddContextMenuRecord("frmMaintainSong", "dgvComposers", "Composer", 10, "ComposerDelete", "Delete Composer", "", "ComposerDelete")

            ' The selected-composers grid offers only Maintain Composer at 0. It uses the same
            ' Name and image as the middle row of the dgvComposers block.
            AddContextMenuRecord("frmMaintainSong", "dgvSelectedComposers", "Composer", 0, "ComposerMaintain", "Maintain Composer", "", "ComposerMaintain")

            ' Every lookup block for this grid uses the same three names, LookupDataAdd,
            ' LookupDataMaintain and LookupDataDelete, and differs only in title and image. Rows
            ' go in as 0, 10, 5, so insertion order is Add, Delete, Maintain while Sequence order
            ' is Add, Maintain, Delete. Five of the thirteen field values (Artist_Role,
            ' Composer_Role, Format, Media_Type, Record_Label) give no image. These are also the
            ' only field values in the method written with underscores.
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Role", 0, "LookupDataAdd", "Add Artist Role", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Role", 10, "LookupDataDelete", "Delete Artist Role", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Role", 5, "LookupDataMaintain", "Maintain Artist Role", "", "")
            ' Where a lookup row has an image, the three images in its group follow one pattern:
            ' the subject followed by Add, Delete or Maintain, such as ArtistTypeAdd,
            ' ArtistTypeDelete and ArtistTypeMaintain. The same pattern holds for Colour Scheme,
            ' Composer, Country, Genre, Media, Merchant and Packaging.
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Type", 0, "LookupDataAdd", "Add Artist Type", "", "ArtistTypeAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Type", 10, "LookupDataDelete", "Delete Artist Type", "", "ArtistTypeDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Artist_Type", 5, "LookupDataMaintain", "Maintain Artist Type", "", "ArtistTypeMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Colour_Scheme", 0, "LookupDataAdd", "Add Colour Scheme", "", "ColourSchemeAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Colour_Scheme", 10, "LookupDataDelete", "Delete Colour Scheme", "", "ColourSchemeDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Colour_Scheme", 5, "LookupDataMaintain", "Maintain Colour Scheme", "", "ColourSchemeMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer", 0, "LookupDataAdd", "Add Composer", "", "ComposerAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer", 10, "LookupDataDelete", "Delete Composer", "", "ComposerDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer", 5, "LookupDataMaintain", "Maintain Composer", "", "ComposerMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer_Role", 0, "LookupDataAdd", "Add Composer Role", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer_Role", 10, "LookupDataDelete", "Delete Composer Role", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Composer_Role", 5, "LookupDataMaintain", "Maintain Composer Role", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Country", 0, "LookupDataAdd", "Add Country", "", "CountryAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Country", 10, "LookupDataDelete", "Delete Country", "", "CountryDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Country", 5, "LookupDataMaintain", "Maintain Country", "", "CountryMaintain")
            ' The field value Format is titled Discography Format, so titles here cannot always be
            ' built from the field value alone. Maintain Discography Format, at 27 characters, is
            ' the longest title in the lookup rows.
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Format", 0, "LookupDataAdd", "Add Discography Format", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Format", 10, "LookupDataDelete", "Delete Discography Format", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Format", 5, "LookupDataMaintain", "Maintain Discography Format", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Genre", 0, "LookupDataAdd", "Add Genre", "", "GenreAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Genre", 10, "LookupDataDelete", "Delete Genre", "", "GenreDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Genre", 5, "LookupDataMaintain", "Maintain Genre", "", "GenreMaintain")
            ' Media and Media_Type are separate field values with separate rows. Of the two, only
            ' Media carries images.
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media", 0, "LookupDataAdd", "Add Media", "", "MediaAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media", 10, "LookupDataDelete", "Delete Media", "", "MediaDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media", 5, "LookupDataMaintain", "Maintain Media", "", "MediaMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media_Type", 0, "LookupDataAdd", "Add Media Type", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media_Type", 10, "LookupDataDelete", "Delete Media Type", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Media_Type", 5, "LookupDataMaintain", "Maintain Media Type", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Merchant", 0, "LookupDataAdd", "Add Merchant", "", "MerchantAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Merchant", 10, "LookupDataDelete", "Delete Merchant", "", "MerchantDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Merchant", 5, "LookupDataMaintain", "Maintain Merchant", "", "MerchantMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Packaging", 0, "LookupDataAdd", "Add Packaging", "", "PackagingAdd")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Packaging", 10, "LookupDataDelete", "Delete Packaging", "", "PackagingDelete")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Packaging", 5, "LookupDataMaintain", "Maintain Packaging", "", "PackagingMaintain")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Record_Label", 0, "LookupDataAdd", "Add Record Label", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Record_Label", 10, "LookupDataDelete", "Delete Record Label", "", "")
            AddContextMenuRecord("frmSelectGenericSingleColumn", "dgvSelectionGrid", "Record_Label", 5, "LookupDataMaintain", "Maintain Record Label", "", "")

            ' Three rows at 0, 5 and 10, inserted in Sequence order: Add, Maintain, Delete. Each
            ' image has the same text as its Name.
            AddContextMenuRecord("frmSelectArtist", "dgvSelectArtist", "Artist", 0, "ArtistAdd", "Add Artist", "", "ArtistAdd")
            AddContextMenuRecord("frmSelectArtist", "dgvSelectArtist", "Artist", 5, "ArtistMaintain", "Maintain Artist", "", "ArtistMaintain")
            AddContextMenuRecord("frmSelectArtist", "dgvSelectArtist", "Artist", 10, "ArtistDelete", "Delete Artist", "", "ArtistDelete")

            ' The album selection grid uses the same three-row shape as the artist selection grid,
            ' with the AlbumAdd, AlbumMaintain and AlbumDelete names and images.
            AddContextMenuRecord("frmSelectAlbum", "dgvSelectAlbum", "Album", 0, "AlbumAdd", "Add Album", "", "AlbumAdd")
            AddContextMenuRecord("frmSelectAlbum", "dgvSelectAlbum", "Album", 5, "AlbumMaintain", "Maintain Album", "", "AlbumMaintain")
            AddContextMenuRecord("frmSelectAlbum", "dgvSelectAlbum", "Album", 10, "AlbumDelete", "Delete Album", "", "AlbumDelete")

            ' This block has six rows. Import Lyrics at 0 is parted from the song and lyrics items
            ' by the separator at 3, and Delete Song at 20 closes the block.
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 0, "LyricsImport", "Import Lyrics", "", "LyricsImport")
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 3, "Seperator", "", "", "")
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 5, "SongAdd", "Add Song", "", "SongAdd")
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 10, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 15, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")
            AddContextMenuRecord("frmSelectSong", "dgvSelectSong", "Song", 20, "SongDelete", "Delete Song", "", "SongDelete")

            ' This block has seven rows, and every item in it passes an empty image. The two
            ' insert items at 0 and 5 form the first group, before the separator at 8.
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 0, "PictureInsertBefore", "Insert Picture Before", "", "")
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 5, "PictureInsertAfter", "Insert Picture After", "", "")
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 8, "Seperator", "", "", "")
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 10, "PictureDetailsMaintain", "Maintain Caption / Notes", "", "")
            ' Set Default Picture at 15 shares a group with Maintain Caption / Notes at 10,
            ' between the separators at 8 and 18.
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 15, "PictureDefault", "Set Default Picture", "", "")
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 18, "Seperator", "", "", "")
            ' Remove Picture at 20 is alone after the separator at 18 and closes the block.
            AddContextMenuRecord("frmMaintainPicture", "pct", "Picture", 20, "PictureDelete", "Remove Picture", "", "")

            ' dgvMultiTrack also appears on frmMain with a different menu; these three rows are
            ' keyed by frmMaintainTrack. Change Song reuses the SongMaintain image.
            AddContextMenuRecord("frmMaintainTrack", "dgvMultiTrack", "MultiTrack", 0, "SongChange", "Change Song", "", "SongMaintain")
            AddContextMenuRecord("frmMaintainTrack", "dgvMultiTrack", "MultiTrack", 5, "SongMaintain", "Maintain Song", "", "SongMaintain")
            AddContextMenuRecord("frmMaintainTrack", "dgvMultiTrack", "MultiTrack", 10, "LyricsMaintain", "Maintain Lyrics", "", "LyricsMaintain")

            ' The field and control values are both Toolbar. The four toolbar entries come before
            ' the separator at 13, and the lock item follows it at 15.
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 0, "ToolbarMain", "Main", "", "")
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 3, "ToolbarMusicPlayer", "Music Player", "", "")
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 5, "ToolbarFilter", "Filter", "", "")
            ' Alphabetic Filter at 10 is the last toolbar entry, and 11 and 12 are free before the
            ' separator at 13.
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 10, "ToolbarAlphabeticFilter", "Alphabetic Filter", "", "")
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 13, "Seperator", "", "", "")
            ' Lock The Toolbars at 15 is the final row written before the recordset is closed.
            AddContextMenuRecord("frmMain", "Toolbar", "Toolbar", 15, "ToolbarLocked", "Lock The Toolbars", "", "")

            ' Pairs with SelectAllRecords above. No row is written to the table after this point.
            CloseRecordSet(rsContextMenu)

        Catch ex As Exception

            ' Receives any exception from the field setup, CreateTable, SelectAllRecords or any
            ' single row insert. A DeleteTable failure is the one case kept out of here by the
            ' inner handler.
            CreateDatabaseErrorProcessing()

        End Try

    End Sub

End Module
