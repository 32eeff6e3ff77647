' Builds the report settings tables and the song tables of the database through an ADOX catalog.
' Each routine sizes the shared TableFields array, fills it with one AddRowToTableFieldsArray call
' per column, and passes it to CreateTable. It then opens a shared recordset, seeds default rows
' and closes it. The three report tables first copy user-set values out of any existing table into
' a string array. They then drop the table, recreate it, seed defaults and write the saved values
' back onto matching rows. The song tables are dropped and recreated without keeping any rows.
Imports ADOX

Partial Module modMaintainDatabaseVersion

#Region "Create Database"

    Private Sub AddReportFieldsTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String
        Dim sTemp(,) As String
        Dim iLoop As Short
        Dim bTableExists As Boolean

        Try
            ' The upper bound is one less than the column count: 8 gives nine slots for the nine
            ' columns added below. Every routine in this module keeps that pairing, so adding a
            ' column means raising this bound too.
            ReDim TableFields(8)
            iRow = 0
            sTableName = "Report_Fields"
            ReDim sTemp(0, 0)
            iLoop = 0
            bTableExists = False

            Try
                ' Only an existing table that has columns gets its rows saved. A missing table
                ' makes this lookup throw, the empty Catch swallows it, and bTableExists stays
                ' False.
                If catQuataBexDatabase.Tables(sTableName).Columns.Count > 0 Then
                    bTableExists = True
                    SelectAllRecords(rsTemp, sTableName)

                    ' One row per stored record, with three columns for report, control name and
                    ' checkbox value. An empty table gives an upper bound of -1, and the restore
                    ' loop further down then runs zero times.
                    ReDim sTemp(rsTemp.RecordCount - 1, 2)

                    Do While Not rsTemp.EOF
                        ' CheckBoxValue is kept as a string here and assigned back to the Boolean
                        ' column during the restore.
                        sTemp(iLoop, 0) = CStr(rsTemp.Fields("Report").Value)
                        sTemp(iLoop, 1) = CStr(rsTemp.Fields("ControlName").Value)
                        sTemp(iLoop, 2) = CStr(rsTemp.Fields("CheckBoxValue").Value)

                        iLoop = iLoop + 1
                        rsTemp.MoveNext()
                    Loop

                    CloseRecordSet(rsTemp)
                    rsTemp = Nothing
                End If
            Catch
            End Try

            Try
                ' Unlike the two other report tables, this table is dropped only here. The
                ' swallowed exception lets creation go on when there is nothing to drop.
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception

            End Try

            ' Nine columns in the order they will appear in the new table; ColumnNumber is a
            ' Double so that layout columns such as 1.5 can be stored.
            AddRowToTableFieldsArray(iRow, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRow, "FK_ReportID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "Report", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "ColumnNumber", DataTypeEnum.adDouble, 8, False, False, False)
            AddRowToTableFieldsArray(iRow, "Sequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "ControlType", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "ControlName", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "Text", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "CheckBoxValue", DataTypeEnum.adBoolean, 2, False, False, False)
            CreateTable(catQuataBexDatabase, TableFields, sTableName)

            ' rsReportFields stays open across all the seeding calls below and is closed straight
            ' after them.
            SelectAllRecords(rsReportFields, sTableName)

            ' Arguments follow the schema's Report, ColumnNumber, Sequence, ControlType,
            ' ControlName, Text and CheckBoxValue. Within one report and one column number, the
            ' sequences run 0, 1, and so on.
            AddReportFieldsRecord("Album by Artist", 1, 0, "CheckBox", "chkAlbumArt", "Album Art", True)
            AddReportFieldsRecord("Album by Artist", 1, 1, "CheckBox", "chkPageArtist", "Page / Artist", False)
            ' Radio buttons sharing a report and column number form one group. Here
            ' optArtistSortName is True and optArtistName is False, so sort name is the default
            ' choice.
            AddReportFieldsRecord("Album by Artist", 1.5, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Album by Artist", 1.5, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Album by Artist Detailed", 1, 0, "CheckBox", "chkAlbumArt", "Album Art", True)
            AddReportFieldsRecord("Album by Artist Detailed", 1, 1, "CheckBox", "chkPageAlbum", "Page / Album", False)
            AddReportFieldsRecord("Album by Artist Detailed", 1.5, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Album by Artist Detailed", 1.5, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Album by Artist Thumbnail", 1, 0, "CheckBox", "chkPageArtist", "Page / Artist", False)
            AddReportFieldsRecord("Album by Artist Thumbnail", 1.5, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Album by Artist Thumbnail", 1.5, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Album Cover", 1.5, 0, "RadioButton", "optCDJewelCase", "CD Jewel Case", False)
            AddReportFieldsRecord("Album Cover", 1.5, 1, "RadioButton", "optCDWallet", "CD Wallet", True)
            AddReportFieldsRecord("Album Cover", 1, 0, "CheckBox", "chkPageAlbum", "Page / Album", False)
            AddReportFieldsRecord("Album Cover", 1, 1, "CheckBox", "chkTrackDetails", "Track Details", True)

            AddReportFieldsRecord("Album Value", 1, 0, "CheckBox", "chkPageArtist", "Page / Artist", False)
            AddReportFieldsRecord("Album Value", 1.5, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Album Value", 1.5, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Album with Missing Artwork", 1, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Album with Missing Artwork", 1, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Purchases by Merchant", 1, 0, "CheckBox", "chkAlbumArt", "Album Art", True)

            AddReportFieldsRecord("Purchases by Year", 1, 0, "CheckBox", "chkAlbumArt", "Album Art", True)

            ' This report's group is split across column numbers 1 and 1.5. Only
            ' optComposerDisplayName is seeded True.
            AddReportFieldsRecord("Song by Composer", 1, 0, "RadioButton", "optComposerName", "Composer Name", False)
            AddReportFieldsRecord("Song by Composer", 1, 1, "RadioButton", "optComposerDisplayName", "Composer Display Name", True)
            AddReportFieldsRecord("Song by Composer", 1.5, 0, "RadioButton", "optComposerSortName", "Composer Sort Name", False)

            AddReportFieldsRecord("Artist Media Summary", 1, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Artist Media Summary", 1, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Wishlist", 1, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Wishlist", 1, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)

            AddReportFieldsRecord("Discography", 1.5, 0, "RadioButton", "optArtistName", "Artist Name", False)
            AddReportFieldsRecord("Discography", 1.5, 1, "RadioButton", "optArtistSortName", "Artist Sort Name", True)
            AddReportFieldsRecord("Discography", 1, 0, "CheckBox", "chkPageArtist", "Page / Artist", False)

            CloseRecordSet(rsReportFields)

            ' Restore step. The saved values only overwrite the freshly seeded defaults. Saved
            ' rows whose report and control are no longer seeded are dropped, and newly seeded
            ' controls keep their defaults.
            If bTableExists = True Then
                SelectAllRecords(rsReportFields, sTableName)

                iLoop = 0

                For iLoop = 0 To UBound(sTemp, 1)
                    ' Both values sit inside single quotes in an ADO Filter expression after
                    ' passing through FormatApostrophe. An example is Report = 'Album by Artist'
                    ' and ControlName = 'chkAlbumArt'.
                    rsReportFields.Filter = "Report = '" & FormatApostrophe(sTemp(iLoop, 0).ToString) & "' and ControlName = '" & FormatApostrophe(sTemp(iLoop, 1)) & "'"

                    ' Only a single exact match is updated. For example, a saved "False" for Album
                    ' by Artist / chkAlbumArt replaces the seeded True, while a saved row with no
                    ' seeded match is ignored.
                    If rsReportFields.RecordCount = 1 Then
                        rsReportFields.Fields("CheckBoxValue").Value = sTemp(iLoop, 2)
                        rsReportFields.Update()
                    End If
                Next

                CloseRecordSet(rsReportFields)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub AddReportPageSettingsTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String
        Dim bTableExists As Boolean
        Dim sTemp(,) As String
        Dim iLoop As Short

        Try
            ' Seven slots for the seven columns defined below.
            ReDim TableFields(6)
            iRow = 0
            sTableName = "Report_PageSettings"
            bTableExists = False
            ReDim sTemp(0, 0)

            Try
                ' When the table is missing, the lookup throws and the Catch skips the read. The
                ' delete below then finds nothing to drop, and the table is created from defaults alone.
                If catQuataBexDatabase.Tables(sTableName).Columns.Count > 0 Then
                    bTableExists = True
                    SelectAllRecords(rsTemp, sTableName)

                    ' Seven string columns mirror the table's seven fields. iLoop needs no reset
                    ' because it is freshly declared at zero.
                    ReDim sTemp(rsTemp.RecordCount - 1, 6)

                    Do While Not rsTemp.EOF
                        sTemp(iLoop, 0) = CStr(rsTemp.Fields("ReportName").Value)
                        sTemp(iLoop, 1) = CStr(rsTemp.Fields("PageHeader").Value)
                        sTemp(iLoop, 2) = CStr(rsTemp.Fields("PageHeaderFirstOnly").Value)
                        sTemp(iLoop, 3) = CStr(rsTemp.Fields("PageFooter").Value)
                        sTemp(iLoop, 4) = CStr(rsTemp.Fields("PageFooterDateTime").Value)
                        sTemp(iLoop, 5) = CStr(rsTemp.Fields("PageFooterTitle").Value)
                        sTemp(iLoop, 6) = CStr(rsTemp.Fields("PageFooterPageNo").Value)

                        iLoop = iLoop + 1
                        rsTemp.MoveNext()
                    Loop

                    CloseRecordSet(rsTemp)
                    rsTemp = Nothing

                    ' Dropped here once its rows are safely copied. The second delete below then
                    ' throws and is swallowed.
                    DeleteTable(catQuataBexDatabase, sTableName)
                End If
            Catch ex As Exception
                ' Any failure while reading discards the saved values, so the table is rebuilt
                ' holding only the Default row.
                bTableExists = False
                CloseRecordSet(rsTemp)
            End Try

            Try
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception
            End Try

            ' ReportName is the only text column and is the one the restore filters on; the other
            ' six are Boolean page options.
            AddRowToTableFieldsArray(iRow, "ReportName", DataTypeEnum.adVarWChar, 50, True, False, False)
            AddRowToTableFieldsArray(iRow, "PageHeader", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "PageHeaderFirstOnly", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "PageFooter", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "PageFooterDateTime", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "PageFooterTitle", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "PageFooterPageNo", DataTypeEnum.adBoolean, 2, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, sTableName)

            SelectAllRecords(rsReportPageSettings, sTableName)

            ' Only a Default row is seeded, with every header and footer option switched on.
            AddReportPageSettingsRecord("Default", True, True, True, True, True, True)

            CloseRecordSet(rsReportPageSettings)

            ' Unlike the other report tables, every saved row comes back here, not only rows
            ' matching a seeded default.
            If bTableExists = True Then
                SelectAllRecords(rsReportPageSettings, sTableName)

                For iLoop = 0 To UBound(sTemp, 1)

                    rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(sTemp(iLoop, 0)) & "'"

                    ' A saved report with no row yet gets a new record. A saved Default row
                    ' overwrites the seeded one. For example, saved Default and Wishlist rows give
                    ' one updated row and one added row.
                    If rsReportPageSettings.RecordCount = 0 Then
                        rsReportPageSettings.AddNew()
                    End If

                    ' All six options are copied, so the restored rows match the old table
                    ' exactly, not just one column.
                    rsReportPageSettings.Fields("ReportName").Value = sTemp(iLoop, 0)
                    rsReportPageSettings.Fields("PageHeader").Value = sTemp(iLoop, 1)
                    rsReportPageSettings.Fields("PageHeaderFirstOnly").Value = sTemp(iLoop, 2)
                    rsReportPageSettings.Fields("PageFooter").Value = sTemp(iLoop, 3)
                    rsReportPageSettings.Fields("PageFooterDateTime").Value = sTemp(iLoop, 4)
                    rsReportPageSettings.Fields("PageFooterTitle").Value = sTemp(iLoop, 5)
                    rsReportPageSettings.Fields("PageFooterPageNo").Value = sTemp(iLoop, 6)
                    rsReportPageSettings.Update()
                Next

                CloseRecordSet(rsReportPageSettings)
            End If
        Catch ex As Exception
            ' Errors here go to CreateDatabaseErrorProcessing without the exception, unlike
            ' ErrorProcess(ex) used by the other report tables.
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddReportParametersTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String
        Dim sTemp(,) As String
        Dim iLoop As Short
        Dim bTableExists As Boolean

        Try
            ' Eleven slots for the eleven columns below.
            ReDim TableFields(10)
            iRow = 0
            sTableName = "Report_Parameters"
            ReDim sTemp(0, 0)
            iLoop = 0
            bTableExists = False

            Try
                If catQuataBexDatabase.Tables(sTableName).Columns.Count > 0 Then
                    bTableExists = True
                    SelectAllRecords(rsTemp, sTableName)

                    ' Only report, control name and checkbox value are saved, so the restore can
                    ' bring back nothing else.
                    ReDim sTemp(rsTemp.RecordCount - 1, 2)

                    Do While Not rsTemp.EOF
                        sTemp(iLoop, 0) = CStr(rsTemp.Fields("Report").Value)
                        sTemp(iLoop, 1) = CStr(rsTemp.Fields("ControlName").Value)
                        sTemp(iLoop, 2) = CStr(rsTemp.Fields("CheckBoxValue").Value)

                        iLoop = iLoop + 1
                        rsTemp.MoveNext()
                    Loop

                    CloseRecordSet(rsTemp)
                    rsTemp = Nothing

                    ' Dropped inside the save block, so the following delete finds nothing and its
                    ' exception is swallowed.
                    DeleteTable(catQuataBexDatabase, sTableName)
                End If
            Catch
            End Try

            Try
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(iRow, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRow, "Sequence", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "ColumnNumber", DataTypeEnum.adDouble, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "ControlType", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "ControlName", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "Text", DataTypeEnum.adVarWChar, 50, False, False, False)
            AddRowToTableFieldsArray(iRow, "CheckBoxValue", DataTypeEnum.adBoolean, 2, False, False, False)
            ' ComboBoxContents uses the long text type with the same 536870910 size as the song
            ' Lyrics and Notes columns.
            AddRowToTableFieldsArray(iRow, "ComboBoxContents", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRow, "ComboSelectionAll", DataTypeEnum.adBoolean, 2, False, False, False)
            AddRowToTableFieldsArray(iRow, "FK_ReportID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "Report", DataTypeEnum.adVarWChar, 50, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, sTableName)

            SelectAllRecords(rsReportParameters, sTableName)

            ' Every parameter is a DataGridView. Reports with two grids number them 1 and 2 in the
            ' second argument.
            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Album by Artist")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album by Artist")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Album by Artist Detailed")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album by Artist Detailed")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Album by Artist Thumbnail")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album by Artist Thumbnail")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Album Cover")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album Cover")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Album Value")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album Value")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaType", True, "Album with Missing Artwork")

            ' Artist by Artist Type and Merchant Media Summary get parameter rows here but have no
            ' rows in Report_Fields. It is the only call passing False in the eighth argument.
            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtistType", "Artist Type", False, "ArtistType", False, "Artist by Artist Type")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvMerchant", "Merchant", False, "Merchant", True, "Purchases by Merchant")
            AddReportParametersRecord(0, 2, "DataGridView", "dgvPurchaseYear", "Purchase Year", False, "PurchaseYear", True, "Purchases by Merchant")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvPurchaseYear", "Purchase Year", False, "PurchaseYear", True, "Purchases by Year")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvComposers", "Composer(s)", False, "ComposerSortName", True, "Song by Composer")

            ' Both media summary reports use MediaTypeTop8 rather than the MediaType contents used
            ' by the album reports.
            AddReportParametersRecord(0, 1, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaTypeTop8", True, "Artist Media Summary")
            AddReportParametersRecord(0, 1, "DataGridView", "dgvMediaImageKey", "Media Type", False, "MediaTypeTop8", True, "Merchant Media Summary")

            AddReportParametersRecord(0, 1, "DataGridView", "dgvArtists", "Artist(s)", False, "ArtistSortName", True, "Discography")

            CloseRecordSet(rsReportParameters)

            ' Same single-match restore as Report_Fields: only CheckBoxValue is written back, so
            ' ComboBoxContents and the other columns keep their seeded values.
            If bTableExists = True Then
                SelectAllRecords(rsReportParameters, sTableName)

                iLoop = 0

                For iLoop = 0 To UBound(sTemp, 1)
                    ' Keyed on report plus control name. Duplicate grid names within one report
                    ' would give a count above one and be skipped.
                    rsReportParameters.Filter = "Report = '" & FormatApostrophe(sTemp(iLoop, 0).ToString) & "' and ControlName = '" & FormatApostrophe(sTemp(iLoop, 1)) & "'"

                    If rsReportParameters.RecordCount = 1 Then
                        rsReportParameters.Fields("CheckBoxValue").Value = sTemp(iLoop, 2)
                        rsReportParameters.Update()
                    End If
                Next

                CloseRecordSet(rsReportParameters)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub AddSongTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String

        Try
            ' Seven slots for the seven song columns.
            ReDim TableFields(6)
            iRow = 0
            sTableName = "Song"

            Try
                ' No rows are read beforehand, so the recreated Song table always starts empty.
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(iRow, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRow, "Name", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(iRow, "Sortname", DataTypeEnum.adVarWChar, 255, False, False, False)
            AddRowToTableFieldsArray(iRow, "Instrumental", DataTypeEnum.adBoolean, 2, False, False, False)
            ' Lyrics and Notes use the long text type, while LyricSource is limited to 150
            ' characters.
            AddRowToTableFieldsArray(iRow, "Lyrics", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)
            AddRowToTableFieldsArray(iRow, "LyricSource", DataTypeEnum.adVarWChar, 150, False, False, False)
            AddRowToTableFieldsArray(iRow, "Notes", DataTypeEnum.adLongVarWChar, 536870910, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, sTableName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddSongComposerTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String

        Try
            ' Five slots for the five columns below. This table has no ID column of its own and
            ' only links songs, composers, roles and tracks.
            ReDim TableFields(4)
            iRow = 0
            sTableName = "SongComposer"

            Try
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(iRow, "FK_SongID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "FK_ComposerID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "FK_ComposerRoleID", DataTypeEnum.adInteger, 4, False, False, False)
            AddRowToTableFieldsArray(iRow, "FK_TrackID", DataTypeEnum.adInteger, 4, False, False, False)
            ' Sequence is the only column in this module whose last flag is True.
            AddRowToTableFieldsArray(iRow, "Sequence", DataTypeEnum.adInteger, 4, False, False, True)

            CreateTable(catQuataBexDatabase, TableFields, sTableName)
        Catch ex As Exception
            CreateDatabaseErrorProcessing()
        End Try
    End Sub

    Private Sub AddSortnameFormattingTable(ByVal catQuataBexDatabase As Catalog)
        Dim iRow As Integer
        Dim sTableName As String

        Try
            ' Three slots for ID, Name and Format.
            ReDim TableFields(2)
            iRow = 0
            sTableName = "SortnameFormatting"

            Try
                DeleteTable(catQuataBexDatabase, sTableName)
            Catch ex As Exception
            End Try

            AddRowToTableFieldsArray(iRow, "ID", DataTypeEnum.adInteger, 4, True, True, False)
            AddRowToTableFieldsArray(iRow, "Name", DataTypeEnum.adVarWChar, 50, False, False, False)
            ' Format holds a single character, enough for the one-letter codes seeded below.
            AddRowToTableFieldsArray(iRow, "Format", DataTypeEnum.adVarWChar, 1, False, False, False)

            CreateTable(catQuataBexDatabase, TableFields, sTableName)

            SelectAllRecords(rsSortnameFormatting, sTableName)

            ' Each formatting option is stored with a display name and its one-letter code, A, B
            ' and C in this order.
            AddSortnameFormattingRecord("xxxxx, The", "A")
            AddSortnameFormattingRecord("Surname, Forename(s)", "B")
            AddSortnameFormattingRecord("None", "C")

            CloseRecordSet(rsSortnameFormatting)
        Catch ex As Exception
            ' Failures are passed to ErrorProcess with the exception, as in the Report_Fields and
            ' Report_Parameters routines.
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Module
