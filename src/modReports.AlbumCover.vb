#Region " Option Statements "

Option Explicit On

#End Region

Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Module modReports

#Region " Reports Specific Routines "

#Region " Album Cover Report "

	''' <summary>
	''' Builds the album cover report from the saved options and returns it ready to show, or
	''' Nothing when no albums match or an error is caught.
	''' </summary>
	Public Function CreateAlbumCoverReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)

		Try

			Dim rdoReport As New crAlbumCover

			Dim rsAlbum As New Recordset

			Dim row2 As DataRow

			Dim dt2 As New DataTable

			Dim rowTemp As DataRow

			Dim blnSuppressAlbum, blnCDWallet, blnCDJewelCase, blnMultipleDiscAlbum As Boolean
			Dim blnSuppressTracks, blnNoDataFound As Boolean

			blnSuppressAlbum = False
			blnCDJewelCase = False
			blnCDWallet = False
			blnMultipleDiscAlbum = False
			blnSuppressTracks = False
			blnNoDataFound = False

			Dim lngCurrentAlbumID As String = ""

			Dim strSQL As String = ""

			Dim lngTrackCount As Integer = 0

			Dim blnGenerateMultipleDiscAlbumTitle As Boolean = False

			Dim rsAlbumDiscCount As New Recordset

			Dim strPathTemp As Object = ""
			Dim strPathTempLarge As Object = ""

			' Check for album details
			With rsReportFields
				.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' and ControlName = 'chkPageAlbum'"
				blnSuppressAlbum = CBool(.Fields("CheckBoxValue").Value)
			End With

			' Check for cd wallet/jewel case options
			With rsReportFields
				.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optCDWallet'"
				blnCDWallet = CBool(.Fields("CheckBoxValue").Value)
			End With

			With rsReportFields
				.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optCDJewelCase'"
				blnCDJewelCase = CBool(.Fields("CheckBoxValue").Value)
			End With

			With rsReportFields
				.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' and ControlName = 'chkTrackDetails'"
				blnSuppressTracks = CBool(.Fields("CheckBoxValue").Value)
			End With

			' Create album SQL to run
			rsReportFields.Filter = FilterGroupEnum.adFilterNone
			strSQL = FormatAlbumCoverSQL(intArtistID, intMediaTypeID, intAlbumID)

			' Execute SQL and sort data into correct format
			rsAlbum = FormatReportAlbumByArtistDetailedRecordset(SelectGenericSQL(strSQL))

			' Even with no data the progress list is advanced before returning Nothing.
			If rsAlbum.RecordCount = 0 Then
				DisplayNoReportDataMessgaeBox()
				frmProgressActual.moveToNextWorkListItem(0)
				Return Nothing
			End If

			' Convert recordset to datatable
			dt2 = ConvertRecordSetToDataTable(rsAlbum, True)

			rsAlbum = Nothing

			frmProgressActual.moveToNextWorkListItem(0)

			' **********************
			' Now build data table
			' **********************

			' Check whether album cover picture is present and create large and small jpeg(s) in the temp directory
			AddColumnToDataSet(dt2, "LargeImage", "adByte")

			' Add concatenated artist list field
			AddColumnToDataSet(dt2, "FullAlbumArtists", "adString")

			' Add field for artist sort field sorting/grouping
			AddColumnToDataSet(dt2, "ArtistSortField", "adString")

			' Add field for album name sort field sorting/grouping
			AddColumnToDataSet(dt2, "AlbumNameSortField", "adString")

			' Create temp picture jpegs
			strPathTemp = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"
			strPathTempLarge = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp2.jpg"
			If IO.File.Exists(strPathTemp) Then IO.File.Delete(CStr(strPathTemp))

			' This white image is the fallback that LoadCoverPicture reads when an album has no
			' usable picture file.
			imgReportWhiteLarge.Save(strPathTemp.Replace("\", IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)
			imgReportWhiteLarge.Save(strPathTempLarge.Replace("\", IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)

			Dim lngAlbumID As Integer = 0
			Dim lngAlbumCount As Integer = 0
			Dim lngDiscCount As Integer = 0
			Dim intDiscIndex As Integer = 1
			Dim strArtistList As String = ""
			Dim strArtistSortList As String = ""
			Dim strCoverArtist As String = ""

			For Each row2 In dt2.Rows

				' The plain name is copied before " (cont.)" is added, so continuation covers sort
				' next to their album.
				row2("AlbumNameSortField") = row2("AlbumName")

				' If this is a new album, then set various parameters
				If row2("ID").ToString <> lngCurrentAlbumID Then

					' Position track recordset at start of album
					rsTrack.Filter = "FK_DiscID = " & row2("DiscID")
					rsTrack.Sort = "Sequence, MultiTrackSequence"

					' Set maximum number of tracks allowed on each album cover
					lngAlbumCount = 100

					lngDiscCount = 0

					lngTrackCount = 0

					intDiscIndex = 1

					' If there are more tracks on the cd than will display on a single page, need to reduce the available track 
					' space on the album cover
					If rsTrack.RecordCount > clsReferenceData.ReportAlbumCoverMaxTracksPerCover Then

						' Loop thru album tracks to see how many detail lines remain when allowing for multi-track lines
						Do While rsTrack.EOF = False

							' If there is no multi-track record on this line, then increment max track size (available lines)
							If lngTrackCount < clsReferenceData.ReportAlbumCoverMaxTracksPerCover And rsTrack.Fields("MultiTrackSequence").Value = 0 Then
								' Tracks the last plain line within the limit, so a cover never
								' ends partway into a multi-track group.
								lngAlbumCount = lngTrackCount + 1
							End If

							' If this is the last remaining line, check whether it's a multi-track line and reduce the number of tracks if so
							If lngTrackCount = clsReferenceData.ReportAlbumCoverMaxTracksPerCover Then
								If rsTrack.Fields("MultiTrackSequence").Value > 0 Then
									lngAlbumCount -= 1
								Else
									lngAlbumCount = clsReferenceData.ReportAlbumCoverMaxTracksPerCover
								End If
							End If

							rsTrack.MoveNext()
							lngTrackCount += 1
						Loop
					End If

					' The ID is saved before the prefix and suffix below change it. The next row
					' is therefore compared with an unmodified ID.
					lngCurrentAlbumID = row2("ID").ToString

				End If

				' Increment album track count
				lngDiscCount += 1

				' If there are more tracks left than will fit on the album cover, then split the cover & tracks into 2
				If lngDiscCount > lngAlbumCount Then

					' Rows past the per-cover limit get a letter on their ID, so they group as a
					' separate cover. With a limit of 30, rows 31 to 60 get "a" and rows 61 to 90
					' get "b".
					row2("ID") = row2("Id") + Mid("abcdefghijklmnopqrstuvwxyz", intDiscIndex, 1)
					row2("AlbumName") += " (cont.)"

					' Insert the appropriate letter in sequence to the disc sequence field to ensure the tracks are output in the correct order
					If lngDiscCount Mod lngAlbumCount = 0 Then
						intDiscIndex += 1
					End If

				End If

				' Artist and disc lookups rerun only when AlbumID changes from the previous row.
				' Consecutive rows of one album reuse them.
				If row2("AlbumID") <> lngAlbumID Then

					' Get list of artists for album
					strArtistList = FormatAlbumArtist(CInt(row2("AlbumID")), "Name")
					strArtistSortList = FormatAlbumArtist(CInt(row2("AlbumID")), "SortName")

					' Check if album has more than one disc
					rsDisc.Filter = "FK_AlbumId = " & row2("AlbumId")

					If rsDisc.RecordCount > 1 Then
						blnMultipleDiscAlbum = True
					Else
						blnMultipleDiscAlbum = False
					End If

					lngAlbumID = CInt(row2("AlbumID"))

				End If

				If blnMultipleDiscAlbum = True Then
				Else
					' Single-disc albums print no disc name.
					row2("DiscName") = ""
				End If

				' Sort for all record types
				row2("Id") = strArtistSortList & row2("ID")

				' Set artist list columns
				row2("FullAlbumArtists") = Trim(strArtistList)
				row2("ArtistSortField") = Trim(strArtistSortList)

				' Set track artist (if not the same as album/compilation artist)
				strCoverArtist = getTrackArtistsToDisplay(strArtistList, CStr(row2("ArtistName")))
				' Text is appended only for a non-empty result, giving for example "Track
				' (Guest)".
				If Len(strCoverArtist) > 0 Then
					row2("TrackName") = row2("TrackName").ToString & " (" & strCoverArtist & ")"
				End If

			Next

			Dim rows As DataRow()

			' Select fields, putting appropriate filed first
			rows = dt2.Select(Nothing, "ArtistSortField, ReleaseYear, RereleaseYear, AlbumNameSortField, AlbumID, DiscSequence, TrackSequence, MultiTrackSequence, ArtistSequence")

			Dim dt As New DataTable

			' Clone copies only the schema. The rows are imported in the sorted order so the
			' report receives them already ordered.
			dt = dt2.Clone
			For Each rowTemp In rows
				dt.ImportRow(rowTemp)
			Next
			rows = Nothing

			' Loop through final datatable in sort order
			lngCurrentAlbumID = ""
			For Each rowTemp In dt.Rows

				If rowTemp("ID").ToString <> lngCurrentAlbumID Then

					' Pictures are loaded only on the first row of each cover ID, including each
					' "(cont.)" cover.
					LoadCoverPicture(rowTemp, CStr(strPathTemp))
					LoadLargeCoverPicture(rowTemp, CStr(strPathTempLarge), blnSuppressTracks)

					lngCurrentAlbumID = rowTemp("ID").ToString

				End If

			Next

			' Delete thumbnail temp file
			If IO.File.Exists(CStr(strPathTemp)) Then IO.File.Delete(CStr(strPathTemp))

			frmProgressActual.moveToNextWorkListItem(0)

			' **********************
			' Set report objects
			' **********************

			Dim rectCover As LineObject
			Dim rectCoverBottomDash As LineObject
			Dim rectCoverLeftDash As LineObject
			Dim rectCoverRightDash As LineObject
			Dim imgCoverLarge As BlobFieldObject
			Dim fldText As FieldObject

			Dim lngWidth As Integer = 0
			Dim lngHeight As Integer = 0

			' Set page width to allow for presence/absence of borders
			If blnCDJewelCase = True Then
				' The jewel case uses a fixed square size. Only the cut lines and the large
				' picture use lngWidth and lngHeight. The text fields below always follow
				' ReportAlbumCoverWidth.
				lngWidth = 6850
				lngHeight = 6850
			Else
				lngWidth = clsReferenceData.ReportAlbumCoverWidth
				lngHeight = clsReferenceData.ReportAlbumCoverHeight
			End If

			' Define top border rectangle
			rectCover = DirectCast(rdoReport.Cover.ReportObjects("lneDashTop"), LineObject)
			rectCover.Left = 240
			' Right is collapsed onto Left before the line is extended, so the line stays
			' horizontal at Top.
			rectCover.Right = rectCover.Left
			rectCover.Top = 120
			rectCover.Bottom = rectCover.Top
			rectCover.Right = rectCover.Left + lngWidth
			rectCover.LineStyle = LineStyle.DotLine


			' Define bottom border rectangle
			rectCoverBottomDash = DirectCast(rdoReport.Cover.ReportObjects("lneDashBottom"), LineObject)
			rectCoverBottomDash.Left = rectCover.Left
			rectCoverBottomDash.Right = rectCoverBottomDash.Left
			' With a top of 120 and a height of 6850, the bottom line sits at 6970.
			rectCoverBottomDash.Top = rectCover.Top + lngHeight
			rectCoverBottomDash.Bottom = rectCoverBottomDash.Top
			rectCoverBottomDash.Right = rectCover.Right
			rectCoverBottomDash.LineStyle = LineStyle.DotLine

			' Define left border rectangle
			rectCoverLeftDash = DirectCast(rdoReport.Cover.ReportObjects("lneDashLeft"), LineObject)
			rectCoverLeftDash.Top = rectCover.Top
			rectCoverLeftDash.Bottom = rectCoverLeftDash.Top
			rectCoverLeftDash.Left = rectCover.Left
			rectCoverLeftDash.Right = rectCoverLeftDash.Left
			rectCoverLeftDash.Bottom = rectCoverBottomDash.Top
			rectCoverLeftDash.LineStyle = LineStyle.DotLine

			' Define right border rectangle
			rectCoverRightDash = DirectCast(rdoReport.Cover.ReportObjects("lneDashRight"), LineObject)
			rectCoverRightDash.Top = rectCover.Top
			rectCoverRightDash.Bottom = rectCoverRightDash.Top
			rectCoverRightDash.Left = rectCover.Right
			rectCoverRightDash.Right = rectCoverRightDash.Left
			rectCoverRightDash.Bottom = rectCoverBottomDash.Top
			rectCoverRightDash.LineStyle = LineStyle.DotLine

			' Define large jewel case cover picture object
			imgCoverLarge = DirectCast(rdoReport.Cover.ReportObjects("imgCoverLarge"), BlobFieldObject)
			' The picture is inset 10 on every side, so it is 20 smaller than the cut-line box in
			' each direction.
			imgCoverLarge.Left = rectCover.Left + 10
			imgCoverLarge.Top = rectCover.Top + 10
			imgCoverLarge.Width = lngWidth - 20
			imgCoverLarge.Height = lngHeight - 20

			' *************************************************************************************************************
			' Also need to set the global width of the album cover on the report to match the overall cover width
			' *************************************************************************************************************

			Dim lngFieldWidth As Integer = clsReferenceData.ReportAlbumCoverWidth - 1530

			' Provide space for album cover (slightly less than of total width)
			fldText = DirectCast(rdoReport.Cover.ReportObjects("FullAlbumArtists"), FieldObject)
			fldText.Width = lngFieldWidth

			fldText = DirectCast(rdoReport.Cover.ReportObjects("AlbumName"), FieldObject)
			fldText.Width = lngFieldWidth

			fldText = DirectCast(rdoReport.Cover.ReportObjects("ReleaseYear"), FieldObject)
			fldText.Width = lngFieldWidth

			fldText = DirectCast(rdoReport.Cover.ReportObjects("DiscName"), FieldObject)
			fldText.Width = lngFieldWidth

			' Track names year extends up to margin to cater for long track names
			fldText = DirectCast(rdoReport.Cover.ReportObjects("TrackName"), FieldObject)
			fldText.Width = clsReferenceData.ReportAlbumCoverWidth - 1585

			' Reposition track duration fields, making allowance for any borders
			fldText = DirectCast(rdoReport.Cover.ReportObjects("LengthMinutes"), FieldObject)
			' The minutes, colon and seconds sit 610, 385 and 310 in from the cover width, so they
			' line up against the right edge.
			fldText.Left = clsReferenceData.ReportAlbumCoverWidth - 610

			fldText = DirectCast(rdoReport.Cover.ReportObjects("LengthColon"), FieldObject)
			fldText.Left = clsReferenceData.ReportAlbumCoverWidth - 385

			fldText = DirectCast(rdoReport.Cover.ReportObjects("LengthSecs"), FieldObject)
			fldText.Left = clsReferenceData.ReportAlbumCoverWidth - 310

			' A checked box keeps the album and track sections. Unchecked hides both.
			If blnSuppressTracks = True Then

			Else

				rdoReport.AlbumDetails.SectionFormat.EnableSuppress = True
				rdoReport.TrackDetails.SectionFormat.EnableSuppress = True

			End If

			' *************************************************************************************************************
			' Apply the relevant page settings from the Table data
			' *************************************************************************************************************

			rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
			' Reports without their own settings row use the 'Default' row.
			If rsReportPageSettings.RecordCount = 0 Then
				rsReportPageSettings.Filter = "ReportName = 'Default'"
			End If

			' Apply relevant page settings
			If rsReportPageSettings.Fields("PageHeader").Value = False Then
				rdoReport.PageHeader.SectionFormat.EnableSuppress = True
				rdoReport.ReportHeader.SectionFormat.EnableSuppress = True
			Else
				' With first-only set, the report header shows once and the page header is hidden.
				' Otherwise the page header repeats and the report header is hidden.
				rdoReport.PageHeader.SectionFormat.EnableSuppress = CBool(rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
				rdoReport.ReportHeader.SectionFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
			End If

			rdoReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageFooterDateTime").Value)
			rdoReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageFooterDateTime").Value)
			rdoReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageFooterPageNo").Value)
			rdoReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageFooterTitle").Value)
			rdoReport.PageFooter.SectionFormat.EnableSuppress = CBool(Not rsReportPageSettings.Fields("PageFooter").Value)

			' If there is no title line or first page only, then adjust top margin and font charcter spacing
			If (rsReportPageSettings.Fields("PageHeader").Value = False _
			Or (rsReportPageSettings.Fields("PageHeader").Value = True And rsReportPageSettings.Fields("PageHeaderFirstOnly").Value = True)) _
			And rsReportPageSettings.Fields("PageFooter").Value = False Then
				' Without a repeating header or a footer, the cover gains half the footer height.
				' A 600 footer adds 300.
				rdoReport.Cover.Height = CInt(rdoReport.Cover.Height + (rdoReport.PageFooter.Height / 2))
			End If

			' Set option to start a new page after each album if the relevant checkbox is selected
			rdoReport.GroupAlbumDetailsFooter.SectionFormat.EnableNewPageAfter = blnSuppressAlbum

			' Return the special page settings to all records
			rsReportPageSettings.Filter = FilterGroupEnum.adFilterNone

			' *************************************************************************************************************
			' *************************************************************************************************************

			rdoReport.SetDataSource(dt)

			frmProgressActual.moveToNextWorkListItem(0)

			dt2 = Nothing
			dt = Nothing

			frmProgressActual = Nothing

			fldText = Nothing
			imgCoverLarge = Nothing
			rectCover = Nothing
			rectCoverBottomDash = Nothing
			rectCoverLeftDash = Nothing
			rectCoverRightDash = Nothing

			rsAlbumDiscCount = Nothing

			Return rdoReport

		Catch ex As Exception
			CrystalReportError(ex)
			Return Nothing
		End Try

	End Function

	''' <summary>
	''' Puts one cover picture into row("Image"). The order of preference is DiscPicture, then
	''' PictureThumbnail, then Picture, then the file at strPath.
	''' </summary>
	Private Sub LoadCoverPicture(ByVal row As DataRow, ByVal strPath As String)

		Dim blnImportDefault As Boolean = False
		Dim strFileStreamPath As String = ""
		Dim fstream As System.IO.FileStream = Nothing
		Dim br As System.IO.BinaryReader = Nothing
		Dim Imagedata() As Byte

		' Only the first non-empty column is tried. If its file is missing, the default is used
		' without checking the later columns.
		If Len(row("DiscPicture").ToString) > 0 Then

			If IO.File.Exists(row("DiscPicture").ToString) Then

				strFileStreamPath = row("DiscPicture").ToString
				' The file is opened read-only with read sharing, so other readers are not
				' blocked.
				fstream = New System.IO.FileStream(strFileStreamPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read)

				blnImportDefault = False

			Else
				blnImportDefault = True
			End If

		ElseIf Len(row("PictureThumbnail").ToString) > 0 Then

			If IO.File.Exists(row("PictureThumbnail").ToString) Then

				strFileStreamPath = row("PictureThumbnail").ToString
				fstream = New System.IO.FileStream(strFileStreamPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read)

				blnImportDefault = False

			Else
				blnImportDefault = True
			End If

		ElseIf Len(row("Picture").ToString) > 0 Then

			If IO.File.Exists(row("Picture").ToString) Then

				strFileStreamPath = row("Picture").ToString
				fstream = New System.IO.FileStream(strFileStreamPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read)

				blnImportDefault = False

			Else
				blnImportDefault = True
			End If

		Else
			blnImportDefault = True
		End If

		If blnImportDefault Then
			strFileStreamPath = strPath
			fstream = New System.IO.FileStream(strFileStreamPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.Read)
		End If

		' Load thumbnail into byte array
		br = New System.IO.BinaryReader(fstream)
		ReDim Imagedata(CInt(fstream.Length))
		' The whole file is read into the row, whatever its size.
		Imagedata = br.ReadBytes(Convert.ToInt32(fstream.Length))

		' Load byte array into datatable
		row("Image") = Imagedata

		br.Close()
		fstream.Close()

		br = Nothing
		fstream = Nothing
		Imagedata = Nothing

		row = Nothing

	End Sub

#End Region

#End Region

End Module
