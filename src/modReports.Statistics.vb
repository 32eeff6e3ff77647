' Builds Crystal Reports objects for the statistics, redundant-data and wishlist reports, and
' provides entry points that open the progress form for the redundant-data, wishlist and
' discography reports. Each Create function gathers rows, converts the ADO recordset to a
' DataTable and binds it as the report's data source. It then applies the page header and footer
' settings saved for the selected report name, advancing the supplied progress form at fixed
' points. On any exception it passes the error to CrystalReportError and returns Nothing. The
' Produce subs set the shared strProgressMode to "CreateReport" only while frmProgress is being
' opened, then clear it.
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms

Imports System.Drawing.Bitmap

Partial Module modReports


#Region "Notes"
    'http://msdn.microsoft.com/en-us/library/cc710068.aspx
#End Region

#Region "Declarations"
#End Region

#Region "Statistics Report"
    ''' <summary>
    ''' Rebuilds the Statistics_ReportData work table with one row per statistics item, walking the
    ''' shared rsStatisticsGroup and rsStatisticsItems recordsets group by group, and counts each
    ''' item's two columns with StatisticsCount. The filled work table becomes the crStatistics data
    ''' source. Returns the report object, or Nothing if anything throws.
    ''' </summary>
    Public Function CreateStatiticsReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), _
                              ByVal frmProgressActual As frmProgress) As Object

        Try
            Dim objRpt As crStatistics
            Dim rsRedundantData As New ADODB.Recordset
            Dim intStatsCol1, intStatsCol2 As Integer
            Dim strItemNameCol1, strItemNameCol2 As String
            Dim strSQLStatsCol1, strSQLStatsCol2 As String
            Dim strRecordSetStatsCol1, strRecordSetStatsCol2 As String
            Dim strRecordSetStatsFilterCol1, strRecordSetStatsFilterCol2 As String
            Dim strReportTitle3 As String

            intStatsCol1 = 0
            intStatsCol2 = 0
            strItemNameCol1 = ""
            strSQLStatsCol1 = ""
            strRecordSetStatsCol1 = ""
            strRecordSetStatsFilterCol1 = ""
            strItemNameCol2 = ""
            strSQLStatsCol2 = ""
            strRecordSetStatsCol2 = ""
            strRecordSetStatsFilterCol2 = ""

            'Make sure Work Table Records are Deleted from Prior Use
            SelectAllRecords(rsRedundantData, "Statistics_ReportData")

            ' Delete followed by MoveNext steps past each removed row until EOF, emptying the
            ' table. The same recordset then receives the new rows through AddNew, so it carries
            ' this run's data to the report.
            Do While rsRedundantData.EOF = False
                rsRedundantData.Delete()
                rsRedundantData.MoveNext()
            Loop

            'Defensive Code
            If rsStatisticsGroup.RecordCount > 0 Then rsStatisticsGroup.MoveFirst()

            'Move Progress 2 - Statistic Groups
            frmProgressActual.moveToNextWorkListItem(0)

            'Loop through Groups
            Do While rsStatisticsGroup.EOF = False
                ' Setting Filter restricts the items to the current group and moves to the first
                ' matching record, so the inner loop starts at that group's first item on every
                ' pass.
                rsStatisticsItems.Filter = "FK_StatisticsGroup_ID = " & rsStatisticsGroup.Fields("ID").Value

                'Loop through Items
                Do While rsStatisticsItems.EOF = False
                    'Initialise
                    strItemNameCol1 = ""
                    ' Every column value is reset for each item, so a null field cannot inherit
                    ' the previous item's text.
                    strSQLStatsCol1 = ""
                    strRecordSetStatsCol1 = ""
                    strRecordSetStatsFilterCol1 = ""

                    strItemNameCol2 = ""
                    strSQLStatsCol2 = ""
                    strRecordSetStatsCol2 = ""
                    strRecordSetStatsFilterCol2 = ""

                    ' Null fields stay as empty strings. These strings decide further down whether
                    ' each column is written at all.
                    If IsDBNull(rsStatisticsItems.Fields("Name_Col1").Value) = False Then strItemNameCol1 = rsStatisticsItems.Fields("Name_Col1").Value
                    If IsDBNull(rsStatisticsItems.Fields("SQL_Col1").Value) = False Then strSQLStatsCol1 = rsStatisticsItems.Fields("SQL_Col1").Value
                    If IsDBNull(rsStatisticsItems.Fields("RS_Col1").Value) = False Then strRecordSetStatsCol1 = rsStatisticsItems.Fields("RS_Col1").Value
                    If IsDBNull(rsStatisticsItems.Fields("RS_Filter_Col1").Value) = False Then strRecordSetStatsFilterCol1 = rsStatisticsItems.Fields("RS_Filter_Col1").Value

                    If IsDBNull(rsStatisticsItems.Fields("Name_Col2").Value) = False Then strItemNameCol2 = rsStatisticsItems.Fields("Name_Col2").Value
                    If IsDBNull(rsStatisticsItems.Fields("SQL_Col2").Value) = False Then strSQLStatsCol2 = rsStatisticsItems.Fields("SQL_Col2").Value
                    If IsDBNull(rsStatisticsItems.Fields("RS_Col2").Value) = False Then strRecordSetStatsCol2 = rsStatisticsItems.Fields("RS_Col2").Value
                    If IsDBNull(rsStatisticsItems.Fields("RS_Filter_Col2").Value) = False Then strRecordSetStatsFilterCol2 = rsStatisticsItems.Fields("RS_Filter_Col2").Value

                    'used so they can be used in the Crystal Report
                    intStatsCol1 = StatisticsCount(strSQLStatsCol1, strRecordSetStatsCol1, strRecordSetStatsFilterCol1)
                    ' Both counts are computed even when a column has no definition. They are
                    ' stored only when the column passes the non-empty check below.
                    intStatsCol2 = StatisticsCount(strSQLStatsCol2, strRecordSetStatsCol2, strRecordSetStatsFilterCol2)


                    'Now Save the record
                    rsRedundantData.AddNew()
                    ' Group name plus group and item sequence are copied onto every row so the
                    ' report can group and order items without the source recordsets.
                    rsRedundantData.Fields("Group").Value = rsStatisticsGroup.Fields("Name").Value
                    rsRedundantData.Fields("GroupSequence").Value = rsStatisticsGroup.Fields("Sequence").Value
                    rsRedundantData.Fields("ItemSequence").Value = rsStatisticsItems.Fields("Sequence").Value

                    ' A string compared > "" is true when non-empty, so the column is written if
                    ' any of its four definition fields has text. For example, an item with only
                    ' Name_Col1 set still gets Item_Col1 and the count from StatisticsCount with
                    ' empty query inputs. If all four Col2 fields are null, Item_Col2 and
                    ' ItemCount_Col2 are left unset. Counts are stored as text through ToString.
                    If strItemNameCol1 > "" Or strSQLStatsCol1 > "" Or strRecordSetStatsCol1 > "" Or strRecordSetStatsFilterCol1 > "" Then
                        rsRedundantData.Fields("Item_Col1").Value = rsStatisticsItems.Fields("Name_Col1").Value
                        rsRedundantData.Fields("ItemCount_Col1").Value = intStatsCol1.ToString
                    End If

                    If strItemNameCol2 > "" Or strSQLStatsCol2 > "" Or strRecordSetStatsCol2 > "" Or strRecordSetStatsFilterCol2 > "" Then
                        rsRedundantData.Fields("Item_Col2").Value = rsStatisticsItems.Fields("Name_Col2").Value
                        rsRedundantData.Fields("ItemCount_Col2").Value = intStatsCol2.ToString
                    End If

                    ' Commits the new row before advancing, so each item produces exactly one
                    ' work-table row.
                    rsRedundantData.Update()

                    rsStatisticsItems.MoveNext()
                Loop

                rsStatisticsGroup.MoveNext()

            Loop

            'Move Progress 3 - Statistic Items
            frmProgressActual.moveToNextWorkListItem(0)

            ' The report is created only after every group and item has been written to the work
            ' table.
            objRpt = New crStatistics

            strReportTitle3 = ""

            Dim dtTable = New DataTable

            ' The converted table replaces the empty DataTable created just above.
            dtTable = ConvertRecordSetToDataTable(rsRedundantData, False)

            objRpt.SetDataSource(dtTable)

            'Page Settings
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            ' Falls back to the settings row named 'Default' when no row matches the selected
            ' report name.
            If rsReportPageSettings.RecordCount = 0 Then rsReportPageSettings.Filter = "ReportName = 'Default'" 'Could happen if user changes name of report

            'Page Header
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                ' With headers turned off, both page and report header are suppressed. Otherwise
                ' PageHeaderFirstOnly picks exactly one of them. When it is True, the report
                ' header prints once at the start and the page header is hidden. When it is False,
                ' the page header repeats on each page.
                objRpt.PageHeader.SectionFormat.EnableSuppress = True
                objRpt.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                objRpt.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                objRpt.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            ' Footer
            objRpt.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            ' Each footer item is hidden when its flag is False, and date and time share one flag.
            ' The whole-footer suppression set after them hides the section regardless of the
            ' individual items.
            objRpt.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            objRpt.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            ' In this report the footer title object is named ReportTitle3, not lblReportTitle as
            ' in the other reports.
            objRpt.PageFooter.ReportObjects("ReportTitle3").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            objRpt.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            'Set the Report Title for Document Properties
            objRpt.SummaryInfo.ReportTitle = strReportSelected

            'Close Filter
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Move Progress 4 - Page Settings
            frmProgressActual.moveToNextWorkListItem(0)

            dtTable = Nothing

            ' The result is returned by assigning to the function name.
            CreateStatiticsReport = objRpt

        Catch ex As Exception
            'Display an error Message and pass the error details to Crystal Report Common Process
            CrystalReportError(ex)
            ' Callers receive Nothing after an error and must check for it before using the
            ' report.
            Return Nothing
        End Try
    End Function
