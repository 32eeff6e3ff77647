' Lays out, styles and labels the album maintenance form entirely in code instead of relying on
' designer coordinates. SizeAndPositionControls fixes the form size, then places the artists area,
' a column of label and field rows, a checkbox frame, the album art area, the notes box, the discs
' tree and the bottom buttons. Most positions are taken from controls placed earlier, so the order
' of assignments matters: moving a block above the controls it reads from would use stale sizes.
' FormatControls applies shared styling, and SetTooltipText attaches hover text. Each of the three
' methods hands any exception to ErrorProcess.
Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

#Region "Size and Position Controls"

    ''' <summary>
    ''' Sizes and positions the controls on the screen.
    ''' </summary>
    ''' 
    Private Sub SizeAndPositionControls()

        ' Any exception stops the remaining assignments and goes to ErrorProcess, so controls
        ' placed before the failure keep their new bounds and later ones keep their old ones.
        Try

            ' This variable is reused: it first holds the width worked out for the heading grid,
            ' then the width for the artists grid itself.
            Dim intWidthOfDataGrid As Integer = 0
            Dim vsbArtistsVScrollBar As VScrollBar

            ' The client area is derived from a fixed 1024 by 736 outer size. For example, if
            ' BorderSize were 4 and the caption 23 high, the client area would be 1016 by 705.
            ClientSize = New Size(1024 - (2 * BorderSize), 736 - (2 * BorderSize) - SystemInformation.CaptionHeight)
            ' The form opens with its top-left corner at the same point as frmMain's.
            Left = frmMain.Left
            Top = frmMain.Top

            ' A width of client width minus 14 at Left 7 leaves a 7-pixel margin on each side of
            ' the outer frame.
            fraMaintainAlbum.Width = ClientSize.Width - 14
            fraMaintainAlbum.Left = 7
            fraMaintainAlbum.Top = 3

            'the width of the datagrid artists
            intWidthOfDataGrid = CalculateWidthOfDataGrid("dgvArtistsHeading")

            ' This scroll bar is only created so that its default Width can be read. The artists
            ' frame and panel are widened by it to leave room for a vertical scroll bar beside the
            ' grid.
            vsbArtistsVScrollBar = New VScrollBar

            'artists group box
            fraArtists.Width = intWidthOfDataGrid + 24 + 21 + vsbArtistsVScrollBar.Width
            ' The four 24-pixel buttons placed below must fit inside this height of 134.
            fraArtists.Height = 134
            fraArtists.Top = 15
            fraArtists.Left = 7

            'artist data grid headings datagrid
            dgvArtistsHeading.Top = 20
            dgvArtistsHeading.Height = 22
            dgvArtistsHeading.Width = intWidthOfDataGrid
            dgvArtistsHeading.Left = 7

            'heading panel
            pnlArtists.Width = intWidthOfDataGrid + vsbArtistsVScrollBar.Width
            pnlArtists.Height = 86
            pnlArtists.Left = 7
            ' Subtracting 1 overlaps the panel with the heading grid by one pixel: 20 + 22 - 1 =
            ' 41.
            pnlArtists.Top = dgvArtistsHeading.Top + dgvArtistsHeading.Height - 1
            ' Both scroll steps equal the 17-pixel row step used for the artists grid height
            ' below, so one scroll moves the panel by exactly one row.
            pnlArtists.VerticalScroll.SmallChange = 17
            pnlArtists.VerticalScroll.LargeChange = 17

            'the actual artists datagrid
            intWidthOfDataGrid = CalculateWidthOfDataGrid("dgvArtists")

            ' The artists grid is measured separately from the heading grid because the two have
            ' their own column sets.
            dgvArtists.Top = 0
            dgvArtists.Width = intWidthOfDataGrid
            dgvArtists.Left = 99
            ' The height follows the row count at the time this runs, 17 pixels per row plus 1.
            ' Five rows give 86, the same as the panel height above. Rows added later do not
            ' resize the grid unless this is run again.
            dgvArtists.Height = (17 * dgvArtists.RowCount) + 1

            btnArtistAdd.Width = 24
            btnArtistAdd.Height = 24
            ' Integer properties take the Double from "/" with banker's rounding: (134 - 117) / 2
            ' + 3 = 11.5, which becomes 12.
            btnArtistAdd.Top = ((fraArtists.Height - 117) / 2) + 3
            ' Each artist button sits 7 pixels in from the right edge of the artists frame.
            btnArtistAdd.Left = fraArtists.Width - 7 - 24

            btnArtistMoveUp.Width = 24
            btnArtistMoveUp.Height = 24
            ' The buttons stack with 7-pixel gaps, giving tops of 12, 43, 74 and 105, so the last
            ' ends at 129, inside the 134-high frame.
            btnArtistMoveUp.Top = btnArtistAdd.Top + btnArtistAdd.Height + 7
            btnArtistMoveUp.Left = fraArtists.Width - 7 - 24

            btnArtistMoveDown.Width = 24
            btnArtistMoveDown.Height = 24
            btnArtistMoveDown.Top = btnArtistMoveUp.Top + btnArtistMoveUp.Height + 7
            btnArtistMoveDown.Left = fraArtists.Width - 7 - 24

            btnArtistRemove.Width = 24
            btnArtistRemove.Height = 24
            btnArtistRemove.Top = btnArtistMoveDown.Top + btnArtistMoveDown.Height + 7
            btnArtistRemove.Left = fraArtists.Width - 7 - 24

            'NAME
            lblName.Top = fraArtists.Top + fraArtists.Height + 7
            ' Each row below has an 82-wide label and starts 7 pixels under the bottom of the
            ' previous row's field. The first row starts at 15 + 134 + 7 = 156.
            lblName.Left = 7
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight
            ' Fields start at 7 + 82 + 7 = 96, just right of their labels, with the label text
            ' right-aligned against them.
            txtName.Top = lblName.Top
            txtName.Width = 184
            txtName.Height = 21
            txtName.Left = lblName.Left + lblName.Width + 7
            ' MaxLength only limits typed or pasted input; text assigned in code is not cut to 100
            ' characters.
            txtName.MaxLength = 100

            'MEDIA
            lblMedia.Top = txtName.Top + txtName.Height + 7
            lblMedia.Left = 7
            lblMedia.Width = 82
            lblMedia.Height = 21
            lblMedia.TextAlign = ContentAlignment.MiddleRight
            cmbMedia.Top = lblMedia.Top
            cmbMedia.Width = 184
            ' The combo box height is not set here, so the next row's Top uses whatever height the
            ' combo box already has.
            cmbMedia.ItemHeight = 14
            cmbMedia.Left = lblMedia.Left + lblMedia.Width + 7


            'PACKAGING
            lblPackaging.Top = cmbMedia.Top + cmbMedia.Height + 7
            lblPackaging.Left = 7
            lblPackaging.Width = 82
            lblPackaging.Height = 21
            lblPackaging.TextAlign = ContentAlignment.MiddleRight
            cmbPackaging.Top = lblPackaging.Top
            cmbPackaging.Width = 184
            cmbPackaging.ItemHeight = 14
            cmbPackaging.Left = lblPackaging.Left + lblPackaging.Width + 7

            'genre
            lblGenre.Top = cmbPackaging.Top + cmbPackaging.Height + 7
            lblGenre.Left = 7
            lblGenre.Width = 82
            lblGenre.Height = 21
            lblGenre.TextAlign = ContentAlignment.MiddleRight
            cmbGenre.Top = lblGenre.Top
            cmbGenre.Width = 184
            cmbGenre.ItemHeight = 14
            cmbGenre.Left = lblGenre.Left + lblGenre.Width + 7

            'record label                    
            lblRecordLabel.Top = cmbGenre.Top + cmbGenre.Height + 7
            lblRecordLabel.Left = 7
            lblRecordLabel.Width = 82
            lblRecordLabel.Height = 21
            lblRecordLabel.TextAlign = ContentAlignment.MiddleRight
            cmbRecordLabel.Top = lblRecordLabel.Top
            cmbRecordLabel.Width = 184
            cmbRecordLabel.ItemHeight = 14
            cmbRecordLabel.Left = lblRecordLabel.Left + lblRecordLabel.Width + 7

            'country of manufacture
            lblCountryManufacture.Top = cmbRecordLabel.Top + cmbRecordLabel.Height + 7
            lblCountryManufacture.Left = 7
            lblCountryManufacture.Width = 82
            lblCountryManufacture.Height = 21
            lblCountryManufacture.TextAlign = ContentAlignment.MiddleRight
            cmbCountryManufacture.Top = lblCountryManufacture.Top
            cmbCountryManufacture.Width = 184
            cmbCountryManufacture.ItemHeight = 14
            cmbCountryManufacture.Left = lblCountryManufacture.Left + lblCountryManufacture.Width + 7

            'release year
            lblReleaseYear.Top = cmbCountryManufacture.Top + cmbCountryManufacture.Height + 7
            lblReleaseYear.Left = 7
            lblReleaseYear.Width = 82
            lblReleaseYear.Height = 21
            lblReleaseYear.TextAlign = ContentAlignment.MiddleRight
            cmbReleaseYear.Top = lblReleaseYear.Top
            ' The year boxes are 92 wide instead of the 184 used for the longer fields.
            cmbReleaseYear.Width = 92
            cmbReleaseYear.ItemHeight = 14
            cmbReleaseYear.Left = lblReleaseYear.Left + lblReleaseYear.Width + 7

            'rerelease year
            lblRereleaseYear.Top = cmbReleaseYear.Top + cmbReleaseYear.Height + 7
            lblRereleaseYear.Left = 7
            lblRereleaseYear.Width = 82
            lblRereleaseYear.Height = 21
            lblRereleaseYear.TextAlign = ContentAlignment.MiddleRight
            cmbRereleaseYear.Top = lblRereleaseYear.Top
            cmbRereleaseYear.Width = 92
            cmbRereleaseYear.ItemHeight = 14
            cmbRereleaseYear.Left = lblRereleaseYear.Left + lblRereleaseYear.Width + 7

            'CATALOGUE NUMBER
            lblCatalogueNumber.Top = cmbRereleaseYear.Top + cmbRereleaseYear.Height + 7
            lblCatalogueNumber.Left = 7
            lblCatalogueNumber.Width = 82
            lblCatalogueNumber.Height = 21
            lblCatalogueNumber.TextAlign = ContentAlignment.MiddleRight
            txtCatalogueNumber.Top = lblCatalogueNumber.Top
            txtCatalogueNumber.Width = 184
            txtCatalogueNumber.Height = 21
            txtCatalogueNumber.Left = lblCatalogueNumber.Left + lblCatalogueNumber.Width + 7
            txtCatalogueNumber.MaxLength = 100

            'barcode
            lblBarcode.Top = txtCatalogueNumber.Top + txtCatalogueNumber.Height + 7
            lblBarcode.Left = 7
            lblBarcode.Width = 82
            lblBarcode.Height = 21
            lblBarcode.TextAlign = ContentAlignment.MiddleRight
            txtBarcode.Top = lblBarcode.Top
            txtBarcode.Width = 184
            txtBarcode.Height = 21
            txtBarcode.Left = lblBarcode.Left + lblBarcode.Width + 7
            ' Barcode input is held to 16 characters and the two money boxes below to 6.
            txtBarcode.MaxLength = 16

            'merchant                    
            lblMerchant.Top = txtBarcode.Top + txtBarcode.Height + 7
            lblMerchant.Left = 7
            lblMerchant.Width = 82
            lblMerchant.Height = 21
            lblMerchant.TextAlign = ContentAlignment.MiddleRight
            cmbMerchant.Top = lblMerchant.Top
            cmbMerchant.Width = 184
            cmbMerchant.ItemHeight = 14
            cmbMerchant.Left = lblMerchant.Left + lblMerchant.Width + 7

            'purchase date                    
            lblPurchaseDate.Top = cmbMerchant.Top + cmbMerchant.Height + 7
            lblPurchaseDate.Left = 7
            lblPurchaseDate.Width = 82
            lblPurchaseDate.Height = 21
            lblPurchaseDate.TextAlign = ContentAlignment.MiddleRight
            dtpPurchaseDate.Top = lblPurchaseDate.Top
            dtpPurchaseDate.Width = 184
            dtpPurchaseDate.Height = 21
            dtpPurchaseDate.Left = lblPurchaseDate.Left + lblPurchaseDate.Width + 7
            ' Value is set to today before MaxDate is set to today, so the current value already
            ' lies inside the narrowed range. Checked = False marks the date as not chosen when
            ' the picker shows its checkbox.
            dtpPurchaseDate.Value = Date.Today
            dtpPurchaseDate.Checked = False
            dtpPurchaseDate.MaxDate = Date.Today

            'purchase price                    
            lblPurchasePrice.Top = dtpPurchaseDate.Top + dtpPurchaseDate.Height + 7
            lblPurchasePrice.Left = 7
            lblPurchasePrice.Width = 82
            lblPurchasePrice.Height = 21
            lblPurchasePrice.TextAlign = ContentAlignment.MiddleRight
            txtPurchasePrice.Top = lblPurchasePrice.Top
            txtPurchasePrice.Width = 92
            txtPurchasePrice.Height = 21
            txtPurchasePrice.Left = lblPurchasePrice.Left + lblPurchasePrice.Width + 7
            ' With MaxLength 6, a price can be entered as at most six characters, including any
            ' decimal point.
            txtPurchasePrice.MaxLength = 6

            'current value                   
            lblCurrentValue.Top = lblPurchasePrice.Top + lblPurchasePrice.Height + 7
            lblCurrentValue.Left = 7
            lblCurrentValue.Width = 82
            lblCurrentValue.Height = 21
            lblCurrentValue.TextAlign = ContentAlignment.MiddleRight
            ' The current value row is chained from the purchase price label, not its text box.
            ' Both are 21 high, so the row spacing stays the same as elsewhere.
            txtCurrentValue.Top = lblCurrentValue.Top
            txtCurrentValue.Width = 92
            txtCurrentValue.Height = 21
            txtCurrentValue.Left = lblCurrentValue.Left + lblCurrentValue.Width + 7
            txtCurrentValue.MaxLength = 6

            'RATING
            lblRating.Top = txtCurrentValue.Top + txtCurrentValue.Height + 7
            lblRating.Left = 7
            lblRating.Width = 82
            lblRating.Height = 21
            lblRating.TextAlign = ContentAlignment.MiddleRight
            ' The rating row uses a text box only as a frame: pctRating is set inside it, and the
            ' rating combo box goes beside them.
            txtRatingBorder.Top = lblRating.Top
            txtRatingBorder.Width = 92
            txtRatingBorder.Height = 21
            txtRatingBorder.Left = lblRating.Left + lblRating.Width + 7
            ' The picture is inset 1 pixel on every side of the border box, making it 90 by 19 at
            ' Left 97.
            pctRating.Width = txtRatingBorder.Width - 2
            pctRating.Height = txtRatingBorder.Height - 2
            pctRating.Left = txtRatingBorder.Left + 1
            pctRating.Top = txtRatingBorder.Top + 1
            pctRating.Cursor = Cursors.Hand

            cmbRating.Top = lblRating.Top
            cmbRating.Width = 85
            cmbRating.ItemHeight = 14
            ' The rating combo box starts at 97 + 90 + 7 = 194, after the picture.
            cmbRating.Left = pctRating.Left + pctRating.Width + 7

            btnAddMedia.Width = 24
            btnAddMedia.Height = 24
            ' Each add button is centred vertically on its combo box. A 21-high combo box gives
            ' (24 - 21) / 2 = 1.5, which rounds to 2, so the button starts 2 pixels above the
            ' combo box.
            btnAddMedia.Top = cmbMedia.Top - ((btnAddMedia.Height - cmbMedia.Height) / 2)
            btnAddMedia.Left = cmbMedia.Left + cmbMedia.Width + 7

            btnAddGenre.Width = 24
            btnAddGenre.Height = 24
            btnAddGenre.Top = cmbGenre.Top - ((btnAddGenre.Height - cmbGenre.Height) / 2)
            btnAddGenre.Left = cmbGenre.Left + cmbGenre.Width + 7

            btnAddRecordLabel.Width = 24
            btnAddRecordLabel.Height = 24
            btnAddRecordLabel.Top = cmbRecordLabel.Top - ((btnAddRecordLabel.Height - cmbRecordLabel.Height) / 2)
            btnAddRecordLabel.Left = cmbRecordLabel.Left + cmbRecordLabel.Width + 7

            btnAddCountry.Width = 24
            btnAddCountry.Height = 24
            btnAddCountry.Top = cmbCountryManufacture.Top - ((btnAddCountry.Height - cmbCountryManufacture.Height) / 2)
            btnAddCountry.Left = cmbCountryManufacture.Left + cmbCountryManufacture.Width + 7

            btnAddPackaging.Width = 24
            btnAddPackaging.Height = 24
            btnAddPackaging.Top = cmbPackaging.Top - ((btnAddPackaging.Height - cmbPackaging.Height) / 2)
            btnAddPackaging.Left = cmbPackaging.Left + cmbPackaging.Width + 7

            btnAddMerchant.Width = 24
            btnAddMerchant.Height = 24
            btnAddMerchant.Top = cmbMerchant.Top - ((btnAddMerchant.Height - cmbMerchant.Height) / 2)
            btnAddMerchant.Left = cmbMerchant.Left + cmbMerchant.Width + 7

            ' The checkbox frame aligns with the labels and starts 3 pixels under the rating row.
            fraCheckboxes.Left = lblCurrentValue.Left
            fraCheckboxes.Top = lblRating.Top + lblRating.Height + 3

            ' The eight checkboxes form a grid of three columns. Live, Mono and Remastered go in
            ' the first column, Enhanced, Expanded and Bootleg in the second, and Compilation and
            ' Soundtrack in the third, with column lefts of 7, 104 and 201.
            chkLive.Top = 15
            chkLive.Left = 7
            chkLive.Width = 90

            chkMono.Left = chkLive.Left
            chkMono.Top = chkLive.Top + chkLive.Height + 7
            chkMono.Width = 90

            chkRemastered.Left = chkLive.Left
            chkRemastered.Top = chkMono.Top + chkMono.Height + 7
            chkRemastered.Width = 90

            chkEnhanced.Top = chkLive.Top
            chkEnhanced.Left = chkLive.Left + chkLive.Width + 7
            chkEnhanced.Width = 90

            chkExpanded.Top = chkMono.Top
            chkExpanded.Left = chkEnhanced.Left
            chkExpanded.Width = 90

            chkBootleg.Top = chkRemastered.Top
            chkBootleg.Left = chkEnhanced.Left
            chkBootleg.Width = 90

            chkCompilation.Top = chkEnhanced.Top
            chkCompilation.Left = chkEnhanced.Left + chkEnhanced.Width + 7
            chkCompilation.Width = 90

            chkSoundtrack.Top = chkExpanded.Top
            chkSoundtrack.Left = chkCompilation.Left
            chkSoundtrack.Width = 90

            ' The frame is sized from its contents: the bottom of the third row plus 7, and 201 +
            ' 90 + 7 = 298 wide. The checkbox heights are not set here.
            fraCheckboxes.Height = chkRemastered.Top + chkRemastered.Height + 7
            fraCheckboxes.Width = chkSoundtrack.Left + chkSoundtrack.Width + 7

            ' The outer frame's height depends on the checkbox frame, so this must follow the
            ' checkbox layout. The notes frame and bottom buttons later depend on this height.
            fraMaintainAlbum.Height = fraCheckboxes.Top + fraCheckboxes.Height + 7

            ' The album art frame shares the artists frame's top and sits 7 pixels to its right.
            fraAlbumArt.Top = fraArtists.Top
            fraAlbumArt.Left = fraArtists.Left + fraArtists.Width + 7

            fraAlbumArtThumbnail.Top = 20
            fraAlbumArtThumbnail.Width = 96
            fraAlbumArtThumbnail.Left = 7

            pctAlbumthumbnail.Width = 82
            pctAlbumthumbnail.Height = 82
            pctAlbumthumbnail.Top = 20
            pctAlbumthumbnail.Left = 7

            btnAddThumbnail.Height = 24
            btnAddThumbnail.Width = 57
            btnAddThumbnail.Top = pctAlbumthumbnail.Top + pctAlbumthumbnail.Height + 7
            ' The thumbnail button is centred in its 96-wide frame: (96 - 57) / 2 = 19.5, which
            ' rounds to 20.
            btnAddThumbnail.Left = (fraAlbumArtThumbnail.Width - btnAddThumbnail.Width) / 2

            ' The thumbnail frame ends 7 below its button: 20 + 82 + 7 = 109 for the button top,
            ' so the height is 109 + 24 + 7 = 140.
            fraAlbumArtThumbnail.Height = btnAddThumbnail.Top + btnAddThumbnail.Height + 7

            pctAlbum.Width = 204
            pctAlbum.Height = 204
            ' The large picture starts right of the thumbnail frame, at 7 + 96 + 7 = 110.
            pctAlbum.Left = fraAlbumArtThumbnail.Left + fraAlbumArtThumbnail.Width + 7
            pctAlbum.Top = fraAlbumArtThumbnail.Top

            btnAddPicture.Height = 24
            btnAddPicture.Width = 57
            btnMorePictures.Width = 109
            btnMorePictures.Height = 24
            ' The two buttons are centred as a pair under the picture. Their combined width is 57
            ' + 20 + 109 = 186, so (204 - 186) / 2 = 9 gives Add at 119 and More at 119 + 57 + 20
            ' = 196. Their top is 20 + 204 + 7 = 231.
            btnAddPicture.Top = pctAlbum.Top + pctAlbum.Width + 7
            btnAddPicture.Left = pctAlbum.Left + ((pctAlbum.Width - (btnAddPicture.Width + 20 + btnMorePictures.Width)) / 2)
            btnMorePictures.Left = btnAddPicture.Left + btnAddPicture.Width + 20
            btnMorePictures.Top = btnAddPicture.Top

            ' The album art frame wraps its contents: 110 + 204 + 7 = 321 wide and 231 + 24 + 7 =
            ' 262 high.
            fraAlbumArt.Width = pctAlbum.Left + pctAlbum.Width + 7
            fraAlbumArt.Height = btnAddPicture.Top + btnAddPicture.Height + 7

            ' The notes frame takes the outer frame's height left below the album art, minus a
            ' 15-pixel gap above it and a 7-pixel margin below.
            fraNotes.Height = fraMaintainAlbum.Height - fraAlbumArt.Top - fraAlbumArt.Height - 15 - 7
            fraNotes.Width = fraMaintainAlbum.Width - fraAlbumArt.Left - 7
            fraNotes.Top = fraAlbumArt.Top + fraAlbumArt.Height + 15
            fraNotes.Left = fraAlbumArt.Left

            ' The notes box fills its frame with 7-pixel side margins, a top of 20 and 7 pixels
            ' spare at the bottom.
            rtbNotes.Width = fraNotes.Width - 14
            rtbNotes.Height = fraNotes.Height - 20 - 7
            rtbNotes.Left = 7
            rtbNotes.Top = 20

            ' The discs tree matches the album art frame's top and height. Its width runs from 7
            ' right of that frame to 7 short of the outer frame's right edge.
            tvwDiscs.Top = fraAlbumArt.Top
            tvwDiscs.Left = fraAlbumArt.Left + fraAlbumArt.Width + 7
            tvwDiscs.Height = fraAlbumArt.Height
            tvwDiscs.Width = fraMaintainAlbum.Width - fraAlbumArt.Left - fraAlbumArt.Width - 7 - 7

            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnMaintainDisc.Width = 85

            btnMaintainDisc.Height = 24
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            ' Any mode other than exactly "Add", including an empty or unset mode, takes the
            ' three-button branch. In Add mode the four buttons total 85 + 57 + 57 + 57 = 256 plus
            ' three 20-pixel gaps, which is 316. That total is centred in the form's outer Width.
            If strMaintainAlbumMode = "Add" Then
                btnMaintainDisc.Left = (Width - 316) / 2
                btnCancel.Left = btnMaintainDisc.Left + btnMaintainDisc.Width + 20
                btnSave.Left = (btnCancel.Left + 57) + 20
                ' Adding 114 + 40 to Cancel's left equals Save's left plus 57 + 20, so Save and
                ' Add follows Save with the same 20-pixel gap.
                btnSaveAdd.Left = (btnCancel.Left + 114) + 40
            Else
                btnSaveAdd.Visible = False
                ' Without the Save and Add button the row is 85 + 57 + 57 plus two 20-pixel gaps,
                ' which is 239.
                btnMaintainDisc.Left = (Me.Width - 239) / 2
                btnCancel.Left = btnMaintainDisc.Left + btnMaintainDisc.Width + 20
                btnSave.Left = (btnCancel.Left + 57) + 20
            End If

            'This needs to be BELOW the control that it is linking to.
            btnSave.Top = fraMaintainAlbum.Top + fraMaintainAlbum.Height + 7
            ' The other bottom buttons share Save's top, which is 7 below the outer frame. This
            ' works only because the frame's height was already set above.
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top
            btnMaintainDisc.Top = btnSave.Top

        Catch ex As Exception

            ' Layout errors go to ErrorProcess instead of escaping to the caller.
            ErrorProcess(ex)

        End Try

    End Sub
