' Builds Crystal Reports for albums by artist, artists by artist type and artist media summaries,
' plus the entry points that start report creation. Each Produce routine stores the chosen IDs in
' module-level variables, sets strProgressMode to "CreateReport" only while frmProgress is opened,
' then clears it. Each Create function reads those shared IDs, runs its SQL, converts the ADODB
' recordset to a DataTable, fills any derived columns and binds the table to the report. It then
' applies header and footer settings from rsReportPageSettings, advancing the progress form with
' moveToNextWorkListItem(0) after each stage. With no data, or on any exception, the function
' returns Nothing.
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.IO
Imports CrystalDecisions.Shared


Partial Module modReports

#Region "Album by Artist Thumbnail Report"

    ''' <summary>
    ''' Returns the album thumbnail report, or Nothing when the query finds no albums or a step
    ''' throws. Each album row gets its picture file's bytes in the Image column, with
    ''' imgReportWhiteLarge as the fallback picture.
    ''' </summary>
    Public Function CreateAlbumByArtistThumbnailReport(imgReportWhiteLarge As Image, ByVal _
            imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)
        Try
            Dim rptReport As New crAlbumByArtistThumbnail
            Dim strSQLReport As String = ""

            Dim rsAlbums As New ADODB.Recordset
            Dim dtAlbums As New DataTable

            Dim blnPageArtist As Boolean = False
            Dim blnArtistName As Boolean = False
            Dim blnArtistSortName As Boolean = False
            Dim blnUseDefault As Boolean = False
            Dim strDefaultImageSpecRes As Object = ""

            ' Each option is read by filtering rsReportFields down to one control row of the
            ' selected report and converting its CheckBoxValue with CBool. The filter is cleared
            ' afterwards so other code sees the whole recordset again.
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox'" &
                                    " and ControlName = 'chkPageArtist'"
            blnPageArtist = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton'" &
                                   " and ControlName = 'optArtistName'"
            blnArtistName = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton'" &
                                  " and ControlName = 'optArtistSortName'"
            blnArtistSortName = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            rsReportFields.Filter = adFilterNone

            ' The SQL depends on the module-level intArtistID and intMediaTypeID, so these must be
            ' set before this function runs.
            strSQLReport = FormatAlbumByArtistThumbnailSQL(intArtistID, intMediaTypeID)
            rsAlbums = FormatAlbumArtistsOnRecordset(SelectGenericSQL(strSQLReport))

            ' The progress list is still advanced on the empty path, so the work list moves on
            ' even though no report is produced.
            If rsAlbums.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            dtAlbums = ConvertRecordSetToDataTable(rsAlbums, True)
            rsAlbums = Nothing

            frmProgressActual.moveToNextWorkListItem(0)

            ' FullArtistName starts empty and is filled row by row below from whichever
            ' artist-name option is set.
            AddColumnToDataSet(dtAlbums, "FullArtistName", "adString")

            Dim drAlbum As DataRow = Nothing

            ' The fallback picture is written to a fixed name in the temp folder. Any earlier copy
            ' is deleted first, and backslashes are turned into the platform separator before
            ' saving as JPEG.
            strDefaultImageSpecRes = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"
            If IO.File.Exists(strDefaultImageSpecRes) Then
                IO.File.Delete(strDefaultImageSpecRes)
            End If
            'save this image in Temp directory
            imgReportWhiteLarge.Save(strDefaultImageSpecRes.Replace("\", IO.Path.DirectorySeparatorChar), Imaging.ImageFormat.Jpeg)

            Dim fsThumbnail As System.IO.FileStream = Nothing
            Dim brThumbnail As System.IO.BinaryReader = Nothing
            Dim strPicture As String
            Dim blnFileNotFound As Boolean
            Dim arrThumbnail() As Byte


            ' Picture choice per row: a non-empty pictureThumbnail path that exists is used. If
            ' pictureThumbnail is empty, an existing Picture path is used. Otherwise the temp
            ' fallback is used. For example, a non-empty pictureThumbnail pointing at a missing
            ' file goes straight to the fallback without trying Picture.
            For Each drAlbum In dtAlbums.Rows
                'Code below from: http://msdn.microsoft.com/en-us/library/db5x7c0d(v=vs.110).aspx
                'Set thumbnail image column pixel thumbnail as array of byte
                Try
                    ' If opening or reading a picture throws, the catch below ends work on that
                    ' row's image and the loop carries on with the artist-name columns.
                    If Len(drAlbum("pictureThumbnail").ToString) > 0 Then
                        If IO.File.Exists(drAlbum("pictureThumbnail").ToString) Then
                            strPicture = drAlbum("pictureThumbnail").ToString
                            fsThumbnail = New System.IO.FileStream(strPicture, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                            blnFileNotFound = False
                        Else
                            blnFileNotFound = True
                        End If
                    ElseIf Len(drAlbum("Picture").ToString) > 0 Then
                        If IO.File.Exists(drAlbum("Picture").ToString) Then
                            strPicture = drAlbum("Picture").ToString
                            fsThumbnail = New System.IO.FileStream(strPicture, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                            blnFileNotFound = False
                        Else
                            blnFileNotFound = True
                        End If
                    Else
                        blnFileNotFound = True
                    End If

                    If blnFileNotFound Then
                        strPicture = strDefaultImageSpecRes
                        fsThumbnail = New System.IO.FileStream(strPicture, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                    End If

                    brThumbnail = New System.IO.BinaryReader(fsThumbnail)

                    ' The whole file is read into one byte array, and that array is stored in the
                    ' Image column for the report to render.
                    ReDim arrThumbnail(CInt(fsThumbnail.Length))
                    ''Read picture into array of byte
                    arrThumbnail = brThumbnail.ReadBytes(Convert.ToInt32(fsThumbnail.Length))
                    ''Add picture array into column Image (of type BLOB) 
                    drAlbum("Image") = arrThumbnail

                    ' Closing both readers releases the file handle; the fallback file can only be
                    ' deleted after the loop once its streams are closed.
                    brThumbnail.Close()
                    fsThumbnail.Close()
                Catch ex As Exception
                End Try

                ' Both radio options are checked in turn, so if both were set the sort name wins
                ' because it is assigned last. If neither is set, FullArtistName stays empty.
                If blnArtistName Then
                    drAlbum("FullArtistName") = drAlbum("ArtistName")
                End If

                If blnArtistSortName Then
                    drAlbum("FullArtistName") = drAlbum("ArtistSortName")
                End If
            Next

            ' The temp fallback picture is removed once every row has its bytes.
            If IO.File.Exists(strDefaultImageSpecRes) Then
                IO.File.Delete(strDefaultImageSpecRes)
            End If

            ' The data source is set only after every row has its image and artist name.
            rptReport.SetDataSource(dtAlbums)
            frmProgressActual.moveToNextWorkListItem(0)

            ' Page settings come from the row for this report name, with apostrophes escaped for
            ' the filter, or from the 'Default' row when none matches.
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If
            ' With PageHeader off, both headers are hidden. Otherwise PageHeaderFirstOnly chooses
            ' between them: True hides the page header and shows the report header, which prints
            ' only at the start; False does the reverse.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                rptReport.PageHeader.SectionFormat.EnableSuppress = True
                rptReport.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                rptReport.PageHeader.SectionFormat.EnableSuppress = CBool(rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
                rptReport.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If
            'page footer
            rptReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            rptReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            ' The whole footer section is hidden when PageFooter is off, whatever the date, time,
            ' page number and title flags say.
            rptReport.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            'page per artist
            rptReport.GroupArtistFooter.SectionFormat.EnableNewPageAfter = blnPageArtist

            ' The filter is cleared so the shared page-settings recordset is left unfiltered for
            ' other reports.
            rsReportPageSettings.Filter = adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)

            dtAlbums = Nothing

            Return rptReport

        Catch ex As Exception
            CrystalReportError(ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Artist by Artist Type"

    ''' <summary>
    ''' Stores the selected artist type IDs for CreateArtistByArtistTypeReport. The progress mode is
    ''' set only for the duration of the OpenForm call.
    ''' </summary>
    Public Sub ProduceArtistByArtistTypeReport(arrArtistTypeID As Integer())
        Try
            intArtistTypeID = arrArtistTypeID

            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the artist-by-type report, or Nothing on no data or error. The query result is bound
    ''' as it stands, with no derived columns, then the same header and footer settings are applied.
    ''' </summary>
    Public Function CreateArtistByArtistTypeReport(imgReportWhiteLarge As Image, ByVal _
            imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)
        Try
            Dim rptReport As New crArtistByArtistType
            Dim strSQLReport As String = ""

            Dim rsArtists As New ADODB.Recordset
            Dim dtArtists As New DataTable


            ' Uses the module-level intArtistTypeID set by ProduceArtistByArtistTypeReport.
            strSQLReport = FormatArtistByArtistTypeSQL(intArtistTypeID)
            rsArtists = SelectGenericSQL(strSQLReport)

            If rsArtists.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            frmProgressActual.moveToNextWorkListItem(0)
            dtArtists = ConvertRecordSetToDataTable(rsArtists, False)
            rsArtists = Nothing

            rptReport.SetDataSource(dtArtists)
            frmProgressActual.moveToNextWorkListItem(0)

            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            ' Same header rule as the other reports: PageHeader off hides both; otherwise
            ' PageHeaderFirstOnly picks the report header over the page header.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                rptReport.PageHeader.SectionFormat.EnableSuppress = True
                rptReport.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                rptReport.PageHeader.SectionFormat.EnableSuppress = CBool(rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
                rptReport.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            'page footer
            rptReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            rptReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            rptReport.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            ' The filter is cleared so later readers of rsReportPageSettings see every row.
            rsReportPageSettings.Filter = adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)

            dtArtists = Nothing

            Return rptReport

        Catch ex As Exception
            CrystalReportError(ex)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Artist by Artist Media Summary"


    ''' <summary>
    ''' Stores the selected media type IDs in intMediaTypeID, which CreateArtistMediaSummaryReport
    ''' reads, and opens the progress form in report mode.
    ''' </summary>
    Public Sub ProduceArtistMediaSummaryReport(arrMediaTypeID As Integer())
        Try
            intMediaTypeID = arrMediaTypeID
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a per-artist summary with up to eight media type slots. Labels txtMediaType1 to
    ''' txtMediaType8 receive media type names. Slots beyond the selected count have their label and
    ''' sum field hidden and get a filler MediaType column in the data.
    ''' </summary>
    Public Function CreateArtistMediaSummaryReport(imgReportWhiteLarge As Image, ByVal _
           imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)
        Try
            Dim rptReport As New crArtistMediaSummary
            Dim strSQLReport As String = ""

            Dim rsArtists As New ADODB.Recordset
            Dim dtArtists As New DataTable

            Dim rptText As TextObject

            Dim blnArtistName As Boolean = False
            Dim blnArtistSortName As Boolean = False

            ' intOldMediaTypeCount serves as the 1-based slot index; intNewMediaTypeCount is the
            ' number of slots that receive a media type name.
            Dim intOldMediaTypeCount As Integer = 1
            Dim intNewMediaTypeCount As Integer = 0

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton'" &
                                   " and ControlName = 'optArtistName'"
            blnArtistName = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton'" &
                                  " and ControlName = 'optArtistSortName'"
            blnArtistSortName = CBool(rsReportFields.Fields("CheckBoxValue").Value)


            strSQLReport = FormatArtistByMediaSummarySQL(intMediaTypeID)
            rsArtists = SelectGenericSQL(strSQLReport)

            If rsArtists.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If


            dtArtists = ConvertRecordSetToDataTable(rsArtists, False)
            rsArtists = Nothing

            frmProgressActual.moveToNextWorkListItem(0)

            ' Artists takes the chosen display name for each row in the loop below.
            AddColumnToDataSet(dtArtists, "Artists", "adString")

            ' A first element of -2 takes the slot names from the shared rsTemp recordset in its
            ' row order, one slot per record, instead of from the ID list.
            If intMediaTypeID(0) = -2 Then
                intNewMediaTypeCount = rsTemp.RecordCount
                intOldMediaTypeCount = 1
                If rsTemp.RecordCount > 0 Then
                    ' MoveFirst is skipped on an empty recordset because there is no row to move
                    ' to; the loop then runs zero times.
                    rsTemp.MoveFirst()
                End If
                Do While Not rsTemp.EOF
                    rptText = rptReport.MediaSummary.ReportObjects("txtMediaType" & intOldMediaTypeCount)
                    rptText.Text = rsTemp.Fields("Name").Value
                    rsTemp.MoveNext()
                    intOldMediaTypeCount += 1
                Loop
            Else
                ' The count is capped at eight. For example, three IDs give UBound 2 and three
                ' slots; ten IDs give UBound 9 and eight slots, and the last two IDs are not
                ' shown.
                If UBound(intMediaTypeID) < 8 Then
                    'show all media types
                    intNewMediaTypeCount = UBound(intMediaTypeID) + 1
                Else
                    intNewMediaTypeCount = 8
                End If
                For intOldMediaTypeCount = 1 To intNewMediaTypeCount
                    rptText = rptReport.MediaSummary.ReportObjects("txtMediaType" & intOldMediaTypeCount)
                    ' The name for slot n comes from filtering rsMediaType to the ID at array
                    ' index n - 1.
                    rsMediaType.Filter = "ID = " & intMediaTypeID(intOldMediaTypeCount - 1)
                    rptText.Text = rsMediaType.Fields("Name").Value
                Next intOldMediaTypeCount
            End If
            'at position New media type
            'in the report set txt and fld invisible
            For intOldMediaTypeCount = intNewMediaTypeCount + 1 To 8
                ' For example, with three slots filled, slots 4 to 8 are hidden in the report, and
                ' columns MediaType4 to MediaType8 are added to the table and set to empty strings
                ' below.
                rptReport.MediaSummary.ReportObjects("txtMediaType" & intOldMediaTypeCount).ObjectFormat.EnableSuppress = True
                rptReport.MediaSummary.ReportObjects("fldSumMediaType" & intOldMediaTypeCount).ObjectFormat.EnableSuppress = True
                'in the dataset, add column
                AddColumnToDataSet(dtArtists, "MediaType" & intOldMediaTypeCount, "adString")
            Next intOldMediaTypeCount

            Dim drArtist As DataRow = Nothing
            For Each drArtist In dtArtists.Rows

                ' As in the album report, the sort name overrides the plain name when both options
                ' are set.
                If blnArtistName Then
                    drArtist("Artists") = drArtist("ArtistName")
                End If

                If blnArtistSortName Then
                    drArtist("Artists") = drArtist("ArtistSortName")
                End If

                ' The filler columns of hidden slots are set to empty strings on every row.
                For intOldMediaTypeCount = intNewMediaTypeCount + 1 To 8
                    drArtist("MediaType" & intOldMediaTypeCount) = ""
                Next intOldMediaTypeCount
            Next

            ' The data source is set only after the Artists and filler columns are filled.
            rptReport.SetDataSource(dtArtists)
            frmProgressActual.moveToNextWorkListItem(0)

            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            ' PageHeader off hides both headers; otherwise PageHeaderFirstOnly decides which of
            ' the two headers shows.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                rptReport.PageHeader.SectionFormat.EnableSuppress = True
                rptReport.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                rptReport.PageHeader.SectionFormat.EnableSuppress = CBool(rsReportPageSettings.Fields("PageHeaderFirstOnly").Value)
                rptReport.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            'page footer
            rptReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            rptReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            rptReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            rptReport.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            ' The filter is cleared before the last progress step so the shared page-settings
            ' recordset is left unfiltered.
            rsReportPageSettings.Filter = adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)

            dtArtists = Nothing

            Return rptReport

        Catch ex As Exception
            CrystalReportError(ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Merchant by Media Summary"

    ''' <summary>
    ''' Stores the selected media type IDs in the shared intMediaTypeID and opens the progress form
    ''' in report mode, in the same way as the artist media summary.
    ''' </summary>
    Public Sub ProduceMerchantMediaSummaryReport(arrMediaTypeID As Integer())
        Try
            intMediaTypeID = arrMediaTypeID
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

End Module