#End Region

#Region "Redundant Data Report"
    'Report starts the ball rolling
    Public Sub ProduceRedundantDataReport()
        Try
            ' strProgressMode is shared state, set only for the duration of OpenForm and cleared
            ' after it returns.
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""
        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the query built by FormatRedundantDataSQL and binds its rows to crRedundantData, then
    ''' applies the saved page settings. When the query returns no rows, it shows the no-data
    ''' message and returns Nothing.
    ''' </summary>
    Public Function CreateRedundantDataReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), _
                                  ByVal frmProgressActual As frmProgress) As Object

        Try
            Dim objRpt As crRedundantData
            Dim strSQL As String
            Dim rsWorkRecordSet As ADODB.Recordset
            Dim dtReportSource As DataTable


            objRpt = New crRedundantData
            strSQL = ""
            rsWorkRecordSet = New ADODB.Recordset
            dtReportSource = New DataTable

            strSQL = FormatRedundantDataSQL()
            rsWorkRecordSet = SelectGenericSQL(strSQL)


            ' On an empty result the progress form is still advanced once before returning,
            ' matching the step the normal path takes after conversion.
            If rsWorkRecordSet.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()

                'Move Progress 1 - Redundent Data Guery
                frmProgressActual.moveToNextWorkListItem(0)

                Return Nothing
            End If

            dtReportSource = ConvertRecordSetToDataTable(rsWorkRecordSet, False)

            'Move Progress 1 - Redundent Data Guery
            frmProgressActual.moveToNextWorkListItem(0)

            ' The recordset reference is released once its rows have been copied into the
            ' DataTable.
            rsWorkRecordSet = Nothing 'Very important.

            objRpt.SetDataSource(dtReportSource)

            'Move Progress 2 - Set the Report Detail Source
            frmProgressActual.moveToNextWorkListItem(0)

            ' Page settings are looked up the same way as in the statistics report, with a
            ' fallback to 'Default' and the filter removed afterwards.
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then rsReportPageSettings.Filter = "ReportName = 'Default'" 'Could happen if user changes name of report

            'Page Header
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                objRpt.PageHeader.SectionFormat.EnableSuppress = True
                objRpt.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                objRpt.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                objRpt.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            ' Footer
            objRpt.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            objRpt.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            objRpt.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            objRpt.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            objRpt.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            'Close Filter
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Move Progress 3 - Page Settings
            frmProgressActual.moveToNextWorkListItem(0)

            dtReportSource = Nothing
            CreateRedundantDataReport = objRpt

        Catch ex As Exception
            'Display an error Message and pass the error details to Crystal Report Common Process
            CrystalReportError(ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Wishlist Report"
    'Report starts the ball rolling
    Public Sub ProduceWishlistReport()
        Try
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""
        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Produces the wishlist report from the FormatWishlistSQL query. It applies the two saved
    ''' artist-name radio buttons to the ArtistName column before binding the rows to crWishlist and
    ''' setting the page options. Returns Nothing when there is no data or on error.
    ''' </summary>
    Public Function CreateWishlistReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, Image), _
                                  ByVal frmProgressActual As frmProgress) As Object

        Try
            Dim objRpt As crWishlist
            Dim strSQL As String
            Dim rsWorkRecordSet As ADODB.Recordset
            Dim dtReportSource As DataTable
            Dim drRecord As DataRow
            Dim blnUseArtistRecord As Boolean = False
            Dim blnUseArtistSortName As Boolean = False


            objRpt = New crWishlist

            strSQL = ""
            rsWorkRecordSet = New ADODB.Recordset
            dtReportSource = New DataTable

            ' Use Artist Record Name Radio Button
            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'RadioButton' and ControlName = 'optArtistName'"
            ' The filter selects the saved state of one radio button for the current report, and
            ' its CheckBoxValue field holds that state as a Boolean.
            blnUseArtistRecord = rsReportFields.Fields("CheckBoxValue").Value

            ' Use Artist Sort Name Radio Button
            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'RadioButton' and ControlName = 'optArtistSortName'"
            blnUseArtistSortName = rsReportFields.Fields("CheckBoxValue").Value


            strSQL = FormatWishlistSQL()
            ' The raw query result goes through FormatWishlistArtistsOnRecordset before it is
            ' sorted or counted.
            rsWorkRecordSet = FormatWishlistArtistsOnRecordset(SelectGenericSQL(strSQL))

            ' Rows are ordered by artist sort name, then release year, then album name.
            rsWorkRecordSet.Sort = "ArtistSortName asc, ReleaseYear, AlbumName"

            ' An empty result shows the no-data message, advances progress once and returns
            ' Nothing without building the data source.
            If rsWorkRecordSet.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()

                'Move Progress 1 - SQL Guery
                frmProgressActual.moveToNextWorkListItem(0)

                Return Nothing
            End If

            dtReportSource = ConvertRecordSetToDataTable(rsWorkRecordSet, False)

            'Move Progress 1 - SQL Guery
            frmProgressActual.moveToNextWorkListItem(0)

            rsWorkRecordSet = Nothing 'Very important.
            drRecord = Nothing

            ' ArtistName is overwritten per row according to the radio buttons. If both flags were
            ' True, the sort name would win because it is assigned second. If neither is set, the
            ' name from the query stays.
            For Each drRecord In dtReportSource.Rows
                If blnUseArtistRecord = True Then drRecord.Item("ArtistName") = drRecord.Item("ArtistRecordName")
                If blnUseArtistSortName = True Then drRecord.Item("ArtistName") = drRecord.Item("ArtistSortName")
            Next

            ' The data source is bound only after the artist names have been substituted, so the
            ' report sees the chosen name form.
            objRpt.SetDataSource(dtReportSource)

            'Move Progress 2 - Set the Report Detail Source
            frmProgressActual.moveToNextWorkListItem(0)


            'Page Settings
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then rsReportPageSettings.Filter = "ReportName = 'Default'" 'Could happen if user changes name of report

            'Page Header
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                objRpt.PageHeader.SectionFormat.EnableSuppress = True
                objRpt.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                objRpt.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                objRpt.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If

            ' Footer
            objRpt.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            objRpt.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            objRpt.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            ' Each footer element follows its saved flag, as in the other reports.
            objRpt.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            objRpt.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

            'Close Filter
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Move Progress 3 - Page Settings
            frmProgressActual.moveToNextWorkListItem(0)

            dtReportSource = Nothing
            CreateWishlistReport = objRpt

        Catch ex As Exception
            'Display an error Message and pass the error details to Crystal Report Common Process
            CrystalReportError(ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Discography Report"
    'Report starts the ball rolling
    Public Sub ProduceDiscographyReport(ByVal arrArtistID() As Integer)
        Try
            ' The artist IDs are stored in the module-level intArtistID before the progress form
            ' opens.
            intArtistID = arrArtistID

            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""
        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

End Module