#End Region

#Region "Format Controls"

    ''' <summary>
    ''' Formats the controls on the form
    ''' </summary>
    ''' 
    Private Sub FormatControls()

        Try

            ' Shared styling is applied to the form itself and to each of its four right-click
            ' menus before the grids are styled.
            FormatForm(Me)
            FormatContextMenuStrip(cmsTreeviewRightClick)
            FormatContextMenuStrip(cmspctThumbnailRightClick)
            FormatContextMenuStrip(cmspctAlbumRightClick)
            FormatContextMenuStrip(cmsRichTextBox)

            ' Both grids go through the same generic formatting, with the same flag values, keyed
            ' by their own names.
            GenericFormatDatagrid(dgvArtists, dgvArtists.Name, Nothing, False, False, False, False, False, False, True)
            ' Headers are hidden on the artists grid because the separate heading grid above it
            ' shows them. The assignment follows the generic call, so this value is the one left
            ' in place.
            dgvArtists.ColumnHeadersVisible = False

            GenericFormatDatagrid(dgvArtistsHeading, dgvArtistsHeading.Name, Nothing, False, False, False, False, False, False, True)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub
#End Region

#Region "Tooltips"

    ''' <summary>
    ''' Attaches hover text to the form's controls through the shared ttp tooltip component.
    ''' </summary>
    Private Sub SetTooltipText()

        Try

            ' SetToolTip replaces any earlier text for the same control, so running this again
            ' does not add duplicates.
            ttp.SetToolTip(btnArtistAdd, "Add artist")
            ttp.SetToolTip(btnArtistMoveUp, "Move selected artist up")
            ttp.SetToolTip(btnArtistMoveDown, "Move selected artist down")
            ttp.SetToolTip(btnArtistRemove, "Remove selected artist from album")
            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(cmbMedia, "Media")
            ttp.SetToolTip(btnAddMedia, "Add media")
            ttp.SetToolTip(cmbGenre, "Genre")
            ttp.SetToolTip(btnAddGenre, "Add genre")
            ttp.SetToolTip(cmbRecordLabel, "Record label")
            ttp.SetToolTip(btnAddRecordLabel, "Add a record label")
            ttp.SetToolTip(cmbCountryManufacture, "Country of manufacture")
            ttp.SetToolTip(btnAddCountry, "Add a country")
            ttp.SetToolTip(cmbPackaging, "Packaginag")
            ttp.SetToolTip(btnAddPackaging, "Add packaging")
            ttp.SetToolTip(cmbReleaseYear, "Release year")
            ttp.SetToolTip(cmbRereleaseYear, "Re-release year")
            ttp.SetToolTip(txtCatalogueNumber, "Catalogue number")
            ttp.SetToolTip(txtBarcode, "Barcode")
            ttp.SetToolTip(cmbMerchant, "Merchant")
            ttp.SetToolTip(btnAddMerchant, "Add a merchant")
            ttp.SetToolTip(txtPurchasePrice, "Purchase price")
            ttp.SetToolTip(txtCurrentValue, "Current value")
            ttp.SetToolTip(dtpPurchaseDate, "Purchase date")
            ttp.SetToolTip(chkLive, "Live")
            ttp.SetToolTip(chkMono, "Mono")
            ttp.SetToolTip(chkRemastered, "Remastered")
            ttp.SetToolTip(chkEnhanced, "Enhanced")
            ttp.SetToolTip(chkExpanded, "Expanded")
            ttp.SetToolTip(chkBootleg, "Bootleg")
            ttp.SetToolTip(chkCompilation, "Compilation")
            ttp.SetToolTip(chkSoundtrack, "Soundtrack")
            ttp.SetToolTip(rtbNotes, "Notes")
            ttp.SetToolTip(pctAlbumthumbnail, "Thumbnail album cover")
            ttp.SetToolTip(pctAlbum, "Album cover, click to enlarge")
            ttp.SetToolTip(btnMorePictures, "Add more album art")
            ttp.SetToolTip(btnSaveAdd, "Save album and add another")
            ttp.SetToolTip(btnSave, "Save album")
            ttp.SetToolTip(btnMaintainDisc, "Maintain disc(s)")
            ttp.SetToolTip(btnCancel, "Cancel")
            ' The rating picture starts with "Not rated" as its hover text; no other rating text
            ' is set in this method.
            ttp.SetToolTip(pctRating, "Not rated")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

End Class
