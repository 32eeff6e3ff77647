' Lets the user edit the discs of the currently selected album, with one tab page per disc. Each
' page holds a name box, a bonus-disc check box, a total-time label and a track grid, all built at
' runtime. Load lays out the fixed controls and then calls InitialTabControl, which calls AddTab
' for each disc record, or creates a first disc when there are none. After that, each page's
' controls are found by a name prefix plus the page Name, which is the disc ID. The handlers share
' the recordsets rsDisc, rsTemp and rsTrack, plus the global clsSelectedAlbum and clsSelectedDisc
' and two hashtables of picture paths keyed by disc ID. Track edits, disc additions and disc
' removals are written at once. Disc names, bonus flags, tab order and picture choices are written
' only when btnSave_Click runs.
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports ADODB

''' <summary>
''' Every per-disc control is reached by looking up "dgvTracks", "txtName" or "chkBonus" followed by
''' the tab page Name. Any change to those prefixes in AddTab must be matched in every lookup below.
''' </summary>
Public Class frmMaintainDisc

    ' This form is passed Album.ID if a disc is created or a Disc.ID if the disc already exists.

    ' This form is an MDI child form and controls are centred on clientarea. Width and Height may vary depending on resizing of MDI parent, eg full screen.
    ' I will resize based on rules. Width less 14 for compensation. Left is 0, Top is 0.
    ' GroupBoxes are based at 7, 7 from the form's top left.
    ' Only one groupbox should be needed on the form
    ' Size of form will be based on controls at runtime so that the form can be validated before showing.
    ' Widths of all buttons will be default as 57 except for those manipulating tracks. These are 24.
    ' Heights of all buttons start as 24.

    ' Populating the screen will be done slightly differently as there is an unknown number of tabs.
    ' A form object can not be used to reference an existing tab so the tab will be referenced by the the currently selected tab.
    ' Name of tabpage will be Disc.ID, text will be name, tag will be Sequence.
    ' Buttons to add/remove discs and tracks and to save.


    Private i As Short = 0 ' Used as loop counter
    ''' <summary>
    ''' Stays True from the start of Load until the tabs are built. The column width and display
    ''' index handlers exit while it is set, so formatting each new grid does not copy widths and
    ''' orders across the other tabs.
    ''' </summary>
    Private blnInitialLoad As Boolean = False ' Flag to indicate when the form is first loading - used to eliminate unwanted backtracking
    ''' <summary>
    ''' Acts as a reentrancy guard. Setting DisplayIndex on the other grids raises
    ''' ColumnDisplayIndexChanged on them, and those nested events exit because the handler clears
    ''' this flag while it loops.
    ''' </summary>
    Private blnProcessDisplayIndexChanged As Boolean = True ' Flag used to trigger repopulating of disc datagrids after displayindex has been changed.
    ''' <summary>
    ''' A left click on a cell or column header sets it True. A right click on a cell, or any column
    ''' header click, sets it False. CellDoubleClick opens the track editor only while it is True.
    ''' </summary>
    Private blnAllowMaintain As Boolean = False ' Allows the opening of a maintain screen for any track if the rowheader is clicked or the cell containing the Boolean values clicked.
    ''' <summary>
    ''' While True, EnableTrackButtons returns at once. PopulateDataGrid and AddTab set it around
    ''' work that raises grid selection events.
    ''' </summary>
    Private blnDataGridUpdate As Boolean = False ' Set to true on update of datagrid. Dragging rows fires selectedindexchanged and stops code working.
    ''' <summary>
    ''' Holds the tab page being dragged from MouseDown to MouseUp. MouseUp sets it to Nothing, and
    ''' MouseMove reads Nothing as no drag in progress.
    ''' </summary>
    Private tbPage As New TabPage ' Used to select a tabpage when passed between controls and functions
    Private strArtists As String = "" ' Used to hold list of Artists for display
    Private dgvRowDrag As DataGridViewRow ' Used when dragging row
    ''' <summary>
    ''' AddTab adds entries with the integer disc ID as key. Other lookups convert the tab Name with
    ''' CInt, because a Hashtable treats the string "12" and the integer 12 as different keys.
    ''' </summary>
    Private pictureFilenames As New Hashtable ' Holds picture filenames keyed by disc ID
    ''' <summary>
    ''' Kept in step with pictureFilenames. The directory keeps its trailing separator, so directory
    ''' and filename can simply be joined.
    ''' </summary>
    Private pictureDirectories As New Hashtable ' Holds directory for pictures. Will change if user selects different path

    ''' <summary>
    ''' Runs every time the form gains focus, not only once. The focus choice always looks at the
    ''' first tab page, while LoadPicture uses whichever tab is selected.
    ''' </summary>
    Private Sub frmMaintainDisc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Set focus based on whether tab contains data or not 
        Try
            Dim dg As DataGridView = DirectCast(tabDiscs.TabPages(0).Controls("dgvTracks" & tabDiscs.TabPages(0).Name), DataGridView)
            Dim tb As TextBox = DirectCast(tabDiscs.TabPages(0).Controls("txtName" & tabDiscs.TabPages(0).Name), TextBox)
            ' Focuses a grid that has tracks. Otherwise it focuses the name box with the caret
            ' placed after the existing text.
            If dg.Rows.Count > 0 Then
                dg.Focus()
            Else
                tb.Focus()
                tb.SelectionStart = Len(tb.Text)
            End If
            ' Load the picture for the selected disc
            LoadPicture()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMaintainDisc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim SQL As String = ""
            ' The form is hidden and shows the wait cursor while tabs and grids are created one by
            ' one, and is shown again only after centring.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor
            blnInitialLoad = True
            ' Apply form format and format to context menu
            Me.Icon = My.Forms.frmMain.Icon
            Me.Text = "Maintain Disc"
            pctAlbum.Tag = "Disc"
            FormatForm(Me)
            FormatContextMenuStrip(cmsMaintainDisc)
            FormatContextMenuStrip(cmsDgvTracks)
            ' Size the form based on initial controls
            SizeAndPositionControls()
            ' Populate text
            txtAlbum.Text = clsSelectedAlbum.Name
            ' Kept in a field as well as shown, because PopulateDataGrid passes strArtists to
            ' GenericPopulateDatagrid on every grid fill.
            strArtists = FormatAlbumArtist(clsSelectedAlbum.ID, "Name")
            txtArtist.Text = Trim(strArtists)
            SetFontSize(txtAlbum, lblTemp)
            SetFontSize(txtArtist, lblTemp)
            ' Load disc information from rsDisc
            InitialTabControl()
            EnableTabButtons()
            EnableTrackButtons()
            EnableSaveButtons()
            ' Set tooltip text
            SetTooltipText()
            ' When the form was opened for an album rather than a particular disc, the selected
            ' disc ID is still 0. It then takes the Name of whichever tab ended up selected,
            ' converted implicitly to a number.
            If clsSelectedDisc.ID = 0 Then clsSelectedDisc.ID = Me.tabDiscs.TabPages.Item(Me.tabDiscs.SelectedIndex).Name
            blnInitialLoad = False
            ' Centring comes after SizeAndPositionControls and the tab build, so it uses the final
            ' size.
            CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a fixed outer size of 1024 by 736, less borders and caption, and derives every other
    ''' position from it. The group box, tab control, track-button column and bottom button row each
    ''' depend on sizes set earlier, so the order of these blocks matters.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        ' Size and position controls
        Try
            FormatContextMenuStrip(cmspctAlbumRightClick)
            With Me
                .ClientSize = New Size(1024 - (2 * BorderSize), 736 - (2 * BorderSize) - SystemInformation.CaptionHeight)
                .Left = frmMain.Left
                .Top = frmMain.Top
            End With
            With Me.fraMaintainDisc
                .Width = ClientSize.Width - 14
                .Left = 7
                .Top = 3
                ' Leaves a strip under the group box for the bottom button row, which is placed at
                ' the group box's Top + Height + 7.
                .Height = Me.Height - .Top - 21 - 24 - SystemInformation.CaptionHeight
            End With
            ' Set picturebox size and pos
            With pctAlbum
                .Height = 82
                .Width = 82
                .Left = 7
                .Top = 20
            End With
            ' Set album and discname textbox size and pos
            With txtAlbum
                .Top = 20
                .Height = 25
                ' Takes the picture width and 21 (three 7-pixel gaps) away from the group box
                ' width, so the text boxes fill the space to the right of the picture.
                .Width = fraMaintainDisc.Width - pctAlbum.Width - 21
                .Left = pctAlbum.Left + pctAlbum.Width + 7
            End With
            With txtArtist
                .Top = txtAlbum.Top + txtAlbum.Height + 7
                .Left = txtAlbum.Left
                .Width = fraMaintainDisc.Width - pctAlbum.Width - 21
                .Height = 25
            End With
            ' Set position and size of tab control
            With tabDiscs
                .Top = pctAlbum.Top + pctAlbum.Height + 7
                .Left = 7
                ' Fills the group box below the picture, leaving a 7-pixel bottom margin.
                .Height = fraMaintainDisc.Height - 7 - .Top
            End With
            btnSave.Width = 57
            btnSave.Height = 24
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnAddDisc.Width = 57
            btnRemoveDisc.Width = 57
            btnAddDisc.Height = 24
            btnRemoveDisc.Height = 24
            btnDiscArt.Width = 57
            btnDiscArt.Height = 24
            btnAddSong.Width = 24
            btnAddSong.Height = 24
            btnAddTrack.Width = 24
            btnAddTrack.Height = 24
            btnAddTrackText.Width = 24
            btnAddTrackText.Height = 24
            btnAddTrackBonusText.Width = 24
            btnAddTrackBonusText.Height = 24
            btnAutoNumber.Width = 24
            btnAutoNumber.Height = 24
            btnRemove.Width = 24
            btnRemove.Height = 24
            btnMoveTrackDown.Width = 24
            btnMoveTrackDown.Height = 24
            btnMoveTrackUp.Width = 24
            btnMoveTrackUp.Height = 24
            btnImportLengthsFromCD.Width = 24
            btnImportLengthsFromCD.Height = 24
            ' Position and size track control buttons
            With btnAddSong
                ' Uses btnAddTrack.Width, which equals btnAddSong's width only because every track
                ' button was just set to 24. The sizes must be set before this point.
                .Left = Me.fraMaintainDisc.Width - 7 - btnAddTrack.Width
                ' Centres the nine 24-pixel track buttons and their eight 7-pixel gaps on the tab
                ' control. They take 216 + 56 = 272 pixels, so a 400-pixel tab control puts the
                ' first button at tabDiscs.Top + 64.
                .Top = tabDiscs.Top + ((tabDiscs.Height - 9 * 24 - 8 * 7) / 2)
            End With
            With btnAddTrack
                .Left = btnAddSong.Left
                .Top = btnAddSong.Top + btnAddSong.Height + 7
            End With
            With btnAddTrackText
                .Left = btnAddTrack.Left
                .Top = btnAddTrack.Top + btnAddTrack.Height + 7
            End With
            With btnAddTrackBonusText
                .Left = btnAddTrackText.Left
                .Top = btnAddTrackText.Top + btnAddTrackText.Height + 7
            End With
            With btnMoveTrackUp
                .Left = btnAddTrackBonusText.Left
                .Top = btnAddTrackBonusText.Top + btnAddTrackBonusText.Height + 7
            End With
            With btnMoveTrackDown
                .Left = btnAddTrack.Left
                .Top = btnMoveTrackUp.Top + btnMoveTrackUp.Height + 7
            End With
            With btnRemove
                .Left = btnAddTrack.Left
                .Top = btnMoveTrackDown.Top + btnMoveTrackDown.Height + 7
            End With
            With btnAutoNumber
                .Left = btnAddTrack.Left
                .Top = btnRemove.Top + btnRemove.Height + 7
            End With
            With btnImportLengthsFromCD
                .Left = btnAddTrack.Left
                .Top = btnAutoNumber.Top + btnAutoNumber.Height + 7
            End With
            ' Leaves room for the track-button column: the button width plus three 7-pixel gaps.
            tabDiscs.Width = fraMaintainDisc.Width - 21 - btnAddTrack.Width
            ' Set position and size of form control buttons
            btnDiscArt.Left = (Me.Width - 365) / 2
            btnAddDisc.Left = btnDiscArt.Left + 57 + 20
            btnRemoveDisc.Left = btnAddDisc.Left + 57 + 20
            btnSave.Left = btnRemoveDisc.Left + 57 + 20
            btnCancel.Left = btnSave.Left + 57 + 20
            btnSave.Top = Me.fraMaintainDisc.Top + Me.fraMaintainDisc.Height + 7
            btnAddDisc.Top = btnSave.Top
            btnRemoveDisc.Top = btnSave.Top
            btnCancel.Top = btnSave.Top
            btnDiscArt.Top = btnSave.Top

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetTooltipText()
        Try
            ' Add tooltip text
            ttp.SetToolTip(btnAddSong, "Add song")
            ttp.SetToolTip(btnAddTrack, "Add track")
            ttp.SetToolTip(btnAddTrackText, "Add text")
            ttp.SetToolTip(btnAddTrackBonusText, "Add bonus text")
            ttp.SetToolTip(btnMoveTrackUp, "Move track up")
            ttp.SetToolTip(btnMoveTrackDown, "Move track down")
            ttp.SetToolTip(btnRemove, "Remove track")
            ttp.SetToolTip(btnAutoNumber, "Auto-number tracks")
            ttp.SetToolTip(btnImportLengthsFromCD, "Import track lengths from CD")
            ttp.SetToolTip(btnAddDisc, "Add disc")
            ttp.SetToolTip(btnRemoveDisc, "Remove disc")
            ttp.SetToolTip(btnSave, "Save disc")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only the selected tab. It reloads rsTemp for the whole album, so edits made in
    ''' other forms are picked up, then fills the grid, recomputes the total time and resets the
    ''' track buttons. Callers pass in RowIndex the row they want to keep: the old row count after
    ''' an add, or the selected index after an edit.
    ''' </summary>
    Sub PopulateTrackGrid(ByVal RowIndex As Integer)
        ' Populate track grid
        Try
            Dim Datagrid As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            SelectTrackDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)
            ' The tab Name is the disc ID as text and is converted implicitly to the Integer
            ' DiscId parameter.
            PopulateDataGrid(Datagrid, RowIndex, tabDiscs.SelectedTab.Name)
            CalculateTotalTime(tabDiscs.SelectedTab)
            EnableTrackButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid from rsTemp, which must already hold the album's tracks (see
    ''' SelectTrackDetailsForAlbum). The rows are limited to one disc and ordered by Sequence, with
    ''' MultiTrackSequence as a tie-breaker.
    ''' </summary>
    Sub PopulateDataGrid(ByVal Datagrid As DataGridView, ByVal RowIndex As Integer, ByVal DiscId As Integer)
        ' Filters recordset for disc and populates tracks for datagridview
        Try
            ' Stops EnableTrackButtons from acting on the selection events the refill raises while
            ' the grid is only partly populated.
            blnDataGridUpdate = True
            rsTemp.Filter = "FK_DiscID = " & DiscId
            rsTemp.Sort = "Sequence, MultiTrackSequence"
            GenericPopulateDatagrid(Datagrid, "dgvTracks", rsTemp, RowIndex, True, strArtists)
            ' rsTemp is shared with other methods, such as AddTab's RecordCount test. The filter
            ' is cleared so they see every track of the album again.
            rsTemp.Filter = FilterGroupEnum.adFilterNone
            blnDataGridUpdate = False
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Attached to each runtime name box in AddTab. The typed name is shown on the tab caption as
    ''' the user types, and the Save button is re-evaluated.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Update the tab text 
        Try
            ' Assumes the text box raising the event belongs to the selected tab, which holds
            ' whenever the user is typing in it.
            tabDiscs.SelectedTab.Text = sender.text
            EnableSaveButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnAddDiscArt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDiscArt.Click
        Try
            AddPicture()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the picture dialog at the selected disc's current picture, or in the directory chosen
    ''' by setDialogBoxDirectory. A picked file updates the two hashtables and the picture box.
    ''' Nothing is written to the disc record until Save.
    ''' </summary>
    Private Sub AddPicture()
        ' Calls function from modpicture in order to add a picture to the disc
        Try
            Dim strArray() As String
            Dim strFilename As String = ""
            ' The starting path is directory and filename joined together. This works because the
            ' stored directory keeps its trailing separator.
            setDialogBoxDirectory(dlgOpenPicture, Trim(pictureDirectories(CInt(tabDiscs.SelectedTab.Name))) & Trim(pictureFilenames(CInt(tabDiscs.SelectedTab.Name))), tabDiscs.SelectedTab.Controls("txtName" & tabDiscs.SelectedTab.Name).Text, clsSelectedAlbum.arrArtistID)
            If dlgOpenPicture.ShowDialog = DialogResult.OK Then
                ' Splitting on both '\' and the platform separator makes the last element the bare
                ' filename.
                strArray = dlgOpenPicture.FileName.Split("\"c, IO.Path.DirectorySeparatorChar)
                strFilename = strArray(UBound(strArray))
                ' Keeps the full path minus the filename, trailing separator included. For
                ' example, "C:\Pics\cover.jpg" (17 characters) minus "cover.jpg" (9) gives
                ' Mid(..., 1, 8) = "C:\Pics\".
                pictureDirectories(CInt(tabDiscs.SelectedTab.Name)) = Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strFilename))
                pictureFilenames(CInt(tabDiscs.SelectedTab.Name)) = strFilename
                LoadPicture()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub LoadPicture()
        ' Loads the picture in to the picturebox. First checks to see if there is a Disc picture. If not, it checks to see if the Tag of the picturebox IS Disc -
        ' if so, then it displays Album picture if there is one.
        Try
            ' A missing key returns Nothing, and Trim(Nothing) is an empty string. So a disc with
            ' no picture, or a tab not yet registered, falls through to the album branch.
            If Trim(pictureDirectories(CInt(tabDiscs.SelectedTab.Name))).Length > 0 And Trim(pictureFilenames(CInt(tabDiscs.SelectedTab.Name))).Length > 0 Then
                modPicture.LoadPicture(Me.pictureDirectories(CInt(tabDiscs.SelectedTab.Name)), Me.pictureFilenames(CInt(tabDiscs.SelectedTab.Name)), Me.pctAlbum, "Disc", False, False, False, False)
                Me.pctAlbum.Tag = "Disc"
            ElseIf Me.pctAlbum.Tag = "Disc" Then
                ' Clearing the image first does two things. It removes the previous disc's
                ' picture, and it lets the Is Nothing test below tell whether the thumbnail
                ' loaded.
                Me.pctAlbum.Image = Nothing
                modPicture.LoadPicture(clsSelectedAlbum.PictureThumbnailDirectory, clsSelectedAlbum.PictureThumbnailFileName, pctAlbum, "Album", False, False, False, False)
                ' Falls back to the full-size album picture when no thumbnail could be shown.
                If pctAlbum.Image Is Nothing Then
                    modPicture.LoadPicture(clsSelectedAlbum.PictureDirectory, clsSelectedAlbum.PictureFileName, pctAlbum, "Album", False, False, False, False)
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A left click opens the album picture details, but only for a saved album (ID &gt; 0). Any
    ''' other button shows the picture menu, but only when the selected disc has a stored picture
    ''' directory.
    ''' </summary>
    Private Sub pctAlbum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctAlbum.MouseClick
        Try
            Cursor = Cursors.WaitCursor
            ' The wait cursor is reset at the end. An exception skips that reset and goes straight
            ' to ErrorProcess.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If clsSelectedAlbum.ID > 0 Then
                    DisplayPictureWithDetails(clsSelectedAlbum.ID, "Album", -1) ' Launch window displaying picture and details relating to the picture in the database.
                End If
            Else
                ' Only display the context menu if there is a picture in the picturebox
                If Len(pictureDirectories(CInt(tabDiscs.SelectedTab.Name))) > 0 Then
                    PopulateContextMenu(Me.Name, "pctAlbum", "Picture", "", cmspctAlbumRightClick)
                    cmspctAlbumRightClick.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                End If
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Separators and other non-menu items are ignored. The only action handled is deleting the
    ''' disc picture.
    ''' </summary>
    Private Sub cmspctAlbumRightClick_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmspctAlbumRightClick.ItemClicked
        ' Select the action to be performed when a menu item is selected from the context menu.
        Try
            Dim obj As Object = e.ClickedItem
            If obj.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If
            ' The strip is closed before the work starts, so it does not stay open during a slow
            ' picture reload.
            sender.close()
            Cursor = Cursors.WaitCursor
            With e.ClickedItem
                Select Case .Name
                    Case "PictureDelete"
                        ' Sets both entries to empty strings instead of removing the keys. Save
                        ' then writes empty values, and LoadPicture falls back to the album
                        ' picture.
                        pictureDirectories(CInt(tabDiscs.SelectedTab.Name)) = ""
                        pictureFilenames(CInt(tabDiscs.SelectedTab.Name)) = ""
                        LoadPicture()
                End Select
            End With
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one tab per disc of the album in stored sequence order. If the album has no discs, it
    ''' creates the first disc at once.
    ''' </summary>
    Private Sub InitialTabControl()
        ' Create the tab control
        Try
            ' The filter and sort make the loop below add tabs in Sequence order. The tab Tags
            ' then follow the same order.
            rsDisc.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
            rsDisc.Sort = "Sequence"
            ' Must be loaded before any AddTab call, because AddTab checks rsTemp.RecordCount and
            ' fills each grid from rsTemp.
            SelectTrackDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)

            If rsDisc.RecordCount = 0 Then
                ' Calls the add-disc click handler directly to create and save "Disc 1" or "Side
                ' a" and its tab. The handler does not read sender or e.
                btnAddDisc_Click("", Nothing)
            Else
                Do While Not rsDisc.EOF
                    AddTab(rsDisc.Fields("ID").Value, rsDisc.Fields("Name").Value, rsDisc.Fields("Sequence").Value, rsDisc.Fields("BonusDisc").Value, rsDisc.Fields("PictureDirectory").Value, rsDisc.Fields("PictureFilename").Value)
                    rsDisc.MoveNext()
                Loop
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a tab page with its name box, bonus check box, labels and track grid, and wires
    ''' their events. It selects the page if it is the disc the form was opened for, fills its grid
    ''' and records the disc's picture paths.
    ''' </summary>
    Private Sub AddTab(ByVal DiscID As Integer, ByVal DiscName As String, ByVal DiscSequence As Integer, ByVal BonusDisc As Integer, ByVal pictureDirectory As String, ByVal pictureFileName As String)
        ' Add a tab based on the input into the function. Add tab - use name for disc ID and text for disc name - tag for sequence.
        Try
            Dim TB As New TabPage
            Dim dgvTracks As New DataGridView
            Dim txtName As New TextBox
            Dim chkBonus As New CheckBox
            Dim lblName As New Label
            Dim lblTotalTime As New Label
            FormatTabPage(TB)
            TB.Text = DiscName
            ' The disc ID goes into Name as text. Every control name below appends it, and every
            ' later lookup depends on that.
            TB.Name = DiscID
            TB.BorderStyle = BorderStyle.None
            ' btnAddDisc_Click reads the Tag of the last tab to choose the next sequence. Save
            ' ignores Tags and numbers discs by position instead.
            TB.Tag = DiscSequence
            dgvTracks.Name = "dgvTracks" & TB.Name
            dgvTracks.TabStop = False
            txtName.Name = "txtName" & TB.Name
            txtName.Top = dgvTracks.Top + dgvTracks.Height + 7
            txtName.Text = DiscName
            txtName.TabIndex = 1
            chkBonus.Text = "Bonus Disc"
            chkBonus.Name = "chkBonus" & TB.Name
            ' The Integer flag is converted to Boolean, so any nonzero value ticks the box.
            chkBonus.Checked = BonusDisc
            chkBonus.TabIndex = 2
            lblName.Name = "lblName"
            lblName.Text = "Name"
            lblTotalTime.Name = "lblTotalTime"
            lblTotalTime.Text = "Total Time"
            TB.Controls.Add(txtName)
            TB.Controls.Add(chkBonus)
            TB.Controls.Add(lblName)
            TB.Controls.Add(dgvTracks)
            TB.Controls.Add(lblTotalTime)
            ' The page is added to tabDiscs before the sizing below, because the grid's height and
            ' width are derived from TB's size.
            tabDiscs.Controls.Add(TB)
            ' Update positions and widths of controls. Move order of tracks buttons
            With lblName
                .Top = 15
                .Left = 7
                .Width = 41
                .Height = 21
                .TextAlign = ContentAlignment.MiddleRight
            End With
            With txtName
                .Top = 15
                .Left = lblName.Left + lblName.Width + 7
                .Width = 290
                .Height = 21
                .MaxLength = 100
            End With
            ' The controls are created at runtime, so their events are wired with AddHandler
            ' instead of a Handles clause.
            AddHandler txtName.TextChanged, AddressOf txtName_TextChanged
            ' The name box and bonus check box share dgv_KeyDown. Ctrl+Up and Ctrl+Down then move
            ' tracks from anywhere on the page.
            AddHandler txtName.KeyDown, AddressOf dgv_KeyDown
            AddHandler chkBonus.KeyDown, AddressOf dgv_KeyDown
            AddHandler dgvTracks.MouseClick, AddressOf dgvTracks_MouseClick
            AddHandler dgvTracks.ColumnWidthChanged, AddressOf dgvTracks_ColumnWidthChanged
            AddHandler dgvTracks.ColumnDisplayIndexChanged, AddressOf dgvTracks_ColumnDisplayIndexChanged
            AddHandler dgvTracks.ColumnHeaderMouseClick, AddressOf dgvtracks_ColumnHeaderMouseClick
            AddHandler dgvTracks.CellDoubleClick, AddressOf dgvTracks_CellDoubleClick
            AddHandler dgvTracks.CellEnter, AddressOf dgvTracks_CellEnter
            AddHandler dgvTracks.KeyDown, AddressOf dgvTracks_KeyDown
            AddHandler dgvTracks.RowPrePaint, AddressOf dgvTracks_RowPrePaint
            AddHandler dgvTracks.CellMouseDown, AddressOf dgvTracks_CellMouseDown
            With chkBonus
                .Top = 15
                .Left = txtName.Left + txtName.Width + 7
                .CheckAlign = ContentAlignment.MiddleRight
                .Width = 82
            End With
            With lblTotalTime
                .Top = 15
                .Left = chkBonus.Left + chkBonus.Width + 7
                .Width = 164
                .Height = 21
                .TextAlign = ContentAlignment.MiddleRight
            End With
            With dgvTracks
                .Top = lblName.Top + lblName.Height + 7
                .Left = 7
                .Height = TB.Height - lblName.Top - lblName.Height - 14
                .Width = TB.Width - 14
            End With
            ' Only the first grid is given cmsMaintainDisc, and the menu is emptied first with
            ' blnDataGridUpdate set around the clear. Its clicks are later applied to every grid
            ' by cmsMaintainDisc_ItemClicked.
            If Me.tabDiscs.TabCount = 1 Then
                blnDataGridUpdate = True
                cmsMaintainDisc.Items.Clear()
                blnDataGridUpdate = False
                GenericFormatDatagrid(dgvTracks, "dgvTracks", cmsMaintainDisc, False, True, True, False, True, True, True)
                ' Ensure focus remains on the datagrid
                dgvTracks.Focus()
            Else
                GenericFormatDatagrid(dgvTracks, "dgvTracks", Nothing, False, True, True, False, True, True, True)
            End If
            ' Selects the page of the disc the form was opened for. Other pages do not change the
            ' selection.
            If clsSelectedDisc.ID = DiscID Then Me.tabDiscs.SelectedTab = TB
            ' rsTemp holds the whole album's tracks, so this tests whether the album has any
            ' track, not this disc. PopulateDataGrid then narrows the rows to DiscID.
            If rsTemp.RecordCount > 0 Then
                PopulateDataGrid(dgvTracks, 0, DiscID)
                dgvTracks.Focus()
            Else
                txtName.Focus()
                txtName.SelectionStart = Len(txtName.Text)
            End If
            CalculateTotalTime(TB)
            ' Hashtable.Add throws on a duplicate key. Each disc ID must therefore reach AddTab
            ' only once per form, or the exception lands in ErrorProcess before the directory is
            ' stored.
            pictureFilenames.Add(DiscID, pictureFileName)
            pictureDirectories.Add(DiscID, pictureDirectory)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Disables Remove Disc when only one tab is left, so an album keeps at least one disc on this
    ''' form.
    ''' </summary>
    Private Sub EnableTabButtons()
        ' enables tab buttons
        Try
            If tabDiscs.TabCount = 1 Then
                btnRemoveDisc.Enabled = False
            Else
                btnRemoveDisc.Enabled = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changing tabs also changes the global selected disc. MoveTrackUp, MoveTrackDown and
    ''' btnAutoNumber filter rsTrack by clsSelectedDisc.ID, so it must match the visible tab.
    ''' </summary>
    Private Sub tabDiscs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabDiscs.SelectedIndexChanged
        Try
            clsSelectedDisc.ID = Me.tabDiscs.TabPages.Item(Me.tabDiscs.SelectedIndex).Name
            LoadPicture()
            EnableTrackButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub CalculateTotalTime(ByVal Tb As TabPage)
        Dim dblTotalMins As Double = 0, dblTotalSecs As Double = 0, dblTotalLength As Double = 0
        Dim dblLengthMins As Double = 0, dblLengthSecs As Double = 0
        Dim i As Short = 0
        Try
            Dim dg As DataGridView = DirectCast(Tb.Controls("dgvTracks" & Tb.Name), DataGridView)
            Dim lbl As Label = DirectCast(Tb.Controls("lblTotalTime"), Label)
            Dim strInput As String
            ' Lengths are "m:ss" text. Removing the colon turns them into numbers of the form
            ' mmss. Seconds are summed through Mod 100 and minutes through integer division by
            ' 100.
            For i = 0 To dg.RowCount - 1
                strInput = Replace(dg.Rows.Item(i).Cells("FormattedLength").Value, ":", "")
                dblTotalSecs = dblTotalSecs + (CDbl(strInput) Mod 100)
                dblTotalMins = dblTotalMins + (strInput \ 100)
            Next i
            ' Carries whole minutes out of the seconds total. For "3:45" and "4:30": seconds 45 +
            ' 30 = 75 and minutes 3 + 4 = 7. That gives one carried minute and 15 seconds, so the
            ' total is (7 + 1) * 100 + 15 = 815, which formats as "8:15".
            dblLengthMins = dblTotalSecs \ 60
            dblLengthSecs = dblTotalSecs - (dblLengthMins * 60)
            dblTotalLength = ((dblTotalMins + dblLengthMins) * 100) + dblLengthSecs
            ' The label is hidden when the disc has no tracks or every length is zero.
            If dblTotalLength = 0 Then
                lbl.Visible = False
            Else
                lbl.Visible = True
                lbl.Text = "Total Time " & Format(dblTotalLength, "###0:00")
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works out a default name and the next sequence, saves a new disc record at once, then adds
    ''' and selects its tab.
    ''' </summary>
    Private Sub btnAddDisc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDisc.Click
        ' Add tabbed datagrids. Find last disc sequence and add 1.
        Try
            Cursor = Cursors.WaitCursor
            Dim i As Integer = 0
            Dim DiscName As String = ""
            ' The album's media record decides the word "Side" or "Disc", and whether letters or
            ' numbers follow it.
            rsMedia.Filter = "id = " & clsSelectedAlbum.FK_MediaID
            If rsMedia.Fields("Side").Value = True Then
                DiscName = "Side "
            Else
                DiscName = "Disc "
            End If
            If rsMedia.Fields("Alpha").Value = True Then
                ' With two tabs this picks "c". From the 27th tab onward, Mid returns an empty
                ' string, so the name is just the prefix.
                DiscName = DiscName & Mid("abcdefghijklmnopqrstuvwxyz", tabDiscs.TabCount + 1, 1)
            Else
                ' + binds tighter than &, so with two tabs the name becomes "Disc 3".
                DiscName = DiscName & tabDiscs.TabCount + 1
            End If
            ' Calculates the sequence of the disc based on the sequence of the last disc added or zero if it is the first disc.
            ' If the disc is not the first, add 1 to get sequence
            If tabDiscs.TabCount = 0 Then
                i = 0
            Else
                ' Tag is an Object and is converted implicitly. The result is one more than the
                ' last tab's sequence, whatever position that tab has been dragged to.
                i = tabDiscs.TabPages(tabDiscs.TabCount - 1).Tag + 1
            End If
            Dim cdisc As New clsDisc
            cdisc.ID = 0
            cdisc.FK_AlbumID = clsSelectedAlbum.ID
            cdisc.Name = DiscName
            cdisc.BonusDisc = False
            cdisc.Sequence = i
            ' The record is written with ID 0, before any Save click.
            MaintainDiscRecord(cdisc)
            ' The tab is named from clsSelectedDisc.ID as it stands after MaintainDiscRecord
            ' returns, not from cdisc.ID. The line after also selects the last tab explicitly.
            AddTab(clsSelectedDisc.ID, DiscName, i, 0, "", "")
            Me.tabDiscs.SelectedTab = tabDiscs.TabPages(tabDiscs.TabCount - 1)
            EnableTabButtons()
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected disc at once, not at Save. It asks for confirmation only when the disc
    ''' still has tracks, then selects a neighbouring tab.
    ''' </summary>
    Private Sub btnRemoveDisc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveDisc.Click
        ' Remove tabbed datagrids. 
        Try
            Cursor = Cursors.WaitCursor
            Dim Sequence As Integer = 0
            Dim dgvCurrent As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            Dim strMessage As String = ""
            ' Holds the selected tab's index, not the disc's stored sequence.
            Sequence = tabDiscs.SelectedIndex
            ' Check if datagrid has any tracks - if so ask before deleting the disc. If not, it is deleted.
            If dgvCurrent.RowCount > 0 Then
                ' Check disc name for deletion
                rsDisc.Filter = "ID = " & tabDiscs.SelectedTab.Name
                strMessage = DisplayMessagebox("Delete Disc", "Are you sure you wish to delete" & vbCrLf & vbCrLf & rsDisc.Fields("Name").Value, vbYesNo)
                rsAlbum.Filter = FilterGroupEnum.adFilterNone
            Else
                strMessage = vbYes
            End If
            ' An empty disc skips the question and is treated as a Yes.
            If strMessage = vbYes Then
                ' Disposing the page also removes it from tabDiscs, so TabCount drops by one.
                DeleteData(tabDiscs.SelectedTab.Name, "", "Disc")
                tabDiscs.SelectedTab.Dispose()
                If tabDiscs.TabCount > 0 Then
                    ' Keeps the selection near the removed tab. If the first tab went, the new
                    ' first tab is selected; otherwise the previous one is. For example, removing
                    ' index 2 of four tabs selects index 1.
                    If Sequence = 0 Then
                        tabDiscs.SelectedTab = tabDiscs.TabPages(Sequence)
                    Else
                        tabDiscs.SelectedTab = tabDiscs.TabPages(Sequence - 1)
                    End If
                End If
                EnableTabButtons()
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A right click on a cell shows the track menu and selects the row under the pointer. A left
    ''' click on a cell or header of one of the twelve flag columns passes the click to
    ''' MaintainTrackCheckboxState.
    ''' </summary>
    Private Sub dgvTracks_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim blnIsColumn As Boolean = False
        Try
            Dim ColumnIndex As Integer
            Dim RowIndex As Integer
            Dim dg As DataGridView = DirectCast(sender, DataGridView)
            Dim hti As DataGridView.HitTestInfo = dg.HitTest(e.X, e.Y)
            ReselectDataGridRow(sender)
            ' The menu appears at the screen cursor position, and the clicked row is selected
            ' afterwards, so menu actions use that row.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If hti.Type = DataGridViewHitTestType.Cell Then
                    PopulateContextMenu(Me.Name, "dgvTracks", "Track", "", cmsDgvTracks)
                    cmsDgvTracks.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    sender.Rows(hti.RowIndex).Selected = True
                    blnAllowMaintain = False
                End If
            ElseIf sender.rowcount > 0 Then
                ' The grid must have rows, checked just above, because the row index comes from
                ' CurrentCell.
                If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.ColumnHeader Then
                    ColumnIndex = 0
                    ColumnIndex = hti.ColumnIndex
                    RowIndex = 0
                    ' Taken from CurrentCell rather than the hit test, because a header click
                    ' reports row -1.
                    RowIndex = sender.CurrentCell.RowIndex
                    Select Case sender.columns(ColumnIndex).name
                        ' These names must match the Select Case lists in
                        ' MaintainTrackCheckboxState and ChangeTrackCheckBoxState, or a flag
                        ' column will not toggle.
                        Case "BonusTrack", "Hidden", "Instrumental", "Live", "Mono", "Extended", "Remastered", "Remix", "Single", "Acoustic", "Demo", "Video"
                            blnIsColumn = True
                        Case Else
                            blnIsColumn = False
                    End Select
                    ' Needed so that you cannot maintain track if only the rowheader is clicked.
                    blnAllowMaintain = True
                    ' Must still be able to select maintain track if clicked on checkboxcolumn
                    If blnIsColumn Then
                        ' A click on a cell changes one track. A click on the column header
                        ' changes every track on the disc.
                        Me.Cursor = Cursors.WaitCursor
                        If hti.Type = DataGridViewHitTestType.Cell Then
                            MaintainTrackCheckboxState(sender, ColumnIndex, RowIndex, False)
                        Else
                            MaintainTrackCheckboxState(sender, ColumnIndex, RowIndex, True)
                        End If
                        Me.Cursor = Cursors.Default
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking opens the track editor only when the last mouse handling allowed it, so a
    ''' header or right click does not open it.
    ''' </summary>
    Private Sub dgvTracks_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            ReselectDataGridRow(sender)
            ' The grid is refilled afterwards inside MaintainTrack.
            If blnAllowMaintain Then MaintainTrack()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Ctrl is held. Flag cells show "a" when set and an empty string when
    ''' clear. The record is saved through ChangeTrackCheckBoxState, which flips the value loaded
    ''' into SelectedTrack.
    ''' </summary>
    Private Sub MaintainTrackCheckboxState(ByVal Datagrid As DataGridView, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer, ByVal AllTracks As Boolean)
        ' Change the state of the checkbox column for the current track
        Dim dgvRow As DataGridViewRow
        Dim blnTrackState As Boolean
        Try
            ' If Ctrl key down change state for all rows
            If My.Computer.Keyboard.CtrlKeyDown Then
                ' A header click sets the same value on every row, and the first row decides the
                ' direction.
                If AllTracks Then
                    ' If all are checked and ctrl is pressed, they will all be unchecked
                    If Datagrid.Rows.Item(0).Cells(ColumnIndex).Value = "a" Then blnTrackState = 1 Else blnTrackState = 0
                    ' The first row's cell decides the state. If it shows "a", each flag is forced
                    ' True and then flipped to False by ChangeTrackCheckBoxState, so every track
                    ' is cleared and its cell emptied. Otherwise every track ends up set and shows
                    ' "a".
                    For Each dgvRow In Datagrid.Rows
                        PopulateTrackVariables(dgvRow.Cells("Id").Value)
                        Select Case Datagrid.Columns(ColumnIndex).Name
                            Case "BonusTrack"
                                SelectedTrack.BonusTrack = blnTrackState
                            Case "Hidden"
                                SelectedTrack.Hidden = blnTrackState
                            Case "Instrumental"
                                SelectedTrack.Instrumental = blnTrackState
                            Case "Live"
                                SelectedTrack.Live = blnTrackState
                            Case "Mono"
                                SelectedTrack.Mono = blnTrackState
                            Case "Extended"
                                SelectedTrack.Extended = blnTrackState
                            Case "Remastered"
                                SelectedTrack.Remastered = blnTrackState
                            Case "Remix"
                                SelectedTrack.Remix = blnTrackState
                            Case "Single"
                                SelectedTrack.SingleTrack = blnTrackState
                            Case "Acoustic"
                                SelectedTrack.Acoustic = blnTrackState
                            Case "Demo"
                                SelectedTrack.Demo = blnTrackState
                            Case "Video"
                                SelectedTrack.Video = blnTrackState
                        End Select
                        ' Saves the flipped flag for this row's track.
                        ChangeTrackCheckBoxState(Datagrid, ColumnIndex, dgvRow.Index)
                        If blnTrackState Then
                            Datagrid.Rows.Item(dgvRow.Index).Cells(ColumnIndex).Value = ""
                        Else
                            Datagrid.Rows.Item(dgvRow.Index).Cells(ColumnIndex).Value = "a"
                        End If
                    Next
                Else
                    ' A single cell is toggled in the record and its shown text is swapped between
                    ' "" and "a", without refilling the grid.
                    PopulateTrackVariables(Datagrid.Rows(RowIndex).Cells("ID").Value)
                    ChangeTrackCheckBoxState(Datagrid, ColumnIndex, RowIndex)
                    If Datagrid.Rows.Item(RowIndex).Cells(ColumnIndex).Value = "" Then
                        Datagrid.Rows.Item(RowIndex).Cells(ColumnIndex).Value = "a"
                    Else
                        Datagrid.Rows.Item(RowIndex).Cells(ColumnIndex).Value = ""
                    End If
                End If
                ' SelectedTrack is reset after the writes, and rsTemp is reloaded so later grid
                ' fills show the new flags.
                ResetTrackVariables()
                ' Refresh recordset
                SelectTrackDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the SelectedTrack property that matches the column name, then saves it. The "Single"
    ''' column maps to SingleTrack. An unmatched name flips nothing, but MaintainTrackRecord is
    ''' still called.
    ''' </summary>
    Private Sub ChangeTrackCheckBoxState(ByVal Datagrid As DataGridView, ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        Try
            Select Case Datagrid.Columns(ColumnIndex).Name
                Case "BonusTrack"
                    SelectedTrack.BonusTrack = Not (SelectedTrack.BonusTrack)
                Case "Hidden"
                    SelectedTrack.Hidden = Not (SelectedTrack.Hidden)
                Case "Instrumental"
                    SelectedTrack.Instrumental = Not (SelectedTrack.Instrumental)
                Case "Live"
                    SelectedTrack.Live = Not (SelectedTrack.Live)
                Case "Mono"
                    SelectedTrack.Mono = Not (SelectedTrack.Mono)
                Case "Extended"
                    SelectedTrack.Extended = Not (SelectedTrack.Extended)
                Case "Remastered"
                    SelectedTrack.Remastered = Not (SelectedTrack.Remastered)
                Case "Remix"
                    SelectedTrack.Remix = Not (SelectedTrack.Remix)
                Case "Single"
                    SelectedTrack.SingleTrack = Not (SelectedTrack.SingleTrack)
                Case "Acoustic"
                    SelectedTrack.Acoustic = Not (SelectedTrack.Acoustic)
                Case "Demo"
                    SelectedTrack.Demo = Not (SelectedTrack.Demo)
                Case "Video"
                    SelectedTrack.Video = Not (SelectedTrack.Video)
            End Select
            MaintainTrackRecord(Nothing, Nothing, Nothing, Nothing, Nothing, True)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any header click blocks the double-click editor. A right click on a header shows the column
    ''' menu shared by all grids.
    ''' </summary>
    Private Sub dgvtracks_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            blnAllowMaintain = False
            If e.Button = Windows.Forms.MouseButtons.Right Then
                cmsMaintainDisc.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the resized column's width to the same column index in every tab's grid, the sender
    ''' included, and passes each grid to ChangeColumnWidth.
    ''' </summary>
    Private Sub dgvTracks_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Loops through all tabs changing widths of columns in the datagrids to match those of sender.
        Try
            ' Also skipped while blnDataGridFormatting is set, so width changes made while grids
            ' are formatted are not copied across.
            If blnInitialLoad Or blnDataGridFormatting Then Exit Sub
            For Each tb As TabPage In tabDiscs.TabPages
                Dim dgvTracks As DataGridView = DirectCast(tb.Controls("dgvTracks" & tb.Name), DataGridView)
                dgvTracks.Columns(e.Column.Index).Width = sender.Columns(e.Column.Index).width
                ChangeColumnWidth(dgvTracks, "dgvTracks", e.Column.Name)
            Next
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the moved column's display position to every tab's grid and passes each one to
    ''' ChangeColumnOrder.
    ''' </summary>
    Private Sub dgvTracks_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Loops through all tabs changing the display order of columns in the datagrids to match those of sender.
        Try
            If blnInitialLoad Or blnDataGridFormatting Or Not blnProcessDisplayIndexChanged Then Exit Sub
            ' Cleared before the loop, so the display index changes made on other grids do not
            ' start this loop again.
            blnProcessDisplayIndexChanged = False
            For Each tb As TabPage In tabDiscs.TabPages
                Dim dgvTracks As DataGridView = DirectCast(tb.Controls("dgvTracks" & tb.Name), DataGridView)
                dgvTracks.Columns(e.Column.Index).DisplayIndex = sender.Columns(e.Column.Index).DisplayIndex
                ChangeColumnOrder(dgvTracks, "dgvTracks")
            Next
            blnProcessDisplayIndexChanged = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvTracks_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Enables the track buttons for the currently entered cell.
        Try
            EnableTrackButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Records the selected row index in intCtrlSelectedRow on mouse down, before the click changes
    ''' the selection.
    ''' </summary>
    Private Sub dgvTracks_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Grab the index of the selected row
        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down are handled by FormKeyControls. Enter opens the track editor for the
    ''' selected row.
    ''' </summary>
    Private Sub dgvTracks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            FormKeyControls(e)
            If sender.rowcount > 0 Then
                If e.KeyCode = Keys.Enter Then
                    Dim intContinue As Integer = 0
                    MaintainTrack()
                    ' Stops the grid's own Enter handling, which would otherwise move the
                    ' selection down a row.
                    e.SuppressKeyPress = True
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub dgvTracks_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        Try
            PaintRowWithoutFocusRectangle(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the buttons, the tab control and each page's name box and bonus box, so the
    ''' Ctrl+arrow track moves work whichever of them has focus.
    ''' </summary>
    Private Sub dgv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMoveTrackDown.KeyDown, btnMoveTrackUp.KeyDown, btnAddTrack.KeyDown, btnAddTrackText.KeyDown, btnAddTrackBonusText.KeyDown, btnAddSong.KeyDown, btnImportLengthsFromCD.KeyDown, btnAutoNumber.KeyDown, btnAddDisc.KeyDown, btnRemoveDisc.KeyDown, btnSave.KeyDown, btnCancel.KeyDown, btnRemove.KeyDown, tabDiscs.KeyDown
        ' Need to capture up and down keystrokes in order to move rows
        Try
            FormKeyControls(e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a column-menu choice to every tab's grid so they stay alike. Only the first call
    ''' passes blnMenuClick as True.
    ''' </summary>
    Private Sub cmsMaintainDisc_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsMaintainDisc.ItemClicked
        Try
            Dim blnMenuClick As Boolean
            Dim obj As Object = e.ClickedItem
            If obj.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            blnMenuClick = True
            For Each TB As TabPage In tabDiscs.TabPages
                Dim dgvCurrent As DataGridView = DirectCast(TB.Controls("dgvTracks" & TB.Name), DataGridView)
                GenericContextMenuClick(dgvCurrent, "dgvTracks", blnMenuClick, sender, e)
                blnMenuClick = False
            Next
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each track action works on the first selected row of the selected tab's grid.
    ''' </summary>
    Private Sub cmsDgvTracks_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvTracks.ItemClicked
        Try
            Dim obj As Object = e.ClickedItem
            If obj.GetType.Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If
            ' The strip is closed before the action runs, since several actions open other
            ' windows.
            sender.close()
            Cursor = Cursors.WaitCursor
            With e.ClickedItem
                Select Case .Name
                    Case "MusicPlayFile"
                        Dim dgv As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
                        ' Play music file associated with track
                        PlayMusic(0, 0, 0, 0, dgv.SelectedRows.Item(0).Cells("ID").Value, True)
                    Case "MusicStop"
                        StopMusic()
                    Case "MusicImportFile"
                        ' Import music for selected track
                        Dim dgv As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
                        ImportMusicFile((dgv.SelectedRows.Item(0).Cells("ID").Value))
                    Case "LyricsImport"
                        ' Try to get lyrics for song. Check for connection to internet.
                        If Not IsConnectedToInternet(True) Then
                            ' Exit Sub skips the cursor reset at the end, so the cursor is reset
                            ' here first.
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                        Dim dgv As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
                        rsTrack.Filter = "ID = " & dgv.SelectedRows.Item(0).Cells("ID").Value
                        ' Runs only for a track linked to a song (FK_SongID > 0); text entries are
                        ' skipped. The filter is cleared afterwards so rsTrack is left unfiltered.
                        If rsTrack.Fields("FK_SongID").Value > 0 Then GetLyricsArtistUnknown(rsTrack.Fields("Fk_SongID").Value, True, False, True)
                        rsTrack.Filter = FilterGroupEnum.adFilterNone
                    Case "SongMaintain"
                        ' Maintain song on track 
                        Dim dgv As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
                        Dim Index As Integer = 0
                        rsTrack.Filter = "ID = " & dgv.SelectedRows.Item(0).Cells("ID").Value
                        If rsTrack.Fields("FK_SongID").Value > 0 Then MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                        rsTrack.Filter = FilterGroupEnum.adFilterNone
                        ' Rows.Item(n).Index is n, so the grid is refilled keeping the selected
                        ' row index after the song editor closes.
                        If dgv.RowCount > 0 Then PopulateTrackGrid(dgv.Rows.Item(dgv.SelectedRows.Item(0).Index).Index)
                    Case "LyricsMaintain"
                        'Maintain lyrics for song 
                        Dim dgv As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
                        rsTrack.Filter = "ID = " & dgv.SelectedRows.Item(0).Cells("ID").Value
                        If rsTrack.Fields("FK_SongID").Value > 0 Then MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                        rsTrack.Filter = FilterGroupEnum.adFilterNone
                        If dgv.RowCount > 0 Then PopulateTrackGrid(dgv.Rows.Item(dgv.SelectedRows.Item(0).Index).Index)
                    Case "TrackMaintain"
                        ' Maintain track. 
                        MaintainTrack()
                    Case "TrackDelete"
                        ' Remove track. 
                        DeleteSelectedTrack()
                End Select
            End With
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the selected tab's name is checked. A blank name on another tab does not disable Save.
    ''' </summary>
    Private Sub EnableSaveButtons()
        ' Enable/disable the save disc button based on whether textbox is empty or not.
        Try
            Dim TB As TextBox = DirectCast(tabDiscs.SelectedTab.Controls("txtName" & tabDiscs.SelectedTab.Name), TextBox)
            If Len(Trim(TB.Text)) > 0 Then
                btnSave.Enabled = True
            Else
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Without rows, every track action except adding is disabled. With rows, Up is off on the
    ''' first row and Down on the last.
    ''' </summary>
    Private Sub EnableTrackButtons()
        ' Enable or disable the track buttons as appropriate.    
        Try
            ' Exits during a grid refill so buttons are not set from a half-populated grid.
            ' PopulateTrackGrid calls this again once the fill is done.
            If blnDataGridUpdate Then Exit Sub
            Dim dg As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' The following code checks which track is selected and enables or disables the move up/down buttons
            If dg.RowCount = 0 Then
                btnRemove.Enabled = False
                btnMoveTrackUp.Enabled = False
                btnMoveTrackDown.Enabled = False
                btnAutoNumber.Enabled = False
                btnImportLengthsFromCD.Enabled = False
            Else
                btnRemove.Enabled = True
                btnAutoNumber.Enabled = True
                btnImportLengthsFromCD.Enabled = True
                If dg.SelectedRows.Count > 0 Then
                    ' For example, with five rows and row 4 selected, Down is disabled and Up is
                    ' enabled.
                    If dg.SelectedRows.Item(0).Index = dg.RowCount - 1 Then btnMoveTrackDown.Enabled = False Else btnMoveTrackDown.Enabled = True
                    If dg.SelectedRows.Item(0).Index = 0 Then btnMoveTrackUp.Enabled = False Else btnMoveTrackUp.Enabled = True
                Else
                    ' Rows but no selection. Import Lengths stays enabled, as set above.
                    btnRemove.Enabled = False
                    btnMoveTrackUp.Enabled = False
                    btnMoveTrackDown.Enabled = False
                    btnAutoNumber.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the selected tab as the drag source on a left press. A plain click is harmless,
    ''' because MouseUp clears the mark.
    ''' </summary>
    Private Sub tabDiscs_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabDiscs.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso Not sender.SelectedTab Is Nothing AndAlso Not sender.GetTabRect(sender.SelectedIndex).IsEmpty Then
                ' Set flag to do drag & drop. User may just have clicked on the tab.
                tbPage = sender.SelectedTab
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tabDiscs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabDiscs.MouseMove
        ' Change mouse cursor and setup drag and drop during move.
        Dim TargetTabPage As TabPage
        Dim TargetTabPageRect As Rectangle
        Try
            ' Only while the left button is held after a press on a tab. The cursor points to the
            ' side the tab would move to.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso Not tbPage Is Nothing Then
                TargetTabPage = GetTabPageFromXY(sender, e.X, e.Y)
                If Not TargetTabPage Is Nothing Then
                    TargetTabPageRect = sender.GetTabRect(sender.TabPages.IndexOf(TargetTabPage))

                    If sender.TabPages.IndexOf(TargetTabPage) < sender.TabPages.IndexOf(tbPage) Then
                        Cursor = Cursors.PanWest
                    ElseIf sender.TabPages.IndexOf(TargetTabPage) > sender.TabPages.IndexOf(tbPage) Then
                        Cursor = Cursors.PanEast
                    Else
                        Cursor = Cursors.Default
                    End If
                Else
                    ' The pointer is outside every tab header, so a drop there does nothing.
                    Cursor = Cursors.No
                End If
            Else
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dropping the dragged tab on another tab header moves it to that position. Tags are left
    ''' alone, and the new order is kept by btnSave_Click, which numbers discs by position.
    ''' </summary>
    Private Sub tabDiscs_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabDiscs.MouseUp
        ' Swap tabpages if mouse dropped on a different tabpage.
        Dim DestinationTab As TabPage
        Dim dgvDestinationTabRect As Rectangle
        Try
            If e.Button = MouseButtons.Left AndAlso Not tbPage Is Nothing Then
                DestinationTab = GetTabPageFromXY(sender, e.X, e.Y)
                ' Dropping on its own header, or away from the headers, leaves the order
                ' unchanged.
                If Not DestinationTab Is Nothing AndAlso Not DestinationTab.Equals(tbPage) Then
                    dgvDestinationTabRect = sender.GetTabRect(sender.TabPages.IndexOf(DestinationTab))
                    If sender.TabPages.IndexOf(DestinationTab) < sender.TabPages.IndexOf(tbPage) Then
                        ' Moving left, the target's index is unchanged by the removal, so the
                        ' source lands just before it. For example, A B C D with D dropped on B
                        ' becomes A D B C.
                        sender.TabPages.Remove(tbPage)
                        sender.TabPages.Insert(sender.TabPages.IndexOf(DestinationTab), tbPage)
                        sender.SelectedTab = tbPage
                    ElseIf sender.TabPages.IndexOf(DestinationTab) > sender.TabPages.IndexOf(tbPage) Then
                        ' Moving right, removing the source shifts the target left by one, so
                        ' inserting at its index + 1 puts the source just after it. For example, A
                        ' B C D with A dropped on C becomes B C A D.
                        sender.TabPages.Remove(tbPage)
                        sender.TabPages.Insert(sender.TabPages.IndexOf(DestinationTab) + 1, tbPage)
                        sender.SelectedTab = tbPage
                    End If
                End If
            End If
            ' Cleared on every release, so a later mouse move without a fresh press on a tab does
            ' not drag.
            tbPage = Nothing
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tests each tab header rectangle in order and returns the first that holds the point, or
    ''' Nothing when none does.
    ''' </summary>
    Private Function GetTabPageFromXY(ByVal tabCtl As TabControl, ByVal x As Integer, ByVal y As Integer) As TabPage
        ' Gets the tab page that is held at the given coordinates
        Dim i As Integer
        For i = 0 To tabCtl.TabPages.Count - 1
            If tabCtl.GetTabRect(i).Contains(x, y) Then Return tabCtl.TabPages(i)
        Next

        Return Nothing
    End Function

    Private Sub btnAddSong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSong.Click
        ' Add a song and a track
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dg As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' The flag is set only around AddSong and cleared afterwards, even when no track was
            ' added.
            blnAddTrackForSongProcess = True
            AddSong()
            If blnTrackAdded Then
                ' Passes the old row count, which is the index of the newly added last row. With
                ' five rows, 5 is passed, the index of the sixth row.
                PopulateTrackGrid(dg.Rows.Count)
                blnTrackAdded = False
            End If
            blnAddTrackForSongProcess = False
            ResetTrackVariables()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnAddTrack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTrack.Click
        Try
            Dim dg As DataGridView
            Me.Cursor = Cursors.WaitCursor
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' The track button passes True; the text button passes False. The grid is refilled
            ' only when blnTrackAdded was set, and the flag is then cleared for the next add.
            AddTrack(True)
            If blnTrackAdded Then
                PopulateTrackGrid(dg.Rows.Count)
                blnTrackAdded = False
            End If
            ResetTrackVariables()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnAddTrackText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTrackText.Click
        Try
            Dim dg As DataGridView
            Me.Cursor = Cursors.WaitCursor
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' Same flow as adding a track, but with False.
            AddTrack(False)
            If blnTrackAdded Then
                PopulateTrackGrid(dg.Rows.Count)
                blnTrackAdded = False
            End If
            ResetTrackVariables()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds through AddBonusTextTrack and resets the track variables. No PopulateTrackGrid call
    ''' follows here.
    ''' </summary>
    Private Sub btnAddTrackBonusText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTrackBonusText.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dg As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            AddBonusTextTrack()
            ResetTrackVariables()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveTrackUp.Click
        ' Move the selected row up by one row. Swap the sequence number with the one in the row above.
        Try
            MoveTrackUp()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the stored Sequence of the selected entry with the entry above, then moves the grid
    ''' row without a refill. The caller must ensure a row is selected and that it is not the first;
    ''' the Up button and the Ctrl+Up key both check btnMoveTrackUp.Enabled.
    ''' </summary>
    Private Sub MoveTrackUp()
        ' Move the selected row up by one row. Swap the sequence number with the one in the row above.
        Dim dg As DataGridView
        Dim CurrentSequence As Integer = 0
        Dim NextSequence As Integer = 0
        Dim offset As Integer = -1
        Try
            Me.Cursor = Cursors.WaitCursor
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' Get sequence number of selected row
            rsTrack.Filter = "Id = " & dg.Rows.Item(dg.SelectedRows.Item(0).Index).Cells("ID").Value
            CurrentSequence = rsTrack.Fields("Sequence").Value
            ' Also filtered by disc, because the same sequence numbers exist on the album's other
            ' discs.
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = " & CurrentSequence
            ' The selected group is parked at -9999 first. Otherwise the next filter would catch
            ' both groups once one had taken the other's number. For example, with 4 selected and
            ' 3 above: 4 becomes -9999, 3 becomes 4, then -9999 becomes 3.
            Do While Not rsTrack.EOF
                ' Change sequence temporarily
                rsTrack.Fields("Sequence").Value = -9999
                rsTrack.MoveNext()
            Loop
            ' Get Sequence number of row to be swapped with
            rsTrack.Filter = "Id = " & dg.Rows.Item(dg.SelectedRows.Item(0).Index + offset).Cells("ID").Value
            NextSequence = rsTrack.Fields("Sequence").Value
            ' The neighbour group takes the selected group's old number.
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = " & NextSequence
            Do While Not rsTrack.EOF
                ' Change sequence 
                rsTrack.Fields("Sequence").Value = CurrentSequence
                rsTrack.MoveNext()
            Loop
            ' Only the parked rows hold -9999, so they are the ones given the neighbour's old
            ' number.
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = -9999"
            Do While Not rsTrack.EOF
                ' Change sequence for track previously moved
                rsTrack.Fields("Sequence").Value = NextSequence
                rsTrack.MoveNext()
            Loop
            rsTrack.Filter = FilterGroupEnum.adFilterNone
            ' The grid row moves in place, so the selection follows the track without a refill.
            DataGridRowMoveUp(dg, "Name", "")
            EnableTrackButtons()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveTrackDown.Click
        Try
            MoveTrackDown()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors MoveTrackUp with offset +1. The selected row must not be the last one, which the
    ''' Down button's enabled state enforces.
    ''' </summary>
    Private Sub MoveTrackDown()
        ' Move the selected row down by one row
        Dim dg As DataGridView
        Dim CurrentSequence As Integer = 0
        Dim NextSequence As Integer = 0
        ' The offset picks the row below as the swap partner.
        Dim offset As Integer = 1
        Try
            Me.Cursor = Cursors.WaitCursor
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' Get sequence number of selected row
            rsTrack.Filter = "Id = " & dg.Rows.Item(dg.SelectedRows.Item(0).Index).Cells("ID").Value
            CurrentSequence = rsTrack.Fields("Sequence").Value
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = " & CurrentSequence
            Do While Not rsTrack.EOF
                ' Change sequence temporarily
                rsTrack.Fields("Sequence").Value = -9999
                rsTrack.MoveNext()
            Loop
            ' Get Sequence number of row to be swapped with
            rsTrack.Filter = "Id = " & dg.Rows.Item(dg.SelectedRows.Item(0).Index + offset).Cells("ID").Value
            NextSequence = rsTrack.Fields("Sequence").Value
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = " & NextSequence
            Do While Not rsTrack.EOF
                ' Change sequence 
                rsTrack.Fields("Sequence").Value = CurrentSequence
                rsTrack.MoveNext()
            Loop
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID & " and Sequence = -9999"
            Do While Not rsTrack.EOF
                ' Change sequence for track previously moved
                rsTrack.Fields("Sequence").Value = NextSequence
                rsTrack.MoveNext()
            Loop
            rsTrack.Filter = FilterGroupEnum.adFilterNone
            DataGridRowMoveDown(dg, "Name", "")
            EnableTrackButtons()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The total time is recomputed here because DeleteSelectedTrack removes the grid row without
    ''' refilling.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Delete the selected track. Datagrid may be empty.
        Try
            DeleteSelectedTrack()
            CalculateTotalTime(tabDiscs.SelectedTab)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the disc's TrackNo values consecutively in sequence order. Entries with a blank
    ''' TrackNo, such as text rows, keep their blank and use no number. Rows that share a sequence
    ''' take the head row's new number.
    ''' </summary>
    Private Sub btnAutoNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAutoNumber.Click
        ' Renumber the tracks in the datagrid
        Dim dg As DataGridView
        Dim TrackNo As Integer = 0
        Dim PreviousTrackNo As Integer = 0
        Dim CurrentSequence As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            ' Must filter on discID as the same multiple tracks may appear on different discs on the same album
            rsTrack.Filter = "FK_DiscID = " & clsSelectedDisc.ID
            ' Rows of one multi-track entry share Sequence and are told apart by
            ' MultiTrackSequence, so sorting on both puts the head row first.
            rsTrack.Sort = "Sequence, MultiTrackSequence"
            Do While Not rsTrack.EOF
                ' A new Sequence marks the start of a new entry; any other row belongs to the
                ' entry just counted.
                If rsTrack.Fields("Sequence").Value <> CurrentSequence Then
                    ' A blank TrackNo is skipped and does not advance the counter.
                    If Len(rsTrack.Fields("TrackNo").Value) > 0 Then
                        ' A run of entries with the same TrackNo and a TrackSubNo counts as one
                        ' number. For example, entries numbered 1, 3 with sub-number a, and 3 with
                        ' sub-number b become 1, 2, 2.
                        If Len(rsTrack.Fields("TrackSubNo").Value) > 0 Then
                            If TrackNo <> rsTrack.Fields("TrackNo").Value Then
                                TrackNo = rsTrack.Fields("TrackNo").Value
                                PreviousTrackNo = PreviousTrackNo + 1
                            End If
                        Else
                            TrackNo = rsTrack.Fields("TrackNo").Value
                            PreviousTrackNo = PreviousTrackNo + 1
                        End If
                        ' A number is written only when it differs from the running count.
                        If TrackNo <> PreviousTrackNo And PreviousTrackNo > 0 Then rsTrack.Fields("TrackNo").Value = PreviousTrackNo
                    End If
                    CurrentSequence = rsTrack.Fields("Sequence").Value
                Else
                    ' Rows after the head reuse the head's original TrackNo in this comparison and
                    ' take its new number.
                    If TrackNo <> PreviousTrackNo And PreviousTrackNo > 0 Then rsTrack.Fields("TrackNo").Value = PreviousTrackNo
                End If
                rsTrack.MoveNext()
            Loop
            rsTrack.Filter = FilterGroupEnum.adFilterNone
            ' rsTemp is reloaded so the refill shows the new numbers. Row 0 exists because the
            ' button is enabled only when the grid has rows.
            SelectTrackDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)
            PopulateDataGrid(dg, 0, clsSelectedDisc.ID)
            dg.Rows(0).Selected = True
            dg.Rows(0).Cells(1).Selected = True
            EnableTrackButtons()
            btnAutoNumber.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnImportLengthsFromCD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportLengthsFromCD.Click
        ' Import track lengths from CD
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dg As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            SelectTrackDetailsForAlbum(rsTemp, clsSelectedAlbum.ID)
            ' Only numbered head entries of this disc are passed: TrackNo not blank and
            ' MultiTrackSequence 0.
            rsTemp.Filter = "FK_DiscId = " & tabDiscs.SelectedTab.Name & " and TrackNo <> '' and MultiTrackSequence = 0"
            rsTemp.Sort = "Sequence, MultiTrackSequence"
            ' The grid is refilled, keeping the selected row, only when ImportTrackTimes returns
            ' True.
            If ImportTrackTimes(rsTemp, 0) Then
                PopulateTrackGrid(dg.SelectedRows.Item(0).Index)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Qualified with modLaunchForms below, since an unqualified MaintainTrack inside this class
    ''' would call this method itself.
    ''' </summary>
    Private Sub MaintainTrack()
        ' Maintain track
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dg As DataGridView = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            Dim i As Integer = 0
            ' The index is saved before the editor opens, because the grid is refilled after it
            ' closes.
            If dg.RowCount > 0 Then
                i = dg.SelectedRows.Item(0).Index
                ' Maintain selected track
                modLaunchForms.MaintainTrack(dg.Rows.Item(dg.SelectedRows.Item(0).Index).Cells("ID").Value)
                ' Refresh datagrid with tracks for disc
                PopulateTrackGrid(i)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected track's record, then removes its grid row without a refill and selects
    ''' a neighbour.
    ''' </summary>
    Private Sub DeleteSelectedTrack()
        ' Delete selected track
        Dim dg As DataGridView
        Dim i As Integer
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Remove track. Datagrid may be empty.
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            If dg.RowCount > 0 Then
                ' Delete selected track
                DeleteTrack(dg.Rows.Item(dg.SelectedRows.Item(0).Index).Cells("Id").Value)
                ' The index of the row about to be removed.
                i = dg.SelectedRows.Item(0).Index
                ' Find selected disc and delete selected row.
                dg.Rows.RemoveAt(i)
                ' Select the nearest row above the one selected
                If dg.RowCount > 0 Then
                    ' Selects the row that moved into the deleted slot, or the new last row if the
                    ' last was deleted. With five rows, deleting index 2 selects the old index 3,
                    ' now at 2. Deleting index 4 selects index 3.
                    If dg.RowCount - 1 >= i Then
                        dg.Rows(i).Selected = True
                        dg.Rows(i).Cells(1).Selected = True
                    Else
                        dg.Rows(i - 1).Selected = True
                        dg.Rows(i - 1).Cells(1).Selected = True
                    End If
                End If
            End If
            EnableTrackButtons()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each tab back as a disc record, then closes the form.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Cycle through the tab pages, updating appropriate information. Gather info and pass to MaintainDiscRecord function
        Dim Sequence As Short = 0
        Dim TB As TabPage
        Dim chkBonus As CheckBox
        Dim clsDisc As clsDisc
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Tabs are walked in display order, so dragged positions become the saved sequences 0,
            ' 1, 2 and so on. Tab Tags are not read.
            For Each TB In tabDiscs.TabPages
                chkBonus = DirectCast(TB.Controls("chkBonus" & TB.Name), CheckBox)
                clsDisc = New clsDisc
                clsDisc.ID = TB.Name
                clsDisc.FK_AlbumID = clsSelectedAlbum.ID
                clsDisc.Name = TB.Controls("txtName" & TB.Name).Text
                clsDisc.BonusDisc = chkBonus.Checked
                ' Sequence counts from 0 in tab order.
                clsDisc.Sequence = Sequence
                ' clsDisc.ID is used as the key, so it must be the same integer type AddTab used
                ' when adding the entry.
                clsDisc.PictureDirectory = pictureDirectories(clsDisc.ID)
                clsDisc.PictureFileName = pictureFilenames(clsDisc.ID)
                MaintainDiscRecord(clsDisc)
                Sequence = Sequence + 1
            Next
            ' Closes only after every tab has been written. An exception part way through goes to
            ' ErrorProcess and leaves the form open.
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved names, bonus flags, tab order and picture choices. Disc additions, disc
    ''' removals and track edits were already written.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Close form without updating
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Up and Ctrl+Down move the selected track, but only while the matching button is
    ''' enabled. The first-row and last-row limits set by EnableTrackButtons therefore apply to the
    ''' keys as well.
    ''' </summary>
    Private Sub FormKeyControls(ByVal e As KeyEventArgs)
        Dim dg As DataGridView
        Try
            dg = DirectCast(tabDiscs.SelectedTab.Controls("dgvTracks" & tabDiscs.SelectedTab.Name), DataGridView)
            If dg.RowCount > 0 Then
                If e.Control Then
                    If e.KeyCode = Keys.Up Then
                        ' SuppressKeyPress stops the grid from also moving its current cell, so
                        ' the selection stays on the moved track.
                        If btnMoveTrackUp.Enabled = True Then
                            MoveTrackUp()
                            e.SuppressKeyPress = True
                        End If

                    End If
                    If e.KeyCode = Keys.Down Then
                        If btnMoveTrackDown.Enabled = True Then
                            MoveTrackDown()
                            e.SuppressKeyPress = True
                        End If
                    End If
                Else
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
