' Builds the Album by Artist Crystal report from the user's artist and media selections. The two
' Produce subs store their selection arrays in module fields and open the progress form in
' "CreateReport" mode. CreateAlbumByArtistReport reads those fields, so a Produce call must come
' first. It reads report options from rsReportFields, queries the albums and copies them into a
' DataTable, and can load each album's cover bytes. It then picks the report class and applies the
' page settings from rsReportPageSettings, advancing the caller's progress work list after each
' stage.
Option Explicit On

Imports CrystalDecisions.Shared
Imports System.IO

Imports Microsoft.Win32

Imports System.Data.OleDb

Imports System.Drawing.Imaging


Partial Module modReports

    Private Const REG_KEY_SOFTWARE = "SOFTWARE"

    Public blnReportLoaded As Boolean = False

    ''' <summary>
    ''' These arrays carry selections from the Produce subs to CreateAlbumByArtistReport. Assigning
    ''' an array copies its reference, so the caller's array is shared and not duplicated.
    ''' </summary>
    Private intArtistID() As Integer
    Private intArtistTypeID() As Integer
    Private intMediaTypeID() As Integer
    Private intMerchantID() As Integer
    Private strPurchaseYear() As String
    Private intComposerID() As Integer

    Private intAlbumID As Integer

    Public Sub ProduceAlbumByArtistReport(ByVal arrArtistID() As Integer, ByVal arrImageKey() As Integer)

        Try

            intArtistID = arrArtistID

            ' The image-key array is stored as the media type selection and passed to
            ' FormatAlbumByArtistSQL as the media filter.
            intMediaTypeID = arrImageKey

            ' The mode is set only while OpenForm runs and is cleared afterwards, so a later
            ' opening of the progress form does not inherit "CreateReport".
            strProgressMode = "CreateReport"

            OpenForm(frmProgress)

            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

    Public Function CreateAlbumByArtistReport(ByVal imgReportWhiteLarge As System.Drawing.Image, _
    ByVal imgRatings As Generic.Dictionary(Of String, System.Drawing.Image), ByVal frmProgressActual As frmProgress)

        'Function to create Album List Album by Artist 

        Try

            ' Declared as Object so that either report class can be assigned, and PageHeader,
            ' GroupArtistFooter and the other members are resolved late.
            Dim rptAlbumByArtist As New Object 'crAlbumByArtist Replaces report setup in VB6 to create one report for CDs and Vinyl 

            Dim tblAlbumToReport As New DataTable

            Dim drnewRow As DataRow

            Dim strSQL As String = ""

            Dim rsGeneric As New ADODB.Recordset

            Dim blnAlbumArtFile As Boolean = False

            Dim blnReportPageForArtist As Boolean = False
            Dim blnPreferArtistName As Boolean = False
            Dim blnPreferArtistSortName As Boolean = False


            Dim strTempCoverPath As Object = ""

            Dim blnTempImageFileMissing As Boolean = False

            ' Each filter narrows the recordset to the one option row for this report and control,
            ' and .Fields then reads that row. Radio button states are kept in the same
            ' CheckBoxValue column as check boxes.
            With rsReportFields
                .Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' and ControlName = 'chkPageArtist'"
                blnReportPageForArtist = .Fields("CheckBoxValue").Value
                .Filter = "Report  = '" & strReportSelected & "' and ControlType = 'CheckBox' and ControlName = 'chkAlbumArt'"
                blnAlbumArtFile = .Fields("CheckBoxValue").Value
                .Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optArtistName'"
                blnPreferArtistName = .Fields("CheckBoxValue").Value
                .Filter = "Report  = '" & strReportSelected & "' and ControlType = 'RadioButton' and ControlName = 'optArtistSortName'"
                blnPreferArtistSortName = .Fields("CheckBoxValue").Value
            End With

            ' Clears the filter so the options recordset is left unfiltered for other reports.
            rsReportFields.Filter = ADODB.FilterGroupEnum.adFilterNone

            strSQL = FormatAlbumByArtistSQL(intArtistID, intMediaTypeID)

            rsGeneric = SelectGenericSQL(strSQL)

            rsGeneric = FormatAlbumArtistsOnRecordset(rsGeneric)

            'Test to see if any albums in report at all.

            If rsGeneric.RecordCount = 0 Then
                ' With no albums the progress list still advances one step, and Nothing is
                ' returned instead of a report.
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If


            tblAlbumToReport = ConvertRecordSetToDataTable(rsGeneric, True)

            rsGeneric = Nothing

            ' FullArtistName is filled per row below. If neither radio option is set it stays
            ' empty. If both are set, the sort name wins because it is assigned second.
            AddColumnToDataSet(tblAlbumToReport, "FullArtistName", "adString")

            drnewRow = Nothing

            frmProgressActual.moveToNextWorkListItem(0)

            If blnAlbumArtFile = True Then

                ' The default cover image is written to a fixed temp file, deleting any old copy
                ' first. Rows without a usable cover read this file, and it is removed after the
                ' loop.
                strTempCoverPath = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"

                If File.Exists(strTempCoverPath) = True Then
                    File.Delete(strTempCoverPath)
                End If

                ' On Windows the separator is already a backslash, so the Replace leaves the path
                ' unchanged.
                imgReportWhiteLarge.Save(strTempCoverPath.Replace("\", IO.Path.DirectorySeparatorChar), ImageFormat.Jpeg)

                rptAlbumByArtist = New crAlbumByArtistWithAlbumArt

                Dim fs As FileStream = Nothing
                Dim br As BinaryReader = Nothing
                Dim arrPhoto() As Byte
                Dim TempCoverPath As String

                ' For each row the thumbnail path is tried first, then the Picture path, then the
                ' temp default. The chosen file's bytes go into the row's Image column.
                For Each drnewRow In tblAlbumToReport.Rows
                    Try

                        ' Example: an empty thumbnail with an existing Picture file uses Picture.
                        ' A thumbnail path that is set but whose file is missing goes straight to
                        ' the default, and Picture is not tried.
                        If Len(drnewRow.Item("pictureThumbnail").ToString) > 0 Then
                            If File.Exists(drnewRow.Item("pictureThumbnail").ToString) Then
                                TempCoverPath = drnewRow.Item("pictureThumbnail").ToString
                                fs = New FileStream(TempCoverPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                                blnTempImageFileMissing = False
                            Else
                                'Picture thumbnail path incorrect - use default image
                                blnTempImageFileMissing = True
                            End If
                        Else

                            If Len(drnewRow.Item("Picture").ToString) > 0 Then
                                If File.Exists(drnewRow.Item("Picture").ToString) Then
                                    TempCoverPath = drnewRow.Item("Picture").ToString
                                    fs = New FileStream(TempCoverPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                                    blnTempImageFileMissing = False
                                Else
                                    'Picture path incorrect - No Picture thumbnail path - use default image
                                    blnTempImageFileMissing = True
                                End If
                            Else
                                'No picture path - use default image
                                blnTempImageFileMissing = True
                            End If


                        End If

                        ' The fallback is used when neither path gave a readable file.
                        If blnTempImageFileMissing = True Then
                            TempCoverPath = strTempCoverPath
                            fs = New FileStream(TempCoverPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                        End If

                        br = New BinaryReader(fs)

                        ReDim arrPhoto(CInt(fs.Length))

                        ' ReadBytes returns a new array of the file's length, and that array
                        ' replaces the one created by ReDim.
                        arrPhoto = br.ReadBytes(Convert.ToInt32(fs.Length))

                        drnewRow("Image") = arrPhoto

                        br.Close()

                        fs.Close()

                    Catch ex As Exception
                        'Exception occurs if no file path avilable or image not stored on a filesystem
                    End Try

                    ' The artist name choice sits outside the inner Try, so it still runs for rows
                    ' whose image could not be read.
                    If blnPreferArtistName = True Then
                        drnewRow("FullArtistName") = drnewRow("ArtistName")
                    End If
                    If blnPreferArtistSortName = True Then
                        drnewRow("FullArtistName") = drnewRow("ArtistSortName")
                    End If

                Next

                If File.Exists(strTempCoverPath) = True Then
                    File.Delete(strTempCoverPath)
                End If

            Else

                For Each drnewRow In tblAlbumToReport.Rows

                    If blnPreferArtistName = True Then
                        drnewRow("FullArtistName") = drnewRow("ArtistName")
                    End If
                    If blnPreferArtistSortName = True Then
                        drnewRow("FullArtistName") = drnewRow("ArtistSortName")
                    End If

                Next

                ' Without album art the plain report class is used, and no image bytes are loaded.
                rptAlbumByArtist = New crAlbumByArtist

            End If

            frmProgressActual.moveToNextWorkListItem(0)

            ' The data is bound before the layout is changed. The With block below only toggles
            ' suppression and page breaks.
            rptAlbumByArtist.SetDataSource(tblAlbumToReport)

            'Amend the report layout according to the settings on the recordset
            ' Page header - using suppress function


            With rsReportPageSettings


                ' FormatApostrophe keeps a report name containing a quote valid inside the filter
                ' literal. If there are no settings for this report, the "Default" row is used.
                .Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"

                If .RecordCount = 0 Then
                    .Filter = "ReportName = 'Default'"
                End If

                'Page Header - both header and footer hidden if header not selected

                If .Fields("PageHeader").Value = False Then
                    ' Suppressing both headers is what hides the logo and the title when
                    ' PageHeader is off.
                    rptAlbumByArtist.PageHeader.SectionFormat.EnableSuppress = True

                    rptAlbumByArtist.ReportHeader.SectionFormat.EnableSuppress = True
                Else
                    'Hde logo header unless page header first only selected
                    rptAlbumByArtist.PageHeader.SectionFormat.EnableSuppress = .Fields("PageHeaderFirstOnly").Value
                    'Hide title header unless page header first only deselected to allow first page only functionality
                    rptAlbumByArtist.ReportHeader.SectionFormat.EnableSuppress = Not .Fields("PageHeaderFirstOnly").Value
                End If

                ' Page footer - show / hide items according to the recordset settings

                rptAlbumByArtist.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not .Fields("PageFooterDateTime").Value

                ' Time shares the PageFooterDateTime flag with the date, so the two always show or
                ' hide together.
                rptAlbumByArtist.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not .Fields("PageFooterDateTime").Value

                rptAlbumByArtist.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not .Fields("PageFooterPageNo").Value

                ' Report header and footer / lower footer

                rptAlbumByArtist.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not .Fields("PageFooterTitle").Value

                ' PageFooter off hides the whole footer, whatever the individual label flags say.
                ' Below, chkPageArtist decides whether each artist group ends with a page break.
                rptAlbumByArtist.PageFooter.SectionFormat.EnableSuppress = Not .Fields("PageFooter").Value

                'Page Break after each Artist
                rptAlbumByArtist.GroupArtistFooter.SectionFormat.EnableNewPageAfter = blnReportPageForArtist

            End With

            ' Filter cleared so that the next report's lookup starts from the full settings
            ' recordset.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            frmProgressActual.moveToNextWorkListItem(0)

            ' Only the local variable is released. The report object is what gets returned.
            tblAlbumToReport = Nothing

            Return rptAlbumByArtist

        Catch ex As Exception
            ' Any failure while building the report is sent to CrystalReportError, and Nothing is
            ' returned, the same as when there is no data.
            CrystalReportError(ex)
            Return Nothing
        End Try


    End Function


    ''' <summary>
    ''' Sets only the media selection. intArtistID keeps whatever value an earlier call stored.
    ''' </summary>
    Public Sub ProduceAlbumWithMissingArtwork(ByVal arrImageKey() As Integer)

        'Create a report that lists Album where Album Artwork cannot be found.

        Try

            intMediaTypeID = arrImageKey

            strProgressMode = "CreateReport"

            OpenForm(frmProgress)

            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub
End Module
