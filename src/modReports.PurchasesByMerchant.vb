' Builds Crystal Reports documents for a merchant-by-media summary and for purchases by merchant,
' and launches report creation for purchases by merchant and by year. The Create functions take
' their selections from module-level fields (intMediaTypeID, intMerchantID, strPurchaseYear)
' rather than parameters, so those must be set before they run. The Produce subs store the
' caller's arrays in those fields and open frmProgress while strProgressMode is "CreateReport".
' Each Create function runs SQL, turns the ADODB recordset into a DataTable, shapes it, binds it
' and applies header and footer suppression from rsReportPageSettings. It advances the progress
' work list at fixed steps and returns the report, or Nothing when there are no rows or an error
' occurs.
Imports QuataBex.modMain
Imports QuataBex.modDataAccess
Imports QuataBex.modLaunchForms
Imports ADODB
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

Partial Module modReports

#Region "Merchant By Media Summary"

    ''' <summary>
    ''' Fills up to eight media-type column headers and suppresses the unused slots. Returns the
    ''' crMerchantMediaSummary report, or Nothing.
    ''' </summary>
    Public Function CreateMerchantMediaSummaryReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), _
                                                     ByVal frmProgressActual As frmProgress)

        Try

            Dim crCurrentReport As New crMerchantMediaSummary
            Dim strSQL As String = ""
            Dim rsReport As New ADODB.Recordset
            Dim dtCustomReport As New DataTable
            Dim intHeadersCounter As Integer = 1
            Dim intMaxHeaders As Integer = 0
            Dim txtField As TextObject
            Dim rowReportData As DataRow

            ' The SQL is built from the module-level intMediaTypeID array, not from a parameter.
            strSQL = FormatMerchantByMediaSummarySQL(intMediaTypeID)
            rsReport = SelectGenericSQL(strSQL)

            ' On an empty result the user is told, the progress list still advances one step and
            ' no report is returned.
            If rsReport.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            dtCustomReport = ConvertRecordSetToDataTable(rsReport, False)

            rsReport = Nothing
            frmProgressActual.moveToNextWorkListItem(0)

            Call AddColumnToDataSet(dtCustomReport, "Artists", "adString")

            ' A first element of -2 takes the header names, in order, from the rows of rsTemp.
            ' Otherwise each selected ID is looked up in rsMediaType.
            If intMediaTypeID(0) = -2 Then

                ' intMaxHeaders is the full row count here, not capped at 8. With 10 rows, the
                ' loop below that suppresses unused slots runs from 11 to 8, so it does nothing.
                intMaxHeaders = rsTemp.RecordCount
                intHeadersCounter = 1

                If rsTemp.RecordCount > 0 Then
                    rsTemp.MoveFirst()
                End If

                ' The report has only txtMediaType1 to txtMediaType8, so at most eight names are
                ' written.
                Do Until rsTemp.EOF OrElse intHeadersCounter > 8

                    txtField = crCurrentReport.MediaSummary.ReportObjects("txtMediaType" & intHeadersCounter)
                    txtField.Text = rsTemp.Fields!Name.Value

                    rsTemp.MoveNext()
                    intHeadersCounter += 1

                Loop

            Else
                ' UBound is the last index, so the count is UBound + 1. For example, three IDs
                ' (UBound 2) fill headers 1 to 3 and leave 4 to 8 for suppression.
                If UBound(intMediaTypeID) < 8 Then
                    intMaxHeaders = UBound(intMediaTypeID) + 1
                Else
                    intMaxHeaders = 8
                End If

                For intHeadersCounter = 1 To intMaxHeaders

                    txtField = crCurrentReport.MediaSummary.ReportObjects("txtMediaType" & intHeadersCounter)

                    ' The filter leaves the record for this ID current, so its Name becomes the
                    ' header text.
                    rsMediaType.Filter = "ID = " & intMediaTypeID(intHeadersCounter - 1)
                    txtField.Text = rsMediaType.Fields!Name.Value

                Next

            End If

            ' Each unused slot gets its header and sum field hidden, and a MediaTypeN string
            ' column is added to the table.
            For intHeadersCounter = intMaxHeaders + 1 To 8

                crCurrentReport.MediaSummary.ReportObjects("txtMediaType" & intHeadersCounter).ObjectFormat.EnableSuppress = True
                crCurrentReport.MediaSummary.ReportObjects("fldSumMediaType" & intHeadersCounter).ObjectFormat.EnableSuppress = True

                Call AddColumnToDataSet(dtCustomReport, "MediaType" & intHeadersCounter, "adString")

            Next

            'Initialize data
            rowReportData = Nothing
            ' The added MediaType columns are set to empty strings in every row instead of being
            ' left null.
            For Each rowReportData In dtCustomReport.Rows

                For intHeadersCounter = intMaxHeaders + 1 To 8

                    rowReportData("MediaType" & intHeadersCounter) = ""

                Next

            Next

            crCurrentReport.SetDataSource(dtCustomReport)
            frmProgressActual.moveToNextWorkListItem(0)

            'Set the report suppression appropriately
            rsReportPageSettings.Filter = "ReportName = '" & modMain.FormatApostrophe(strReportSelected) & "'"

            ' A report with no settings row of its own uses the 'Default' settings row.
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            ' With PageHeader off, both headers are hidden. Otherwise PageHeaderFirstOnly True
            ' hides the page header and shows the report header, and False does the reverse.
            If rsReportPageSettings.Fields!PageHeader.Value = False Then
                crCurrentReport.PageHeader.SectionFormat.EnableSuppress = True
                crCurrentReport.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                crCurrentReport.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields!PageHeaderFirstOnly.Value
                crCurrentReport.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageHeaderFirstOnly.Value
            End If

            ' Each footer label is shown only when its setting is True. The whole footer follows
            ' PageFooter.
            crCurrentReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterDateTime.Value
            crCurrentReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterDateTime.Value
            crCurrentReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterPageNo.Value
            crCurrentReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterTitle.Value
            crCurrentReport.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooter.Value
            ' The filter is cleared so that the shared settings recordset is left unfiltered after
            ' this report.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)

            dtCustomReport = Nothing

            Return crCurrentReport

        Catch Ex As Exception
            ' Errors are passed to CrystalReportError, and the caller receives Nothing.
            CrystalReportError(Ex)
            Return Nothing
        End Try

    End Function

