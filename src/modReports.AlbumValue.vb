' Turns album rows into a Crystal album value report. ProduceAlbumValueReport and
' ProduceAlbumByArtistThumbnailReport store the caller's two ID arrays in the shared intArtistID
' and intMediaTypeID, then open the progress form in "CreateReport" mode. CreateAlbumValueReport
' reads those same shared arrays to build its SQL. It reads the report's option settings from
' rsReportFields, converts the album recordset to a DataTable, fills in the artist name column and
' binds the table to the report. It then applies header and footer settings from
' rsReportPageSettings and advances the caller's progress work list at each stage.
' LoadLargeCoverPicture copies a cover file's bytes into a row's LargeImage column, with an
' optional faded, greyed variant.
Imports System.Data.OleDb
Imports System.IO
Imports ADODB
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient

Partial Module modReports

#Region "Variables"
#End Region

#Region "Functions"

    ''' <summary>
    ''' Picks the disc picture first, then the album picture, taking each only if its path is
    ''' non-empty and the file exists; when neither qualifies it reads strLargePath instead. The
    ''' bytes of whichever file is chosen go into the row's LargeImage column.
    ''' </summary>
    Private Sub LoadLargeCoverPicture(ByVal row As DataRow, ByVal strLargePath As String, ByVal Watermark As Boolean)
        Dim fsLargePhoto As FileStream
        Dim brLargePicture As BinaryReader
        Dim arrLargeImage() As Byte
        Dim strFile As String = ""
        Dim blnError As Boolean = False

        fsLargePhoto = Nothing
        brLargePicture = Nothing

        'Record the disc picture settings
        If Len(row.Item("DiscPicture").ToString) > 0 Then
            If File.Exists(row.Item("DiscPicture").ToString) Then
                strFile = row.Item("DiscPicture").ToString
            End If
        End If
        If Len(Trim(strFile)) = 0 Then
            'Record the album cover thumbnail 
            If Len(row.Item("Picture").ToString) > 0 Then
                If File.Exists(row.Item("Picture").ToString) Then
                    strFile = row.Item("Picture").ToString
                End If
            End If
        End If
        ' The watermark branch below only runs for a real cover file, never for the strLargePath
        ' fallback.
        If Len(Trim(strFile)) > 0 Then
            fsLargePhoto = New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            If Watermark = True Then
                'Grey out the cover picture
                Dim picImage As New PictureBox
                picImage.Image = Image.FromStream(fsLargePhoto)
                Dim newBitmap As New Bitmap(picImage.Image)
                Dim gp As Graphics = Drawing.Graphics.FromImage(newBitmap)
                ' Paints a white wash over the whole bitmap, using the alpha from
                ' clsReferenceData.ReportOpacity, before the pixels are greyed.
                Using brWash As New SolidBrush(Drawing.Color.FromArgb(clsReferenceData.ReportOpacity, 255, 255, 255))
                    gp.FillRectangle(brWash, 0, 0, newBitmap.Width, newBitmap.Height)
                End Using

                Dim x, y As Integer
                For x = 0 To newBitmap.Width - 1
                    For y = 0 To newBitmap.Height - 1
                        ' Grey is the integer mean of the three channels, for example R 200, G
                        ' 100, B 30 gives 330 \ 3 = 110, so the pixel becomes ARGB(40, 110, 110,
                        ' 110).
                        Dim CurPixelGrey As Integer = (CInt(newBitmap.GetPixel(x, y).R) + newBitmap.GetPixel(x, y).G + newBitmap.GetPixel(x, y).B) \ 3
                        newBitmap.SetPixel(x, y, Drawing.Color.FromArgb(40, CurPixelGrey, CurPixelGrey, CurPixelGrey))
                    Next
                Next
                newBitmap.Save((My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp3.jpg").Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Bmp)
                gp.Dispose()
                newBitmap.Dispose()
                picImage.Image.Dispose()
                picImage.Dispose()
                ' The original stream is closed and replaced by one on the temp file, so the
                ' shared byte-reading code below picks up the greyed image rather than the source
                ' file.
                fsLargePhoto.Close()
                fsLargePhoto = New FileStream(My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp3.jpg", FileMode.Open, FileAccess.Read, FileShare.Read)
                newBitmap = Nothing
                gp = Nothing
                picImage = Nothing
            End If
            blnError = False
        Else
            blnError = True
        End If

        If blnError = True Then
            strFile = strLargePath
            fsLargePhoto = New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.Read)
        End If

        brLargePicture = New BinaryReader(fsLargePhoto)

        ReDim arrLargeImage(fsLargePhoto.Length)
        ' ReadBytes is given the full stream length, so the whole file ends up in the column in
        ' one read.
        arrLargeImage = brLargePicture.ReadBytes(fsLargePhoto.Length)
        row.Item("LargeImage") = CType(arrLargeImage, Byte())

        brLargePicture.Close()
        fsLargePhoto.Close()
        brLargePicture = Nothing
        fsLargePhoto = Nothing
        arrLargeImage = Nothing
        row = Nothing
    End Sub

    ''' <summary>
    ''' Only stores the selection in shared state and opens the progress form; the report is built
    ''' in CreateAlbumValueReport, which reads intArtistID and intMediaTypeID.
    ''' </summary>
    Public Sub ProduceAlbumValueReport(ByVal arrArtistID() As Integer, ByVal arrImageKey() As Integer)
        Try
            intArtistID = arrArtistID
            intMediaTypeID = arrImageKey

            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            ' The mode is cleared once OpenForm returns, so a later opening of the progress form
            ' does not start in report mode.
            strProgressMode = ""

        Catch ex As Exception
            'Display an error message
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the configured crAlbumValue report object, or Nothing when the query finds no albums
    ''' or an exception is handled. frmProgressActual is advanced once after the data is loaded,
    ''' once after the rows are filled and once when setup is done.
    ''' </summary>
    Public Function CreateAlbumValueReport(ByVal imgReportWhiteLarge As Image, ByVal imgRatings As Dictionary(Of String, System.Drawing.Image), ByVal frmProgressActual As frmProgress) As Object
        Dim objCrystal As Object
        Dim blnStartNewRecord As Boolean
        Dim blnPageArtist As Boolean
        Dim blnArtistNames As Boolean
        Dim blnArtistSortNames As Boolean
        Dim strSQL As String
        Dim dtData As DataTable
        Dim rowData As DataRow
        Dim rsAlbums As ADODB.Recordset
        Dim blnError As Boolean
        Dim fsSmallPhoto As FileStream
        Dim brSmallPicture As BinaryReader
        Dim strPathName As String
        Dim strTempLargeImageFile As String

        Try

            objCrystal = New Object
            strSQL = ""
            rsAlbums = New ADODB.RecordsetClass
            dtData = New DataTable
            blnPageArtist = False
            blnStartNewRecord = False
            blnArtistNames = False
            blnArtistSortNames = False
            strTempLargeImageFile = ""
            blnError = False

            'Set the group value
            rsReportFields.Filter = "Report  = '" & Replace(strReportSelected, "'", "''") & "' and ControlType = 'CheckBox' and ControlName = 'chkPageArtist'"
            blnPageArtist = rsReportFields.Fields.Item("CheckBoxValue").Value
            'Set the Artist Name
            rsReportFields.Filter = "Report  = '" & Replace(strReportSelected, "'", "''") & "' and ControlType = 'RadioButton' and ControlName = 'optArtistName'"
            blnArtistNames = rsReportFields.Fields.Item("CheckBoxValue").Value
            'Set the Artist Sort Name
            rsReportFields.Filter = "Report  = '" & Replace(strReportSelected, "'", "''") & "' and ControlType = 'RadioButton' and ControlName = 'optArtistSortName'"
            blnArtistSortNames = rsReportFields.Fields.Item("CheckBoxValue").Value
            ' rsReportFields is shared at module level, so its filter is removed here; otherwise
            ' later readers would see only the last matched row.
            rsReportFields.Filter = ADODB.FilterGroupEnum.adFilterNone

            strSQL = FormatCatalogueValueSQL(intArtistID, intMediaTypeID)
            rsAlbums = FormatAlbumArtistsOnRecordset(SelectGenericSQL(strSQL))
            ' With no albums, a message is shown and the progress list is still advanced before
            ' returning Nothing, so the caller gets no report object.
            If rsAlbums.RecordCount = 0 Then
                DisplayNoReportDataMessgaeBox()
                frmProgressActual.moveToNextWorkListItem(0)
                Return Nothing
            End If

            dtData = ConvertRecordSetToDataTable(rsAlbums, True)

            rsAlbums = Nothing
            ' FullArtistName is added empty here and filled per row below from whichever name
            ' option is set.
            AddColumnToDataSet(dtData, "FullArtistName", "adString")
            rowData = Nothing

            frmProgressActual.moveToNextWorkListItem(0)

            If blnStartNewRecord = True Then

                'Delete the temp JPG if it exist
                strTempLargeImageFile = My.Computer.FileSystem.SpecialDirectories.Temp & "\JBTemp.jpg"
                If File.Exists(strTempLargeImageFile) Then
                    File.Delete(strTempLargeImageFile)
                End If

                'Save the image to a .tmp file
                imgReportWhiteLarge.Save(strTempLargeImageFile.Replace("\", IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)

                'Set the binary reader
                fsSmallPhoto = Nothing
                brSmallPicture = Nothing
                For Each rowData In dtData.Rows

                    Try

                        ' The thumbnail path takes priority. A non-empty thumbnail path that names
                        ' no existing file goes straight to the placeholder and does not fall back
                        ' to the Picture column.
                        If Len(rowData.Item("pictureThumbnail").ToString) > 0 Then
                            If File.Exists(rowData.Item("pictureThumbnail").ToString) Then
                                strPathName = rowData.Item("pictureThumbnail").ToString
                                fsSmallPhoto = New FileStream(strPathName, FileMode.Open, FileAccess.Read, FileShare.Read)
                                blnError = False
                            Else
                                blnError = True
                            End If
                        Else
                            If Len(rowData.Item("Picture").ToString) > 0 Then
                                If File.Exists(rowData.Item("Picture").ToString) Then
                                    strPathName = rowData.Item("Picture").ToString
                                    fsSmallPhoto = New FileStream(strPathName, FileMode.Open, FileAccess.Read, FileShare.Read)
                                    blnError = False
                                Else
                                    blnError = True
                                End If
                            Else
                                blnError = True
                            End If
                        End If

                        ' Every failure case reads the saved placeholder image, so each row's
                        ' Image column receives some picture bytes unless an exception occurs.
                        If blnError = True Then
                            strPathName = strTempLargeImageFile
                            fsSmallPhoto = New FileStream(strPathName, FileMode.Open, FileAccess.Read, FileShare.Read)
                        End If

                        brSmallPicture = New BinaryReader(fsSmallPhoto)

                        Dim arrSmallImage(fsSmallPhoto.Length) As Byte
                        arrSmallImage = brSmallPicture.ReadBytes(fsSmallPhoto.Length)
                        rowData.Item("Image") = CType(arrSmallImage, Byte())

                        brSmallPicture.Close()
                        fsSmallPhoto.Close()

                    Catch ex As Exception

                    End Try

                    If blnArtistNames = True Then rowData.Item("FullArtistName") = rowData.Item("ArtistName")
                    ' If both name options are true, the sort name wins because it is assigned
                    ' last. If neither is true, this loop leaves FullArtistName unset.
                    If blnArtistSortNames = True Then rowData.Item("FullArtistName") = rowData.Item("ArtistSortName")
                Next

                If File.Exists(strTempLargeImageFile) Then
                    File.Delete(strTempLargeImageFile)
                End If
            Else
                For Each rowData In dtData.Rows
                    If blnArtistNames = True Then rowData.Item("FullArtistName") = rowData.Item("ArtistName")
                    If blnArtistSortNames = True Then rowData.Item("FullArtistName") = rowData.Item("ArtistSortName")
                Next
                objCrystal = New crAlbumValue
            End If
            frmProgressActual.moveToNextWorkListItem(0)
            objCrystal.SetDataSource(dtData)

            rsReportPageSettings.Filter = "ReportName = '" & FormatApostrophe(strReportSelected) & "'"
            ' A report with no page settings row of its own uses the row named 'Default'.
            If rsReportPageSettings.RecordCount = 0 Then rsReportPageSettings.Filter = "ReportName = 'Default'"

            ' With headers off, both sections are hidden. Otherwise PageHeaderFirstOnly = True
            ' hides the page header and shows the report header, so the header prints on the first
            ' page only. False does the reverse, printing the header on every page.
            If rsReportPageSettings.Fields.Item("PageHeader").Value = False Then
                objCrystal.PageHeader.SectionFormat.EnableSuppress = True
                objCrystal.ReportHeader.SectionFormat.EnableSuppress = True
            Else
                objCrystal.PageHeader.SectionFormat.EnableSuppress = rsReportPageSettings.Fields.Item("PageHeaderFirstOnly").Value
                objCrystal.ReportHeader.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageHeaderFirstOnly").Value
            End If
            ' Each footer label is hidden when its setting is False; date and time share the one
            ' PageFooterDateTime flag.
            objCrystal.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageFooterDateTime").Value
            objCrystal.PageFooter.ReportObjects("lblTime").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageFooterDateTime").Value
            objCrystal.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageFooterPageNo").Value
            objCrystal.PageFooter.ReportObjects("lblReportTitle").ObjectFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageFooterTitle").Value
            objCrystal.PageFooter.SectionFormat.EnableSuppress = Not rsReportPageSettings.Fields.Item("PageFooter").Value

            ' When the page-per-artist option is checked, each artist group's footer forces a page
            ' break, so each artist starts on a new page.
            objCrystal.GroupArtistFooter.SectionFormat.EnableNewPageAfter = blnPageArtist
            ' The filter is cleared so the shared page settings recordset shows all rows to later
            ' reports.
            rsReportPageSettings.Filter = ADODB.FilterGroupEnum.adFilterNone

            frmProgressActual.moveToNextWorkListItem(0)
            dtData = Nothing
            Return objCrystal
        Catch ex As Exception
            'Display an error message
            CrystalReportError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same setup as ProduceAlbumValueReport, storing media type IDs as the second shared selection
    ''' before opening the progress form.
    ''' </summary>
    Public Sub ProduceAlbumByArtistThumbnailReport(ByVal arrArtistID() As Integer, ByVal arrMediaTypeID() As Integer)
        Try

            intArtistID = arrArtistID
            intMediaTypeID = arrMediaTypeID

            strProgressMode = "CreateReport"
            OpenForm(frmProgress)
            strProgressMode = ""

        Catch ex As Exception
            'Display an error message
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Module
