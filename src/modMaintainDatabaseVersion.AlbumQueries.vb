' Seeds report, sort-name and statistics configuration rows through shared recordsets, and
' rebuilds named saved queries in an ADOX catalog. Each record helper calls AddNew, copies its
' arguments into same-named fields and calls Update, so the matching recordset must already be
' open and updatable when it is called. Each query builder first tries to delete the query by
' name, then builds the SQL text in the shared strSQl variable and passes it to CreateQuery.
' Record helpers pass failures to ErrorProcess, and query builders call
' CreateDatabaseErrorProcessing; neither rethrows, so the caller keeps running after a failed
' step.
Option Strict Off
Option Explicit On

Partial Module modMaintainDatabaseVersion
	
	'--- Add generic Reports code
	
	Public Sub AddReportPageSettingsRecord(ReportName As String, PageHeader As Boolean, PageHeaderFirstOnly As Boolean, PageFooter As Boolean, PageFooterDateTime As Boolean, PageFooterTitle As Boolean, PageFooterPageNo As Boolean)
		' If any field assignment throws, Update is skipped and this row is not saved; the
		' exception goes to ErrorProcess and is not passed back to the caller.
		Try
			rsReportPageSettings.AddNew()
			rsReportPageSettings.Fields("ReportName").Value = ReportName
			rsReportPageSettings.Fields("PageHeader").Value = PageHeader
			rsReportPageSettings.Fields("PageHeaderFirstOnly").Value = PageHeaderFirstOnly
			rsReportPageSettings.Fields("PageFooter").Value = PageFooter
			rsReportPageSettings.Fields("PageFooterDateTime").Value = PageFooterDateTime
			rsReportPageSettings.Fields("PageFooterTitle").Value = PageFooterTitle
			rsReportPageSettings.Fields("PageFooterPageNo").Value = PageFooterPageNo
			rsReportPageSettings.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	''' <summary>
	''' ColumnNumber is a Double here, while Sequence is an Integer; both are written unchanged to
	''' fields of the same names.
	''' </summary>
	Public Sub AddReportParametersRecord(Sequence As Integer, ColumnNumber As Double, ControlType As String, ControlName As String, Text As String, CheckBoxValue As Boolean,  ComboBoxContents As String, ComboSelectionAll As Boolean, Report As String)
		Try
			rsReportParameters.AddNew()
			rsReportParameters.Fields("Sequence").Value = Sequence
			rsReportParameters.Fields("ColumnNumber").Value = ColumnNumber
			rsReportParameters.Fields("ControlType").Value = ControlType
			rsReportParameters.Fields("ControlName").Value = ControlName
			rsReportParameters.Fields("Text").Value = Text
			rsReportParameters.Fields("CheckBoxValue").Value = CheckBoxValue
			rsReportParameters.Fields("ComboBoxContents").Value = ComboBoxContents
			rsReportParameters.Fields("ComboSelectionAll").Value = ComboSelectionAll
			rsReportParameters.Fields("Report").Value = Report
			rsReportParameters.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	''' <summary>
	''' Stores the same control description as AddReportParametersRecord but without the combo-box
	''' columns, using the rsReportFields recordset.
	''' </summary>
	Public Sub AddReportFieldsRecord(Report As String, ColumnNumber As Double, Sequence As Integer, ControlType As String, ControlName As String, Text As String, CheckBoxValue As Boolean)
		Try
			rsReportFields.AddNew()
			rsReportFields.Fields("Report").Value = Report
			rsReportFields.Fields("ColumnNumber").Value = ColumnNumber
			rsReportFields.Fields("Sequence").Value = Sequence
			rsReportFields.Fields("ControlType").Value = ControlType
			rsReportFields.Fields("ControlName").Value = ControlName
			rsReportFields.Fields("Text").Value = Text
			rsReportFields.Fields("CheckBoxValue").Value = CheckBoxValue
			rsReportFields.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	Private Sub AddSortnameFormattingRecord(Name As String, Format As String)
		Try
			rsSortnameFormatting.AddNew()
			rsSortnameFormatting.Fields("Name").Value = Name
			rsSortnameFormatting.Fields("Format").Value = Format
			rsSortnameFormatting.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	''' <summary>
	''' The caller supplies ID explicitly, so rows added later with AddStatisticsItemRecord can
	''' refer to this value through FK_StatisticsGroup_ID.
	''' </summary>
	Private Sub AddStatisticsGroupRecord(ID As Integer, Name As String, Sequence As Integer)
		Try
			rsStatisticsGroup.AddNew()
			rsStatisticsGroup.Fields("ID").Value = ID
			rsStatisticsGroup.Fields("Name").Value = Name
			rsStatisticsGroup.Fields("Sequence").Value = Sequence
			rsStatisticsGroup.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	''' <summary>
	''' Each statistics item holds two parallel column definitions, suffixed _Col1 and _Col2, each
	''' with a name, SQL text, recordset text and filter text. The row belongs to the group whose ID
	''' is given in FK_StatisticsGroup_ID.
	''' </summary>
	Private Sub AddStatisticsItemRecord(Sequence As Integer, Name_Col1 As String, SQL_Col1 As String, RS_Col1 As String, RS_Filter_Col1 As String, Name_Col2 As String, SQL_Col2 As String, RS_Col2 As String, RS_Filter_Col2 As String, FK_StatisticsGroup_ID As Integer)
		Try
			rsStatisticsItems.AddNew()
			rsStatisticsItems.Fields("Sequence").Value = Sequence
			rsStatisticsItems.Fields("Name_Col1").Value = Name_Col1
			rsStatisticsItems.Fields("SQL_Col1").Value = SQL_Col1
			rsStatisticsItems.Fields("RS_Col1").Value = RS_Col1
			rsStatisticsItems.Fields("RS_Filter_Col1").Value = RS_Filter_Col1
			rsStatisticsItems.Fields("Name_Col2").Value = Name_Col2
			rsStatisticsItems.Fields("SQL_Col2").Value = SQL_Col2
			rsStatisticsItems.Fields("RS_Col2").Value = RS_Col2
			rsStatisticsItems.Fields("RS_Filter_Col2").Value = RS_Filter_Col2
			rsStatisticsItems.Fields("FK_StatisticsGroup_ID").Value = FK_StatisticsGroup_ID
			rsStatisticsItems.Update()
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Saves a query returning the first-position artist of each album, with columns suffixed 1 so
	''' that they do not clash with the Seq2 and Seq3 queries when these are joined.
	''' </summary>
	Private Sub AddAlbumWithLookupDataSeq1Query(catQuataBexDatabase As ADOX.Catalog)
		Try
			Dim QueryName As String
			QueryName = "AlbumWithLookupData_Artist_Seq1"
			' Any failure from DeleteQuery is ignored, for example when the query does not exist
			' yet, so that creation still goes ahead.
			Try
				DeleteQuery(catQuataBexDatabase, QueryName)
			Catch ex As Exception
			End Try
			
			' strSQl is not declared in this method, so it is cleared before use to drop text left
			' by an earlier builder.
			strSQl = ""
			' Trim removes trailing spaces from the text built so far. Each new fragment therefore
			' has to start with a space or a comma, or its first word would fuse with the last
			' one; for example, "...INNER JOIN AlbumArtist " is trimmed and then followed by " ON
			' ...".
			strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_AlbumID"
			strSQl = Trim(strSQl) & "     , Artist.Name AS Name1"
			strSQl = Trim(strSQl) & "     , Artist.SortName AS SortName1"
			strSQl = Trim(strSQl) & "     , Artist.ID AS ArtistId1"
			strSQl = Trim(strSQl) & " FROM Artist INNER JOIN AlbumArtist "
			strSQl = Trim(strSQl) & "      ON Artist.ID=AlbumArtist.FK_ArtistID"
			strSQl = Trim(strSQl) & " WHERE AlbumArtist.Sequence = 1"
			CreateQuery(catQuataBexDatabase, strSQl, QueryName)
			
		Catch ex As Exception
			' The exception object is not passed on; only the shared handler is called.
			CreateDatabaseErrorProcessing()
		End Try
	End Sub
	
	
	''' <summary>
	''' Unlike Seq1, each name is prefixed with the role's AlternateName. Because the join to
	''' ArtistRole is an INNER JOIN, a second-position link with no matching role gives no row.
	''' </summary>
	Private Sub AddAlbumWithLookupDataSeq2Query(catQuataBexDatabase As ADOX.Catalog)
		Try
			Dim QueryName As String
			QueryName = "AlbumWithLookupData_Artist_Seq2"
			Try
				DeleteQuery(catQuataBexDatabase, QueryName)
			Catch ex As Exception
			End Try
			
			strSQl = ""
			strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_AlbumID"
			' With role text R and artist name N, Name2 is "R N". In Access, & treats Null as
			' empty text, so a Null AlternateName gives " N" with a leading space.
			strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName & ' ' & Artist.Name AS Name2"
			strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName & ' ' & artist.SortName AS SortName2"
			strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId2"
			strSQl = Trim(strSQl) & " FROM (Artist INNER JOIN AlbumArtist"
			strSQl = Trim(strSQl) & "      ON Artist.ID=AlbumArtist.FK_ArtistID) "
			strSQl = Trim(strSQl) & "      INNER JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID=ArtistRole.ID"
			strSQl = Trim(strSQl) & " WHERE AlbumArtist.Sequence = 2"
			CreateQuery(catQuataBexDatabase, strSQl, QueryName)
			
		Catch ex As Exception
			CreateDatabaseErrorProcessing()
		End Try
	End Sub
	
	''' <summary>
	''' Same shape as the Seq2 query, with the filter set to position 3 and the column names
	''' suffixed 3.
	''' </summary>
	Private Sub AddAlbumWithLookupDataSeq3Query(catQuataBexDatabase As ADOX.Catalog)
		Try
			Dim QueryName As String
			QueryName = "AlbumWithLookupData_Artist_Seq3"
			Try
				DeleteQuery(catQuataBexDatabase, QueryName)
			Catch ex As Exception
			End Try
			
			strSQl = ""
			strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_AlbumID"
			strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName & ' ' & Artist.Name AS Name3"
			strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName & ' ' & artist.SortName AS SortName3"
			strSQl = Trim(strSQl) & "      , Artist.ID AS ArtistId3"
			strSQl = Trim(strSQl) & " FROM (Artist INNER JOIN AlbumArtist"
			strSQl = Trim(strSQl) & "      ON Artist.ID=AlbumArtist.FK_ArtistID) "
			strSQl = Trim(strSQl) & "      INNER JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID=ArtistRole.ID"
			strSQl = Trim(strSQl) & " WHERE AlbumArtist.Sequence = 3"
			CreateQuery(catQuataBexDatabase, strSQl, QueryName)
			
		Catch ex As Exception
			CreateDatabaseErrorProcessing()
		End Try
	End Sub
	
	
	''' <summary>
	''' Saves the main album listing query. It returns one row per AlbumArtist link, so an album
	''' with three artists appears three times, and an album with no AlbumArtist row does not
	''' appear.
	''' </summary>
	Private Sub AddAlbumWithLookupDataQuery(catQuataBexDatabase As ADOX.Catalog)
		Try
			Dim QueryName As String
			QueryName = "AlbumWithLookupData"
			Try
				DeleteQuery(catQuataBexDatabase, QueryName)
			Catch ex As Exception
			End Try
			
			strSQl = ""
			strSQl = Trim(strSQl) & " SELECT AlbumArtist.FK_ArtistID AS ArtistID"
			strSQl = Trim(strSQl) & "      , AlbumArtist.Sequence as ArtistSequence"
			strSQl = Trim(strSQl) & "      , Artist.Name AS ArtistName"
			strSQl = Trim(strSQl) & "      , Artist.SortName AS ArtistSortName"
			strSQl = Trim(strSQl) & "      , ArtistRole.AlternateName AS ArtistRole"
			strSQl = Trim(strSQl) & "      , Album.ID"
			strSQl = Trim(strSQl) & "      , Album.ReleaseYear"
			strSQl = Trim(strSQl) & "      , Album.RereleaseYear"
			strSQl = Trim(strSQl) & "      , Album.Name"
			strSQl = Trim(strSQl) & "      , Album.CatalogueNumber"
			strSQl = Trim(strSQl) & "      , Album.Barcode"
			strSQl = Trim(strSQl) & "      , Album.Notes"
			strSQl = Trim(strSQl) & "      , Album.PictureThumbnailDirectory"
			strSQl = Trim(strSQl) & "      , Album.PictureThumbnailFileName"
			' The directory and file name are trimmed and joined as they are, with no separator
			' added, so the stored directory text decides whether a path separator appears.
			strSQl = Trim(strSQl) & "      , Trim(Album.PictureThumbnailDirectory) & Trim(Album.PictureThumbnailFileName) AS PictureThumbnail"
			strSQl = Trim(strSQl) & "      , Album.PictureDirectory"
			strSQl = Trim(strSQl) & "      , Album.PictureFileName"
			strSQl = Trim(strSQl) & "      , Trim(Album.PictureDirectory) & Trim(Album.PictureFilename) AS Picture"
			strSQl = Trim(strSQl) & "      , Album.PurchasePrice"
			strSQl = Trim(strSQl) & "      , Album.CurrentValue"
			' A price above -1 is shown with a pound sign and two decimals, so 7.5 gives "£7.50".
			' A value of -1 or less gives empty text. A Null price makes the comparison Null, so
			' IIf also returns empty text.
			strSQl = Trim(strSQl) & "      , IIf(Album.PurchasePrice>-1,Format(Album.PurchasePrice,'£0.00'),'') AS FormattedPurchasePrice"
			strSQl = Trim(strSQl) & "      , IIf(Album.CurrentValue>-1,Format(Album.CurrentValue,'£0.00'),'') AS FormattedCurrentValue"
			strSQl = Trim(strSQl) & "      , Album.PurchaseDate"
			strSQl = Trim(strSQl) & "      , Album.Live"
			strSQl = Trim(strSQl) & "      , Album.Expanded"
			strSQl = Trim(strSQl) & "      , Album.Remastered"
			strSQl = Trim(strSQl) & "      , Album.Bootleg"
			strSQl = Trim(strSQl) & "      , Album.Mono"
			strSQl = Trim(strSQl) & "      , Album.Compilation"
			strSQl = Trim(strSQl) & "      , Album.Enhanced"
			strSQl = Trim(strSQl) & "      , Album.Soundtrack"
			strSQl = Trim(strSQl) & "      , Packaging.Name AS Packaging"
			strSQl = Trim(strSQl) & "      , Genre.Name AS Genre"
			strSQl = Trim(strSQl) & "      , Media.Name AS Media"
			strSQl = Trim(strSQl) & "      , Merchant.Name AS Merchant"
			strSQl = Trim(strSQl) & "      , RecordLabel.Name AS RecordLabel"
			strSQl = Trim(strSQl) & "      , Country.Name AS Country"
			strSQl = Trim(strSQl) & "      , Album.Rating"
			' Label name and catalogue number are joined with one space between them.
			strSQl = Trim(strSQl) & "      , RecordLabel.Name & ' ' & CatalogueNumber AS LabelCatalogue"
			' These Mid calls read fixed positions, so they expect PurchaseDate text laid out as
			' dd/mm/yyyy: characters 7–10 give the year, 4–5 the month and 1–2 the day. Any other
			' layout yields wrong pieces.
			strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,7,4) AS PurchaseYear"
			strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,4,2) AS PurchaseMonth"
			strSQl = Trim(strSQl) & "      , Mid(Album.PurchaseDate,1,2) AS PurchaseDay"
			strSQl = Trim(strSQl) & "      , Album.Fk_MerchantID"
			' This uses the Picture and PictureThumbnail aliases built above. A row gets height 50
			' when either path is non-empty, and 17 otherwise.
			strSQl = Trim(strSQl) & "      , IIf(Len(Picture)>0 Or Len(PictureThumbnail)>0,50,17) AS DatagridHeight"
			strSQl = Trim(strSQl) & "      , MediaType.ID AS MediaTypeID"
			strSQl = Trim(strSQl) & "      , MediaType.Name AS ImageKey"
			' The nested RIGHT JOINs keep every Album even when its country, media, merchant,
			' packaging or record label is missing; those columns are then Null.
			strSQl = Trim(strSQl) & " FROM (((AlbumArtist "
			strSQl = Trim(strSQl) & "        LEFT JOIN Artist ON AlbumArtist.FK_ArtistID=Artist.ID) "
			strSQl = Trim(strSQl) & "       LEFT JOIN ((RecordLabel "
			strSQl = Trim(strSQl) & "       RIGHT JOIN (Packaging "
			strSQl = Trim(strSQl) & "        RIGHT JOIN (Merchant "
			strSQl = Trim(strSQl) & "         RIGHT JOIN (Media "
			strSQl = Trim(strSQl) & "          RIGHT JOIN (Country"
			strSQl = Trim(strSQl) & "           RIGHT JOIN Album ON Country.ID=Album.FK_CountryID) "
			strSQl = Trim(strSQl) & "          ON Media.ID=Album.FK_MediaID) "
			strSQl = Trim(strSQl) & "         ON Merchant.Id=Album.Fk_MerchantID) "
			strSQl = Trim(strSQl) & "        ON Packaging.ID=Album.FK_PackagingID) "
			strSQl = Trim(strSQl) & "       ON RecordLabel.ID=Album.FK_RecordLabelID) "
			' The album block is LEFT JOINed to AlbumArtist, so the artist links drive the row set
			' and album data is attached to each one.
			strSQl = Trim(strSQl) & "      LEFT JOIN Genre ON Album.Fk_GenreID=Genre.Id) ON AlbumArtist.FK_AlbumID=Album.ID) "
			strSQl = Trim(strSQl) & "      LEFT JOIN ArtistRole ON AlbumArtist.FK_ArtistRoleID=ArtistRole.ID)  "
			' MediaType is reached through Media, not Album, so an album with no media also gets
			' Null MediaTypeID and ImageKey.
			strSQl = Trim(strSQl) & "     LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID"
			CreateQuery(catQuataBexDatabase, strSQl, QueryName)
			
		Catch ex As Exception
			CreateDatabaseErrorProcessing()
		End Try
	End Sub
	
	
	
	''' <summary>
	''' Saves a query listing the artists connected to the albums named in ExportAlbumWork. The
	''' table is read each time the saved query runs, so results follow its contents at run time,
	''' not at creation.
	''' </summary>
	Private Sub AddExportArtistQuery(catQuataBexDatabase As ADOX.Catalog)
		Try
			Dim QueryName As String
			QueryName = "Export_Artist"
			Try
				DeleteQuery(catQuataBexDatabase, QueryName)
			Catch ex As Exception
			End Try
			
			strSQl = ""
			' DISTINCT applies to all Artist columns; each Artist row is tested once against the
			' two IN lists.
			strSQl = Trim(strSQl) & " SELECT DISTINCT *"
			strSQl = Trim(strSQl) & " FROM Artist"
			strSQl = Trim(strSQl) & " WHERE ID In "
			strSQl = Trim(strSQl) & " (SELECT AlbumArtist.FK_ArtistID"
			strSQl = Trim(strSQl) & "  FROM (ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
			strSQl = Trim(strSQl) & "  INNER JOIN AlbumArtist ON Album.ID = AlbumArtist.FK_AlbumID)"
			' The second list adds artists credited only on tracks of the exported albums, through
			' Track and TrackArtist, so an artist who is absent from AlbumArtist is still
			' included.
			strSQl = Trim(strSQl) & " Or ID In "
			strSQl = Trim(strSQl) & " (SELECT TrackArtist.FK_ArtistID"
			strSQl = Trim(strSQl) & "  FROM ((ExportAlbumWork INNER JOIN Album ON ExportAlbumWork.AlbumID = Album.ID)"
			strSQl = Trim(strSQl) & "  INNER JOIN Track ON Album.ID = Track.FK_AlbumID)"
			strSQl = Trim(strSQl) & "  INNER JOIN TrackArtist ON Track.Id = TrackArtist.Fk_TrackID)"
			CreateQuery(catQuataBexDatabase, strSQl, QueryName)
			
		Catch ex As Exception
			CreateDatabaseErrorProcessing()
		End Try
	End Sub
	
End Module
