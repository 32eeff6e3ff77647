Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    ''' <summary>
    ''' Focus returns to the tree on every activation, not just the first.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Activated
        Try
            'put the focus on the treeview
            tvwMain.Focus()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        Try
            ' Saved before Dispose so the toolstrip layout is written while the controls still
            ' exist.
            ToolStripManager.SaveSettings(Me)
            ' Set before disposal so code running during teardown can see the program is closing.
            blnProgramClosing = True
            Me.Dispose()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: each splitter distance is set before its Position...FrameContents call,
    ''' because those methods size controls from the splitter panel heights. The form stays hidden
    ''' with a wait cursor until the tree is filled and the splash is closed.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        Try
            ' Half the difference between outer and client width is the frame width on one side,
            ' e.g. a 1040 wide form with a 1024 client area gives 8.
            BorderSize = (Me.Width - ClientSize.Width) / 2

            'show wait cursor (the form is not shown before Load ends; hiding it here, then maximising,
            ' hangs Mono's Visible = True below)
            Me.Cursor = Cursors.WaitCursor

            'set the form caption
            Me.Text = My.Application.Info.Title

            'refresh the splash screen
            frmSplash.Refresh()

            'the form is loading for windows apps
            blnWindowsInitialLoad = False

            'set the flag for the loading of the program to indicate that the frmMain form is loading
            blnInitialLoad = True

            'set the starting screen position
            If clsReferenceData.StartupMaximised Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
                Me.CenterToScreen()
            End If

            'load the toolstrip settings
            ToolStripManager.LoadSettings(Me)

            'set the formatting for the various tabs
            FormatControls()

            'set the positioning of the controls
            SizeAndPositionControls()

            'set the initial visibility of the menus and toolbars
            FormatMenuAndToolbars()

            'load the saved music playlist
            modMusic.LoadSavedMusicPlaylist()

            'if we have already registered, hide the Register now menu
            If isLicenced = True Then mnuEnterProductKey.Enabled = False

            'store this position for when removing the statistic frame
            intSptArtistPosition = Me.pctArtist.Top + 204 + 7

            'store this position for when showing the statistic frame
            intSptArtistDiscographyPosition = Me.txtArtistName.Top + Me.txtArtistName.Height + 7

            'set the intial position and the minimum position of the Artist splitter
            sptArtist.SplitterDistance = intSptArtistPosition

            'set the position of the Artist Tab frame contents
            PositionArtistFrameContents()

            'store this position for when removing / showing the statistic frame
            intSptAlbumPosition = pctAlbum.Top + 204 + dgvAlbumData.Height + 14

            'reset the position of the splitter
            sptAlbum.SplitterDistance = intSptAlbumPosition

            'set the position of the Album Tab frame contents
            PositionAlbumFrameContents()

            'store this position for when moving the Where Used Frame
            intSptTrackPosition = fraTrackData.Top + 220

            'reset the position of the splitter
            sptTrack.SplitterDistance = intSptTrackPosition

            'set the position of the Track Tab frame contents
            PositionTrackFrameContents()

            'set the toolbar controls status
            tbrTreeviewLblLoading.Visible = False
            tbrTreeviewProgressBar.Visible = False

            'hide certain menu and toolbar items
            InitialMenuAndToolbarControl()

            'set the scrollbar status of the panels showing thumbnails
            SetThumbnailPanelsScrollbarStatus()

            'add the Artist, Album, Track & Playlsit nodes, populate the main treeview
            PopulateTreeview(True, False, False)

            'close the splash screen
            frmSplash.Close()

            'set the flag for the loading of the program
            blnInitialLoad = False

            'reset and cursor the mouse and show the frmMain
            Me.Cursor = Cursors.Default
            ' The form is shown only after layout, the playlist and the tree are complete, so a
            ' partly built window is never displayed.
            Me.Visible = True
            Me.CenterToScreen()

            'check and display the donate form
            modDonate.checkAndDisplayDonateForm()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Sizing and positioning of controls"

    ''' <summary>
    ''' The minimum size is fixed at 1024 x 736, and the maximum is taken from the primary screen's
    ''' working area.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        'set the position of the controls
        Try

            ' Load clears blnWindowsInitialLoad before calling this, so the layout always runs
            ' during Load.
            If blnWindowsInitialLoad = False Then
                'set the position of the Artist Tab frame contents
                PositionArtistFrameContents()

                'set the position of the Album Tab frame contents
                PositionAlbumFrameContents()

                'set the position of the Track Tab frame contents
                PositionTrackFrameContents()

                'set the position of the media player controls
                PositionMediaPlayerControls()

                'set the minimum form size
                Me.MinimumSize = New System.Drawing.Size(1024, 736)

                'set the maximum size based on the working area (allows for deeper than highest of a monitor)
                'only allows for a size sideways - so we will need to advise users on how to change
                'their monitor on vista +
                Me.MaximumSize = New System.Drawing.Size(Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height)

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub PositionArtistFrameContents()
        Try

            'set the position of the Artist Tab Artist details panel
            PositionArtistDetailsPanel()

            'set the position of the Artist Tab discography panel
            SizeAndPositionDiscographyPanel()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub PositionArtistDetailsPanel()
        'set the position of the Artist Tab title, country & album details
        Try

            'artist name
            Me.txtArtistName.Height = 25

            'artist type textbox (used to obtain rc & rg of group 
            txtCountry.Left = txtArtistName.Left + 7
            txtCountry.Top = txtArtistName.Top + txtArtistName.Height + 7
            txtCountry.Width = 197
            txtCountry.Height = 21

            'artist picture
            pctArtist.Width = 204
            pctArtist.Left = txtCountry.Left
            pctArtist.Top = txtCountry.Top + txtCountry.Height + 7 + 6

            ' The picture is 204 square when the panel has room. Otherwise it shrinks to the space
            ' below the country box, less 14 for margins and 6 for the frame caption offset.
            If sptArtist.Panel1.Height > (204 + (txtCountry.Top + txtCountry.Height) + 14 + 6) Then
                pctArtist.Height = 204
            Else
                pctArtist.Height = sptArtist.Panel1.Height - txtCountry.Top - txtCountry.Height - 14 - 6
            End If

            'artist details
            If Len(Trim$(rtbArtistWebsite.Text)) > 0 And Len(Trim$(rtbArtistNotes.Text)) > 0 Then

                'both the website and the notes are displayed

                ' Artist Website
                fraArtistWebsite.Left = pctArtist.Left + pctArtist.Width + 7
                ' The frame starts 6 above the picture so its caption sits level with the
                ' picture's top edge.
                fraArtistWebsite.Top = pctArtist.Top - 6
                ' Each frame gets half of the height below the country box. A panel height of 400
                ' with the country box at top 40 and height 21 gives (400 - 40 - 21 - 21) / 2 =
                ' 159.
                fraArtistWebsite.Height = (sptArtist.Panel1.Height - txtCountry.Top - txtCountry.Height - 21) / 2
                fraArtistWebsite.Width = sptMain.Panel2.Width - fraArtistWebsite.Left - 7

                rtbArtistWebsite.Width = fraArtistWebsite.Width - 14
                rtbArtistWebsite.Left = 7
                rtbArtistWebsite.Top = 15
                ' The text box sits 15 down to clear the frame caption and leaves 7 at the bottom.
                rtbArtistWebsite.Height = fraArtistWebsite.Height - 15 - 7

                ' Artist Notes
                fraArtistNotes.Left = pctArtist.Left + pctArtist.Width + 7
                fraArtistNotes.Top = fraArtistWebsite.Top + fraArtistWebsite.Height + 7
                fraArtistNotes.Height = (sptArtist.Panel1.Height - txtCountry.Top - txtCountry.Height - 21) / 2
                fraArtistNotes.Width = sptMain.Panel2.Width - fraArtistNotes.Left - 7

                rtbArtistNotes.Width = fraArtistNotes.Width - 14
                rtbArtistNotes.Left = 7
                rtbArtistNotes.Top = 15
                rtbArtistNotes.Height = fraArtistNotes.Height - 15 - 7

            ElseIf Len(Trim$(rtbArtistWebsite.Text)) > 0 Then

                ' Artist Website
                fraArtistWebsite.Left = pctArtist.Left + pctArtist.Width + 7
                fraArtistWebsite.Top = pctArtist.Top - 6
                ' With only one frame shown, it takes the whole height below the country box.
                fraArtistWebsite.Height = sptArtist.Panel1.Height - txtCountry.Top - txtCountry.Height - 14
                fraArtistWebsite.Width = sptMain.Panel2.Width - fraArtistWebsite.Left - 7

                rtbArtistWebsite.Width = fraArtistWebsite.Width - 14
                rtbArtistWebsite.Left = 7
                rtbArtistWebsite.Top = 15
                rtbArtistWebsite.Height = fraArtistWebsite.Height - 15 - 7

            ElseIf Len(Trim$(rtbArtistNotes.Text)) > 0 Then

                ' Artist Notes
                fraArtistNotes.Left = pctArtist.Left + pctArtist.Width + 7
                fraArtistNotes.Top = pctArtist.Top - 6
                fraArtistNotes.Height = sptArtist.Panel1.Height - txtCountry.Top - txtCountry.Height - 14
                fraArtistNotes.Width = sptMain.Panel2.Width - fraArtistNotes.Left - 7

                rtbArtistNotes.Width = fraArtistNotes.Width - 14
                rtbArtistNotes.Left = 7
                rtbArtistNotes.Top = 15
                rtbArtistNotes.Height = fraArtistNotes.Height - 15 - 7

            End If

            ' The top panel can never shrink past the artist name plus a 7 pixel margin.
            sptArtist.Panel1MinSize = txtArtistName.Top + txtArtistName.Height + 7
            sptArtist.Panel2MinSize = 302


            ' The album grid fills its tab page with a 7 pixel margin on every side.
            dgvAlbumDetails.Top = 7
            dgvAlbumDetails.Left = 7
            dgvAlbumDetails.Height = tabArtistPageAlbum.Height - dgvAlbumDetails.Top - 7
            dgvAlbumDetails.Width = tabArtistPageAlbum.Width - (7 * 2)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SizeAndPositionDiscographyPanel()

        Try

            ' Raised while the grids are resized and cleared at the end of a successful pass.
            blnDataGridFormatting = True

            Dim intCurrentDatagridHeight As Integer = 0, intCurrentNotesWidth As Integer = 0
            ' AutoScrollPosition is zero or negative once the panel is scrolled, so adding it
            ' keeps the grids placed relative to the scrolled content.
            Dim intCurrentTop As Integer = pnlDiscography.AutoScrollPosition.Y + 7
            Dim intCurrentLeft As Integer = pnlDiscography.AutoScrollPosition.X + 7
            Dim i As Integer = 0

            ' Expects controls named lblDiscographyGroup_1 to lblDiscographyGroup_N and
            ' dgvDiscographyGroup_1 to dgvDiscographyGroup_N. A missing one comes back as Nothing
            ' and the first member access throws into ErrorProcess.
            For i = 1 To intNumberOfDiscographyGrids

                Dim lblGroup As Windows.Forms.Label = CType(pnlDiscography.Controls("lblDiscographyGroup_" & i), Windows.Forms.Label)
                Dim dgvGroup As DataGridView = CType(pnlDiscography.Controls("dgvDiscographyGroup_" & i), DataGridView)

                ' Wrapping is turned off so the auto size measures each note on a single line. The
                ' width is then fixed and wrapping turned back on, so long notes wrap into taller
                ' rows instead of widening the grid further.
                For Each dgRow As DataGridViewRow In dgvGroup.Rows
                    dgRow.Cells("Notes").Style.WrapMode = DataGridViewTriState.False
                Next

                dgvGroup.Columns("Notes").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
                intCurrentNotesWidth = dgvGroup.Columns("Notes").Width
                dgvGroup.Columns("Notes").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                For Each dgRow As DataGridViewRow In dgvGroup.Rows
                    dgRow.Cells("Notes").Style.WrapMode = DataGridViewTriState.True
                Next

                'check the data in the datagridproperties table
                rsDataGridProperties.Filter = "DataGridName = 'dgvDiscographyGrouping' and ColumnName = 'Notes'"
                ' The Notes column is never narrower than the stored default width. The filter
                ' must match a row in rsDataGridProperties for the field read to succeed.
                If intCurrentNotesWidth < rsDataGridProperties.Fields("DefaultColumnWidth").Value Then
                    dgvGroup.Columns("Notes").Width = rsDataGridProperties.Fields("DefaultColumnWidth").Value
                Else
                    dgvGroup.Columns("Notes").Width = intCurrentNotesWidth
                End If

                lblGroup.Top = intCurrentTop
                lblGroup.Left = intCurrentLeft
                lblGroup.Width = 164
                lblGroup.Height = 21

                dgvGroup.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
                ' 23 allows for the header row. Rows under 25 high are single-line rows and are
                ' forced to 17, while wrapped rows keep their measured height. Three single rows
                ' plus one wrapped row of 34 gives 23 + 51 + 34 = 108.
                intCurrentDatagridHeight = 23
                For Each dgRow As DataGridViewRow In dgvGroup.Rows
                    If dgRow.Height < 25 Then
                        dgRow.Height = 17
                        intCurrentDatagridHeight += 17
                    Else
                        dgRow.Height = dgRow.Height
                        intCurrentDatagridHeight += dgRow.Height
                    End If
                Next
                ' Auto sizing is switched off again so the row heights just set are not
                ' recalculated.
                dgvGroup.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                dgvGroup.Height = intCurrentDatagridHeight

                intCurrentTop = lblGroup.Top + lblGroup.Height
                dgvGroup.Left = intCurrentLeft
                dgvGroup.Top = intCurrentTop
                ' The grid width is the sum of its column widths rather than the panel width, so
                ' wide notes widen the grid.
                dgvGroup.Width = CalculateWidthOfDataGridColumns(dgvGroup)

                ' Leaves a 7 pixel gap before the next group's label.
                intCurrentTop = dgvGroup.Top + dgvGroup.Height + 7
                ' Clears the default first-cell selection left by the resize.
                dgvGroup.ClearSelection()

            Next

            blnDataGridFormatting = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub PositionAlbumFrameContents()
        Try

            'position the album title & album details

            'album name
            Me.txtAlbumName.Height = 25

            'album picture
            pctAlbum.Width = 204
            pctAlbum.Left = txtAlbumName.Left + 7
            pctAlbum.Top = txtAlbumName.Top + txtAlbumName.Height + 7 + 6

            ' Here 7 + 6 + 7 matches the 14 + 6 subtracted below. A panel 300 high with the name
            ' box at top 10 and height 25 keeps the full 204, while one 200 high gives 200 - 10 -
            ' 25 - 20 = 145.
            If sptAlbum.Panel1.Height > (txtAlbumName.Top + txtAlbumName.Height + 7 + 6 + 7 + 204) Then
                pctAlbum.Height = 204
            Else
                pctAlbum.Height = sptAlbum.Panel1.Height - txtAlbumName.Top - txtAlbumName.Height - 14 - 6
            End If

            'checkbox values
            fraAlbumCheckboxData.Width = 89
            ' Six taller and six higher than the picture, so the caption sits above the picture
            ' top and the bottoms line up.
            fraAlbumCheckboxData.Height = pctAlbum.Height + 6
            fraAlbumCheckboxData.Top = pctAlbum.Top - 6
            fraAlbumCheckboxData.Left = pctAlbum.Left + pctAlbum.Width + 7

            dgvAlbumCheckboxData.Width = 75
            dgvAlbumCheckboxData.Height = pctAlbum.Height - 15 - 7
            dgvAlbumCheckboxData.Top = 15
            dgvAlbumCheckboxData.Left = 7

            'album notes
            fraAlbumNotes.Left = fraAlbumCheckboxData.Left + fraAlbumCheckboxData.Width + 7
            fraAlbumNotes.Top = pctAlbum.Top - 6
            fraAlbumNotes.Height = pctAlbum.Height + 6
            fraAlbumNotes.Width = sptMain.Panel2.ClientSize.Width - fraAlbumNotes.Left - 7

            rtbAlbumNotes.Width = fraAlbumNotes.Width - 14
            rtbAlbumNotes.Left = 7
            rtbAlbumNotes.Top = 15
            rtbAlbumNotes.Height = fraAlbumNotes.Height - 15 - 7

            'set the width / height of the album data (first datagrid in frame above the album discs
            SizeAlbumDataGrid()

            sptAlbum.Panel1MinSize = txtAlbumName.Top + txtAlbumName.Height + 7

            'position the album discs
            For Each tabPageLoop As TabPage In Me.tabAlbumDiscs.TabPages

                ' Each disc tab page must hold a grid named "dgvAlbumDiscTracks" followed by the
                ' page's Name.
                With CType(tabPageLoop.Controls("dgvAlbumDiscTracks" & tabPageLoop.Name), DataGridView)
                    .Height = tabPageLoop.Height - .Top - 7
                    .Width = tabPageLoop.Width - (7 * 2)
                End With

            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SizeAlbumDataGrid()
        'sets the width / height of the album data datagrid
        Try

            ' The 14 covers the left and right margins, and 2 is added back.
            dgvAlbumData.Width = sptAlbum.Panel1.ClientSize.Width - 14 + 2

            'Note:  the height of the datagrid is kept at 70 as 
            '       the datagrid increases it from 32 to 70 height dynamically
            dgvAlbumData.Height = 70
            ' The grid sits 7 below the picture, so it moves up when the picture shrinks.
            dgvAlbumData.Top = pctAlbum.Top + pctAlbum.Height + 7
            dgvAlbumData.Left = 7

            ' When columns exist, there must be at least six, since columns 1, 3 and 5 are
            ' resized. With a client width of 1214, each gets (1214 - 14 - 300) / 3 = 300.
            If dgvAlbumData.ColumnCount > 0 Then
                Dim intNewColumnWidth As Integer = 0

                'calculate the new column width
                '  300 is used to allow for the increasing width of the Rating and Checked Columns
                '  the 14 is used for the left & right borders
                intNewColumnWidth = (sptAlbum.Panel1.ClientSize.Width - 14 - 300) / 3

                'set the new width of the columns
                dgvAlbumData.Columns(1).Width = intNewColumnWidth
                dgvAlbumData.Columns(3).Width = intNewColumnWidth
                dgvAlbumData.Columns(5).Width = intNewColumnWidth
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

End Class
