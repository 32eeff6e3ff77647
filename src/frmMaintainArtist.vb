' Runs the dialog that adds a new artist or edits an existing one, working on the shared ADO
' recordsets rsArtist, rsArtistType, rsCountry and rsPicture and on the shared object
' clsSelectedArtist. The module-level strMaintainArtistMode ("Add" or "Maintain") must be set
' before the form loads, because it drives the title, the save button layout and the folder the
' picture dialog opens in. Load lays out the controls and fills the combo boxes; in "Maintain"
' mode it also copies the selected artist's row into them. Every save path goes through
' SaveArtist, which copies the controls into clsSelectedArtist and stores MaintainArtistRecord's
' result in blnDataValid. The Enter keys, the save buttons and the picture buttons check that flag
' before closing or going on. Each recordset filter is set, read and reset to adFilterNone around
' a single lookup.
Imports System.IO

Public Class frmMaintainArtist

    ''' <summary>
    ''' True only while Load fills the controls, so the TextChanged and SelectedIndexChanged
    ''' handlers do not rebuild the sort name from values that are still being loaded.
    ''' </summary>
    Private blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Holds the result of the last SaveArtist call; callers read it right after saving to decide
    ''' whether to close the form or carry on.
    ''' </summary>
    Private blnDataValid As Boolean = False
    ''' <summary>
    ''' True only while a combo box's Items.Clear runs, so cmb_DrawItem skips owner drawing for
    ''' items that are being removed.
    ''' </summary>
    Private blnComboClear As Boolean = False
    Private blnFontButtonClicked As Boolean = False
    Private blnImageDirCreated As Boolean = False
    ''' <summary>
    ''' Remembers which rich text box (Notes or Website) was last right-clicked, so the shared
    ''' context menu acts on that box.
    ''' </summary>
    Dim rtb As RichTextBox

    Private Sub frmMaintainArtist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try

            ' Activated fires each time the form regains focus, so the caret returns to the end of
            ' the name each time.
            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)


        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub frmMaintainArtist_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Clears the shared mode so that code run after the form closes does not see a stale
            ' "Add" or "Maintain".
            strMaintainArtistMode = ""

        Catch ex As Exception

            ErrorProcess(ex)

        End Try


    End Sub

    Private Sub frmMaintainArtist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Kept hidden with a wait cursor while the layout and data are built; it is shown
            ' again only at the end of a successful load.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            blnInitialLoad = True

            'set form icon
            Me.Icon = frmMain.Icon

            'set form title
            Me.Text = strMaintainArtistMode & " Artist"

            FormatForm(Me)
            FormatContextMenuStrip(cmsRichTextBox)
            FormatContextMenuStrip(cmspctArtistRightClick)
            ' Layout depends on strMaintainArtistMode, which decides whether the Save and Add
            ' button is placed or hidden.
            SizeAndPositionControls()
            SetTooltipText()


            ' A type is required because the type combo has no blank entry. With no types, the
            ' user is sent to the artist type form in Add mode, which is set up through the shared
            ' strSelectGeneric variables.
            If rsArtistType.RecordCount = 0 Then

                strSelectGenericType = "Artist_Type"
                strSelectGenericMode = "Add"
                OpenForm(frmMaintainArtistType)

            End If

            ' Checked again after that form returns; if the user still added no type, this form
            ' closes rather than run PopulateArtistTypeComboBox, whose SelectedIndex = 0 needs at
            ' least one item.
            If rsArtistType.RecordCount = 0 Then

                'if no record then cancel form
                Me.Close()
                Exit Sub

            End If

            PopulateArtistTypeComboBox()
            PopulateCountryComboBox()

            ' Shows the "NoImage" placeholder from frmMain's image list until LoadPicture replaces
            ' it with the artist's picture.
            pctArtist.SizeMode = PictureBoxSizeMode.CenterImage
            pctArtist.Image = frmMain.imgPicture.Images("NoImage")

            ' In Maintain mode, rsArtist is filtered to the selected ID and stays filtered until
            ' all of its fields have been read.
            If strMaintainArtistMode = "Maintain" Then

                'populate form with data
                rsArtist.Filter = "ID = " & clsSelectedArtist.ID

                txtName.Text = rsArtist.Fields("Name").Value
                txtSortName.Text = rsArtist.Fields("SortName").Value

                Dim intNameLength As Short = 0

                ' Finds the type name from the foreign key. When nothing matches, for example an
                ' FK_TypeID of 0 written by SaveArtist, index 0 is chosen, which is the first type
                ' in the "Default desc, Name" order.
                rsArtistType.Filter = "Id = " & rsArtist.Fields("FK_TypeID").Value
                If rsArtistType.RecordCount > 0 Then
                    cmbArtistType.SelectedItem = rsArtistType.Fields("Name").Value
                Else
                    cmbArtistType.SelectedIndex = 0
                End If
                rsArtistType.Filter = adFilterNone

                ' Index 0 of the country combo is the blank entry, so a country ID with no match
                ' (such as 0) shows as no country.
                rsCountry.Filter = "Id = " & rsArtist.Fields("FK_CountryID").Value
                If rsCountry.RecordCount > 0 Then
                    cmbCountry.SelectedItem = rsCountry.Fields("Name").Value
                Else
                    cmbCountry.SelectedIndex = 0
                End If
                rsCountry.Filter = adFilterNone

                'populate Websites field with data - attempt to set.rtf
                'if error then just use .text
                Try
                    ' The stored text may be RTF markup or plain text. Assigning plain text to Rtf
                    ' raises an exception, and the catch then loads it as plain text in
                    ' fntNormalSize.
                    rtbWebsite.Rtf = rsArtist.Fields("Website").Value
                Catch ex As Exception

                    rtbWebsite.Rtf = ""
                    rtbWebsite.Font = fntNormalSize
                    rtbWebsite.Text = rsArtist.Fields("Website").Value

                End Try

                'populate Notes fields with data - attempt to set.rtf,
                'if error then just use.text
                Try
                    ' Same fallback as the website box: RTF first, then plain text in the normal
                    ' font.
                    rtbNotes.Rtf = rsArtist.Fields("Notes").Value

                Catch ex As Exception

                    rtbNotes.Rtf = ""
                    rtbNotes.Font = fntNormalSize
                    rtbNotes.Text = rsArtist.Fields("Notes").Value

                End Try

                'load picture
                LoadPicture(rsArtist.Fields("PictureDirectory").Value, rsArtist.Fields("PictureFileName").Value, pctArtist, "Artist", False, True, True, True)

                ' Filter is cleared only after the picture fields are read, because LoadPicture
                ' takes its arguments from the filtered row.
                rsArtist.Filter = adFilterNone

            Else

                ' Clears the shared artist object so that the ID and picture of an earlier
                ' selection do not carry into the new record.
                ResetArtistClass(clsSelectedArtist)

            End If

            ' In Add mode both names start empty, so this disables every save and picture button
            ' until the user types.
            EnableSaveButtons()
            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            ' From here on, edits to the name or type rebuild the sort name.
            blnInitialLoad = False
            Me.Visible = True

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        Try

            ' The form width is fixed, and every position below comes from a label column 82 wide,
            ' an input column 184 wide and gaps of 7.
            Me.Width = 580

            fraMaintainArtist.Width = Me.ClientSize.Width - 14
            fraMaintainArtist.Left = 7
            fraMaintainArtist.Top = 3

            lblArtistType.Top = 15
            lblArtistType.Left = 7
            lblArtistType.Width = 82
            lblArtistType.Height = 21
            lblArtistType.TextAlign = ContentAlignment.MiddleRight

            cmbArtistType.Top = lblArtistType.Top
            cmbArtistType.Left = lblArtistType.Left + lblArtistType.Width + 7
            cmbArtistType.Width = 184
            cmbArtistType.ItemHeight = 14

            btnAddArtistType.Width = 24
            btnAddArtistType.Height = 24
            ' Centres the 24-high button on the combo. For a combo 21 high at top 15: 15 - (24 -
            ' 21) / 2 = 13.5, which the Integer Top rounds to 14.
            btnAddArtistType.Top = cmbArtistType.Top - ((btnAddArtistType.Height - cmbArtistType.Height) / 2)
            btnAddArtistType.Left = cmbArtistType.Left + cmbArtistType.Width + 7

            lblName.Top = lblArtistType.Top + lblArtistType.Height + 7
            lblName.Left = 7
            lblName.Width = 82
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight

            txtName.Top = lblName.Top
            txtName.Left = lblName.Left + lblName.Width + 7
            txtName.Width = 184
            txtName.Height = 21
            txtName.MaxLength = 255

            btnSortNameSame.Width = 24
            btnSortNameSame.Height = 24
            btnSortNameSame.Top = txtName.Top + txtName.Height + 7
            ' Centres the button under the name box: (184 - 24) / 2 = 80. With txtName.Left = 7 +
            ' 82 + 7 = 96, its Left is 176.
            btnSortNameSame.Left = txtName.Left + ((txtName.Width - btnSortNameSame.Width) / 2)

            lblSortName.Top = btnSortNameSame.Top + btnSortNameSame.Height + 7
            lblSortName.Left = 7
            lblSortName.Width = 82
            lblSortName.Height = 21
            lblSortName.TextAlign = ContentAlignment.MiddleRight

            txtSortName.Top = btnSortNameSame.Top + btnSortNameSame.Height + 7
            txtSortName.Left = lblSortName.Left + lblSortName.Width + 7
            txtSortName.Width = 184
            txtSortName.Height = 21
            txtSortName.MaxLength = 255

            lblCountry.Top = lblSortName.Top + lblSortName.Height + 7
            lblCountry.Left = 7
            lblCountry.Width = 82
            lblCountry.Height = 21
            lblCountry.TextAlign = ContentAlignment.MiddleRight

            cmbCountry.Top = lblCountry.Top
            cmbCountry.Left = lblCountry.Left + lblCountry.Width + 7
            cmbCountry.Width = 184
            cmbCountry.ItemHeight = 14

            btnAddCountry.Width = 24
            btnAddCountry.Height = 24
            btnAddCountry.Top = cmbCountry.Top - ((btnAddCountry.Height - cmbCountry.Height) / 2)
            btnAddCountry.Left = cmbCountry.Left + cmbCountry.Width + 7

            lblWebsite.Top = lblCountry.Top + lblCountry.Height + 7
            lblWebsite.Left = 7
            lblWebsite.Width = 82
            lblWebsite.Height = 21
            lblWebsite.TextAlign = ContentAlignment.MiddleRight

            rtbWebsite.Top = cmbCountry.Top + cmbCountry.Height + 7
            rtbWebsite.Left = lblWebsite.Left + lblWebsite.Width + 7
            rtbWebsite.Width = 184
            ' Stretches the website box down to the bottom of the More Pictures button, using that
            ' button's position as it stands at this point, before this method moves it further
            ' down.
            rtbWebsite.Height = btnMorePictures.Top + btnMorePictures.Height - rtbWebsite.Top

            pctArtist.Width = 204
            pctArtist.Height = 204
            pctArtist.Top = 15
            ' Centres the 204-square picture in the space right of the combo column. That column
            ' ends at 96 + 184 = 280, so Left = 280 + (frame width - 280 - 204) / 2.
            pctArtist.Left = cmbArtistType.Left + cmbArtistType.Width + ((fraMaintainArtist.Width - cmbArtistType.Left - cmbArtistType.Width - pctArtist.Width) / 2)

            btnAdd.Width = 57
            btnAdd.Height = 24

            btnMorePictures.Width = 85
            btnMorePictures.Height = 24

            btnAdd.Top = pctArtist.Top + pctArtist.Height + 7
            ' Centres the Add and More Pictures pair, 57 + 85 + 20 = 162 wide, under the picture:
            ' (204 - 162) / 2 = 21, so btnAdd.Left is the picture's Left + 21.
            btnAdd.Left = pctArtist.Left + ((pctArtist.Width - (btnAdd.Width + btnMorePictures.Width + 20)) / 2)

            btnMorePictures.Top = btnAdd.Top
            btnMorePictures.Left = btnAdd.Left + btnAdd.Width + 20

            fraNotes.Height = 320
            fraNotes.Width = fraMaintainArtist.Width - 14
            fraNotes.Top = btnMorePictures.Top + btnMorePictures.Height + 7
            fraNotes.Left = 7

            rtbNotes.Width = fraNotes.Width - 14
            rtbNotes.Height = fraNotes.Height - 20 - 7
            rtbNotes.Left = 7
            rtbNotes.Top = 20

            ' The outer frame grows to enclose the notes frame, and the save buttons are then
            ' placed below it.
            fraMaintainArtist.Height = fraNotes.Top + fraNotes.Height + 7

            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            'in add mode there are two save buttons as opposed to 1
            If strMaintainArtistMode = "Add" Then

                ' Three buttons of 57 with two gaps of 20 are centred on the full form width: (580
                ' - 211) / 2 = 184.5, which rounds to 184. Save and Add then sits at 261 and
                ' Cancel at 338.
                btnSave.Left = (Me.Width - ((btnSave.Width + btnSaveAdd.Width + btnCancel.Width) + 40)) / 2
                btnSaveAdd.Left = btnSave.Left + (btnSave.Width + 20)
                btnCancel.Left = btnSave.Left + (btnSave.Width + btnSaveAdd.Width) + 40

            Else

                btnSaveAdd.Visible = False
                ' With only Save and Cancel: (580 - 134) / 2 = 223, so Cancel sits at 300.
                btnSave.Left = (Me.Width - (btnSave.Width + 20 + btnCancel.Width)) / 2
                btnCancel.Left = btnSave.Left + (btnSave.Width + 20)

            End If

            btnSave.Top = fraMaintainArtist.Top + fraMaintainArtist.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top
            ' Adds the border and the caption bar, because Height is the outer height while the
            ' button positions are client coordinates.
            Me.Height = btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SetTooltipText()

        Try

            ttp.SetToolTip(cmbArtistType, "Artist type")
            ttp.SetToolTip(btnAddArtistType, "Add a artist type")
            ttp.SetToolTip(txtName, "Name")
            ttp.SetToolTip(btnSortNameSame, "Set sort name to artist name")
            ttp.SetToolTip(txtSortName, "Sort name")
            ttp.SetToolTip(cmbCountry, "Country")
            ttp.SetToolTip(btnAddCountry, "Add a country")
            ttp.SetToolTip(pctArtist, "Artist picture, click to enlarge")
            ttp.SetToolTip(btnAdd, "Add picture")
            ttp.SetToolTip(btnMorePictures, "Add more pictures")
            ttp.SetToolTip(rtbNotes, "Notes")
            ttp.SetToolTip(btnSaveAdd, "Save artist and add another")
            ttp.SetToolTip(btnSave, "Save artist")
            ttp.SetToolTip(btnCancel, "Cancel")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub EnableSaveButtons()

        Try

            ' Both trimmed names must be non-blank before anything can be saved. Picture buttons
            ' are gated too, because adding a picture saves the artist.
            If Len(Trim(txtName.Text)) > 0 And Len(Trim(txtSortName.Text)) > 0 Then

                btnAdd.Enabled = True

                ' A non-empty Tag on the picture box is taken to mean a picture is shown, so More
                ' Pictures needs an existing picture.
                If Len(pctArtist.Tag) > 0 Then
                    btnMorePictures.Enabled = True
                Else
                    btnMorePictures.Enabled = False
                End If

                btnSave.Enabled = True
                btnSaveAdd.Enabled = True

            Else

                btnAdd.Enabled = False
                btnMorePictures.Enabled = False
                btnSave.Enabled = False
                btnSaveAdd.Enabled = False

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                'suppress the ding that occurs when the user hits the enter key
                e.SuppressKeyPress = True

                ' The length check here is on the untrimmed text; SaveArtist trims the name before
                ' storing it.
                If Len(txtName.Text) > 0 Then

                    SaveArtist()

                    ' The form closes only when the save succeeded; otherwise it stays open for
                    ' correction.
                    If blnDataValid = True Then Me.Close()

                End If
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

        Try

            ' Each edit to the name rebuilds the sort name through EvaluateText, which overwrites
            ' any sort name typed by hand.
            If blnInitialLoad = False Then

                EvaluateText()
                EnableSaveButtons()

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtSortName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSortName.KeyDown

        Try

            If e.KeyCode = Keys.Enter Then
                'suppress the ding that occurs when the user hits the enter key
                e.SuppressKeyPress = True

                ' Unlike the name box, Enter here saves without checking the text first.
                SaveArtist()

                If blnDataValid = True Then Me.Close()

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub txtSortName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSortName.TextChanged

        Try

            EnableSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnSortNameSame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortNameSame.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Copies the name verbatim, replacing whatever EvaluateArtistNameText produced, and
            ' returns focus to the name box.
            txtSortName.Text = txtName.Text
            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub EvaluateText()

        Try

            ' Looks up the selected type's ID by name. FormatApostrophe is applied because the
            ' name sits inside a quoted filter literal. That ID and the current name are passed to
            ' EvaluateArtistNameText, which produces the sort name.
            rsArtistType.Filter = "Name = '" & FormatApostrophe(cmbArtistType.SelectedItem.ToString) & "'"

            txtSortName.Text = EvaluateArtistNameText(txtName.Text, rsArtistType.Fields("ID").Value)

            rsArtistType.Filter = adFilterNone

            EnableSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmbArtistType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbArtistType.SelectedIndexChanged

        Try

            ' Changing the type re-derives the sort name from the current name, except while Load
            ' sets the initial selection.
            If blnInitialLoad = False Then
                EvaluateText()
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub PopulateCountryComboBox()

        Try

            ' Clearing the filter and setting the sort leave the cursor on the first record, so
            ' the loop walks every country in name order.
            rsCountry.Filter = adFilterNone
            rsCountry.Sort = "Name"

            blnComboClear = True
            cmbCountry.Items.Clear()
            blnComboClear = False

            ' A blank first entry lets the user choose no country; SaveArtist then finds no single
            ' match and stores 0.
            cmbCountry.Items.Add("")

            While rsCountry.EOF = False

                cmbCountry.Items.Add(rsCountry.Fields("Name").Value)

                rsCountry.MoveNext()

            End While

            cmbCountry.SelectedIndex = 0

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub PopulateArtistTypeComboBox()

        Try
            rsArtistType.Filter = adFilterNone
            ' Sorting by "Default desc" puts the default type first, so SelectedIndex 0 selects
            ' it. No blank entry is added here.
            rsArtistType.Sort = "Default desc, Name"

            blnComboClear = True
            cmbArtistType.Items.Clear()
            blnComboClear = False

            While rsArtistType.EOF = False

                cmbArtistType.Items.Add(rsArtistType.Fields("Name").Value)

                rsArtistType.MoveNext()

            End While

            cmbArtistType.SelectedIndex = 0

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbArtistType.DrawItem, cmbCountry.DrawItem

        Try

            ' Items are owner-drawn by DrawComboBoxItems, except while a list is being cleared.
            If blnComboClear = False Then
                DrawComboBoxItems(sender, e)
            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnAddCountry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCountry.Click

        Dim strCurrentCountry As String
        Dim intCount As Short

        Try

            strCurrentCountry = ""
            intCount = 0

            ' Keeps the current selection text so it can be chosen again after the list is
            ' rebuilt, which resets the selection to index 0.
            strCurrentCountry = cmbCountry.Items.Item(cmbCountry.SelectedIndex).ToString

            AddLookupData("Country")

            PopulateCountryComboBox()

            ' A positive intSelectedItemID after AddLookupData makes that item's name the one to
            ' select. The shared ID is reset to 0 so later callers do not reuse it.
            If intSelectedItemID > 0 Then

                rsCountry.Filter = "ID = " & intSelectedItemID

                strCurrentCountry = rsCountry.Fields("Name").Value

                rsCountry.Filter = adFilterNone
                intSelectedItemID = 0

            End If

            ' Selects the first item whose text matches and jumps past the loop. If nothing
            ' matches, the list keeps index 0, the blank entry.
            For intCount = 0 To cmbCountry.Items.Count - 1

                If cmbCountry.Items.Item(intCount).ToString = strCurrentCountry Then

                    cmbCountry.SelectedItem = cmbCountry.Items.Item(intCount)

                    GoTo Done

                End If

            Next

