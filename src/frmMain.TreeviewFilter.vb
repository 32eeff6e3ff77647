' Filters and refreshes the main treeview, and runs the menu commands that change the data behind
' it. A typed prefix or the checked letter buttons are turned into "Like 'X*'" clauses held in the
' shared arrTreeviewFilter list, and PopulateTreeview then rebuilds the tree from that list, so
' the list must be set before each rebuild. The typed filter and the letter buttons replace each
' other, and each clears the other's state. Import, merge and add commands run their work and then
' call PopulateTreeview so the tree shows the change.
Imports ADODB
Imports QuataBex.modDataAccess
Imports QuataBex.modLaunchForms
Imports QuataBex.modMain
Imports QuataBex.modMaintainData

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Declarations "
#End Region

#Region " Controls "
#End Region

    Private Sub cmsControlCell_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles cmsControlCell.Closed
        Try
            ' If blnItemClicked is True, every grid keeps its selection and the cursor is left as
            ' it is.
            If blnItemClicked = True Then Exit Sub

            ' Each grid is cleared in its own Try, so a grid that is missing or not loaded does
            ' not stop the others from being cleared.
            Try
                dgvAlbumDetails.ClearSelection()
            Catch
                'Do nothing
            End Try

            Dim dgv As DataGridView

            Try
                ' The discography grid is found by name in pnlDiscography; if no control has that
                ' name, dgv is Nothing, and the resulting exception is swallowed.
                dgv = pnlDiscography.Controls(strSelectedDiscographyGird)
                dgv.ClearSelection()
            Catch
                'Do nothing
            End Try

            Try
                dgvAlbumsWithSameSong.ClearSelection()
            Catch
                'Do nothing
            End Try

            Try
                ' The track grid's name is built from the selected tab's name, so a tab named
                ' "Disc1" looks up "dgvAlbumDiscTracksDisc1"; if no tab is selected, the exception
                ' is swallowed.
                dgv = tabAlbumDiscs.SelectedTab.Controls("dgvAlbumDiscTracks" & tabAlbumDiscs.SelectedTab.Name)
                dgv.ClearSelection()
            Catch
                'Do nothing
            End Try

            Try
                dgvWishlist.ClearSelection()
            Catch
                'Do nothing
            End Try

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrTreeviewbtnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTreeviewbtnShowAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The text box is cleared even when no filter is active, so it never shows a filter
            ' that is not applied.
            tbrTreeviewtxtFilter.Text = ""

            ' An empty filter list means the tree is already unfiltered, so the rebuild is
            ' skipped.
            If arrTreeviewFilter.Count = 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            RemoveTreeviewFilter()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrTreeviewbtnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTreeviewbtnGo.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            FilterTreeviewOnEnteredText()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FilterTreeviewOnEnteredText()
        Try
            Me.Cursor = Cursors.WaitCursor

            'Filter treeview on data entered in textbox after formatting apostrophes
            Dim strFilter As String = ""
            ' Apostrophes are formatted before trimming, because the text is later placed inside a
            ' quoted literal.
            strFilter = Trim(FormatApostrophe(tbrTreeviewtxtFilter.Text))

            ' Blank or whitespace-only text leaves the current filter and tree untouched.
            If Len(strFilter) = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' A typed filter replaces any letter filter, so the letter buttons are unchecked to
            ' match.
            If Len(strFilter) > 0 Then RemoveAlphabetButtonCheck()

            ' If nothing is left after invalid characters are removed, the list stays empty and
            ' the rebuild below shows the whole tree.
            strFilter = RemoveInvalidFilterCharacters(strFilter)

            arrTreeviewFilter = New ArrayList
            If Len(strFilter) > 0 Then
                ' This is a prefix match: typing "Beat" gives strTreeviewFilterAttribute & " Like
                ' 'Beat*'".
                arrTreeviewFilter.Add(strTreeviewFilterAttribute & " Like '" & strFilter & "*'")
            Else
                arrTreeviewFilter = New ArrayList
            End If

            PopulateTreeview(False, True, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub RemoveTreeviewFilter()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Emptying the list before the rebuild is what makes PopulateTreeview show every node.
            arrTreeviewFilter = New ArrayList

            RemoveAlphabetButtonCheck()

            PopulateTreeview(False, True, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub RemoveAlphabetButtonCheck()
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim tbr As New ToolStripButton
            ' The loop variable is a ToolStripButton, so every item on the alphabetic toolbar must
            ' be a button for this cast to succeed.
            For Each tbr In tbrTreeviewAlphabeticFilter.Items
                tbr.Checked = False
            Next

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all 26 letter buttons and rebuilds the whole filter from every checked
    ''' button, not just the one clicked.
    ''' </summary>
    Private Sub tbrTreeviewAlphabeticFilter_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTreeviewAlphabeticFilterbtnFilterA.Click, tbrTreeviewAlphabeticFilterbtnFilterB.Click, tbrTreeviewAlphabeticFilterbtnFilterC.Click, tbrTreeviewAlphabeticFilterbtnFilterD.Click, tbrTreeviewAlphabeticFilterbtnFilterE.Click, tbrTreeviewAlphabeticFilterbtnFilterF.Click, tbrTreeviewAlphabeticFilterbtnFilterG.Click, tbrTreeviewAlphabeticFilterbtnFilterH.Click, tbrTreeviewAlphabeticFilterbtnFilterI.Click, tbrTreeviewAlphabeticFilterbtnFilterJ.Click, tbrTreeviewAlphabeticFilterbtnFilterK.Click, tbrTreeviewAlphabeticFilterbtnFilterL.Click, tbrTreeviewAlphabeticFilterbtnFilterM.Click, tbrTreeviewAlphabeticFilterbtnFilterN.Click, tbrTreeviewAlphabeticFilterbtnFilterO.Click, tbrTreeviewAlphabeticFilterbtnFilterP.Click, tbrTreeviewAlphabeticFilterbtnFilterQ.Click, tbrTreeviewAlphabeticFilterbtnFilterR.Click, tbrTreeviewAlphabeticFilterbtnFilterS.Click, tbrTreeviewAlphabeticFilterbtnFilterT.Click, tbrTreeviewAlphabeticFilterbtnFilterU.Click, tbrTreeviewAlphabeticFilterbtnFilterV.Click, tbrTreeviewAlphabeticFilterbtnFilterW.Click, tbrTreeviewAlphabeticFilterbtnFilterX.Click, tbrTreeviewAlphabeticFilterbtnFilterY.Click, tbrTreeviewAlphabeticFilterbtnFilterZ.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            arrTreeviewFilter = New ArrayList
            ' Clearing the text box keeps a typed filter from appearing to apply alongside the
            ' letter filter.
            tbrTreeviewtxtFilter.Text = ""

            Dim tbr As New ToolStripButton
            For Each tbr In tbrTreeviewAlphabeticFilter.Items
                If tbr.Checked = True Then
                    ' Each checked letter adds its own clause, so with A and C checked the list
                    ' holds two entries, "... like 'A*'" and "... like 'C*'".
                    arrTreeviewFilter.Add(Trim(strTreeviewFilterAttribute) & " like '" & tbr.Text & "*'")
                End If
            Next

            PopulateTreeview(False, True, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrTreeviewbtnChangeFilterAlphaStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTreeviewbtnChangeFilterAlphaStatus.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Hiding the letter toolbar also drops any letter filter, so no hidden filter is left
            ' in force.
            If tbrTreeviewAlphabeticFilter.Visible = True Then
                Dim tbr As New ToolStripButton
                Dim intAlphaButtonsClicked As Short = 0
                For Each tbr In tbrTreeviewAlphabeticFilter.Items
                    If tbr.Checked = True Then
                        intAlphaButtonsClicked = intAlphaButtonsClicked + 1
                        tbr.Checked = False
                    End If
                Next

                ' The tree is rebuilt only if at least one letter was checked; otherwise the
                ' filter list and tree are already correct.
                If intAlphaButtonsClicked > 0 Then
                    Me.Cursor = Cursors.WaitCursor
                    arrTreeviewFilter = New ArrayList

                    PopulateTreeview(False, True, False)
                End If

                tbrTreeviewAlphabeticFilter.Visible = False
                ' The toolbar's visibility is stored through MaintainReferenceData each time it
                ' changes, with False here and True below.
                MaintainReferenceData("View", "Toolbar", "ToolbarAlphabeticFilter", False)

                ' The arrow icon shows which way the next click will toggle the toolbar.
                tbrTreeviewbtnChangeFilterAlphaStatus.Image = imgIcon.Images("DoubleArrowDown")
            Else
                tbrTreeviewAlphabeticFilter.Visible = True
                MaintainReferenceData("View", "Toolbar", "ToolbarAlphabeticFilter", True)

                tbrTreeviewbtnChangeFilterAlphaStatus.Image = imgIcon.Images("DoubleArrowUp")
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub tbrTreeviewtxtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbrTreeviewtxtFilter.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor

            If e.KeyCode = Keys.Enter Then
                ' Len counts spaces, so text of only spaces goes to FilterTreeviewOnEnteredText,
                ' which trims it and exits with no change.
                If Len(tbrTreeviewtxtFilter.Text) > 0 Then
                    FilterTreeviewOnEnteredText()
                Else
                    RemoveTreeviewFilter()
                End If
                ' Suppressing the key press stops the text box from handling the Enter keystroke
                ' itself.
                e.SuppressKeyPress = True
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuViewTreeviewCollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewTreeviewCollapseAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Nodes(0) is used below, so an empty tree is skipped.
            If tvwMain.Nodes.Count > 0 Then
                tvwMain.CollapseAll()

                ' After collapsing, the first root node is scrolled into view and selected before
                ' the refresh.
                tvwMain.Nodes(0).EnsureVisible()
                tvwMain.SelectedNode = tvwMain.Nodes(0)
                PopulateTreeview(False, False, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuViewTreeviewExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewTreeviewExpandAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            If tvwMain.Nodes.Count > 0 Then
                ' blnTreeviewExpandAll is True only while ExpandAll runs, and it is reset before
                ' the selection change and the rebuild.
                blnTreeviewExpandAll = True

                tvwMain.ExpandAll()

                blnTreeviewExpandAll = False

                tvwMain.Nodes(0).EnsureVisible()
                tvwMain.SelectedNode = tvwMain.Nodes(0)
                PopulateTreeview(False, False, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuToolsMergeData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsMergeDataArtistRole.Click, mnuToolsMergeDataArtistType.Click, mnuToolsMergeDataComposer.Click, mnuToolsMergeDataComposerRole.Click, mnuToolsMergeDataCountry.Click, mnuToolsMergeDataFormat.Click, mnuToolsMergeDataGenre.Click, mnuToolsMergeDataMedia.Click, mnuToolsMergeDataMerchant.Click, mnuToolsMergeDataPackaging.Click, mnuToolsMergeDataRecordLabel.Click, mnuToolsMergeDataArtist.Click, mnuToolsMergeDataSong.Click, mnuToolsMergeDataDiscographyGroup.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The clicked item's Tag names the kind of data to merge; it is late-bound, so every
            ' menu item listed here needs a Tag, and it must be stored before the form opens.
            strMergeGenericType = sender.tag
            OpenForm(frmMergeData)
            ' The tree is rebuilt after the merge form returns, because merging can rename or
            ' remove nodes.
            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileImportItunes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCatalogueItunes.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Cataloguing adds data, so the tree is refreshed once it finishes.
            CatalogueItunes()

            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileCatalogueMP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCatalogueMP3.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            CatalogueMP3()

            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileExportAlbums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExportAlbums.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Exporting does not change the catalogue, so no refresh of the tree follows.
            ExportCatalogue()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileCatalogueExportedAlbums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCatalogueExportedAlbums.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            CatalogueExportedAlbum()

            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuMiscellaneousDiscographyAddDiscographyAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscellaneousDiscographyAddDiscographyAlbum.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The tree is refreshed after adding so that the new discography entry can appear.
            AddDiscography(0)

            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuMiscellaneousWishlistAddWishlistAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscellaneousWishlistAddWishlistAlbum.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            AddWishlist(0)

            PopulateTreeview(False, False, False)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuMiscellaneousWishlistViewWishlist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscellaneousWishlistViewWishlist.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            With rsMenu
                ' rsMenu is narrowed to the row for the Wishlist item under
                ' mnuTreeviewMiscellaneous on this form; anything other than exactly one match
                ' does nothing.
                .Filter = "FormName = '" & Me.Name & "' and ParentMenuName = 'mnuTreeviewMiscellaneous' and Text = 'Wishlist'"
                If .RecordCount = 1 Then
                    ' The parent menu item is found by the row's ParentMenuName and the child by
                    ' its Name; the child is then passed to mnuTreeview_Click, so this behaves
                    ' like clicking that treeview menu item.
                    Dim mnuParent As ToolStripMenuItem = Me.mnuTreeview.DropDownItems(.Fields("ParentMenuName").Value)
                    Dim mnu As ToolStripMenuItem = mnuParent.DropDownItems(.Fields("Name").Value)
                    mnuTreeview_Click(mnu, e)
                End If
                ' The shared recordset's filter is reset so that later users of rsMenu see every
                ' row again.
                .Filter = FilterGroupEnum.adFilterNone
            End With

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuMiscellaneousDiscographyViewDiscography_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscellaneousDiscographyViewDiscography.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            With rsMenu
                ' The lookup is the same as for the wishlist above, but it matches the Discography
                ' row.
                .Filter = "FormName = '" & Me.Name & "' and ParentMenuName = 'mnuTreeviewMiscellaneous' and Text = 'Discography'"
                If .RecordCount = 1 Then
                    Dim mnuParent As ToolStripMenuItem = Me.mnuTreeview.DropDownItems(.Fields("ParentMenuName").Value)
                    Dim mnu As ToolStripMenuItem = mnuParent.DropDownItems(.Fields("Name").Value)
                    mnuTreeview_Click(mnu, e)
                End If
                ' The filter is cleared again so that this lookup does not leave rsMenu narrowed.
                .Filter = FilterGroupEnum.adFilterNone
            End With

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub CompactDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDatabaseUtilitiesCompactDatabase.Click
        Try
            ' strProgressMode is set only for the duration of OpenForm and is emptied again
            ' afterwards, so no other opening of frmProgress sees "CompactCatalogue".
            strProgressMode = "CompactCatalogue"

            OpenForm(frmProgress)
            strProgressMode = ""

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub BackupDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDatabaseUtilitiesBackupDatabase.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The same set-open-clear order as compacting is used here, with the mode
            ' "BackupCatalogue".
            strProgressMode = "BackupCatalogue"
            OpenForm(frmProgress)
            strProgressMode = ""

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
