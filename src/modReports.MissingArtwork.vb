' Builds a Crystal report of albums with missing artwork, and starts the detailed album-by-artist
' report through the progress form. The report function reads two option flags from rsReportFields
' and runs SQL built from intMediaTypeID. It copies the rows into a DataTable with three added
' columns, binds that to the report, then sets header and footer visibility from
' rsReportPageSettings. Both shared recordsets have their filters cleared afterwards. The second
' routine stores the requested IDs in module-level variables before opening frmProgress in
' "CreateReport" mode.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Module modReports

    Public Function CreateAlbumWithMissingArtworkReport(ByVal imgReportWhiteLarge As Image, _
                                                ByVal imgRatings As Dictionary(Of String, Image), _
                                                ByVal frmProgressActual As frmProgress)
        Try
            Dim reportdoc As Object = New Object
            Dim strSQL As String = ""
            Dim rsTemp As New ADODB.Recordset
            Dim dtResults As New DataTable
            Dim blnShadeLines As Boolean = False
            Dim blnClearLine As Boolean = False
            Dim arrLineShading As Object = ""
            Dim imgArtwork As Image = Nothing
            Dim blnPageBreak As Boolean = False

            ' blnShadeLines takes the optArtistName radio value, and blnClearLine takes
            ' optArtistSortName; the loop below uses them only to choose which name fills
            ' FullArtistName.
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optArtistName'"
            blnShadeLines = rsReportFields.Fields("CheckBoxValue").Value

            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optArtistSortName'"
            blnClearLine = rsReportFields.Fields("CheckBoxValue").Value

            ' Clearing the filter leaves rsReportFields showing all rows to other code that reads
            ' it.
            rsReportFields.Filter = ADODB.FilterGroupEnum.adFilterNone

            strSQL = FormatAlbumWithMissingArtworkSQL(intMediaTypeID)

            rsTemp = FormatAlbumArtistsOnRecordset(SelectGenericSQL(strSQL))

            ' With no rows the user gets a message, the progress bar advances once and Nothing is
            ' returned, so callers must handle a Nothing report.
            If rsTemp.RecordCount = 0 Then
                Call DisplayNoReportDataMessgaeBox()
                'Turn Progress Bar Blue.
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            dtResults = ConvertRecordSetToDataTable(rsTemp, True)
            rsTemp = Nothing


            AddColumnToDataSet(dtResults, "FullArtistName", "adString")
            AddColumnToDataSet(dtResults, "hasPicture", "adBoolean")
            AddColumnToDataSet(dtResults, "hasThumbnail", "adBoolean")

            Dim drReader As DataRow = Nothing

            'Turn Progress Bar Blue.
            frmProgressActual.moveToNextWorkListItem(0)

            ' If both flags are set, ArtistSortName wins because it is assigned second; if neither
            ' is set, FullArtistName is left unset.
            For Each drReader In dtResults.Rows
                If blnShadeLines = True Then drReader("FullArtistName") = drReader("ArtistName")
                If blnClearLine = True Then drReader("FullArtistName") = drReader("ArtistSortName")

                ' A blank or whitespace-only file name marks the row with "a" and a real name
                ' marks it with an empty string, so the report can flag missing pictures and
                ' thumbnails separately.
                If Len(Trim(drReader("PictureFileName"))) > 0 Then
                    drReader("hasPicture") = ""
                Else
                    drReader("hasPicture") = "a"
                End If

                If Len(Trim(drReader("PictureThumbnailFileName"))) > 0 Then
                    drReader("hasThumbnail") = ""
                Else
                    drReader("hasThumbnail") = "a"
                End If

            Next

            reportdoc = New crAlbumWithMissingArtwork

            'Turn Progress Bar Blue.
            frmProgressActual.moveToNextWorkListItem(0)

            reportdoc.SetDataSource(dtResults)

            ' Settings for this report are used when a row exists; otherwise the shared 'Default'
            ' row applies.
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            ' With page headers off, both sections are hidden. Otherwise PageHeaderFirstOnly True
            ' hides the page header and shows the report header, which prints once at the start,
            ' and False does the reverse.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                'Suppress Page and Report Headers
                reportdoc.PageHeader.SectionFormat.EnableSuppress = True
                reportdoc.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                'Suppress Page and Report Headers
                reportdoc.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                reportdoc.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            'Page Footer Settings
            reportdoc.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            reportdoc.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            reportdoc.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            reportdoc.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            reportdoc.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Turn Progress Bar Blue.
            frmProgressActual.moveToNextWorkListItem(0)

            dtResults = Nothing

            Return reportdoc

        Catch ex As Exception
            ' Any failure while building the report is passed to CrystalReportError, and Nothing
            ' is returned as in the empty case.
            CrystalReportError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' AlbumId defaults to 0 when omitted.
    ''' </summary>
    Public Sub ProduceAlbumByArtistDetailedReport(ByVal arrArtistID() As Integer, ByVal arrMediaTypeID() As Integer, Optional ByVal AlbumId As Integer = 0)
        Try
            intArtistID = arrArtistID
            intMediaTypeID = arrMediaTypeID
            intAlbumID = AlbumId

            ' The mode is set only while frmProgress opens. If OpenForm throws, the Catch runs and
            ' the mode is not reset to an empty string.
            strProgressMode = "CreateReport"

            OpenForm(My.Forms.frmProgress)

            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Module
