' Fills the album maintenance form's drop-down lists from lookup recordsets and, in maintain mode,
' loads one album's stored values into the form's controls. PopulateComboBoxes runs each list
' filler in turn, and PopulateFieldsMaintainMode then filters rsAlbum to the selected album and
' matches its foreign keys against the lookup recordsets, so the lists need to be filled first for
' those selections to find their items. The shared blnComboClear flag is raised while a list is
' being emptied so the owner-draw handler skips painting. Each method hands its exceptions to
' ErrorProcess, and the key and text handlers save on Enter, refresh the save buttons and filter
' barcode input.
Imports QuataBex.clsGenericClasses

Imports System.Drawing.Drawing2D

Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

#Region "PopulateFieldsMaintainMode"
    ''' <summary>
    ''' Copies the album whose ID is held in clsSelectedAlbum into the controls. Each lookup (genre,
    ''' record label, packaging, country, merchant) is found by filtering its recordset on the
    ''' album's foreign key. The matching name is selected, or the blank first item when no row
    ''' matches, and then the filter is removed so later code sees the whole recordset again.
    ''' </summary>
    Private Sub PopulateFieldsMaintainMode()

        Try

            ' Index used to walk the media list while looking for the album's media.
            Dim shtItem As Int16 = 0
            Dim strRepeat As String = ""

            'Load the artists into the data grid
            AddArtistsToDataGrid()

            ' Narrowing rsAlbum to the selected ID makes every Fields read below come from that
            ' album's row.
            rsAlbum.Filter = "ID = " & clsSelectedAlbum.ID

            txtName.Text = rsAlbum.Fields("Name").Value

            ' Media items are ListComboboxItem objects, so they are matched on their stored
            ' intitemindex against FK_MediaID rather than on display text. The first match wins,
            ' and if none matches the earlier selection stays.
            For shtItem = 0 To cmbMedia.Items.Count - 1
                If (cmbMedia.Items.Item(shtItem).intitemindex = rsAlbum.Fields("FK_MediaID").Value) Then
                    cmbMedia.SelectedIndex = shtItem
                    Exit For
                End If
            Next

            'Genre
            rsGenre.Filter = "Id = " & rsAlbum.Fields("FK_GenreID").Value
            ' RecordCount after filtering shows whether the foreign key points to an existing
            ' genre. Zero, such as for a deleted or unset genre, falls back to the blank entry at
            ' index 0.
            If rsGenre.RecordCount > 0 Then
                cmbGenre.SelectedItem = rsGenre.Fields("Name").Value
            Else
                cmbGenre.SelectedIndex = 0
            End If
            ' Removing the filter restores every genre for other code that reads rsGenre.
            rsGenre.Filter = adFilterNone

            'Record label
            rsRecordLabel.Filter = "Id = " & rsAlbum.Fields("FK_RecordLabelID").Value
            ' Same lookup-then-unfilter steps as the genre, applied to the record label.
            If rsRecordLabel.RecordCount > 0 Then
                cmbRecordLabel.SelectedItem = rsRecordLabel.Fields("Name").Value
            Else
                cmbRecordLabel.SelectedIndex = 0
            End If
            rsRecordLabel.Filter = adFilterNone

            'Packaging
            rsPackaging.Filter = "Id = " & rsAlbum.Fields("FK_PackagingID").Value
            If rsPackaging.RecordCount > 0 Then
                cmbPackaging.SelectedItem = rsPackaging.Fields("Name").Value
            Else
                cmbPackaging.SelectedIndex = 0
            End If
            rsPackaging.Filter = adFilterNone

            'Country of manufacture
            rsCountry.Filter = "Id = " & rsAlbum.Fields("FK_CountryID").Value
            If rsCountry.RecordCount > 0 Then
                cmbCountryManufacture.SelectedItem = rsCountry.Fields("Name").Value
            Else
                cmbCountryManufacture.SelectedIndex = 0
            End If
            rsCountry.Filter = adFilterNone

            ' Len treats an empty stored year as unset and picks the blank first entry. Otherwise
            ' the stored year is selected among the entries PopulateReleaseYearComboBoxes added.
            If Len(rsAlbum.Fields("ReleaseYear").Value) > 0 Then
                cmbReleaseYear.SelectedItem = rsAlbum.Fields("ReleaseYear").Value
            Else
                cmbReleaseYear.SelectedIndex = 0
            End If

            If Len(rsAlbum.Fields("RereleaseYear").Value) > 0 Then
                cmbRereleaseYear.SelectedItem = rsAlbum.Fields("RereleaseYear").Value
            Else
                cmbRereleaseYear.SelectedIndex = 0
            End If

            txtCatalogueNumber.Text = rsAlbum.Fields("CatalogueNumber").Value
            txtBarcode.Text = rsAlbum.Fields("Barcode").Value

            ' PurchaseDate may be DBNull or an empty string. Both leave the picker on today's date
            ' but unchecked, so the date reads as not set. Any other value goes through CDate and
            ' leaves the box checked.
            If IsDBNull(rsAlbum.Fields("PurchaseDate").Value) Then
                dtpPurchaseDate.Value = Date.Today
                dtpPurchaseDate.Checked = False
            ElseIf rsAlbum.Fields("PurchaseDate").Value = "" Then
                dtpPurchaseDate.Value = Date.Today
                dtpPurchaseDate.Checked = False
            Else
                Dim dtaPurchaseDate As Date = CDate(rsAlbum.Fields("PurchaseDate").Value)
                dtpPurchaseDate.Value = dtaPurchaseDate
                dtpPurchaseDate.Checked = True
            End If

            'Merchant
            rsMerchant.Filter = "Id = " & rsAlbum.Fields("FK_MerchantID").Value
            If rsMerchant.RecordCount > 0 Then
                cmbMerchant.SelectedItem = rsMerchant.Fields("Name").Value
            Else
                cmbMerchant.SelectedIndex = 0
            End If
            rsMerchant.Filter = adFilterNone

            ' A PurchasePrice of -1 marks "no price" and shows an empty box. Other values are
            ' formatted to two decimals, so 12.5 shows as "12.50".
            If rsAlbum.Fields("PurchasePrice").Value = -1 Then
                txtPurchasePrice.Text = ""
            Else
                txtPurchasePrice.Text = Format(rsAlbum.Fields("PurchasePrice").Value, "0.00")
            End If

            ' CurrentValue uses the same -1 marker and two-decimal format as the purchase price.
            If rsAlbum.Fields("CurrentValue").Value = -1 Then
                txtCurrentValue.Text = ""
            Else
                txtCurrentValue.Text = Format(rsAlbum.Fields("CurrentValue").Value, "0.00")
            End If

            'Rating
            If rsAlbum.Fields("Rating").Value >= 0 Then
                ' Ratings are stored in tenths of a star, and their text is the key into frmMain's
                ' rating image list. A stored 35 loads image "35" with the tooltip "3.5 star".
                ' Negative ratings get the "-1" blank image and "Not rated".
                pctRating.Image = frmMain.imgDefaultRatingImages.Images(rsAlbum.Fields("Rating").Value.ToString)
                ttp.SetToolTip(pctRating, (rsAlbum.Fields("Rating").Value / 10) & " star")
            Else
                pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                ttp.SetToolTip(pctRating, "Not rated")
            End If
            ' The rating is kept on clsSelectedAlbum. "-1" selects the blank first entry; other
            ' values are divided by ten to match the entries PopulateRatingComboBox built, so 35
            ' selects 3.5.
            clsSelectedAlbum.Rating = rsAlbum.Fields("Rating").Value
            If clsSelectedAlbum.Rating = "-1" Then
                cmbRating.SelectedIndex = 0
            Else
                cmbRating.SelectedItem = clsSelectedAlbum.Rating / 10
            End If

            ' Each flag field's value is assigned straight to its check box's Checked state.
            chkLive.Checked = rsAlbum.Fields("Live").Value
            chkMono.Checked = rsAlbum.Fields("Mono").Value
            chkRemastered.Checked = rsAlbum.Fields("Remastered").Value
            chkEnhanced.Checked = rsAlbum.Fields("Enhanced").Value
            chkExpanded.Checked = rsAlbum.Fields("Expanded").Value
            chkBootleg.Checked = rsAlbum.Fields("Bootleg").Value
            chkCompilation.Checked = rsAlbum.Fields("Compilation").Value
            chkSoundtrack.Checked = rsAlbum.Fields("Soundtrack").Value

            'Get the album image
            LoadPicture(rsAlbum.Fields("PictureDirectory").Value, rsAlbum.Fields("PictureFileName").Value, pctAlbum, "Album", False, True, True, True)
            ' The full picture and its thumbnail are loaded separately, each from its own
            ' directory and file name fields into its own picture box.
            LoadPicture(rsAlbum.Fields("PictureThumbnailDirectory").Value, rsAlbum.Fields("PictureThumbnailFileName").Value, pctAlbumthumbnail, "AlbumThumbnail", False, True, True, True)

            'Show the notes as rich text, or as plain text if they are not rich text
            Try
                ' Assigning Rtf throws when the notes are not valid RTF. The exception is the
                ' plain-text test: the catch clears the box, sets fntNormalSize and shows the raw
                ' notes as Text.
                rtbNotes.Rtf = rsAlbum.Fields("Notes").Value
            Catch ex As Exception
                rtbNotes.Rtf = ""
                rtbNotes.Font = fntNormalSize
                rtbNotes.Text = rsAlbum.Fields("Notes").Value
            End Try

            ' Removes the album filter so other code sees every album again.
            rsAlbum.Filter = adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateComboBoxes"
    ''' <summary>
    ''' Pass everything to populate to the other procedures
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateComboBoxes()

        ' Each filler catches its own exceptions, so one failing list does not stop the later
        ' lists from filling.
        Try


            'Media
            PopulateMediaComboBox()

            'Genre
            PopulateGenreComboBox()

            'Record label
            PopulateRecordLabelComboBox()

            'Countries
            PopulateCountryComboBox()

            'Packaging
            PopulatePackagingComboBox()

            'Merchant
            PopulateMerchantComboBox()

            'Release years
            PopulateReleaseYearComboBoxes()

            'Rating
            PopulateRatingComboBox()


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateMediaComboBox"
    ''' <summary>
    ''' Lists every media record, sorted by name, as a ListComboboxItem carrying the name, the ID
    ''' that PopulateFieldsMaintainMode matches on, and the name of the media's type.
    ''' </summary>
    Private Sub PopulateMediaComboBox()

        Try

            ' Resetting the filter and setting Sort also moves the recordset to its first record,
            ' which is where the loop below must start.
            rsMedia.Filter = adFilterNone
            rsMedia.Sort = "Name"

            ' The flag is raised only around Clear, so the shared draw handler skips items while
            ' the list empties.
            blnComboClear = True
            cmbMedia.Items.Clear()
            blnComboClear = False

            'Load media
            Do While Not rsMedia.EOF
                ' Filtering rsMediaType to this row's FK_MediaTypeID makes its current row the
                ' matching type, so its Name can go into the item.
                rsMediaType.Filter = " ID = " & rsMedia.Fields("FK_MediaTypeID").Value
                cmbMedia.Items.Add(New ListComboboxItem(rsMedia.Fields("Name").Value, rsMedia.Fields("ID").Value, rsMediaType.Fields("Name").Value))
                rsMedia.MoveNext()
            Loop

            ' With no media records the list is empty, so selecting index 0 raises an exception
            ' that ends up in ErrorProcess.
            cmbMedia.SelectedIndex = 0

            ' Restores the full media type recordset once every item has been built.
            rsMediaType.Filter = adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateGenreComboBox"
    ''' <summary>
    ''' Fills the genre list with a blank first entry, which stands for no genre and is what index 0
    ''' selects, followed by every genre name in alphabetical order.
    ''' </summary>
    Private Sub PopulateGenreComboBox()

        Try

            rsGenre.Filter = adFilterNone
            rsGenre.Sort = "Name"

            blnComboClear = True
            cmbGenre.Items.Clear()
            blnComboClear = False

            'Add a blank item
            cmbGenre.Items.Add("")

            Do While Not rsGenre.EOF
                cmbGenre.Items.Add(rsGenre.Fields("Name").Value)
                rsGenre.MoveNext()
            Loop

            cmbGenre.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateRecordLabelComboBox"
    ''' <summary>
    ''' Same layout as the genre list: a blank entry first, then record label names in alphabetical
    ''' order.
    ''' </summary>
    Private Sub PopulateRecordLabelComboBox()

        Try

            rsRecordLabel.Filter = adFilterNone
            rsRecordLabel.Sort = "Name"

            blnComboClear = True
            cmbRecordLabel.Items.Clear()
            blnComboClear = False

            'Add a blank item
            cmbRecordLabel.Items.Add("")

            Do While Not rsRecordLabel.EOF
                cmbRecordLabel.Items.Add(rsRecordLabel.Fields("Name").Value)
                rsRecordLabel.MoveNext()
            Loop

            cmbRecordLabel.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateCountryComboBox"
    ''' <summary>
    ''' Same layout as the genre list, filled from the country recordset for the country of
    ''' manufacture.
    ''' </summary>
    Private Sub PopulateCountryComboBox()

        Try

            rsCountry.Filter = adFilterNone
            rsCountry.Sort = "Name"

            blnComboClear = True
            cmbCountryManufacture.Items.Clear()
            blnComboClear = False

            'Add a blank item
            cmbCountryManufacture.Items.Add("")

            Do While Not rsCountry.EOF
                cmbCountryManufacture.Items.Add(rsCountry.Fields("Name").Value)
                rsCountry.MoveNext()
            Loop

            cmbCountryManufacture.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulatePackagingComboBox"
    ''' <summary>
    ''' Same layout as the genre list, filled from the packaging recordset.
    ''' </summary>
    Private Sub PopulatePackagingComboBox()

        Try

            rsPackaging.Filter = adFilterNone
            rsPackaging.Sort = "Name"

            blnComboClear = True
            cmbPackaging.Items.Clear()
            blnComboClear = False

            'Add a blank item
            cmbPackaging.Items.Add("")

            Do While Not rsPackaging.EOF
                cmbPackaging.Items.Add(rsPackaging.Fields("Name").Value)
                rsPackaging.MoveNext()
            Loop

            cmbPackaging.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateMerchantComboBox"
    ''' <summary>
    ''' Same layout as the genre list, filled from the merchant recordset.
    ''' </summary>
    Private Sub PopulateMerchantComboBox()

        Try

            rsMerchant.Filter = adFilterNone
            rsMerchant.Sort = "Name"

            blnComboClear = True
            cmbMerchant.Items.Clear()
            blnComboClear = False

            'Add a blank item
            cmbMerchant.Items.Add("")

            Do While Not rsMerchant.EOF
                cmbMerchant.Items.Add(rsMerchant.Fields("Name").Value)
                rsMerchant.MoveNext()
            Loop

            cmbMerchant.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
#End Region

#Region "PopulateReleaseYearComboBoxes"

    ''' <summary>
    ''' Gives the release and re-release lists a blank entry followed by every year from the current
    ''' year down to 1900, newest first. If the current year is Y, each list gains Y minus 1899
    ''' years plus the blank.
    ''' </summary>
    Private Sub PopulateReleaseYearComboBoxes()

        Try


            Dim shtYear As Int16 = 0
            Dim strToAdd As String

            'Release year
            'Add a blank item
            cmbReleaseYear.Items.Add("")
            For shtYear = Year(Date.Today) To 1900 Step -1
                ' Assigning the year to a String stores the entries as text.
                strToAdd = shtYear
                cmbReleaseYear.Items.Add(strToAdd)
            Next
            cmbReleaseYear.SelectedIndex = 0

            'Re-release year
            'Add a blank item
            cmbRereleaseYear.Items.Add("")
            For shtYear = Year(Date.Today) To 1900 Step -1
                strToAdd = shtYear
                cmbRereleaseYear.Items.Add(strToAdd)
            Next
            cmbRereleaseYear.SelectedIndex = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "PopulateRatingComboBox"

    ''' <summary>
    ''' Builds one rating entry per image in frmMain's rating image list, in that list's key order.
    ''' The "-1" key becomes a blank entry, and any other key is divided by ten, so key "45" becomes
    ''' 4.5.
    ''' </summary>
    Private Sub PopulateRatingComboBox()

        Try

            Dim shtImage As Int16

            ' Unlike the other fillers, blnComboClear stays raised for the whole refill, so
            ' cmb_DrawItem paints nothing until every rating entry is in place.
            blnComboClear = True
            cmbRating.Items.Clear()
            'The "-1" image is for a blank star rating
            For shtImage = 0 To frmMain.imgDefaultRatingImages.Images.Count - 1 Step 1
                If frmMain.imgDefaultRatingImages.Images.Keys(shtImage) = "-1" Then
                    cmbRating.Items.Add("")
                Else
                    cmbRating.Items.Add((frmMain.imgDefaultRatingImages.Images.Keys(shtImage) / 10))
                End If
            Next
            cmbRating.SelectedIndex = 0
            blnComboClear = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "DrawControls"

    ''' <summary>
    ''' Shared owner-draw handler for the text-only lists. It does nothing while blnComboClear is
    ''' set and otherwise passes the item to DrawComboBoxItems.
    ''' </summary>
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbRecordLabel.DrawItem, _
                                                                                   cmbCountryManufacture.DrawItem, cmbPackaging.DrawItem, _
                                                                                    cmbReleaseYear.DrawItem, cmbRereleaseYear.DrawItem, _
                                                                                    cmbGenre.DrawItem, cmbMerchant.DrawItem, cmbRating.DrawItem

        Try

            If blnComboClear = False Then
                DrawComboBoxItems(sender, e)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The media list is drawn with DrawImageComboBoxItems and imgMediaTypesComboBox, so its items
    ''' can show type images.
    ''' </summary>
    Private Sub cmbMedia_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMedia.DrawItem
        Try

            DrawImageComboBoxItems(imgMediaTypesComboBox, sender, e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "CheckChanges"

    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown

        Try

            ' Pressing Enter in the name box saves the album and closes the form. SuppressKeyPress
            ' keeps the key from reaching the text box itself.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                SaveAlbum()
                Me.Close()
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Any change to the name refreshes the save buttons through EnableSaveButtons.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try

            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "AllowNumericsOnly"

    Private Sub txtBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarcode.KeyPress
        Try

            ' Each typed character is replaced by whatever ValidateNumericInput returns for it, so
            ' the barcode box holds only what that check lets through.
            e.KeyChar = ValidateNumericInput(e.KeyChar.ToString, False)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Class
