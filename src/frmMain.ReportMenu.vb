Imports System.Data.OleDb

Imports System.IO

Imports ADODB
Imports ADOX

Imports System.Timers

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'ReportsMenu

    Private Sub mnuReportsPurchasesByYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsPurchasesByYear.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            'check reports installed - if so include report in list of reports that can run
            If CheckCrystalReportsInstalled() = True Then
                ' The report name goes into the shared strReportSelected before the parameters
                ' form opens. It must match the name used elsewhere for this report.
                strReportSelected = "Purchases by Year"
                OpenForm(frmReportParameters)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub mnuReportsSongByComposer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsSongByComposer.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            'check reports installed - if so include report in list of reports that can run
            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Song by Composer"
                OpenForm(frmReportParameters)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub mnuReportsStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsStatistics.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            'check reports installed - if so include report in list of reports that can run
            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Catalogue Statistics"
                OpenForm(frmReportParameters)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub mnuReportsRedundantData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsRedundantData.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            'check reports installed - if so include report in list of reports that can run
            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Redundant Data"
                OpenForm(frmReportParameters)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both the Reports menu item and the Wishlist submenu item, so both run the same
    ''' report.
    ''' </summary>
    Private Sub mnuReportWishlist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportWishlist.Click, mnuMiscellaneousWishlistWishlistReport.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            'check reports installed - if so include report in list of reports that can run
            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Wishlist"
                OpenForm(frmReportParameters)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'FileMenu
    Private Sub mnuFileNewOpenCatalogue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenCatalogue.Click, mnuFileNewCatalogue.Click
        Try
            Dim blnFileOpen As Boolean = False
            ' The sender's Name is read late-bound; only the New Catalogue item creates a
            ' database, and any other sender opens one.
            Select Case sender.name
                Case "mnuFileNewCatalogue"
                    blnFileOpen = modDataAccess.CreateDatabase(True)
                Case Else
                    blnFileOpen = LoadDatabase(True)
            End Select

            ' The wait cursor is set only after the create or open step, so it is not shown while
            ' that step runs.
            Me.Cursor = Cursors.WaitCursor
            ' blnDataGridClear stays True for the whole reload and is set back to False once the
            ' branch has run.
            blnDataGridClear = True

            ' The branch is chosen by strDatabaseResult, not by the Boolean returned above; a
            ' value other than the three listed falls through, leaving the screen as it is.
            Select Case strDatabaseResult
                Case "DatabaseOpened"

                    LoadReferenceData(True)

                    LoadColourScheme()
                    FormatControls()

                    'bespoke code to setup menus and toolbars
                    FormatMenuAndToolbars()

                    'populate treeview heading menu - to enable items to be included and excluded
                    Dim mnuMediaViewHeadingOption As New ToolStripMenuItem

                    'needs to be after populate ReferenceData (& the code using the data and setting the variables could be put at the end of this bloc so above not necessary
                    mnuMediaViewHeadingOption = mnuViewMediaFilter.DropDownItems("mnuViewMediaFilterAll")
                    PopulateTreeviewMenu()

                    'setup view menu to default setting for the form - needed because the method can be applied to multiple forms in the case of MDI
                    Call InitalViewMenuControl()

                    'toolbars - show toolbars that are valid for onload the form(s)
                    DisplayToolbars()


                    'filters - remove media filter(- used in base method - see sub details)
                    RemoveTreeviewMediaFilter(mnuMediaViewHeadingOption)
                    ' The music filter item is passed directly, whereas the media filter item is
                    ' looked up by name in its drop-down.
                    RemoveTreeviewMusicFilter(mnuViewMusicFilterAll)

                    'thumbnails panels - set the initial scroll bar status to visible
                    SetThumbnailPanelsScrollbarStatus()

                    'clear tabs for music position
                    For Each tab As TabPage In tabAlbumDiscs.TabPages
                        tab.Dispose()
                    Next

                    'clear down textboxes
                    tbrTreeviewtxtFilter.Text = ""

                    'clear down sorting array collection
                    arrTreeviewFilter = New ArrayList

                    'set view treeview
                    blnViewDetailsLoaded = False
                    ' All four view flags are cleared, so no view counts as loaded against the
                    ' newly opened catalogue.
                    blnViewLargeThumbnailLoaded = False
                    blnViewMediumThumbnailLoaded = False
                    blnViewSmallThumbnailLoaded = False

                    'populate playlists - code moved from song detail (due to song detail being loaded before the playlists can be populated and as it wasn't a track specific process
                    ' but was an entire dataset process, able to move (to show playlist status of tracks) from the track loop process - also as a prelimary to PlayCurrentSelection which when populating from Catqlogue audio will indirectly load the track detail form
                    PopulatePlaylist(0, 0, 0, 0, 0, MusicPlayer)

                    ' The player labels are blanked so no track details from the previous
                    ' catalogue stay on screen.
                    tbrMusicPlayerlblLength.Text = ""
                    tbrMusicPlayerlblTrack.Text = ""
                    tbrMusicPlayerlblAlbumDetails.Text = ""

                    'run code the loads the tree
                    PopulateTreeview(True, False, True)

                ' A reload reruns Main and rebuilds the tree, but skips the menu, filter, tab and
                ' player reset done for a newly opened catalogue.
                Case "DatabaseReload"
                    Main(True, False)
                    PopulateTreeview(True, False, True)

                ' Nothing is loaded or reset; only the cursor and the grid flag below are
                ' restored.
                Case "DatabaseDoNothing"

            End Select

            blnDataGridClear = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            blnDataGridClear = False
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub mnuFileOpenLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenLog.Click
        Try
            Dim fileOpenLog As New OpenFileDialog
            fileOpenLog.Filter = "Logs|*.txt"
            'show any files that saved in the Documents folder
            If Directory.Exists(strDefaultDir & "\Logs\") = True Then
                fileOpenLog.InitialDirectory = strDefaultDir & "\Logs\"
            Else
                Try
                    Call CreateDir(strDefaultDir & "\Logs\")
                    fileOpenLog.InitialDirectory = strDefaultDir & "\Logs\"
                Catch ex As Exception
                    ' If the Logs folder cannot be created, the dialog starts in whatever folder
                    ' GetExistingDirectory returns for that path.
                    fileOpenLog.InitialDirectory = GetExistingDirectory(strDefaultDir & "\Logs\")
                End Try
            End If

            ' Prefills the file name box with the pattern so only text logs are listed at first.
            fileOpenLog.FileName = "*.txt"
            If fileOpenLog.ShowDialog = DialogResult.OK Then
                Dim strFileName As String = ""
                Dim strFullFileName As String = ""

                'get filename
                Dim arrSplit() As String
                ' Example: "C:\Docs\Logs\run.txt" splits to a last element "run.txt"; Mid keeps
                ' the first 20 - 7 = 13 characters, "C:\Docs\Logs\", so the folder passed on keeps
                ' its trailing backslash.
                arrSplit = Split(fileOpenLog.FileName, "\", , CompareMethod.Binary)
                strFileName = arrSplit(UBound(arrSplit))

                'get file location
                strFullFileName = Mid(fileOpenLog.FileName, 1, Len(fileOpenLog.FileName) - Len(strFileName))
                Call ViewLogFile(strFullFileName, strFileName)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    'ToolStrip Menu
    Private Sub mnuMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuMain.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                ' Cursor.Position is in screen coordinates, which is what ContextMenuStrip.Show(x,
                ' y) expects. The menu is rebuilt on every right-click before it is shown.
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub tbrMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbrMain.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub tbrMediaPlayer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbrMusicPlayer.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub tbrTreeview_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbrTreeview.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub tbrTreeviewAlphabeticFilter_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbrTreeviewAlphabeticFilter.MouseClick
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                PopulateToolbarContextMenu()
                cmsToolbar.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


End Class
