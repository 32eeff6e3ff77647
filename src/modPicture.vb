''' <summary>
''' Loads picture files into PictureBox controls and keeps the picture paths stored in the shared
''' rsAlbum, rsPicture and rsArtist recordsets in step with folders on disk. LoadPicture shows a
''' file, or a placeholder from frmMain's image lists when the path is blank, the file is missing or
''' loading fails, and can also record the path on clsSelectedArtist or clsSelectedAlbum. Other
''' routines rewrite stored directories when the image root or an artist's sort name changes, create
''' per-artist folders, open frmViewPicture at a chosen picture, and point an OpenFileDialog at the
''' likeliest folder. Recordset routines set a Filter on a shared recordset and normally reset it to
''' adFilterNone before returning, so later callers see every row.
''' </summary>
Module modPicture

    ''' <summary>
    ''' PictureMode decides which selected-object fields are written and which image list supplies
    ''' placeholders: "AlbumThumbnail" uses imgPictureThumbnail, the others imgPicture, and "Disc"
    ''' writes no fields. The outcome is left in pct.Tag: the full path on success, "ImageNotFound"
    ''' or "Border" for a missing file, "" or "Border" for a blank path, and "Border" after an
    ''' exception. A PictureMode matching no case leaves the current image in place on the
    ''' placeholder paths.
    ''' </summary>
    Public Sub LoadPicture(ByVal PictureDirectory As String, ByVal PictureFileName As String, ByVal pct As PictureBox, ByVal PictureMode As String, ByVal AddBorder As String, ByVal DisplayImageNotFound As Boolean, ByVal DisplayNoImage As Boolean, ByVal ModifyTypeVariables As Boolean)
        Dim strFilePath As String
        Dim fs As System.IO.FileStream
        Dim img As Image
        Try
            ' Both parts must be non-blank after trimming; if either is blank the Else branch
            ' shows "NoImage" and, when ModifyTypeVariables is set, blanks the stored location
            ' instead.
            If Len(Trim(PictureDirectory)) > 0 And Len(Trim(PictureFileName)) > 0 Then
                If ModifyTypeVariables = True Then
                    Select Case PictureMode
                        Case "Disc"
                        Case "Artist"
                            clsSelectedArtist.PictureDirectory = Trim(PictureDirectory)
                            clsSelectedArtist.PictureFileName = Trim(PictureFileName)
                        Case "Album"
                            clsSelectedAlbum.PictureDirectory = Trim(PictureDirectory)
                            clsSelectedAlbum.PictureFileName = Trim(PictureFileName)
                        Case "AlbumThumbnail"
                            clsSelectedAlbum.PictureThumbnailDirectory = Trim(PictureDirectory)
                            clsSelectedAlbum.PictureThumbnailFileName = Trim(PictureFileName)
                    End Select
                End If
                ' Directory and file name are joined with no separator, so the directory must end
                ' in "\": "C:\Img\" & "a.jpg" gives "C:\Img\a.jpg", while "C:\Img" would give
                ' "C:\Imga.jpg".
                strFilePath = Trim(PictureDirectory) & Trim(PictureFileName)
                If System.IO.File.Exists(strFilePath) Then
                    img = Nothing
                    ' Opened read-only; a failure to open or decode the file jumps to the Catch
                    ' block, which disposes fs and shows the "UnableToLoadImage" placeholder.
                    fs = New IO.FileStream(strFilePath, IO.FileMode.Open, IO.FileAccess.Read)
                    img = System.Drawing.Image.FromStream(fs)
                    fs.Dispose()

                    ' Zoom is used when either side is larger than the box: an 800x600 image in a
                    ' 300x300 box is scaled down, while a 200x150 image is centred at its own
                    ' size.
                    If img.Width > pct.Width Or img.Height > pct.Height Then
                        pct.SizeMode = PictureBoxSizeMode.Zoom
                    Else
                        pct.SizeMode = PictureBoxSizeMode.CenterImage
                    End If

                    pct.Image = img
                    pct.BorderStyle = BorderStyle.None
                    ' Tag holds the loaded path here; the other branches store marker strings in
                    ' it instead, so code reading Tag can tell a real file from a placeholder.
                    pct.Tag = strFilePath


                Else
                    ' Marker for a path that points at no file; replaced by "Border" below when
                    ' AddBorder is set.
                    pct.Tag = "ImageNotFound"
                    pct.SizeMode = PictureBoxSizeMode.CenterImage
                    If AddBorder Then
                        pct.BorderStyle = BorderStyle.None
                        pct.Tag = "Border"
                    Else
                        pct.BorderStyle = BorderStyle.None
                    End If
                    ' When DisplayImageNotFound is False the box is emptied rather than showing
                    ' the placeholder.
                    If DisplayImageNotFound = True Then
                        Select Case PictureMode
                            Case "Disc"
                                pct.Image = frmMain.imgPicture.Images("ImageNotFound")
                            Case "Artist"
                                pct.Image = frmMain.imgPicture.Images("ImageNotFound")
                            Case "Album"
                                pct.Image = frmMain.imgPicture.Images("ImageNotFound")
                            Case "AlbumThumbnail"
                                pct.Image = frmMain.imgPictureThumbnail.Images("ImageNotFound")
                        End Select
                    Else
                        pct.Image = Nothing
                    End If
                End If
            Else
                ' Blank path: Tag becomes "" (or "Border" below), and the stored location is
                ' cleared when ModifyTypeVariables is set.
                pct.Tag = ""
                pct.SizeMode = PictureBoxSizeMode.CenterImage
                If AddBorder = True Then
                    pct.BorderStyle = BorderStyle.None
                    pct.Tag = "Border"
                Else
                    pct.BorderStyle = BorderStyle.None
                End If
                If ModifyTypeVariables = True Then
                    Select Case PictureMode
                        Case "Disc"
                        Case "Artist"
                            clsSelectedArtist.PictureDirectory = ""
                            clsSelectedArtist.PictureFileName = ""
                        Case "Album"
                            clsSelectedAlbum.PictureDirectory = ""
                            clsSelectedAlbum.PictureFileName = ""
                        Case "AlbumThumbnail"
                            clsSelectedAlbum.PictureThumbnailDirectory = ""
                            clsSelectedAlbum.PictureThumbnailFileName = ""
                    End Select
                End If

                    ' The "NoImage" placeholder appears only on request; otherwise the box is left
                    ' empty.
                    If DisplayNoImage = True Then
                        Select Case PictureMode
                            Case "Disc"
                                pct.Image = frmMain.imgPicture.Images("NoImage")
                            Case "Artist"
                                pct.Image = frmMain.imgPicture.Images("NoImage")
                            Case "Album"
                                pct.Image = frmMain.imgPicture.Images("NoImage")
                            Case "AlbumThumbnail"
                                pct.Image = frmMain.imgPictureThumbnail.Images("NoImage")
                        End Select
                    Else
                        pct.Image = Nothing
                    End If
            End If
        Catch ex As Exception
            ' fs is disposed here only if the exception came before the Dispose call on the
            ' success path.
            If fs IsNot Nothing Then fs.Dispose()
            pct.BorderStyle = BorderStyle.None
            pct.Tag = "Border"
            Select Case PictureMode
                Case "Disc"
                    pct.Image = frmMain.imgPicture.Images("UnableToLoadImage")
                Case "Artist"
                    pct.Image = frmMain.imgPicture.Images("UnableToLoadImage")
                Case "Album"
                    pct.Image = frmMain.imgPicture.Images("UnableToLoadImage")
                Case "AlbumThumbnail"
                    pct.Image = frmMain.imgPictureThumbnail.Images("UnableToLoadImage")
            End Select
        End Try
    End Sub

    ''' <summary>
    ''' Empties a picture box and its caption and year labels, which are found in Control's own
    ''' Controls collection by dropping the first three characters of the box name: "pctAlbum1"
    ''' gives "lblCaptionAlbum1" and "lblReleaseYearAlbum1". A label that is not present is skipped;
    ''' a control with that name that is not a Label makes the assignment fail and goes to
    ''' ErrorProcess.
    ''' </summary>
    Public Sub ResetPictureBox(ByVal pct As PictureBox, ByVal Control As Control)
        Dim lblSelected As Label
        Dim lblYear As Label
        Try
            lblSelected = New Label
            lblYear = New Label

            pct.Image = Nothing
            pct.Tag = ""

            lblSelected = Control.Controls("lblCaption" & Mid(pct.Name, 4))
            If lblSelected Is Nothing Then
            Else
                lblSelected.Text = ""
            End If

            lblYear = Control.Controls("lblReleaseYear" & Mid(pct.Name, 4))
            If lblYear Is Nothing Then
            Else
                lblYear.Text = ""
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub DisplayPictureWithDetails(ByVal SourceID As Integer, ByVal SourceType As String, ByVal intCurrentPictureSequence As Integer)
        Try

            ' Apostrophes in SourceType are doubled so the value stays inside its SQL string
            ' literal; rows come back in Sequence order.
            strSQl = "SELECT * FROM Picture WHERE SourceID = " & SourceID & " and SourceType = '" & Replace(SourceType, "'", "''") & "' ORDER BY Sequence"
            rsViewPicture = SelectGenericSQL(strSQl)

            If rsViewPicture.RecordCount > 0 Then
                ' A sequence of -1 or less means open at the row marked Default; the filter must
                ' match a row for its Sequence to be read, and it is removed again so the form
                ' sees every picture.
                If intCurrentPictureSequence > -1 Then
                    frmViewPicture.intCurrentPictureNumber = intCurrentPictureSequence
                Else
                    rsViewPicture.Filter = "Default = true"
                    frmViewPicture.intCurrentPictureNumber = rsViewPicture.Fields("Sequence").Value
                    rsViewPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

                End If

                ' The viewer opens only when the source has at least one picture.
                OpenForm(frmViewPicture)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The thumbnail file name of a picture: the thumbnail suffix goes before the last ".", so with
    ''' suffix "_t" "cover.jpg" becomes "cover_t.jpg" and "A.B.jpg" becomes "A.B_t.jpg". A name
    ''' without "." is returned as it is.
    ''' </summary>
    Public Function ThumbnailFileName(ByVal PictureFileName As String) As String
        ' InStrRev gives the 1-based position of the last ".", so with suffix "_t" a name ".jpg"
        ' yields an empty prefix and becomes "_t.jpg".
        If InStrRev(PictureFileName, ".") > 0 Then
            Return Mid(PictureFileName, 1, InStrRev(PictureFileName, ".") - 1) & clsReferenceData.PictureThumbnailFileNameSuffix & Mid(PictureFileName, InStrRev(PictureFileName, "."))
        End If
        Return PictureFileName
    End Function

    ''' <summary>
    ''' Applies LoadPicture's size rule to whatever image the box already holds; an empty box keeps
    ''' its current SizeMode.
    ''' </summary>
    Public Sub MaintainPictureBoxSizeMode(ByVal pct As PictureBox)
        Try
            If pct.Image Is Nothing Then
            Else
                If pct.Image.Width > pct.Width Or pct.Image.Height > pct.Height Then
                    pct.SizeMode = PictureBoxSizeMode.Zoom
                Else
                    pct.SizeMode = PictureBoxSizeMode.CenterImage
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when NewDirectory differs from clsReferenceData.ImageDirectory and the user
    ''' answers Yes; it rewrites stored paths in the three recordsets but does not itself change
    ''' ImageDirectory.
    ''' </summary>
    Public Sub RenamePictureDirectories(ByVal NewDirectory As String)
        Dim strOldDirectory As String
        Dim Response As String
        Try
            strOldDirectory = ""
            strOldDirectory = clsReferenceData.ImageDirectory
            If strOldDirectory <> NewDirectory Then
                Response = ""
                Response = DisplayMessagebox("Image Directory Changed", "The Image directory has changed from" & vbCrLf & vbCrLf & strOldDirectory & vbCrLf & vbCrLf & "To" & vbCrLf & vbCrLf & NewDirectory & vbCrLf & vbCrLf & "Modify saved location of pictures in the old directory to be within the new directory?", vbYesNo)
                If Response = vbYes Then

                    ' The like pattern with a trailing "*" selects paths that start with the old
                    ' directory; Replace then swaps every occurrence of it, so
                    ' "C:\Img\Beatles\Art\" with old "C:\Img\" and new "D:\Pics\" becomes
                    ' "D:\Pics\Beatles\Art\".
                    rsAlbum.Filter = "PictureThumbnailDirectory like '" & FormatApostrophe(strOldDirectory) & "*'"
                    Do While rsAlbum.EOF = False
                        rsAlbum.Fields("PictureThumbnailDirectory").Value = Replace(rsAlbum.Fields("PictureThumbnailDirectory").Value, strOldDirectory, NewDirectory)
                        rsAlbum.Update()
                        rsAlbum.MoveNext()
                    Loop

                    rsAlbum.Filter = "PictureDirectory like '" & FormatApostrophe(strOldDirectory) & "*'"
                    Do While rsAlbum.EOF = False
                        rsAlbum.Fields("PictureDirectory").Value = Replace(rsAlbum.Fields("PictureDirectory").Value, strOldDirectory, NewDirectory)
                        rsAlbum.Update()
                        rsAlbum.MoveNext()
                    Loop
                    rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone

                    rsPicture.Filter = "PictureDirectory like '" & FormatApostrophe(strOldDirectory) & "*'"
                    Do While rsPicture.EOF = False
                        rsPicture.Fields("PictureDirectory").Value = Replace(rsPicture.Fields("PictureDirectory").Value, strOldDirectory, NewDirectory)
                        rsPicture.Update()
                        rsPicture.MoveNext()
                    Loop
                    rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

                    rsArtist.Filter = "PictureDirectory like '" & FormatApostrophe(strOldDirectory) & "*'"
                    Do While rsArtist.EOF = False
                        rsArtist.Fields("PictureDirectory").Value = Replace(rsArtist.Fields("PictureDirectory").Value, strOldDirectory, NewDirectory)
                        rsArtist.Update()
                        rsArtist.MoveNext()
                    Loop
                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                End If
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' strMaintainArtistMode picks the work: "Add" creates folders for the artist, "Maintain"
    ''' renames or creates them after a sort-name change, and any other value does nothing. The
    ''' result is True only when CreateArtistDirectory ran and succeeded; a rename or an unchanged
    ''' name returns False.
    ''' </summary>
    Public Function CreateImageDirectories(ByVal ArtistId As Integer, ByVal OldArtistSortName As String) As Boolean
        CreateImageDirectories = False
        Try
            Dim blnDirectoryCreated As Boolean
            Dim strArtistDirectory As String
            Dim strArtistThumbnailDirectory As String
            Dim strReplaceSortName As String
            Dim strNewSortName As String
            Dim Response As String

            blnDirectoryCreated = False
            Select Case strMaintainArtistMode

                Case "Add"
                    rsArtist.Filter = "Id = " & ArtistId
                    ' rsArtist is filtered to the one artist so Fields reads and writes that row.
                    blnDirectoryCreated = CreateArtistDirectory(ArtistId, rsArtist.Fields("SortName").Value)
                    rsArtist.Fields("PictureDirectoriesCreated").Value = blnDirectoryCreated
                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

                Case "Maintain"
                    strArtistDirectory = ""
                    strArtistThumbnailDirectory = ""
                    strNewSortName = ""
                    strReplaceSortName = ""

                    ' The old name is cleaned of characters not allowed in file names before being
                    ' compared with the current SortName, so the compare is against the raw stored
                    ' value.
                    strReplaceSortName = ReplaceIllegalFileCharacters(OldArtistSortName)
                    Try
                        rsArtist.Filter = "ID = " & ArtistId
                        If strReplaceSortName = rsArtist.Fields("SortName").Value Then

                        Else

                            strNewSortName = ReplaceIllegalFileCharacters(rsArtist.Fields("SortName").Value)
                            ' strArtistDirectory is the folder for the new sort name;
                            ' strArtistThumbnailDirectory here holds the folder built from the old
                            ' sort name.
                            strArtistDirectory = clsReferenceData.ImageDirectory & Trim(strNewSortName)
                            strArtistThumbnailDirectory = clsReferenceData.ImageDirectory & Trim(strReplaceSortName)

                            ' If a folder for the new name already exists nothing is renamed or
                            ' created.
                            If System.IO.Directory.Exists(strArtistDirectory) Then
                            Else
                                If System.IO.Directory.Exists(strArtistThumbnailDirectory) Then
                                    ' RenameDirectory takes only the new folder name, not a full
                                    ' path, so the folder stays under the image root.
                                    My.Computer.FileSystem.RenameDirectory(strArtistThumbnailDirectory, strNewSortName)

                                    'Rename Album acrchive location of pictures top new artist sort name
                                    rsAlbum.Filter = "PictureThumbnailDirectory like '" & FormatApostrophe(strArtistThumbnailDirectory) & "\*'"
                                    Do While rsAlbum.EOF = False
                                        ' The old prefix is cut by length and the new folder put
                                        ' in front: old "C:\Img\Beatles" has length 14, so
                                        ' "C:\Img\Beatles\Art\a.jpg" keeps "\Art\a.jpg" from
                                        ' position 15 and becomes "C:\Img\The Beatles\Art\a.jpg".
                                        rsAlbum.Fields("PictureThumbnailDirectory").Value = strArtistDirectory & Mid(rsAlbum.Fields("PictureThumbnailDirectory").Value, Len(strArtistThumbnailDirectory) + 1)
                                        rsAlbum.Update()
                                        rsAlbum.MoveNext()
                                    Loop

                                    rsAlbum.Filter = "PictureDirectory like '" & FormatApostrophe(strArtistThumbnailDirectory) & "\*'"
                                    Do While rsAlbum.EOF = False
                                        rsAlbum.Fields("PictureDirectory").Value = strArtistDirectory & Mid(rsAlbum.Fields("PictureDirectory").Value, Len(strArtistThumbnailDirectory) + 1)
                                        rsAlbum.Update()
                                        rsAlbum.MoveNext()
                                    Loop
                                    rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone

                                    rsPicture.Filter = "PictureDirectory like '" & FormatApostrophe(strArtistThumbnailDirectory) & "\*'"
                                    Do While rsPicture.EOF = False
                                        rsPicture.Fields("PictureDirectory").Value = strArtistDirectory & Mid(rsPicture.Fields("PictureDirectory").Value, Len(strArtistThumbnailDirectory) + 1)
                                        rsPicture.Update()
                                        rsPicture.MoveNext()
                                    Loop
                                    rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

                                    rsArtist.Filter = "PictureDirectory like '" & FormatApostrophe(strArtistThumbnailDirectory) & "\*'"
                                    Do While rsArtist.EOF = False
                                        rsArtist.Fields("PictureDirectory").Value = strArtistDirectory & Mid(rsArtist.Fields("PictureDirectory").Value, Len(strArtistThumbnailDirectory) + 1)
                                        rsArtist.Update()
                                        rsArtist.MoveNext()
                                    Loop
                                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                                Else
                                    ' Neither folder exists, so a fresh set of artist folders is
                                    ' created as in "Add".
                                    rsArtist.Filter = "Id = " & ArtistId
                                    blnDirectoryCreated = CreateArtistDirectory(ArtistId, rsArtist.Fields("SortName").Value)
                                    rsArtist.Fields("PictureDirectoriesCreated").Value = blnDirectoryCreated
                                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        ' A failed rename or update asks the user; Retry re-runs the whole routine
                        ' with the same arguments.
                        Response = ""
                        Response = DisplayMessagebox("Unable To Update Image Directory", "Unable to update " & rsArtist.Fields("SortName").Value & " image directory" & vbCrLf & "Please check that you have sufficient privalages and close any programs that may be using the directory", vbRetryCancel)
                        If Response = vbRetry Then
                            CreateImageDirectories(ArtistId, OldArtistSortName)
                        End If
                    End Try
            End Select
            ' Cleared again on every path through the Select so later callers see all artists.
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            CreateImageDirectories = blnDirectoryCreated
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds "&lt;ImageDirectory&gt;&lt;cleaned sort name&gt;" and appends the artist and
    ''' album-art subdirectory names to it. It returns True only when ImageDirectory exists, the
    ''' drive root of the artist folder exists and both CreateDir calls finish; any exception
    ''' returns False.
    ''' </summary>
    Public Function CreateArtistDirectory(ByVal ArtistID As String, ByVal ArtistSortName As String) As Boolean
        Try
            Dim strArtistDirectory As String
            Dim strArtistThumbnailDirectory As String
            Dim strArtistImageDirectory As String

            If System.IO.Directory.Exists(clsReferenceData.ImageDirectory) Then
                strArtistImageDirectory = ""
                strArtistImageDirectory = clsReferenceData.ImageDirectory & ReplaceIllegalFileCharacters(Trim(ArtistSortName))
                strArtistDirectory = Trim(strArtistImageDirectory) & clsReferenceData.ArtistSubDirectory
                strArtistThumbnailDirectory = Trim(strArtistImageDirectory) & clsReferenceData.AlbumArtSubDirecoty

                ' GetDirectoryRoot gives the drive part, such as "C:\", so folders are only made
                ' on a drive that is present.
                If System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(strArtistImageDirectory)) = True Then
                    CreateDir(strArtistDirectory)
                    CreateDir(strArtistThumbnailDirectory)
                    CreateArtistDirectory = True
                End If
            Else
                CreateArtistDirectory = False
            End If
        Catch ex As Exception
            CreateArtistDirectory = False
        End Try
    End Function

    ''' <summary>
    ''' Filter lists "jpeg" first, so the dialog opens showing .jpg files only.
    ''' </summary>
    Public Sub setDialogBoxDirectory(ByRef dlg As OpenFileDialog, ByVal strLocation As String, ByVal name As String, ByVal artistIds() As Integer)
        Try
            Dim strFolders As String
            Dim aFolders() As String
            Dim strArtistSortName As String

            strFolders = ""
            dlg.Filter = "jpeg|*.jpg|All Picture Files|*.jpg;*.bmp;*.cur;*.ico;*.gif;"
            dlg.FileName = ""

            ' For an existing file the path is split on "\" to separate folder and name:
            ' "C:\Img\A\x.jpg" ends in "x.jpg" (5 characters), so the folder is "C:\Img\A\".
            If IO.File.Exists(strLocation) Then
                aFolders = Split(strLocation, "\")
                dlg.InitialDirectory = Mid(strLocation, 1, Len(strLocation) - Len(aFolders(UBound(aFolders))))
                dlg.FileName = aFolders(UBound(aFolders))
            Else
                ' Without a file, only the first artist id is used: its album-art folder is
                ' preferred, then the artist folder, then the image root.
                If artistIds IsNot Nothing AndAlso artistIds.Length > 0 Then
                    rsArtist.Filter = "ID = " & artistIds(0)
                    strArtistSortName = ReplaceIllegalFileCharacters(rsArtist.Fields("Sortname").Value)
                    rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

                    If IO.Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty) Then
                        dlg.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty
                        ' The file name is preselected only when "<name>.jpg" already exists in
                        ' the album-art folder.
                        If IO.File.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty & "/" & name & ".jpg") Then
                            dlg.FileName = name & ".jpg"
                        End If
                    ElseIf IO.Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName) Then
                        dlg.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName
                    Else
                        dlg.InitialDirectory = clsReferenceData.ImageDirectory
                    End If
                Else
                    dlg.InitialDirectory = clsReferenceData.ImageDirectory
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Module