Done:

            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnAddArtistType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddArtistType.Click

        Dim strCurrentArtistType As String
        Dim intCount As Short

        Try

            strCurrentArtistType = ""
            intCount = 0

            ' Same steps as adding a country: remember the selection, add a lookup value, rebuild
            ' the list, then select the new item or the old one.
            strCurrentArtistType = cmbArtistType.Items.Item(cmbArtistType.SelectedIndex).ToString

            AddLookupData("Artist_Type")

            PopulateArtistTypeComboBox()

            If intSelectedItemID > 0 Then

                rsArtistType.Filter = "ID = " & intSelectedItemID
                strCurrentArtistType = rsArtistType.Fields("Name").Value
                rsArtistType.Filter = adFilterNone
                intSelectedItemID = 0

            End If

            ' If nothing matches, index 0 stays selected, which is the default type.
            For intCount = 0 To cmbArtistType.Items.Count - 1

                If cmbArtistType.Items.Item(intCount).ToString = strCurrentArtistType Then

                    cmbArtistType.SelectedItem = cmbArtistType.Items.Item(intCount)
                    GoTo Done

                End If

            Next

Done:
            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub pctArtist_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctArtist.MouseClick

        Try

            ' A left click opens the artist's pictures with details; any other button builds and
            ' shows the picture context menu at the screen cursor position.
            If e.Button = Windows.Forms.MouseButtons.Left Then

                DisplayPictureWithDetails(clsSelectedArtist.ID, "Artist", -1)

            Else

                PopulateContextMenu(Me.Name, "pctAlbum", "Picture", "", cmspctArtistRightClick)

                cmspctArtistRightClick.Show(sender.Cursor.position.x, sender.Cursor.position.y)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try

            AddPicture()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub AddPicture()

        Dim arrFilename() As String
        Dim strFilename As String
        Dim strFilePath As String
        Dim strSortname As String

        Try

            strFilePath = ""
            strFilename = ""

            ' Only single, existing files can be picked; the first filter offered is JPEG.
            dlgOpenPicture.Filter = "jpeg|*.jpg|All Picture Files|*.jpg;*.bmp;*.cur;*.ico;*.gif;"
            dlgOpenPicture.FileName = ""
            dlgOpenPicture.CheckFileExists = True
            dlgOpenPicture.Multiselect = False

            Select Case strMaintainArtistMode

                Case "Add"

                    dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory

                Case "Maintain"

                    ' Directory and file name are joined by plain concatenation, so a stored
                    ' directory must end with a separator, as the value built below does.
                    strFilePath = Trim(clsSelectedArtist.PictureDirectory) & Trim(clsSelectedArtist.PictureFileName)

                    ' If the current picture file exists, the dialog opens on that file. Otherwise
                    ' it tries, in order, the sort-name folder with the artist subdirectory, then
                    ' the sort-name folder alone, then the image root.
                    If File.Exists(strFilePath) = True Then

                        dlgOpenPicture.InitialDirectory = clsSelectedArtist.PictureDirectory
                        dlgOpenPicture.FileName = clsSelectedArtist.PictureFileName

                    Else

                        rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                        ' The sort name is read from the saved record, with characters not allowed
                        ' in file names replaced, so it matches the folder name.
                        strSortname = ReplaceIllegalFileCharacters(rsArtist.Fields("Sortname").Value)
                        rsArtist.Filter = adFilterNone

                        If Directory.Exists(clsReferenceData.ImageDirectory & strSortname & clsReferenceData.ArtistSubDirectory) = True Then

                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strSortname & clsReferenceData.ArtistSubDirectory

                        ElseIf Directory.Exists(clsReferenceData.ImageDirectory & strSortname) = True Then

                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strSortname

                        Else

                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory

                        End If

                    End If

            End Select

            If dlgOpenPicture.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The last piece of the split path is the file name, and Mid keeps everything
                ' before it, trailing separator included. For "/pics/a.jpg", the name "a.jpg" is 5
                ' of 11 characters, so the directory is "/pics/".
                arrFilename = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)
                strFilename = arrFilename(UBound(arrFilename))

                'with picture file selected, create and save picture with record
                LoadPicture(Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strFilename)), strFilename, pctArtist, "Artist", False, True, True, True)

                'auto save artist
                SaveArtist()

                ' After a successful save the form is in Maintain mode, so later saves read the
                ' stored sort name for this ID and the dialog starts from the saved picture.
                If blnDataValid = True Then strMaintainArtistMode = "Maintain"

            End If

            EnableSaveButtons()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnMorePictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMorePictures.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            ' Saves first so the artist exists with an ID before its picture list is opened.
            SaveArtist()

            If blnDataValid = True Then
                strMaintainArtistMode = "Maintain"
                MorePicturesArtist(clsSelectedArtist.ID)

                ' blnDefaultPictureChanged is a shared flag. It is cleared here, and the picture
                ' box reloads from the artist row whose default picture was replaced.
                If blnDefaultPictureChanged = True Then

                    blnDefaultPictureChanged = False

                    rsArtist.Filter = "ID = " & clsSelectedArtist.ID

                    LoadPicture(rsArtist.Fields("PictureDirectory").Value, rsArtist.Fields("PictureFileName").Value, pctArtist, "Artist", False, True, True, True)

                    rsArtist.Filter = adFilterNone

                End If

            End If

            EnableSaveButtons()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmspctAlbumRightClick_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmspctArtistRightClick.ItemClicked

        Dim objTSMItem As Object
        Dim blnroutinecomplete As Boolean
        Dim intOldSequence As Integer

        Try

            objTSMItem = e.ClickedItem

            ' Only menu items act; clicks on any other kind of strip item are ignored.
            If objTSMItem.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            ' Closes the menu before the work starts, so it is not left open while the wait cursor
            ' shows.
            sender.close()

            Me.Cursor = Cursors.WaitCursor

            Select Case e.ClickedItem.Name

                Case "PictureDelete"

                    intOldSequence = 0
                    blnroutinecomplete = False

                    'get artist data
                    PopulateArtistClass(clsSelectedArtist, clsSelectedArtist.ID)

                    Dim strPictureDirectory As String = clsSelectedArtist.PictureDirectory
                    Dim strPictureFileName As String = clsSelectedArtist.PictureFileName

                    'get picture record
                    rsPicture.Filter = "SourceID = " & clsSelectedArtist.ID & _
                    " and SourceType = 'Artist' and PictureDirectory = '" & FormatApostrophe(strPictureDirectory) & _
                    "' and PictureFileName = '" & FormatApostrophe(strPictureFileName) & "'"

                    ' The deleted row's sequence is kept. If no row matched, it stays 0, and every
                    ' sequence above 0 is shifted down.
                    If rsPicture.RecordCount > 0 Then

                        'record old sequence
                        intOldSequence = rsPicture.Fields("Sequence").Value

                        'delete picture record
                        rsPicture.Delete(ADODB.AffectEnum.adAffectCurrent)

                    End If

                    ' Closes the gap left by the deletion: with sequences 0, 1, 2, 3 and 1
                    ' deleted, 2 becomes 1 and 3 becomes 2.
                    rsPicture.Filter = "SourceID = " & clsSelectedArtist.ID & " and SourceType = 'Artist' and sequence > " & intOldSequence

                    While rsPicture.EOF = False

                        rsPicture.Fields("Sequence").Value = rsPicture.Fields("Sequence").Value - 1
                        rsPicture.Update()
                        rsPicture.MoveNext()

                    End While

                    'sort out the new default picture and update artist record

                    rsPicture.Filter = adFilterNone
                    ' The picture now at sequence 0 becomes the default and the artist record
                    ' points at it. With no pictures left, the artist's picture fields are emptied
                    ' and More Pictures is disabled.
                    rsPicture.Filter = "SourceID = " & clsSelectedArtist.ID & " and SourceType = 'Artist' and sequence = 0"

                    If rsPicture.RecordCount > 0 Then

                        rsPicture.Fields("Default").Value = True
                        rsPicture.Update()

                        clsSelectedArtist.PictureDirectory = rsPicture.Fields("PictureDirectory").Value
                        clsSelectedArtist.PictureFileName = rsPicture.Fields("PictureFileName").Value

                        MaintainArtistRecord(clsSelectedArtist)
                        btnMorePictures.Enabled = True

                    Else

                        clsSelectedArtist.PictureDirectory = ""
                        clsSelectedArtist.PictureFileName = ""

                        MaintainArtistRecord(clsSelectedArtist)
                        btnMorePictures.Enabled = False

                    End If

                    ' Reloads the picture box from the new default, or from the empty values when
                    ' none remain.
                    LoadPicture(clsSelectedArtist.PictureDirectory, clsSelectedArtist.PictureFileName, pctArtist, "Artist", False, True, True, True)

            End Select

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub SaveArtist()

        Dim intNewSequence As Integer
        Dim strOldSortName As String

        Try

            Me.Cursor = Cursors.WaitCursor
            strOldSortName = ""

            ' The sort name stored before this save is passed to CreateImageDirectories. In Add
            ' mode there is none, so an empty string is passed.
            If strMaintainArtistMode = "Maintain" Then

                'get current artist sortname before it is changed, it is passed on
                'when the image directories are created
                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                strOldSortName = rsArtist.Fields("SortName").Value
                rsArtist.Filter = adFilterNone

            End If

            clsSelectedArtist.Name = Trim(txtName.Text)
            clsSelectedArtist.Sortname = Trim(txtSortName.Text)

            ' The country ID is stored only when exactly one country has the selected name. The
            ' blank entry or a duplicate name stores 0.
            rsCountry.Filter = "Name = '" & FormatApostrophe(cmbCountry.SelectedItem.ToString) & "'"

            If rsCountry.RecordCount = 1 Then
                clsSelectedArtist.FK_CountryID = rsCountry.Fields("ID").Value
            Else
                clsSelectedArtist.FK_CountryID = 0
            End If

            rsCountry.Filter = adFilterNone

            ' Same single-match rule for the type; a name matching zero or several types stores 0.
            rsArtistType.Filter = "Name = '" & FormatApostrophe(cmbArtistType.SelectedItem.ToString) & "'"

            If rsArtistType.RecordCount = 1 Then
                clsSelectedArtist.FK_TypeID = rsArtistType.Fields("ID").Value
            Else
                clsSelectedArtist.FK_TypeID = 0
            End If

            rsArtistType.Filter = adFilterNone

            ' Blankness is judged on the plain text, but the RTF markup is what is stored, so
            ' formatting survives the next load.
            If Len(Trim(rtbWebsite.Text)) > 0 Then
                clsSelectedArtist.Website = Trim(rtbWebsite.Rtf)
            Else
                clsSelectedArtist.Website = ""
            End If

            If Len(Trim(rtbNotes.Text)) > 0 Then
                clsSelectedArtist.Notes = Trim(rtbNotes.Rtf)
            Else
                clsSelectedArtist.Notes = ""
            End If

            ' blnDataValid is the success flag that callers check after SaveArtist.
            blnDataValid = MaintainArtistRecord(clsSelectedArtist)

            If blnDataValid = True Then

                ' Folders are created only after a successful save, when the artist's ID is known.
                CreateImageDirectories(clsSelectedArtist.ID, strOldSortName)

                'add new picture record
                If Len(clsSelectedArtist.PictureDirectory) > 0 And Len(clsSelectedArtist.PictureFileName) > 0 Then

                    'remove any default status flags 
                    RemovePictureDeafult(clsSelectedArtist.ID, "Artist")

                    rsPicture.Filter = "SourceID = " & clsSelectedArtist.ID & " and SourceType = 'Artist' and PictureDirectory = '" & FormatApostrophe(clsSelectedArtist.PictureDirectory) & "' and PictureFileName = '" & FormatApostrophe(clsSelectedArtist.PictureFileName) & "'"

                    ' A new file gets a picture row at the next free sequence, flagged as default;
                    ' a file already recorded is just flagged as default again.
                    If rsPicture.RecordCount = 0 Then

                        intNewSequence = 0

                        intNewSequence = CalulateNextAvaliablePictureSequence(clsSelectedArtist.ID, "Artist")

                        MaintainPictureRecord(0, clsSelectedArtist.ID, "Artist", clsSelectedArtist.PictureDirectory, clsSelectedArtist.PictureFileName, "", "", intNewSequence, True)

                    Else

                        rsPicture.Fields("Default").Value = True
                        rsPicture.Update()

                    End If

                    rsPicture.Filter = adFilterNone

                End If

            End If


            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click

        Try

            Me.Cursor = Cursors.WaitCursor

            SaveArtist()

            ' A failed save leaves the form open whichever button was pressed.
            If blnDataValid = False Then Exit Sub

            ' One handler serves both buttons; the clicked control's Name decides whether to close
            ' or start another artist.
            Select Case sender.name

                Case "btnSave"

                    Me.Close()

                Case "btnSaveAdd"

                    ' Returns to Add mode with a fresh artist object. Clearing the name fires
                    ' TextChanged, which rebuilds the sort name from the empty name.
                    strMaintainArtistMode = "Add"

                    ResetArtistClass(clsSelectedArtist)

                    txtName.Text = ""
                    txtSortName.Text = ""

                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

                    rtbNotes.Rtf = ""
                    rtbWebsite.Rtf = ""

                    pctArtist.Image = frmMain.imgPicture.Images("NoImage")

                    ' Resets both combos to their first entries: no country, and the default type.
                    cmbCountry.SelectedIndex = 0

                    cmbArtistType.SelectedIndex = 0

            End Select

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            ' Closing also runs FormClosed, which clears the shared mode.
            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub cmsRichTextBox_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRichTextBox.ItemClicked

        Dim objTSMItem As Object

        Try

            objTSMItem = e.ClickedItem

            If objTSMItem.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            ' Applies the chosen edit to the rich text box recorded by rtb_MouseUp.
            EditContextMenuItemCliked(cmsRichTextBox, e.ClickedItem.Name, rtb)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtb_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbNotes.MouseUp, rtbWebsite.MouseUp

        Try

            ' A right-click records the box and builds the edit menu for the font at the
            ' selection. The menu is shown at the mouse position, which is in screen coordinates.
            If e.Button = MouseButtons.Right Then

                rtb = sender
                PopulateEditContextMenu(cmsRichTextBox, sender.SelectionFont)
                cmsRichTextBox.Show(MousePosition.X, MousePosition.Y)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbNotes.KeyDown, rtbWebsite.KeyDown

        Try

            ' Key handling for both rich text boxes is delegated to the shared KeyDownEdit.
            KeyDownEdit(sender, e)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    Private Sub rtb_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked, rtbWebsite.LinkClicked

        Try

            ' Passes the clicked link text to the external xdg-open command as a separate process,
            ' without waiting for it.
            Process.Start("xdg-open", e.LinkText)

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub
End Class
