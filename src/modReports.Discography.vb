' Builds the discography report and the album SQL used by other reports, and counts rows for
' statistics. CreateDiscographyReport reads display options from rsReportFields, loads and
' reshapes discography rows into a DataTable, embeds a rating image per row, and applies page
' layout flags from rsReportPageSettings before returning the report object. The statistics
' helpers count rows either from a SQL result's first field or from a named shared recordset under
' a temporary filter, which they clear afterwards. The Format*SQL functions assemble SELECT text
' from artist and media type ID arrays and return an empty string on any exception.
Imports System.IO
Imports QuataBex.modDataAccess
Imports ADODB.FilterGroupEnum
Imports ADODB



Partial Module modReports
    

    ''' <summary>
    ''' Returns the populated crDiscography report, or Nothing when there is no data or an exception
    ''' occurs (after CrystalReportError reports it). frmProgressActual is advanced once after
    ''' loading, once after the data source is set and once after layout, so a caller sees three
    ''' steps on success but only one when the data is empty.
    ''' </summary>
    Function CreateDiscographyReport(ByVal imgReportWhiteLarge As System.Drawing.Image, _
                                       ByVal imgRatings As Dictionary(Of String, System.Drawing.Image), _
                                       ByVal frmProgressActual As frmProgress) As Object
        Try

            Dim blnAddArtist As Boolean = False
            Dim blnAddArtistSortName As Boolean = False
            Dim blnPageBreakArtist As Boolean = False

            Dim rpt As New crDiscography
            Dim sqlString As String = ""
            Dim rsTemp As New ADODB.Recordset
            Dim dt As New System.Data.DataTable

            Dim imgRateTemp As System.Drawing.Image

            Dim strFilename As String = ""

            Dim rstrFis As System.IO.FileStream = Nothing
            Dim rbr As System.IO.BinaryReader = Nothing

            'Get criteria on what fields to display name Y/N   ============================================================================
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' " & _
                                                   "and ControlName = 'optArtistName'"
            ' Each setting is read from whichever row the filter leaves current, so exactly one
            ' matching row per report and control name is expected. The filter on rsReportFields
            ' is left in place after the last read.
            blnAddArtist = CBool(rsReportFields.Fields("CheckBoxValue").Value)
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' " & _
                                                   "and ControlName = 'optArtistSortName'"
            blnAddArtistSortName = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' " & _
                                                   "and ControlName = 'chkPageArtist'"
            blnPageBreakArtist = CBool(rsReportFields.Fields("CheckBoxValue").Value)
            'Get criteria on what fields to display name Y/N   ============================================================================

            sqlString = FormatDiscographySQL(intArtistID)
            Dim rs As ADODB.Recordset = SelectGenericSQL(sqlString)

            ' The raw discography rows are reshaped before the empty check, so RecordCount here
            ' counts the reshaped rows, not the query's rows.
            rsTemp = FormatDiscographyArtistsOnRecordset(rs)
            If rsTemp.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If
            dt = ConvertRecordSetToDataTable(rsTemp, False)
            frmProgressActual.moveToNextWorkListItem(0)

            rsTemp = Nothing

            ' The four derived columns must exist before the loop below writes to them;
            ' RatingImage holds the raw bitmap bytes the report renders.
            AddColumnToDataSet(dt, "Artists", "adString")
            AddColumnToDataSet(dt, "Category", "adString")
            AddColumnToDataSet(dt, "RatingImage", "adByte")
            AddColumnToDataSet(dt, "LiveText", "adString")

            Dim row As DataRow = Nothing
            ' One temporary file is reused for every row: each row's image overwrites it and it is
            ' deleted once after the loop.
            strFilename = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.bmp"
            For Each row In dt.Rows
                ' When both options are set, the sort name wins because it is assigned second;
                ' when neither is set, Artists is left empty.
                If blnAddArtist Then
                    row.Item("Artists") = row.Item("ArtistName")
                End If
                If blnAddArtistSortName Then
                    row.Item("Artists") = row.Item("ArtistSortName")
                End If
                ' Category drops the first three characters of the group text, so a value such as
                ' "01 Albums" becomes "Albums"; values shorter than four characters give an empty
                ' string.
                row.Item("Category") = Mid(CStr(row.Item("DiscographyGroup")), 4)

                Try
                    ' Images are keyed as "Report" plus the rating, so a rating of 3 looks up
                    ' "Report3". A missing key throws, and the empty Catch below then leaves that
                    ' row's RatingImage unset while the loop continues.
                    imgRateTemp = imgRatings.Item("Report" & row.Item("Rating"))
                    imgRateTemp.Save(strFilename.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Bmp)

                    If File.Exists(strFilename) Then
                        rstrFis = New FileStream(strFilename, FileMode.Open, FileAccess.Read, FileShare.Read)
                        rbr = New BinaryReader(rstrFis)
                        ' The file is reopened and read in full so the bitmap encoding on disk,
                        ' not the in-memory Image, is what gets stored in the row.
                        Dim barrPicture(CInt(rstrFis.Length)) As Byte
                        barrPicture = rbr.ReadBytes(Convert.ToInt32(rstrFis.Length))
                        row.Item("RatingImage") = barrPicture
                        rbr.Close()
                        rstrFis.Close()
                    End If

                Catch ex As Exception

                End Try
            Next
            If File.Exists(strFilename) Then
                File.Delete(strFilename)
            End If
            rpt.SetDataSource(dt)
            frmProgressActual.moveToNextWorkListItem(0)

            ' Page settings come from the row named after the selected report, falling back to the
            ' row named 'Default' when the report has none.
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            ' With page headers off, both the page header and report header are hidden. Otherwise
            ' PageHeaderFirstOnly picks exactly one: true shows only the report header, which
            ' prints once at the start, and false shows the page header on every page instead.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                rpt.PageHeader.SectionFormat.EnableSuppress = True
                rpt.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                rpt.PageHeader.SectionFormat.EnableSuppress = CBool(rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
                rpt.ReportHeader.SectionFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
            End If
            rpt.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageFooterDateTime").Value)
            rpt.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageFooterDateTime").Value)
            rpt.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageFooterPageNo").Value)
            rpt.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageFooterTitle").Value)
            rpt.PageFooter.SectionFormat.EnableSuppress = Not (rsReportPageSettings.Fields("PageFooter").Value)
            ' A page break after each artist's detail footer starts every artist on a new page
            ' when chkPageArtist was ticked.
            rpt.GroupArtistDetailsFooter.SectionFormat.EnableNewPageAfter = blnPageBreakArtist
            ' Clearing the filter leaves the shared settings recordset showing all rows for the
            ' next report.
            rsReportPageSettings.Filter = adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)
            dt = Nothing

            Return rpt
        Catch ex As Exception
            CrystalReportError(ex)
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' A non-empty sql takes precedence; rsName is used only when sql is empty, and with both empty
    ''' the count stays 0. The string comparison with "" acts as a non-empty test.
    ''' </summary>
    Private Function StatisticsCount(ByVal sql As String, ByVal rsName As String, ByVal rsFilter As String) As Integer
        Dim count As Integer = 0

        Try
            If sql > "" Then
                count = StatisticsSQL(sql)
            ElseIf rsName > "" Then
                count = StatisticsRecordSet(rsName, rsFilter)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return count

    End Function

    ''' <summary>
    ''' Expects a query whose first field of the first row is the count, e.g. a SELECT COUNT(*). No
    ''' rows gives 0, and a non-numeric first field raises an error that is reported while 0 is
    ''' returned.
    ''' </summary>
    Private Function StatisticsSQL(ByVal sql As String) As Integer
        Dim count As Integer = 0

        Try
            ' rsTemp is not declared in this method, so this assigns and then clears a recordset
            ' held at module scope rather than a local.
            rsTemp = SelectGenericSQL(sql)
            If rsTemp.RecordCount > 0 Then
                count = CInt(rsTemp.Fields(0).Value)
            End If
            rsTemp = Nothing

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return count

    End Function

    ''' <summary>
    ''' Maps a recordset name to the matching shared recordset; a name not listed here matches no
    ''' case and returns 0 without an error.
    ''' </summary>
    Private Function StatisticsRecordSet(ByVal rsName As String, ByVal rsFilter As String) As Integer
        Dim count As Integer = 0

        Try
            Select Case rsName
                Case "rsAlbum"
                    count = StatisticsRecordSetFilter(rsAlbum, rsFilter)
                Case "rsArtist"
                    count = StatisticsRecordSetFilter(rsArtist, rsFilter)
                Case "rsArtistRole"
                    count = StatisticsRecordSetFilter(rsArtistRole, rsFilter)
                Case "rsArtistType"
                    count = StatisticsRecordSetFilter(rsArtistType, rsFilter)
                Case "rsComposer"
                    count = StatisticsRecordSetFilter(rsComposer, rsFilter)
                Case "rsComposerRole"
                    count = StatisticsRecordSetFilter(rsComposerRole, rsFilter)
                Case "rsCountry"
                    count = StatisticsRecordSetFilter(rsCountry, rsFilter)
                Case "rsDisc"
                    count = StatisticsRecordSetFilter(rsDisc, rsFilter)
                Case "rsDiscography"
                    count = StatisticsRecordSetFilter(rsDiscography, rsFilter)
                Case "rsDiscographyGroup"
                    count = StatisticsRecordSetFilter(rsDiscographyGroup, rsFilter)
                Case "rsFormat"
                    count = StatisticsRecordSetFilter(rsFormat, rsFilter)
                Case "rsGenre"
                    count = StatisticsRecordSetFilter(rsGenre, rsFilter)
                Case "rsMedia"
                    count = StatisticsRecordSetFilter(rsMedia, rsFilter)
                Case "rsMediaType"
                    count = StatisticsRecordSetFilter(rsMediaType, rsFilter)
                Case "rsMerchant"
                    count = StatisticsRecordSetFilter(rsMerchant, rsFilter)
                Case "rsPackaging"
                    count = StatisticsRecordSetFilter(rsPackaging, rsFilter)
                Case "rsRecordLabel"
                    count = StatisticsRecordSetFilter(rsRecordLabel, rsFilter)
                Case "rsSong"
                    count = StatisticsRecordSetFilter(rsSong, rsFilter)
                Case "rsTrack"
                    count = StatisticsRecordSetFilter(rsTrack, rsFilter)
                Case "rsWishlist"
                    count = StatisticsRecordSetFilter(rsWishlist, rsFilter)
            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return count

    End Function
    ''' <summary>
    ''' Counts rows under rsFilter, or all rows when the filter is empty, then always resets the
    ''' filter so the shared recordset is left unfiltered for other code.
    ''' </summary>
    Private Function StatisticsRecordSetFilter(ByRef rs As ADODB.Recordset, ByVal rsFilter As String) As Integer
        Dim count As Integer = 0

        Try
            If rsFilter > "" Then
                rs.Filter = rsFilter
            Else
                rs.Filter = adFilterNone
            End If
            count = rs.RecordCount
            rs.Filter = adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return count

    End Function

    ''' <summary>
    ''' Artist IDs of 0 or below are skipped. The artist condition becomes a subquery on
    ''' AlbumArtist, and strWhere switches to " and " so the media type condition joins it rather
    ''' than opening a second WHERE. For artists {5, 0, 7} and media type {2} the result is "SELECT
    ''' * FROM AlbumWithLookupData WHERE (((ID) In (SELECT FK_AlbumID FROM AlbumArtist Where
    ''' (FK_ArtistID = 5 or FK_ArtistID = 7)))) and (MediaTypeID = 2) ORDER BY ...".
    ''' </summary>
    Private Function FormatAlbumByArtistSQL(ByVal arrArtistID() As Integer, _
                                         ByVal arrMediaTypeID() As Integer) As String

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================
        Dim strSQL As String
        Dim i As Short
        Dim strArtistCriteria As String
        Dim strMediaTypeCriteria As String
        Dim strOr As String
        Dim strWhere As String

        Try

        
            strSQL = ""
            strArtistCriteria = ""
            strMediaTypeCriteria = ""
            strWhere = " Where "
            strOr = ""

            i = 0
            strSQL = "SELECT * FROM AlbumWithLookupData "

            For i = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(i) > 0 Then
                    ' Trim removes the leading space of the first criterion, so the text joined
                    ' with " or" stays single-spaced.
                    strArtistCriteria = Trim(strArtistCriteria) & _
                                         strOr & _
                                         " FK_ArtistID = " & arrArtistID(i)
                    strOr = " or"
                End If
            Next i


            If Len(strArtistCriteria) > 0 Then
                strSQL = Trim(strSQL) & " WHERE (((ID) In (SELECT FK_AlbumID FROM AlbumArtist " & strWhere & " (" & strArtistCriteria & ")))) "
                strWhere = " and "
            End If

            strOr = ""

            ' With two or more media types every ID is OR-ed in, -1 included. A single element of
            ' -1 means no media type filter, and an empty array fails at index 0, so an empty
            ' string is returned.
            If arrMediaTypeID.Length > 1 Then
                For i = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 " MediaTypeID = " & arrMediaTypeID(i)
                    strOr = " or"
                Next i
            Else
                If arrMediaTypeID(0) <> -1 Then 'Analogue/Digital
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                     strOr & _
                                     " MediaTypeID = " & arrMediaTypeID(0)
                End If
            End If
            If Len(strMediaTypeCriteria) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMediaTypeCriteria & ") "
            End If
            strSQL = Trim(strSQL) & "  ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name, ArtistSequence"
            Return strSQL

        Catch ex As Exception
            FormatAlbumByArtistSQL = ""
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' The base text already ends in WHERE, so every branch must add a condition. An album matches
    ''' when either its thumbnail or its full picture filename is empty. Results are sorted by
    ''' artist rather than by release year.
    ''' </summary>
    Private Function FormatAlbumWithMissingArtworkSQL(ByVal arrMediaTypeID() As Integer) As String

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================
        Dim strSQL As String
        Dim i As Short
        Dim strArtistCriteria As String
        Dim strMediaTypeCriteria As String
        Dim strOr As String
        Dim strWhere As String

        Try

            strSQL = ""
            strArtistCriteria = ""
            strMediaTypeCriteria = ""
            strWhere = " Where "
            strOr = ""

            i = 0
            strSQL = "SELECT * FROM AlbumWithLookupData WHERE"

            strOr = ""

            If arrMediaTypeID.Length > 1 Then
                For i = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 "(LEN(PictureThumbnailFilename) = 0 AND MediaTypeID = " & arrMediaTypeID(i) & ") OR (LEN(PictureFilename) = 0 AND MediaTypeID = " & arrMediaTypeID(i) & ")"
                    strOr = " or"
                Next i
            Else
                ' In this single-element branch i is still 0, so arrMediaTypeID(i) reads the same
                ' element as arrMediaTypeID(0).
                If arrMediaTypeID(0) <> -1 Then
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 "(LEN(PictureThumbnailFilename) = 0 AND MediaTypeID = " & arrMediaTypeID(i) & ") OR (LEN(PictureFilename) = 0 AND MediaTypeID = " & arrMediaTypeID(i) & ")"
                Else
                    ' A single -1 drops the media type test and matches every album missing either
                    ' picture.
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 "(LEN(PictureThumbnailFilename) = 0 OR LEN(PictureFilename) = 0)"
                End If
            End If
            If Len(strMediaTypeCriteria) > 0 Then
                strSQL = Trim(strSQL) & " (" & strMediaTypeCriteria & ") "
            End If
            strSQL = Trim(strSQL) & "  ORDER BY ArtistSortName, ArtistSequence, Album.Name, Album.ReleaseYear, Album.RereleaseYear"
            Return strSQL

        Catch ex As Exception
            FormatAlbumWithMissingArtworkSQL = ""
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Builds the same query shape as FormatAlbumByArtistSQL: artist IDs of 0 or below are skipped,
    ''' a single -1 media type adds no media condition, and the rows are ordered by release year,
    ''' rerelease year, name and artist sequence.
    ''' </summary>
    Private Function FormatAlbumByArtistThumbnailSQL(ByVal arrArtistID() As Integer, _
                                     ByVal arrMediaTypeID() As Integer) As String

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================
        Dim strSQL As String
        Dim i As Short
        Dim strArtistCriteria As String
        Dim strMediaTypeCriteria As String
        Dim strOr As String
        Dim strWhere As String

        Try

      
            strSQL = ""
            strArtistCriteria = ""
            strMediaTypeCriteria = ""
            strWhere = " Where "
            strOr = ""

            i = 0
            strSQL = "SELECT * FROM AlbumWithLookupData "

            For i = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(i) > 0 Then
                    strArtistCriteria = Trim(strArtistCriteria) & _
                                         strOr & _
                                         " FK_ArtistID = " & arrArtistID(i)
                    strOr = " or"
                End If
            Next i


            If Len(strArtistCriteria) > 0 Then
                ' strWhere becomes " and " only when an artist condition was written; otherwise
                ' the media type condition below opens the WHERE clause itself.
                strSQL = Trim(strSQL) & " WHERE (((ID) In (SELECT FK_AlbumID FROM AlbumArtist " & strWhere & " (" & strArtistCriteria & ")))) "
                strWhere = " and "
            End If

            strOr = ""

            If arrMediaTypeID.Length > 1 Then
                For i = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 " MediaTypeId = " & arrMediaTypeID(i)
                    strOr = " or"

                Next i
            Else
                If arrMediaTypeID(0) <> -1 Then 'Analogue/Digital
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                     strOr & _
                                     " MediaTypeID = " & arrMediaTypeID(0)
                End If
            End If
            If Len(strMediaTypeCriteria) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMediaTypeCriteria & ") "
            End If
            strSQL = Trim(strSQL) & "  ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name, ArtistSequence"
            Return strSQL

        Catch ex As Exception
            FormatAlbumByArtistThumbnailSQL = ""
            ErrorProcess(ex)
        End Try

    End Function
    ''' <summary>
    ''' Queries the detailed report view, which keys albums on AlbumID rather than ID. Conditions
    ''' are added in a fixed order (artists, media types, then an optional single album), and each
    ''' one that is written switches strWhere to " and " so the next attaches correctly. Rows are
    ''' ordered by disc, track and artist sequence within each album.
    ''' </summary>
    Private Function FormatAlbumByArtistDetailedSQL(ByVal arrArtistID() As Integer, _
                                        ByVal arrMediaTypeID() As Integer, _
                                        ByVal intAlbumID As Integer) As String

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================

        'ALBUM /ALBUM ASSET MERCHANT GROUP=========================================================================
        Dim strSQL As String
        Dim i As Short
        Dim strArtistCriteria As String
        Dim strMediaTypeCriteria As String
        Dim strOr As String
        Dim strWhere As String

        Try

            strSQL = ""
            strArtistCriteria = ""
            strMediaTypeCriteria = ""
            strWhere = " Where "
            strOr = ""

            i = 0
            strSQL = "SELECT * FROM Report_AlbumByArtistDetailed "

            For i = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(i) > 0 Then
                    strArtistCriteria = Trim(strArtistCriteria) & _
                                         strOr & _
                                         " FK_ArtistID = " & arrArtistID(i)
                    strOr = " or"
                End If
            Next i


            If Len(strArtistCriteria) > 0 Then
                strSQL = Trim(strSQL) & " WHERE (((AlbumID) In (SELECT FK_AlbumID FROM AlbumArtist " & strWhere & " (" & strArtistCriteria & ")))) "
                strWhere = " and "
            End If

            strOr = ""

            If arrMediaTypeID.Length > 1 Then
                For i = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                 strOr & _
                                 " MediaTypeId = " & arrMediaTypeID(i)
                    strOr = " or"
                Next i
            Else

                ' A lone -1 adds no media type condition, leaving strWhere unchanged for the album
                ' test below.
                If arrMediaTypeID(0) <> -1 Then 'Analogue/Digital
                    strMediaTypeCriteria = Trim(strMediaTypeCriteria) & _
                                     strOr & _
                                     " MediaTypeId = " & arrMediaTypeID(0)
                End If
            End If
            If Len(strMediaTypeCriteria) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMediaTypeCriteria & ") "
                strWhere = " and "
            End If
            ' An intAlbumID of 0 or below leaves the album filter off. With no artist or media
            ' conditions, strWhere is still " Where ", so for album 12 this yields "...
            ' Report_AlbumByArtistDetailed Where AlbumID = 12".
            If intAlbumID > 0 Then
                strSQL = Trim(strSQL) & " " & strWhere & " AlbumID = " & intAlbumID
            End If
            strSQL = Trim(strSQL) & "  ORDER BY AlbumID, DiscSequence, TrackSequence, MultiTrackSequence, ArtistSequence"
            Return strSQL

        Catch ex As Exception
            FormatAlbumByArtistDetailedSQL = ""
            ErrorProcess(ex)
        End Try

    End Function

End Module