#End Region

#Region "Purchases By Merchant"

    'Purpose  : Launch the Progress form to get the report
    Public Sub ProducePurchasesByMerchantReport(ByVal arrMerchantID() As Integer, ByVal arrPurchaseYear() As String)

        Try

            ' These module fields are read by CreatePurchasesByMerchantReport and
            ' FormatPurchasesByMerchantSQL.
            intMerchantID = arrMerchantID
            strPurchaseYear = arrPurchaseYear

            ' The mode is set only while OpenForm runs, and is cleared once it returns.
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Picks the album-art layout or the plain layout from a report checkbox setting. With album
    ''' art, each row gets an image; without it, CurrentValue is cleaned up.
    ''' </summary>
    Public Function CreatePurchasesByMerchantReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), _
                                                    ByVal frmProgressActual As frmProgress)

        Try

            Dim crCurrentReport = New Object
            Dim strSQL As String = ""
            Dim rsReport As New ADODB.Recordset
            Dim dtCustomReport As New DataTable
            Dim fsAlbumArt As FileStream
            Dim drAlbumArt As BinaryReader
            Dim rowReportData As DataRow
            Dim strImageFilePath As String
            Dim bPrintAlbumArt As Boolean = False
            Dim strDefaultAlbumArt As String = ""
            Dim bUseDefaultArt As Boolean = False

            'First check if we are printing Album Art or not
            rsReportFields.Filter = "Report  = '" & modMain.FormatApostrophe(strReportSelected) & "' and ControlType = 'CheckBox' and ControlName = 'chkAlbumArt'"
            ' The checkbox state comes from the chkAlbumArt row that rsReportFields holds for the
            ' selected report.
            bPrintAlbumArt = rsReportFields.Fields!CheckBoxValue.Value

            'Use the format to get the data for the SQL
            strSQL = FormatPurchasesByMerchantSQL(intMerchantID, strPurchaseYear)
            ' The raw query result is passed through FormatAlbumArtistsOnRecordset before it is
            ' checked and converted.
            rsReport = FormatAlbumArtistsOnRecordset(SelectGenericSQL(strSQL))

            If rsReport.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            frmProgressActual.moveToNextWorkListItem(0)

            'Convert the recordset to a data table
            dtCustomReport = ConvertRecordSetToDataTable(rsReport, True)

            rsReport = Nothing

            ' The album-art branch creates crPurchasesByMerchantWithAlbumArt and stores file bytes
            ' in each row's Image column.
            If bPrintAlbumArt = True Then

                rowReportData = Nothing
                'Loop through all the rows to load the album art
                strDefaultAlbumArt = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"

                ' Any existing copy is removed before the placeholder image is saved to the same
                ' temp path.
                If File.Exists(strDefaultAlbumArt) Then
                    File.Delete(strDefaultAlbumArt)
                End If

                ' The white placeholder is written as a JPEG so that it can be read back as bytes
                ' for rows with no usable picture.
                imgReportWhiteLarge.Save(strDefaultAlbumArt.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

                crCurrentReport = New crPurchasesByMerchantWithAlbumArt
                fsAlbumArt = Nothing
                drAlbumArt = Nothing
                For Each rowReportData In dtCustomReport.Rows

                    Try

                        ' The image source is tried in order: pictureThumbnail, then Picture, then
                        ' the placeholder. A non-empty path that does not exist goes straight to
                        ' the placeholder, and the other column is not tried.
                        If Len(rowReportData("pictureThumbnail").ToString) > 0 Then

                            If File.Exists(rowReportData("pictureThumbnail").ToString) = True Then
                                strImageFilePath = CType(rowReportData("pictureThumbnail").ToString, String)
                                fsAlbumArt = New FileStream(strImageFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                                bUseDefaultArt = False
                            Else
                                bUseDefaultArt = True
                            End If

                        ElseIf Len(rowReportData("Picture").ToString) > 0 Then

                            If File.Exists(rowReportData("Picture").ToString) = True Then
                                strImageFilePath = CType(rowReportData("Picture").ToString, String)
                                fsAlbumArt = New FileStream(strImageFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                                bUseDefaultArt = False
                            Else
                                bUseDefaultArt = True
                            End If

                        Else
                            bUseDefaultArt = True
                        End If

                        If bUseDefaultArt = True Then
                            strImageFilePath = strDefaultAlbumArt
                            fsAlbumArt = New FileStream(strImageFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                        End If

                        'Convert into binary stream instead of jpeg
                        drAlbumArt = New BinaryReader(fsAlbumArt)

                        ' The Image column gets the file's entire contents. This array is replaced
                        ' by the result of ReadBytes.
                        Dim btImage(CType(fsAlbumArt.Length(), Integer)) As Byte

                        btImage = drAlbumArt.ReadBytes(Convert.ToInt32((fsAlbumArt.Length)))

                        rowReportData("Image") = btImage

                        drAlbumArt.Close()
                        fsAlbumArt.Close()

                    Catch Ex As Exception
                        'If it can't get an image the row is left without one
                    End Try

                Next

                ' The placeholder file is removed once every row has been read.
                If File.Exists(strDefaultAlbumArt) Then
                    File.Delete(strDefaultAlbumArt)
                End If

            Else
                rowReportData = Nothing

                For Each rowReportData In dtCustomReport.Rows

                    ' Concatenating with an empty string lets Val handle nulls, which give 0. A
                    ' value of -1 becomes DBNull, while 0 or blank values stay as they are.
                    If Val(rowReportData.Item("CurrentValue") & "") = -1 Then
                        rowReportData.Item("CurrentValue") = DBNull.Value
                    End If

                Next

                crCurrentReport = New crPurchasesByMerchant
            End If

            ' crCurrentReport is declared as Object, so this call and the section settings below
            ' are resolved at run time on whichever report class was created.
            crCurrentReport.SetDataSource(dtCustomReport)
            frmProgressActual.moveToNextWorkListItem(0)

            'Set the report suppression appropriately
            rsReportPageSettings.Filter = "ReportName = '" & modMain.FormatApostrophe(strReportSelected) & "'"

            ' The suppression rules here work the same way as in the media summary report, with
            ' 'Default' used as the fallback settings row.
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If

            If rsReportPageSettings.Fields!PageHeader.Value = False Then
                crCurrentReport.PageHeader.SectionFormat.EnableSuppress = True
                crCurrentReport.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                crCurrentReport.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields!PageHeaderFirstOnly.Value
                crCurrentReport.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageHeaderFirstOnly.Value
            End If

            crCurrentReport.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterDateTime.Value
            crCurrentReport.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterDateTime.Value
            crCurrentReport.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterPageNo.Value
            crCurrentReport.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooterTitle.Value
            crCurrentReport.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields!PageFooter.Value
            ' The filter is reset so that later users of the shared recordset see all rows.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone
            frmProgressActual.moveToNextWorkListItem(0)

            dtCustomReport = Nothing

            Return crCurrentReport

        Catch Ex As Exception
            ' Any failure, including in layout selection or binding, is reported and returns
            ' Nothing.
            CrystalReportError(Ex)
            Return Nothing
        End Try

    End Function

#End Region

#Region "Purchases by Year"

    'Purpose  : Launch the Progress form to get the report
    Public Sub ProducePurchasesByYearReport(ByVal arrPurchaseYear() As String)

        Try

            ' Only the purchase years are stored. intMerchantID keeps whatever value it was last
            ' given.
            strPurchaseYear = arrPurchaseYear

            ' The mode flag is set only for the duration of OpenForm.
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch Ex As Exception
            ErrorProcess(Ex)
        End Try

    End Sub

#End Region

End Module
