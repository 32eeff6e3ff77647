' Builds two Crystal Reports documents, purchases by year and songs by composer, and provides
' entry points that set module-level state and open the progress form in "CreateReport" mode. Each
' Create function reads report options from the shared rsReportFields recordset, runs a SQL query,
' passes the rows through a formatting helper and converts them to a DataTable. That table becomes
' the report's data source, and header and footer sections are then shown or hidden from
' rsReportPageSettings. The functions call frmProgressActual.moveToNextWorkListItem at fixed
' stages: three times on success and once when no rows are found. They return Nothing both on
' empty data and on error.
Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports ADODB

Partial Module modReports
#Region "Report Declarations"

    '''''====================================================================================
    '''''============Purchase by Year Report
    '''''====================================================================================

    '''''====================================================================================
    '''''============Song by Composer Report
    '''''====================================================================================

#End Region

#Region "Report Format Functions"

#End Region

#Region "Recreating Reports of Specific Item"

#End Region

#Region "Report Producer Procedures"

#Region "Purchases by Year Report"
    '******************************************************************************************************************
    '**** CreatePurhcaseByYearReport
    '******************************************************************************************************************
    Public Function CreatePurhcaseByYearReport(ByVal imgReportWhiteLarge As Drawing.Image, ByVal imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)
        ' The function has no declared return type, so it returns Object. Every exception goes to
        ' CrystalReportError and yields Nothing, so callers must treat Nothing as "no report".
        Try
            ' This is typed Object so that SetDataSource, PageHeader and PageFooter are late-bound
            ' on whichever of the two report classes is chosen below.
            Dim crPurchaseByYear As Object = New Object
            Dim strSQL As String = ""
            Dim rsGetData As ADODB.Recordset = New ADODB.Recordset
            Dim dtGetData As New DataTable
            Dim blnAlbumArt As Boolean = False
            Dim dataStream As FileStream
            Dim binaryReader As BinaryReader
            Dim strTempFullFileName As String = ""
            Dim strImageFileName As String
            Dim rowDataItem As DataRow
            ' Set when a row has no readable image file of its own, so the white placeholder image
            ' is used instead.
            Dim blsTriggerMessage As Boolean = False

            '------------Get the flag to determine whether to show and print album art.
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' and ControlName = 'chkAlbumArt'"
            ' Reading a field when the filter matches no record raises an ADODB error, which the
            ' outer Catch turns into a Nothing result.
            blnAlbumArt = rsReportFields.Fields("CheckBoxValue").Value

            ' strPurchaseYear is module-level state and is not a parameter of this function.
            strSQL = FormatPurchasesByYearSQL(strPurchaseYear)
            rsGetData = SelectGenericSQL(strSQL)

            '*** Check to see if no report rows were found due to below minimum price or not purchased criteria set
            rsGetData = FormatAlbumArtistsOnRecordset(rsGetData)
            ' The empty check runs after FormatAlbumArtistsOnRecordset, so it tests the formatted
            ' recordset. It advances progress once, matching the failure path of the composer
            ' report.
            If rsGetData.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            ' The order is purchase date (year, month, day), then artist sort name, then release
            ' year, then re-release year, then name. Albums bought on the same day are therefore
            ' grouped by artist and listed chronologically.
            rsGetData.Sort = "PurchaseYear" & " , " & _
                                "PurchaseMonth" & ", " & _
                                "Purchaseday" & "," & _
                                "ArtistSortName" & ", " & _
                                "ReleaseYear" & ", " & _
                                "ReReleaseYear" & ", " & _
                                "Name"
            ' This is the first of three progress steps on the success path; the others come after
            ' the data source is built and after page settings are applied.
            frmProgressActual.moveToNextWorkListItem(0)

            '********************************************************************
            dtGetData = ConvertRecordSetToDataTable(rsGetData, True)

            rsGetData = Nothing


            If blnAlbumArt Then
                '---for this report including album art, add the image loaded from picturethumbnail to dataset
                '------------First Save the Report White Image to Temp Directory
                rowDataItem = Nothing
                ' The placeholder has a fixed name in the user's temp folder. It is deleted before
                ' saving so that Save writes a fresh file, and deleted again once every row has
                ' been read.
                strTempFullFileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & "JBTemp.jpg"


                If System.IO.File.Exists(strTempFullFileName) = True Then
                    System.IO.File.Delete(strTempFullFileName)
                End If
                ' Backslashes are swapped for the platform separator so the same path also works
                ' where the separator is "/".
                imgReportWhiteLarge.Save(strTempFullFileName.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

                ' Only the album-art report class is used when images are embedded. Each row must
                ' have an "Image" column for the assignment below.
                crPurchaseByYear = New crPurchasesByYearWithAlbumArt
                dataStream = Nothing
                binaryReader = Nothing
                For Each rowDataItem In dtGetData.Rows
                    '------set picture reference to either the album image or the white image saved above.
                    Try
                        ' Images are chosen in this order: the pictureThumbnail path, then the
                        ' Picture path, then the placeholder. For example, an empty thumbnail with
                        ' an existing Picture "a.jpg" uses a.jpg. A thumbnail that is set but
                        ' whose file is missing goes straight to the placeholder, and Picture is
                        ' not consulted.
                        If Len(rowDataItem("pictureThumbnail").ToString()) > 0 Then
                            If System.IO.File.Exists(rowDataItem("pictureThumbnail").ToString()) = True Then
                                strImageFileName = rowDataItem("pictureThumbnail").ToString()
                                '------Read image and convert to array of bytes.
                                dataStream = New FileStream(strImageFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                                blsTriggerMessage = False
                            Else
                                blsTriggerMessage = True
                            End If
                        Else
                            If Len(rowDataItem("Picture").ToString()) > 0 Then
                                If System.IO.File.Exists(rowDataItem("Picture").ToString()) = True Then
                                    strImageFileName = rowDataItem("Picture").ToString()
                                    '------Read image and convert to array of bytes.
                                    dataStream = New FileStream(strImageFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                                    blsTriggerMessage = False
                                Else
                                    blsTriggerMessage = True
                                End If
                            Else
                                blsTriggerMessage = True
                            End If
                        End If
                        ' Used both for rows with no paths and for rows whose path points to a
                        ' missing file.
                        If blsTriggerMessage = True Then
                            strImageFileName = strTempFullFileName
                            '------Read image and convert to array of bytes.
                            dataStream = New FileStream(strImageFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                        End If

                        '------This will write the stream to a BinaryReader object and write directly to the table field
                        binaryReader = New BinaryReader(dataStream)

                        ' The array is declared with Length+1 elements but is replaced on the next
                        ' line by ReadBytes. The stored array therefore holds exactly the file's
                        ' Length bytes.
                        Dim arrayOfBytes(dataStream.Length) As Byte

                        ' Convert.ToInt32 throws OverflowException for files larger than
                        ' Int32.MaxValue bytes; the row-level Catch absorbs it.
                        arrayOfBytes = binaryReader.ReadBytes(Convert.ToInt32(dataStream.Length))

                        ' Any failure for a row, such as an unreadable file or a missing Image
                        ' column, is swallowed by the Catch below. That row is left without image
                        ' bytes and the loop moves on to the next row.
                        rowDataItem("Image") = arrayOfBytes
                        binaryReader.Close()
                        dataStream.Close()
                    Catch ex As Exception

                    End Try

                Next
                ' The placeholder can be removed here because each row's bytes are already copied
                ' into the table.
                If System.IO.File.Exists(strTempFullFileName) = True Then
                    System.IO.File.Delete(strTempFullFileName)
                End If
            Else
                ' Without album art, the plain report class is used and no image bytes are loaded.
                crPurchaseByYear = New crPurchasesByYear
            End If

            '******************************************************************************************************************************
            frmProgressActual.moveToNextWorkListItem(0)
            '******************************************************************************************************************************

            ''=====used to create xsd kept here for tuture use with no report format 11/21/2008
            ' In the temporary folder, as the other reports' temporary files: Mono took "c:\" as a relative folder "c:", and an ordinary user can't write "/".
            dtGetData.WriteXmlSchema("c:\dtAlbumWithLookUpData.xsd".Replace("c:\", IO.Path.GetTempPath()))

            ' The DataTable is bound before any sections are suppressed. Both report classes
            ' accept the same table shape apart from the Image column.
            crPurchaseByYear.SetDataSource(dtGetData)

            ' FormatApostrophe escapes quotes in the report name for the filter expression. When
            ' no row exists for this report, the "Default" row supplies the settings.
            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If
            ' PageHeader False hides both headers. Otherwise PageHeaderFirstOnly picks one: True
            ' shows the report header (first page only) and hides the page header; False shows the
            ' page header on every page and hides the report header.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                crPurchaseByYear.PageHeader.SectionFormat.EnableSuppress = True
                crPurchaseByYear.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                crPurchaseByYear.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                crPurchaseByYear.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If
            ' Date and time share the single PageFooterDateTime flag. Each footer label is hidden
            ' when its flag is False, and PageFooter False hides the whole footer section.
            crPurchaseByYear.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            crPurchaseByYear.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            crPurchaseByYear.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            crPurchaseByYear.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            crPurchaseByYear.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value
            ' The filter is cleared so that other users of the shared settings recordset see all
            ' rows again.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            '******************************************************************************************************************************
            frmProgressActual.moveToNextWorkListItem(0)
            '******************************************************************************************************************************

            dtGetData = Nothing

            ' The caller receives a configured report object whose data is already bound.
            Return crPurchaseByYear
        Catch ex As Exception
            ' Errors from query, conversion or report setup all end here and produce Nothing
            ' rather than a partial report.
            CrystalReportError(ex)
            Return Nothing

        End Try
    End Function

#End Region

#Region "Song by Composer Report"
    ''' <summary>
    ''' Stores the selected composer ids in module state for CreateSongByComposerReport, then opens
    ''' the progress form in "CreateReport" mode. strProgressMode is reset to empty once OpenForm
    ''' returns.
    ''' </summary>
    Public Sub ProduceSongByComposerReport(ByVal arrComposerId As Integer())
        Try
            intComposerID = arrComposerId
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""
        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    '******************************************************************************************************************
    '**** CreateSongByComposerReportReport
    '******************************************************************************************************************
    Public Function CreateSongByComposerReport(ByVal imgReportWhiteLarge As Drawing.Image, ByVal imgRatings As Dictionary(Of String, Image), ByVal frmProgressActual As frmProgress)
        ' The three radio options decide which composer name field fills FullComposerDisplayName.
        Try
            Dim blnComposerNameChecked As Boolean = False
            Dim blnComposerSortNameChecked As Boolean = False
            Dim blnComposerDisplayNameChecked As Boolean = False
            Dim crSongByComposer As New crSongByComposer
            Dim strSQL As String = ""
            Dim Item As DataRow
            Dim rsSongByComposer As New ADODB.Recordset
            Dim dtSongByComposer As New DataTable

            '**************************************************
            ''====Composer Name Checked
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optComposerName'"
            ' CBool throws if the stored value is DBNull or cannot be converted; the outer Catch
            ' then returns Nothing.
            blnComposerNameChecked = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            ''=====Composer Sort Name Checked
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optComposerSortName'"
            blnComposerSortNameChecked = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            ''====Composer DisplayName Name Checked
            rsReportFields.Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optComposerDisplayName'"
            blnComposerDisplayNameChecked = CBool(rsReportFields.Fields("CheckBoxValue").Value)

            ' The filter is cleared after the three reads so that other readers of rsReportFields
            ' see every row.
            rsReportFields.Filter = ADODB.FilterGroupEnum.adFilterNone
            '*************************************************

            strSQL = FormatSongByComposerSQL(intComposerID)
            ' intComposerID is the array stored by ProduceSongByComposerReport, so that sub must
            ' run before this function.
            rsSongByComposer = FormatSongComposersOnRecordset(SelectGenericSQL(strSQL))

            '*** Check to see if no report rows were found due to below minimum price or not purchased criteria set
            If rsSongByComposer.RecordCount = 0 Then
                ' An empty result shows the message, advances progress once and returns Nothing,
                ' the same as the purchase report.
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If


            '**************************************************
            dtSongByComposer = ConvertRecordSetToDataTable(rsSongByComposer, False)

            ' Adds a string column that the loop below fills from whichever name field the radio
            ' options select.
            Call AddColumnToDataSet(dtSongByComposer, "FullComposerDisplayName", "adString")

            '******************************************************************************************************************************
            frmProgressActual.moveToNextWorkListItem(0)
            '******************************************************************************************************************************

            rsSongByComposer = Nothing
            Item = Nothing

            ' The checks run in order, so a later true flag overwrites an earlier one. For
            ' example, if sort name and display name are both True, ComposerDisplayName wins. If
            ' no flag is True, the column stays empty.
            For Each Item In dtSongByComposer.Rows
                Console.WriteLine(Item.Item("Instrumental"))
                If blnComposerNameChecked Then Item.Item("FullComposerDisplayName") = Item.Item("ComposerName")
                If blnComposerSortNameChecked Then Item.Item("FullComposerDisplayName") = Item.Item("ComposerSortName")
                If blnComposerDisplayNameChecked Then Item.Item("FullComposerDisplayName") = Item.Item("ComposerDisplayName")
            Next


            ' The DataTable is bound only after FullComposerDisplayName has been filled for every
            ' row.
            crSongByComposer.SetDataSource(dtSongByComposer)

            '******************************************************************************************************************************
            frmProgressActual.moveToNextWorkListItem(0)
            '******************************************************************************************************************************

            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            ' The page settings are looked up the same way as in the purchase report, with a
            ' fallback to the "Default" row.
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If
            ' The header and footer rules are identical to those in the purchase report:
            ' PageHeaderFirstOnly chooses between the report header and the page header.
            If rsReportPageSettings.Fields("PageHeader").Value = False Then
                crSongByComposer.PageHeader.SectionFormat.EnableSuppress = True
                crSongByComposer.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                crSongByComposer.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
                crSongByComposer.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            End If
            crSongByComposer.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            crSongByComposer.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value
            crSongByComposer.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value
            crSongByComposer.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value
            crSongByComposer.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value
            ' The filter is cleared so that the shared settings recordset is unfiltered for later
            ' reports.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone
            '*****************************************************************
            '*****************************************************************

            '******************************************************************************************************************************
            frmProgressActual.moveToNextWorkListItem(0)
            '******************************************************************************************************************************

            dtSongByComposer = Nothing
            ' The report is returned with its data bound and its sections configured.
            Return crSongByComposer
        Catch ex As Exception
            ' Any error in this function produces Nothing after CrystalReportError handles it.
            CrystalReportError(ex)
            Return Nothing

        End Try
    End Function

#End Region

#Region "Statistics Report"
    '******************************************************************************************************************
    '**** ProduceStatisticsReport
    '******************************************************************************************************************
    Public Sub ProduceStatisticsReport()
        ' Sets no report-specific state before opening the progress form in "CreateReport" mode,
        ' and resets strProgressMode to empty afterwards.
        Try
            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""
        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub
#End Region

#End Region

#Region "Reports Header and Footer"
#End Region

#Region "Generic Procedures"
#End Region

End Module
