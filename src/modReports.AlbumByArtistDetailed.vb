' Builds the detailed album-by-artist Crystal report: it reads the saved options for the selected
' report, runs the album query, and copies the result into a DataTable. It then fills per-album
' image bytes, artist/album captions, rating images and cleaned track fields, binds the table to
' the report and applies page settings. CreateAlbumByArtistDetailedReport advances the progress
' form's work list after each stage and returns the report object, or Nothing when there is no
' data or an error occurs. ProduceAlbumCoverReport stores the selection in the module-level
' intArtistID, intMediaTypeID and intAlbumID, the same values CreateAlbumByArtistDetailedReport
' passes to its SQL builder, and opens the progress form in "CreateReport" mode.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.DataTable
Imports QuataBex.modMain
Imports QuataBex.modDataAccess
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
#End Region

Partial Module modReports

    Public Function CreateAlbumByArtistDetailedReport(imgReportWhiteLarge As System.Drawing.Image, imgRatings As Dictionary(Of String, System.Drawing.Image), frmProgressActual As frmProgress)
        Try

            Dim actReportMain As New crArtistAlbumDetailedImage
            Dim blnAlbumNewPageAfter As Boolean = False
            Dim blnAlbumCovers As Boolean = False
            Dim blnSortByArtist As Boolean = False
            Dim blnSortBySortArtist As Boolean = False
            Dim strSQL As String = ""
            Dim rsReport As New ADODB.Recordset
            Dim dtReportData As New DataTable
            Dim rowReportData As DataRow = Nothing
            ' Declared as Object, but it only ever holds a temp file path: first the JPEG
            ' placeholder, later the BMP used for rating images.
            Dim strPicture As Object = ""
            Dim blnPictureNotExists As Boolean = False
            Dim strImageSource As String = ""
            Dim fsImage As FileStream = Nothing
            Dim brImage As BinaryReader = Nothing
            Dim intImageSize As Integer
            Dim barrImage() As Byte
            ' Rows are compared with the previous row's AlbumID, so per-album work runs once per
            ' run of adjacent rows with the same album. Only the first row of each album receives
            ' the image bytes.
            Dim strAlbumPreviousID As String = ""
            Dim rsAlbumCheckBox As New ADODB.Recordset

            '****** Get For "New Page After Album" Value From The Database

            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'CheckBox' and ControlName = 'chkPageAlbum'"

            ' Each flag is read from the first record left by the filter. If no record matches,
            ' reading the field fails and the outer Catch reports the error and returns Nothing.
            blnAlbumNewPageAfter = rsReportFields.Fields("CheckBoxValue").Value

            '****** Get For "Album Image" Value From The Database

            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'CheckBox' and ControlName = 'chkAlbumArt'"

            blnAlbumCovers = rsReportFields.Fields("CheckBoxValue").Value

            '****** Get For "Artist Name" Radio Button Value From The Database

            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'RadioButton' and ControlName = 'optArtistName'"

            ' Radio button states are stored in the same CheckBoxValue field as the check boxes.
            blnSortByArtist = rsReportFields.Fields("CheckBoxValue").Value

            '****** Get For "Sort Artist Name" Radio Button Value From The Database

            rsReportFields.Filter = "Report  = '" & FormatApostrophe(strReportSelected) & "' and ControlType = 'RadioButton' and ControlName = 'optArtistSortName'"

            blnSortBySortArtist = rsReportFields.Fields("CheckBoxValue").Value

            ' The filter is cleared so the shared rsReportFields is left unfiltered for other
            ' reports.
            rsReportFields.Filter = ADODB.FilterGroupEnum.adFilterNone

            '****** Query for Album Data in list of Artists
            strSQL = FormatAlbumByArtistDetailedSQL(intArtistID, intMediaTypeID, intAlbumID)

            '****** Produce Report Recordset
            rsReport = SelectGenericSQL(strSQL)

            ' The formatted recordset replaces the raw query result and is the one tested for rows
            ' and converted.
            rsReport = FormatReportAlbumByArtistDetailedRecordset(rsReport)

            '****** Return Because Record Count Is Zero
            If rsReport.RecordCount = 0 Then
                ' Even with no data, the progress work list is advanced once before Nothing is
                ' returned.
                DisplayNoReportDataMessgaeBox()

                frmProgressActual.moveToNextWorkListItem(0)

                Return Nothing

            Else
                dtReportData = ConvertRecordSetToDataTable(rsReport, True)

                rsReport = Nothing

                frmProgressActual.moveToNextWorkListItem(0)

                '****** Get Album Artist Pictures
                If blnAlbumCovers Then
                    ' The placeholder image is written to a temp JPEG, deleting any old copy
                    ' first, so it can be read back as bytes like a real cover file.
                    strPicture = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"

                    If System.IO.File.Exists(strPicture) Then

                        System.IO.File.Delete(strPicture)

                    End If

                    ' Backslashes are converted to the platform directory separator before saving.
                    imgReportWhiteLarge.Save(strPicture.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

                    For Each rowReportData In dtReportData.Rows

                        If Not rowReportData.Item("AlbumID").ToString = strAlbumPreviousID Then

                            '****** Get Album Art From The Filing System
                            Try

                                ' The source is chosen in priority order. Picture is used if set,
                                ' else pictureThumbnail, else the placeholder. If Picture is set
                                ' but the file is missing, the placeholder is used and the
                                ' thumbnail is not tried. For example, an empty Picture with an
                                ' existing thumbnail file uses the thumbnail.
                                If Len(rowReportData.Item("Picture").ToString) > 0 Then

                                    If File.Exists(rowReportData.Item("Picture").ToString) Then

                                        strImageSource = rowReportData.Item("Picture").ToString

                                        fsImage = New FileStream(strImageSource, FileMode.Open, FileAccess.Read, FileShare.Read)

                                        blnPictureNotExists = False

                                    Else
                                        blnPictureNotExists = True

                                    End If

                                ElseIf Len(rowReportData.Item("pictureThumbnail").ToString) > 0 Then

                                    If File.Exists(rowReportData.Item("pictureThumbnail").ToString) Then

                                        strImageSource = rowReportData.Item("pictureThumbnail").ToString

                                        fsImage = New FileStream(strImageSource, FileMode.Open, FileAccess.Read, FileShare.Read)

                                        blnPictureNotExists = False

                                    Else
                                        blnPictureNotExists = True

                                    End If

                                Else
                                    blnPictureNotExists = True

                                End If

                                If blnPictureNotExists Then
                                    strImageSource = strPicture

                                    fsImage = New FileStream(strImageSource, FileMode.Open, FileAccess.Read, FileShare.Read)

                                End If

                                ' The whole chosen file is read into a byte array and stored in
                                ' the row's Image column for the report's blob field.
                                brImage = New BinaryReader(fsImage)

                                ReDim barrImage(fsImage.Length)

                                barrImage = brImage.ReadBytes(fsImage.Length)

                                rowReportData.Item("Image") = barrImage

                                ' Any failure in this block is swallowed, which leaves that album
                                ' without image bytes. strAlbumPreviousID is still updated below,
                                ' outside the Try, so the album is not retried.
                                brImage.Close()

                                fsImage.Close()

                            Catch ex As Exception

                            End Try

                            strAlbumPreviousID = rowReportData.Item("AlbumID").ToString

                        End If

                    Next

                    ' The temp placeholder JPEG is removed once every album has been processed.
                    If System.IO.File.Exists(strPicture) Then

                        System.IO.File.Delete(strPicture)

                    End If

                Else
                    ' With covers turned off, objects in the album details section are shifted
                    ' left by intImageSize. Only objects whose Left is at least that value move:
                    ' Left 3000 becomes 560, while Left 2000 stays where it is.
                    intImageSize = 2440

                    For Each control As ReportObject In actReportMain.GroupAlbumDetails.ReportObjects
                        If control.Left - intImageSize >= 0 Then

                            Select Case control.Kind
                                Case ReportObjectKind.BlobFieldObject
                                    control.Left = control.Left - intImageSize

                                Case ReportObjectKind.TextObject
                                    control.Left = control.Left - intImageSize

                                Case ReportObjectKind.FieldObject
                                    control.Left = control.Left - intImageSize

                                Case ReportObjectKind.LineObject

                                    Dim rptLine As LineObject

                                    rptLine = control

                                    ' A vertical line (Left equals Right) has its Bottom collapsed
                                    ' to Top before the horizontal move. Its height is then
                                    ' restored: Top 100 and Bottom 400 give intHeight 300, and
                                    ' Bottom returns to 400.
                                    If rptLine.Left = rptLine.Right Then
                                        Dim intHeight As Integer

                                        intHeight = rptLine.Bottom - rptLine.Top

                                        rptLine.Bottom = rptLine.Top

                                        rptLine.Right = rptLine.Right - intImageSize

                                        rptLine.Left = rptLine.Left - intImageSize

                                        rptLine.Bottom = rptLine.Top + intHeight

                                        rptLine.LineStyle = CrystalDecisions.Shared.LineStyle.SingleLine

                                    Else
                                        ' A non-vertical line has both ends moved by the same
                                        ' amount, which keeps its length.
                                        rptLine.Right = rptLine.Right - intImageSize

                                        rptLine.Left = rptLine.Left - intImageSize

                                    End If

                                ' Boxes have both their left and right edges shifted, so their
                                ' width is unchanged.
                                Case ReportObjectKind.BoxObject

                                    Dim rptBox As BoxObject

                                    rptBox = control

                                    rptBox.Left = rptBox.Left - intImageSize

                                    rptBox.Right = rptBox.Right - intImageSize

                            End Select

                        End If

                    Next

                End If

                '****** Add Columns For Album/AlbumArtist & Full Album/Album Artist
                AddColumnToDataSet(dtReportData, "FullArtistAlbumName", "adString")

                ' These two columns are filled per row in the loop below. FullArtistAlbumName
                ' stays empty when neither sort option is set.
                AddColumnToDataSet(dtReportData, "RatingImage", "adByte")

                ' The temp path is reused for a BMP copy of each rating image, with any old file
                ' deleted first.
                strPicture = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.bmp"

                If System.IO.File.Exists(strPicture) Then

                    System.IO.File.Delete(strPicture)

                End If

                ' The reset makes the rating pass run again from the first album.
                strAlbumPreviousID = ""

                Dim strArtist As String = ""
                Dim strSortArtist As String = ""
                Dim strTrackArtistDisplay As String = ""
                Dim imgRatingImage As System.Drawing.Image

                For Each rowReportData In dtReportData.Rows

                    ' Album artist name, sort name and rating image are fetched once per album.
                    ' strArtist and strSortArtist then carry over to the album's later rows.
                    If Not strAlbumPreviousID = rowReportData.Item("AlbumID").ToString Then

                        '****** Get Album Artist Names
                        strArtist = FormatAlbumArtist(rowReportData.Item("AlbumID"), "Name")

                        strSortArtist = FormatAlbumArtist(rowReportData.Item("AlbumID"), "SortName")

                        '****** Check To See If Rating Image Exists And Store In DataTable Image Column If It Does
                        Try
                            ' For example, rating 3 gives the key "Report3". A missing key throws
                            ' and is caught, so the album gets no rating image. Because
                            ' strAlbumPreviousID is set inside this Try, the next row of the same
                            ' album tries the lookup again.
                            imgRatingImage = imgRatings.Item("Report" & rowReportData.Item("Rating"))

                            ' The image is saved to disk and read back to obtain bytes for the
                            ' RatingImage column. Reader and stream are closed so the file can be
                            ' overwritten for the next album.
                            imgRatingImage.Save(strPicture.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Bmp)

                            strImageSource = strPicture

                            If System.IO.File.Exists(strImageSource) Then

                                fsImage = New FileStream(strImageSource, FileMode.Open, FileAccess.Read, FileShare.Read)

                                brImage = New BinaryReader(fsImage)

                                ReDim barrImage(fsImage.Length)

                                barrImage = brImage.ReadBytes(fsImage.Length)

                                rowReportData.Item("RatingImage") = barrImage

                                brImage.Close()

                                fsImage.Close()

                            End If

                            strAlbumPreviousID = rowReportData.Item("AlbumID").ToString

                        Catch ex As Exception

                        End Try

                    End If

                    '****** This Stops The "No Changes To Save/Skipped" ID Errors In Crystal
                    rowReportData.Item("Id") = strSortArtist & rowReportData.Item("ID")

                    '****** Add Album/AlbumArtist

                    If blnSortByArtist Then

                        rowReportData.Item("FullArtistAlbumName") = Trim(strArtist) & " - " & rowReportData.Item("AlbumName").ToString

                    End If

                    '****** Add Full Album/Album Artist

                    If blnSortBySortArtist Then

                        ' This assignment runs after the artist-name one, so if both options were
                        ' set, the sort-name caption wins.
                        rowReportData.Item("FullArtistAlbumName") = Trim(strSortArtist) & " - " & rowReportData.Item("AlbumName").ToString

                    End If

                    '****** Get Track Artists
                    strTrackArtistDisplay = getTrackArtistsToDisplay(strArtist, rowReportData.Item("ArtistName"))

                    ' The helper receives the album artist and the track's artist. A non-empty
                    ' result is appended to the track name, so "Song" with "X" becomes "Song (X)".
                    If Len(strTrackArtistDisplay) > 0 Then

                        rowReportData.Item("TrackName") = rowReportData.Item("TrackName").ToString & " (" & strTrackArtistDisplay & ")"

                    End If

                    '****** Remove Track Properties From Multi-Track Fields
                    If rowReportData.Item("MultiTrackSequence") > 0 Then

                        ' Rows with a MultiTrackSequence above zero have all twelve track property
                        ' fields blanked.
                        rowReportData.Item("TrackLive") = ""

                        rowReportData.Item("TrackRemastered") = ""

                        rowReportData.Item("TrackMono") = ""

                        rowReportData.Item("TrackBonus") = ""

                        rowReportData.Item("TrackHidden") = ""

                        rowReportData.Item("TrackInstrumental") = ""

                        rowReportData.Item("TrackExtended") = ""

                        rowReportData.Item("TrackRemix") = ""

                        rowReportData.Item("TrackSingle") = ""

                        rowReportData.Item("TrackAcoustic") = ""

                        rowReportData.Item("TrackDemo") = ""

                        rowReportData.Item("TrackVideo") = ""

                    End If

                Next

                ' The temp BMP left by the last rating image is deleted.
                If System.IO.File.Exists(strPicture) Then

                    System.IO.File.Delete(strPicture)

                End If

                ' The progress work list is advanced again once all rows are prepared.
                frmProgressActual.moveToNextWorkListItem(0)

                '****** Set The DataTable As A Data Source For A DataSet Within The Report

                actReportMain.SetDataSource(dtReportData)

                '****** Set Report Settings

                rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"

                '****** If ReportSettings Does Not Exist, Use Settings From The Default
                If rsReportPageSettings.RecordCount = 0 Then
                    ' If the selected report has no page settings, the "Default" row is used. If
                    ' that is missing too, the field reads below fail into the outer Catch.
                    rsReportPageSettings.Filter = "ReportName = 'Default'"

                End If

                ' With PageHeader off, both headers are hidden. Otherwise PageHeaderFirstOnly
                ' chooses between them. True hides the page header and shows only the report
                ' header; False shows the page header and hides the report header.
                If rsReportPageSettings.Fields("PageHeader").Value = False Then
                    actReportMain.PageHeader.SectionFormat.EnableSuppress = True

                    actReportMain.ReportHeader.SectionFormat.EnableSuppress = True

                Else
                    actReportMain.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value

                    actReportMain.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value

                End If

                ' Each footer label is hidden when its matching setting is False. Date and time
                ' share the PageFooterDateTime setting.
                actReportMain.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value

                actReportMain.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterDateTime").Value

                actReportMain.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterPageNo").Value

                actReportMain.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooterTitle").Value

                actReportMain.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields("PageFooter").Value

                ' The cover image is hidden whenever covers are off, matching the left shift of
                ' the other objects done earlier.
                actReportMain.GroupAlbumDetails.ReportObjects("imgAlbum").ObjectFormat.EnableSuppress = Not blnAlbumCovers

                ' When the "new page after album" option is set, each album starts on a new page.
                actReportMain.GroupAlbumDetailsFooter.SectionFormat.EnableNewPageAfter = blnAlbumNewPageAfter

                ' The filter is cleared so later users of rsReportPageSettings see every row.
                rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

                frmProgressActual.moveToNextWorkListItem(0)

                dtReportData = Nothing

                Return actReportMain

            End If

        Catch ex As Exception
            ' Any unexpected error is passed to CrystalReportError, and the caller receives
            ' Nothing instead of a report.
            CrystalReportError(ex)

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Stores the selection in module-level fields and opens the progress form. strProgressMode is
    ''' "CreateReport" only around the OpenForm call and is reset to empty afterwards. AlbumId
    ''' defaults to 0, and errors go to ErrorProcess.
    ''' </summary>
    Public Sub ProduceAlbumCoverReport(arrArtistID As Integer(), arrMediaTypeID As Integer(), Optional AlbumId As Integer = 0)
        Try

            intArtistID = arrArtistID

            intMediaTypeID = arrMediaTypeID

            intAlbumID = AlbumId

            strProgressMode = "CreateReport"

            OpenForm(frmProgress)

            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)

        End Try

    End Sub

End Module
