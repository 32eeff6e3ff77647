Imports ADODB
Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by txtPurchasePrice and txtCurrentValue, so sender is used late-bound and must be a
    ''' TextBox. The rules allow one decimal point and at most two digits after it.
    ''' </summary>
    Private Sub txtPurchasePrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPurchasePrice.KeyPress, txtCurrentValue.KeyPress

        Try
            Dim intStringPosition As Integer

            ' A point is accepted only if the text has none yet, so the value can never hold two.
            If e.KeyChar = "." Then 'A decimal point

                If InStr(sender.text, ".") Then 'Already has a decimal point so cancel input
                    e.KeyChar = ""
                End If

            Else
                ' Every key other than a point goes through ValidateNumericInput first, and the
                ' checks below work on whatever key it returns.
                e.KeyChar = ValidateNumericInput(e.KeyChar, False)

                ' Backspace leaves here before the two-digit check, so a full "12.34" can still be
                ' edited back.
                If e.KeyChar = Chr(Keys.Back) Then Exit Sub 'Allow backspace

                intStringPosition = 0

                ' When the whole text is selected, the new key replaces it, so the point and digit
                ' counts below are taken from the emptied text.
                If sender.SelectedText = sender.text Then 'User has selected all the text in the textbox then pressed a numeric key

                    sender.text = "" 'Consider the user to have deleted everything and is re typing

                End If

                ' InStr is 1-based and gives 0 when there is no point, so text with no point never
                ' hits the two-digit limit.
                intStringPosition = InStr(sender.Text, ".")

                If sender.SelectionStart >= intStringPosition And sender.SelectionLength = 0 Then 'User is adding to the number AFTER the decimal point

                    ' Example: in "12.34" the point is at 3 and Len is 5. With the caret at the
                    ' end (SelectionStart 5, nothing selected), 5 - 3 = 2 digits are already
                    ' there, so the key is cancelled.
                    If intStringPosition > 0 And Len(sender.Text) - intStringPosition >= 2 Then 'Already has a decimal point
                        'Only two digits are allowed after the decimal point
                        e.KeyChar = ""

                    End If

                End If


            End If

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The album is saved before the disc form opens, so the discs are kept against the album
    ''' record as it now stands.
    ''' </summary>
    Private Sub btnMaintainDisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainDisc.Click

        Try

            Cursor = Cursors.WaitCursor

            Call SaveAlbum()

            ' After the save the album is treated as existing, so this form carries on in Maintain
            ' mode.
            strMaintainAlbumMode = "Maintain"
            clsSelectedAlbum.Remastered = chkRemastered.Checked
            clsSelectedAlbum.Mono = chkMono.Checked
            clsSelectedAlbum.Live = chkLive.Checked
            ' A disc ID of 0 opens frmMaintainDisc with no disc selected.
            clsSelectedDisc.ID = 0

            Call OpenForm(frmMaintainDisc)

            ' The tree is rebuilt after the disc form closes so it shows any discs changed there.
            Call PopulateTreeview()

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves both buttons and branches on the control name, so renaming either button
    ''' breaks the Select Case.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, _
                                                                                                  btnSaveAdd.Click
        Try

            Cursor = Cursors.WaitCursor

            ' SaveAlbum passes any error back to this handler's ErrorProcess, so the steps below
            ' run only after a successful save.
            Call SaveAlbum()

            Select Case sender.name

                Case "btnSave"
                    Me.Close()

                Case "btnSaveAdd"

                    ' From here the form is cleared for the next album, and the next save runs in
                    ' Add mode.
                    strMaintainAlbumMode = "Add"

                    Call ResetArtistClass(clsSelectedArtist)
                    Call ResetAlbumClass(clsSelectedAlbum)

                    txtName.Text = ""
                    ' Index 0 requires every one of these combos to hold at least one item, or an
                    ' exception reaches ErrorProcess.
                    cmbRecordLabel.SelectedIndex = 0
                    cmbCountryManufacture.SelectedIndex = 0
                    cmbPackaging.SelectedIndex = 0
                    cmbMerchant.SelectedIndex = 0
                    cmbReleaseYear.SelectedIndex = 0
                    cmbRereleaseYear.SelectedIndex = 0
                    cmbGenre.SelectedIndex = 0
                    cmbRating.SelectedIndex = 0

                    txtBarcode.Text = ""
                    txtCatalogueNumber.Text = ""
                    txtPurchasePrice.Text = ""
                    txtCurrentValue.Text = ""

                    dtpPurchaseDate.Value = Date.Today
                    dtpPurchaseDate.Checked = False

                    pctAlbum.SizeMode = PictureBoxSizeMode.CenterImage
                    pctAlbumthumbnail.SizeMode = PictureBoxSizeMode.CenterImage

                    pctAlbum.Image = frmMain.imgPicture.Images("NoImage")
                    pctAlbumthumbnail.Image = frmMain.imgPictureThumbnail.Images("NoImage")


                    rtbNotes.Rtf = ""

                    chkBootleg.Checked = False
                    chkCompilation.Checked = False
                    chkEnhanced.Checked = False
                    chkExpanded.Checked = False
                    chkLive.Checked = False
                    chkMono.Checked = False
                    chkRemastered.Checked = False
                    chkSoundtrack.Checked = False

                    ' The rating picture key "-1", the tooltip and Rating = -1 together stand for
                    ' "not rated". They must stay matched with the -1 that SaveAlbum stores.
                    pctRating.Image = frmMain.imgDefaultRatingImages.Images("-1")
                    ttp.SetToolTip(pctRating, "Not rated")
                    clsSelectedAlbum.Rating = -1

                    Call PopulateTreeview()

                    txtName.Focus()
                    ' Puts the caret at the end of the name box for typing.
                    txtName.SelectionStart = Len(txtName.Text)

            End Select

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Cursor = Cursors.WaitCursor

            Me.Close()

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form into clsSelectedAlbum and writes the album, its artists and its default
    ''' picture.
    ''' </summary>
    Private Sub SaveAlbum()

        Try

            ' With no artist rows the bound is -1, which gives an empty array rather than an
            ' error.
            Dim intArrID(dgvArtists.RowCount - 1) As Integer
            Dim intArrRoleID(intNumberOfArtistRoleCombos - 1) As Integer
            Dim dtd As Date

            Cursor = Cursors.WaitCursor

            'Populate the Album Class with the data entered in the form
            clsSelectedAlbum.Name = Trim(txtName.Text)
            ' Media takes its ID straight from the combo item. The other lookups below are
            ' resolved by name against their recordsets.
            clsSelectedAlbum.FK_MediaID = cmbMedia.SelectedItem.intItemIndex
            clsSelectedAlbum.Barcode = Trim(txtBarcode.Text)
            clsSelectedAlbum.CatalogueNumber = Trim(txtCatalogueNumber.Text)

            ' FormatApostrophe escapes quotes in the name so the ADO filter string stays valid.
            ' Unless exactly one row matches, the ID is stored as 0. The filter is cleared
            ' straight after so later users of the recordset see every row.
            rsCountry.Filter = "Name = '" & FormatApostrophe(cmbCountryManufacture.SelectedItem.ToString) & "'"
            If rsCountry.RecordCount = 1 Then clsSelectedAlbum.FK_CountryID = rsCountry.Fields("ID").Value Else clsSelectedAlbum.FK_CountryID = 0
            rsCountry.Filter = FilterGroupEnum.adFilterNone

            'Check to see if the selected genre exists in the genre table
            rsGenre.Filter = "Name = '" & FormatApostrophe(cmbGenre.SelectedItem.ToString) & "'"
            If rsGenre.RecordCount = 1 Then clsSelectedAlbum.FK_GenreID = rsGenre.Fields("ID").Value Else clsSelectedAlbum.FK_GenreID = 0
            rsGenre.Filter = FilterGroupEnum.adFilterNone

            rsRecordLabel.Filter = "Name = '" & FormatApostrophe(cmbRecordLabel.SelectedItem.ToString) & "'"
            If rsRecordLabel.RecordCount = 1 Then clsSelectedAlbum.FK_RecordLabelID = rsRecordLabel.Fields("ID").Value Else clsSelectedAlbum.FK_RecordLabelID = 0
            rsRecordLabel.Filter = FilterGroupEnum.adFilterNone

            rsPackaging.Filter = "Name = '" & FormatApostrophe(cmbPackaging.SelectedItem.ToString) & "'"
            If rsPackaging.RecordCount = 1 Then clsSelectedAlbum.FK_PackagingID = rsPackaging.Fields("ID").Value Else clsSelectedAlbum.FK_PackagingID = 0
            rsPackaging.Filter = FilterGroupEnum.adFilterNone

            rsMerchant.Filter = "Name = '" & FormatApostrophe(cmbMerchant.SelectedItem.ToString) & "'"
            If rsMerchant.RecordCount = 1 Then clsSelectedAlbum.FK_MerchantID = rsMerchant.Fields("ID").Value Else clsSelectedAlbum.FK_MerchantID = 0
            rsMerchant.Filter = FilterGroupEnum.adFilterNone

            clsSelectedAlbum.ReleaseYear = cmbReleaseYear.SelectedItem.ToString
            clsSelectedAlbum.RereleaseYear = cmbRereleaseYear.SelectedItem.ToString
            ' The test uses the plain text, but the RTF is stored so formatting is kept. Notes
            ' holding only whitespace are saved as empty.
            If Len(Trim(rtbNotes.Text)) > 0 Then
                'User has entered something into the notes textbox
                clsSelectedAlbum.Notes = Trim(rtbNotes.Rtf)
            Else
                'User has not entered any text into the notes textbox
                clsSelectedAlbum.Notes = ""
            End If
            ' An empty price is stored as -1, which marks "no value".
            If Len(Trim(txtPurchasePrice.Text)) = 0 Then
                clsSelectedAlbum.PurchasePrice = -1
            Else
                clsSelectedAlbum.PurchasePrice = Trim(txtPurchasePrice.Text)
            End If
            If Len(Trim(txtCurrentValue.Text)) = 0 Then
                clsSelectedAlbum.CurrentValue = -1
            Else
                clsSelectedAlbum.CurrentValue = Trim(txtCurrentValue.Text)
            End If
            ' An unchecked date picker means no purchase date, so the value is saved as an empty
            ' string.
            If dtpPurchaseDate.Checked = False Then
                clsSelectedAlbum.PurchaseDate = ""
            Else
                dtd = (dtpPurchaseDate.Value)
                clsSelectedAlbum.PurchaseDate = dtd.Date
            End If
            If Len(cmbRating.SelectedItem.ToString) > 0 Then

                clsSelectedAlbum.Rating = CDbl(cmbRating.SelectedItem.ToString) * 10

                'Database only stores integers so rating is stored in db as a value between 0 -10 (whole numbers only)
                'The field is multiplied by 10 before it is stored on the db only the whole number is stored
                'Therefore the decimal 0.5 is stored as 5, 0.6 as 6, 0.7 as 7 etc
                'For 0 stars the value stored is -1.. this is because null Is stored as 0 possibly causing conflicts

            Else
                clsSelectedAlbum.Rating = -1
            End If

            clsSelectedAlbum.Bootleg = chkBootleg.Checked
            clsSelectedAlbum.Compilation = chkCompilation.Checked
            clsSelectedAlbum.Enhanced = chkEnhanced.Checked
            clsSelectedAlbum.Expanded = chkExpanded.Checked
            clsSelectedAlbum.Live = chkLive.Checked
            clsSelectedAlbum.Mono = chkMono.Checked
            clsSelectedAlbum.Remastered = chkRemastered.Checked
            clsSelectedAlbum.Soundtrack = chkSoundtrack.Checked

            'Picture and Number of Discs are handled elsewhere in the programme
            'and should NOT be added here as it will result in their being wiped over

            Call PopulateintArtistRole(pnlArtists, intArrRoleID, intNumberOfArtistRoleCombos)
            ' Both arrays must be filled before MaintainAlbumRecord, which takes the artist roles
            ' and IDs together with the album.
            Call PopulateArrID(dgvArtists, intArrID)
            Call MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, False, intArrRoleID, intArrID)

            'Check to see if the album already has a default picture
            If Len(clsSelectedAlbum.PictureDirectory) > 0 And Len(clsSelectedAlbum.PictureFileName) > 0 Then
                'The album already has a default picture
                'If it has then remove it
                Call RemovePictureDeafult(clsSelectedAlbum.ID, "Album")

                ' Only a row with this album's ID and the same directory and file name counts as
                ' the same picture.
                rsPicture.Filter = "SourceID = " & clsSelectedAlbum.ID & " and SourceType = 'Album' and PictureDirectory = '" & FormatApostrophe(clsSelectedAlbum.PictureDirectory) & "' and PictureFileName = '" & FormatApostrophe(clsSelectedAlbum.PictureFileName) & "'"
                If rsPicture.RecordCount = 0 Then
                    'Picture does not exist on the database
                    'There fore add it and then carry out the other stages

                    Dim intSequence As Integer
                    intSequence = 0
                    intSequence = CalulateNextAvaliablePictureSequence(clsSelectedAlbum.ID, "Album")
                    ' A new picture is added at the next free sequence number, with its default
                    ' flag set to True.
                    Call MaintainPictureRecord(0, clsSelectedAlbum.ID, "Album", clsSelectedAlbum.PictureDirectory, clsSelectedAlbum.PictureFileName, clsSelectedAlbum.Name, "", intSequence, True) 'Add

                Else
                    'Picture already exists in the picture table, therefore modify the default flag to show that it IS the main picture

                    rsPicture.Fields("Default").Value = True

                    ' Sets the flag on the current row of the filtered set, which is the matching
                    ' picture.
                    rsPicture.Update()

                End If

                ' The filter is cleared so other users of rsPicture see every row.
                rsPicture.Filter = FilterGroupEnum.adFilterNone


            End If

            Cursor = Cursors.Default

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The text of the current selection is captured first, because repopulating the combo replaces
    ''' its items.
    ''' </summary>
    Private Sub btnAddGenre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGenre.Click
        'Inline calls within modLaunchForms to allow a new item to be added without leaving the current form

        Try

            Dim strSelectedItemBeforeAdd As String
            Dim intSelectedItemBeforeAddIndex As Int16

            Cursor = Cursors.WaitCursor

            strSelectedItemBeforeAdd = ""
            intSelectedItemBeforeAddIndex = 0

            ' If nothing is selected, SelectedIndex is -1 and this throws into ErrorProcess.
            strSelectedItemBeforeAdd = cmbGenre.Items(cmbGenre.SelectedIndex).ToString

            Call AddLookupData("Genre")
            Call PopulateGenreComboBox()

            'If a new item has been added to the database select this new item from the combo box
            'Otherwise select the item that was last selected before add was clicked

            If intSelectedItemID > 0 Then

                ' A value of intSelectedItemID above 0 means AddLookupData added a row, so that
                ' row's name becomes the selection instead.
                rsGenre.Filter = "ID = " & intSelectedItemID
                strSelectedItemBeforeAdd = rsGenre.Fields("Name").Value
                rsGenre.Filter = FilterGroupEnum.adFilterNone

                ' Reset to 0 so a later add on any lookup does not pick up this ID.
                intSelectedItemID = 0

            End If


            ' The index is Int16, so a combo holding more than 32767 items would overflow here. If
            ' no text matches, the selection stays as the repopulate left it.
            For intSelectedItemBeforeAddIndex = 0 To cmbGenre.Items.Count - 1

                If cmbGenre.Items(intSelectedItemBeforeAddIndex).ToString = strSelectedItemBeforeAdd Then
                    'The required item has been found

                    'Set the selected item in the combo box
                    cmbGenre.SelectedItem = cmbGenre.Items(intSelectedItemBeforeAddIndex)
                    'exit loop
                    Exit For

                End If

            Next

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as adding a genre: capture the selection, add, repopulate, then reselect by
    ''' text.
    ''' </summary>
    Private Sub btnAddMerchant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMerchant.Click

        Try

            Dim strSelectedItemBeforeAdd As String
            Dim intSelectedItemBeforeAddIndex As Int16

            Cursor = Cursors.WaitCursor

            strSelectedItemBeforeAdd = ""
            intSelectedItemBeforeAddIndex = 0

            strSelectedItemBeforeAdd = cmbMerchant.Items(cmbMerchant.SelectedIndex).ToString

            Call AddLookupData("Merchant")
            Call PopulateMerchantComboBox()

            'If a new item has been added to the database select this new item from the combo box
            'Otherwise select the item that was last selected before add was clicked

            If intSelectedItemID > 0 Then

                rsMerchant.Filter = "ID = " & intSelectedItemID
                strSelectedItemBeforeAdd = rsMerchant.Fields("Name").Value
                rsMerchant.Filter = FilterGroupEnum.adFilterNone

                intSelectedItemID = 0

            End If


            For intSelectedItemBeforeAddIndex = 0 To cmbMerchant.Items.Count - 1

                If cmbMerchant.Items(intSelectedItemBeforeAddIndex).ToString = strSelectedItemBeforeAdd Then
                    'The required item has been found

                    'Set the selected item in the combo box
                    cmbMerchant.SelectedItem = cmbMerchant.Items(intSelectedItemBeforeAddIndex)
                    'exit loop
                    Exit For

                End If

            Next


            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Media items are matched on strItemData rather than ToString, both before and after the
    ''' repopulate.
    ''' </summary>
    Private Sub btnAddMedia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMedia.Click

        Try

            Dim strSelectedItemBeforeAdd As String
            Dim intSelectedItemBeforeAddIndex As Int16

            Cursor = Cursors.WaitCursor

            strSelectedItemBeforeAdd = ""
            intSelectedItemBeforeAddIndex = 0

            strSelectedItemBeforeAdd = cmbMedia.Items(cmbMedia.SelectedIndex).strItemData.ToString

            Call AddLookupData("Media")
            Call PopulateMediaComboBox()

            'If a new item has been added to the database select this new item from the combo box
            'Otherwise select the item that was last selected before add was clicked

            If intSelectedItemID > 0 Then

                rsMedia.Filter = "ID = " & intSelectedItemID
                strSelectedItemBeforeAdd = rsMedia.Fields("Name").Value
                rsMedia.Filter = FilterGroupEnum.adFilterNone

                intSelectedItemID = 0

            End If


            For intSelectedItemBeforeAddIndex = 0 To cmbMedia.Items.Count - 1

                If cmbMedia.Items(intSelectedItemBeforeAddIndex).strItemData.ToString = strSelectedItemBeforeAdd Then
                    'The required item has been found

                    'Set the selected item in the combo box
                    cmbMedia.SelectedItem = cmbMedia.Items(intSelectedItemBeforeAddIndex)
                    'exit loop
                    Exit For

                End If

            Next

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as adding a genre, applied to the country of manufacture combo.
    ''' </summary>
    Private Sub btnAddCountry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCountry.Click

        Try

            Dim strSelectedItemBeforeAdd As String
            Dim intSelectedItemBeforeAddIndex As Int16

            Cursor = Cursors.WaitCursor

            strSelectedItemBeforeAdd = ""
            intSelectedItemBeforeAddIndex = 0

            strSelectedItemBeforeAdd = cmbCountryManufacture.Items(cmbCountryManufacture.SelectedIndex).ToString

            Call AddLookupData("Country")
            Call PopulateCountryComboBox()

            'If a new item has been added to the database select this new item from the combo box
            'Otherwise select the item that was last selected before add was clicked

            If intSelectedItemID > 0 Then

                rsCountry.Filter = "ID = " & intSelectedItemID
                strSelectedItemBeforeAdd = rsCountry.Fields("Name").Value
                rsCountry.Filter = FilterGroupEnum.adFilterNone

                intSelectedItemID = 0

            End If


            For intSelectedItemBeforeAddIndex = 0 To cmbCountryManufacture.Items.Count - 1

                If cmbCountryManufacture.Items(intSelectedItemBeforeAddIndex).ToString = strSelectedItemBeforeAdd Then
                    'The required item has been found

                    'Set the selected item in the combo box
                    cmbCountryManufacture.SelectedItem = cmbCountryManufacture.Items(intSelectedItemBeforeAddIndex)
                    'exit loop
                    Exit For

                End If

            Next

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as adding a genre, applied to the packaging combo.
    ''' </summary>
    Private Sub btnAddPackaging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPackaging.Click

        Try

            Dim strSelectedItemBeforeAdd As String
            Dim intSelectedItemBeforeAddIndex As Int16

            Cursor = Cursors.WaitCursor

            strSelectedItemBeforeAdd = ""
            intSelectedItemBeforeAddIndex = 0

            strSelectedItemBeforeAdd = cmbPackaging.Items(cmbPackaging.SelectedIndex).ToString

            Call AddLookupData("Packaging")
            Call PopulatePackagingComboBox()

            'If a new item has been added to the database select this new item from the combo box
            'Otherwise select the item that was last selected before add was clicked

            If intSelectedItemID > 0 Then

                rsPackaging.Filter = "ID = " & intSelectedItemID
                strSelectedItemBeforeAdd = rsPackaging.Fields("Name").Value
                rsPackaging.Filter = FilterGroupEnum.adFilterNone

                intSelectedItemID = 0

            End If


            For intSelectedItemBeforeAddIndex = 0 To cmbPackaging.Items.Count - 1

                If cmbPackaging.Items(intSelectedItemBeforeAddIndex).ToString = strSelectedItemBeforeAdd Then
                    'The required item has been found

                    'Set the selected item in the combo box
                    cmbPackaging.SelectedItem = cmbPackaging.Items(intSelectedItemBeforeAddIndex)
                    'exit loop
                    Exit For

                End If

            Next

            Cursor = Cursors.Default

        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

End Class
