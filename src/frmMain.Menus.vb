' Handles the main form's menu and toolbar clicks. Most handlers show a wait cursor, run an add,
' maintain or select routine or open a dialog through OpenForm, then call PopulateTreeview so the
' tree shows the change, and send any exception to ErrorProcess. The View menu handlers keep the
' tree's filter state in shared variables (strTreeviewMusicFilter, arrTreeviewMediaFilter,
' strTreeviewFilterAttribute). They set the matching check marks through UncheckMenuItems and
' raise updateDetails flags before repopulating. The music and media filters only take effect when
' rsTreeview has a Music or ImageKey column.
Partial Public Class frmMain
    Inherits Form

#Region "Menu - Maintain"


    ''' <summary>
    ''' Shared by the menu item and the toolbar button; it works on the track ID of
    ''' modMain.SelectedNode, then rebuilds the tree with all three PopulateTreeview flags False.
    ''' </summary>
    Private Sub mnuTrackMaintainTrack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrackMaintainTrack.Click, tbrMainbtnTrackMaintain.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            MaintainTrack(modMain.SelectedNode.TrackID)
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the track handler, keyed on the selected node's ArtistID.
    ''' </summary>
    Private Sub mnuArtistMaintainArtist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArtistMaintainArtist.Click, tbrMainbtnArtistMaintain.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            MaintainArtist(modMain.SelectedNode.ArtistID)
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuArtistViewArtistPictures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArtistViewArtistPictures.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            MorePicturesArtist(modMain.SelectedNode.ArtistID)
            ' Clears clsSelectedArtist once the pictures have been shown; unlike the maintain
            ' handlers, the tree is not repopulated afterwards.
            Call ResetArtistClass(clsSelectedArtist)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - Data"

    ''' <summary>
    ''' One handler serves every lookup-list item in the Data menu; the clicked item's Tag, copied
    ''' into strSelectGenericType, decides which list frmSelectGenericSingleColumn works on.
    ''' </summary>
    Private Sub mnuDataItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDataArtistType.Click, mnuDataCountry.Click, mnuDataMedia.Click, mnuDataPackaging.Click, mnuDataMerchant.Click, mnuDataRecordLabel.Click, mnuDataComposerRole.Click, mnuDataComposer.Click, mnuDataArtistRole.Click, mnuDataGenre.Click, mnuDataFormat.Click, mnuDataMediaType.Click, mnuDataDiscographyGroup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            strSelectGenericType = sender.tag
            ' Reset to 0 and empty before the dialog opens, so values from an earlier selection
            ' don't carry into this one.
            intSelectedItemID = 0
            strSelectedItemName = ""
            Call OpenForm(frmSelectGenericSingleColumn)
            ' The wait cursor is set again after the dialog returns, because the reload work below
            ' follows.
            Me.Cursor = Cursors.WaitCursor
            ' After a major media-type change, the image list and the media filter menu are
            ' rebuilt before the tree is repopulated.
            If updateDetails.MediaTypeMajorUpdate Then
                Call LoadMediaTypesIntoImageList()
                Call PopulateViewMediaTypeFilterMenu()
            End If
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - Tools"

    Private Sub mnuToolsColourScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsColourScheme.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Uses the same generic dialog as the Data menu, with the list chosen by this item's
            ' Tag; there is no tree refresh afterwards.
            strSelectGenericType = sender.tag
            Call OpenForm(frmSelectGenericSingleColumn)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - Artists"

    Private Sub mnuArtistSelectArtist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArtistSelectArtist.Click, tbrMainbtnArtistSelect.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The OK flag and the selected artist are cleared before the dialog opens, so
            ' afterwards they hold only what this dialog run set.
            blnSelectArtistOkButton = False
            Call ResetArtistClass(clsSelectedArtist)
            Call OpenForm(frmSelectArtist)
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - Songs"

    Private Sub mnuSongSelectSong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSongSelectSong.Click, tbrMainbtnSongSelect.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The OK flag and the selected song are cleared first, for the same reason as in the
            ' artist handler.
            blnSelectSongOkButton = False
            Call ResetSongClass(clsSelectedSong)
            Call OpenForm(frmSelectSong)
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - Albums"

    Private Sub mnuAlbumSelectAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlbumSelectAlbum.Click, tbrMainbtnAlbumSelect.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only the selected album is reset here; unlike the artist and song handlers, no
            ' OK-button flag is cleared.
            Call ResetAlbumClass(clsSelectedAlbum)
            Call OpenForm(frmSelectAlbum)
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Menu - File"

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click, tbrMainbtnExit.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Close raises the form's closing events; the cursor line after it still runs once
            ' Close returns.
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuSongAddSong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSongAddSong.Click, tbrMainbtnSongAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            AddSong()
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuArtistAddArtist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArtistAddArtist.Click, tbrMainbtnArtistAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            AddArtist()
            PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuAlbumAddAlbum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlbumAddAlbum.Click, tbrMainbtnAlbumAdd.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Same add-then-refresh pattern as songs and artists, with every AddAlbum argument
            ' fixed.
            Call AddAlbum(0, 0, -1, -1, "", False, False, "")
            Call PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileImportImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportImages.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            OpenForm(frmImportImages)
            ' Both flags are set before PopulateTreeview is called.
            blnMainScreenDisplay = True
            blnRefreshViewDetails = True
            Call PopulateTreeview(False, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuFileImportLyrics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileImportLyrics.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The import type string is set before frmImportStatus opens; the tree is not
            ' repopulated here.
            strImportType = "Import Lyrics For All Songs"
            OpenForm(frmImportStatus)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "Help"

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        Try
            Dim strHelpFile As String = ""
            ' The path is built with backslashes from strDefaultDir.
            strHelpFile = strDefaultDir + "\Help\TORVIRIA Music Catalogue User Manual.pdf"
            If System.IO.File.Exists(strHelpFile) Then
                ' Backslashes become the platform's separator and the path is wrapped in quotes so
                ' spaces survive, then xdg-open is started with it.
                Process.Start("xdg-open", """" & strHelpFile.Replace("\"c, IO.Path.DirectorySeparatorChar) & """")
            Else
                DisplayMessagebox("TORVIRIA Music Catalogue Help", "Cannot find the help file.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            ' Any exception in this handler, including a failure to start xdg-open, shows this
            ' message instead of going to ErrorProcess.
            DisplayMessagebox("TORVIRIA Music Catalogue Help", "Adobe Reader must be installed to view the help file.", MsgBoxStyle.Critical)
        End Try
    End Sub

#Region "Help - Update"

    Private Sub mnuHelpCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCheckForUpdates.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            modUpdate.CheckForUpdatesXML(True, True)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuHelpUpdateFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpUpdateFromFile.Click
        ' This handler has no Try block, so an exception from UpdateFromFile is not passed to
        ' ErrorProcess and propagates to the caller.
        Me.Cursor = Cursors.WaitCursor
        Call modUpdate.UpdateFromFile()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            OpenForm(frmAbout)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuHelpReportError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpReportError.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The flag is set on frmReportBug before it opens; the feature-request handler sets
            ' isFeatureRequest on the same form instead.
            frmReportBug.isBugReport = True
            OpenForm(frmReportBug)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuHelpRequestFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpRequestFeature.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            frmReportBug.isFeatureRequest = True
            OpenForm(frmReportBug)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "TreeviewFilter"

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub mnuViewTreeviewFilterAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Acts only when the All item isn't already checked, so clicking an active All does
            ' nothing.
            If sender.checked = False Then
                RemoveTreeviewMediaFilter(sender)
                ' The filter handlers pass True as the second argument, while the add and maintain
                ' handlers pass False.
                PopulateTreeview(False, True, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "TreeviewMusicFilter"

    ''' <summary>
    ''' Music counterpart of the media All handler, but without a Try block.
    ''' </summary>
    Private Sub mnuMusicFilterAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewMusicFilterAll.Click
        Me.Cursor = Cursors.WaitCursor

        If sender.checked = False Then
            RemoveTreeviewMusicFilter(sender)
            PopulateTreeview(False, True, False)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Both music items toggle. For example, clicking an unchecked With Music makes its Tag the
    ''' filter and leaves it as the only checked item. Clicking it again empties the filter and
    ''' checks All.
    ''' </summary>
    Private Sub mnuViewMusicFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewMusicFilterWithoutMusic.Click, mnuViewMusicFilterWithMusic.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim blnMusicFound As Boolean = False
            Dim objField As ADODB.Field, objMenuItem As Object = New Object
            Dim blnCheckMusic As Boolean = True

            ' Cleared first, so if rsTreeview has no Music column the filter ends up empty and
            ' nothing else changes.
            strTreeviewMusicFilter = ""
            ' Scans the field names to confirm the current tree recordset has a Music column.
            For Each objField In rsTreeview.Fields
                If objField.Name = "Music" Then
                    blnMusicFound = True
                    Exit For
                End If
            Next

            If blnMusicFound = True Then

                If sender.checked = True Then
                    UncheckMenuItems(mnuViewMusicFilter.DropDownItems, True)
                    strTreeviewMusicFilter = ""
                    mnuViewMusicFilterAll.Checked = True
                Else
                    UncheckMenuItems(mnuViewMusicFilter.DropDownItems, True)

                    strTreeviewMusicFilter = sender.Tag
                    sender.checked = True
                End If
                ' A blank or all-space Tag also leaves All checked, because it counts as no
                ' filter.
                If Len(Trim(strTreeviewMusicFilter)) = 0 Then mnuViewMusicFilterAll.Checked = True
                ' The flag is raised before repopulating.
                updateDetails.FilterMusicChange = True

                PopulateTreeview(False, True, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub mnuViewMusicFilterWithoutMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewMusicFilterWithoutMusic.Click
        Try

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the media filter: it unchecks the whole media menu and its submenus, checks sender
    ''' (the All item) and flags the change. It does not repopulate; callers do that.
    ''' </summary>
    Private Sub RemoveTreeviewMediaFilter(ByVal sender As System.Object)
        Try
            Me.Cursor = Cursors.WaitCursor

            UncheckMenuItems(mnuViewMediaFilter.DropDownItems, True)
            sender.checked = True
            updateDetails.FilterMediaChange = True
            ' ReDim without Preserve leaves one Nothing slot, and Len of Nothing is 0, which is
            ' how the All test in the media handler detects "no filter".
            ReDim arrTreeviewMediaFilter(0)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Music counterpart: unchecks the music menu, checks sender, flags the change and empties the
    ''' filter string, without repopulating.
    ''' </summary>
    Private Sub RemoveTreeviewMusicFilter(ByVal sender As System.Object)
        Try
            Me.Cursor = Cursors.WaitCursor

            UncheckMenuItems(mnuViewMusicFilter.DropDownItems, True)
            sender.checked = True
            updateDetails.FilterMusicChange = True
            strTreeviewMusicFilter = ""

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "TreeviewMediaFilter"
    ''' <summary>
    ''' Toggles one media type and rebuilds arrTreeviewMediaFilter from every checked item. This
    ''' handler also has no Handles clause.
    ''' </summary>
    Private Sub mnuViewTreeviewFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim blnMediaFound As Boolean = False
            Dim objField As ADODB.Field, objMenuItem As Object = New Object
            Dim intFilterCount As Short = 0
            Dim blnIncludeAllMediaTypes As Boolean = True

            ' Starts empty, so if rsTreeview has no ImageKey column the media filter is left
            ' cleared.
            ReDim arrTreeviewMediaFilter(0)
            For Each objField In rsTreeview.Fields
                If objField.Name = "ImageKey" Then
                    blnMediaFound = True
                    Exit For
                End If
            Next
            Dim menuAll As New ToolStripMenuItem
            menuAll = mnuViewMediaFilter.DropDownItems("mnuViewMediaFilterAll")
            If blnMediaFound = True Then
                ' Flips the clicked item and unchecks All, so the array below is rebuilt from the
                ' checked type items on every click.
                sender.checked = Not sender.checked
                menuAll.Checked = False
                If menuAll.Checked = True Then
                Else
                    ' The upper bound is Count-2, giving Count-1 slots. That covers every item
                    ' except All, which is unchecked and never added. For example, 5 items (All, a
                    ' separator, 3 types) give 4 slots, at most 3 of them filled, and the rest
                    ' stay Nothing.
                    ReDim arrTreeviewMediaFilter(mnuViewMediaFilter.DropDownItems.Count - 2)

                    For Each objMenuItem In mnuViewMediaFilter.DropDownItems
                        Select Case objMenuItem.GetType.Name
                            Case "ToolStripMenuItem"
                                If objMenuItem.Checked Then
                                    ' Each checked item fills the next slot; for example, tags 2
                                    ' and 5 checked give "MediaTypeID = 2" and "MediaTypeID = 5".
                                    arrTreeviewMediaFilter(intFilterCount) = "MediaTypeID = " & objMenuItem.tag
                                    intFilterCount += 1
                                Else
                                    ' Only an unchecked item other than All (Tag -1) means not
                                    ' every media type is selected.
                                    If objMenuItem.tag = -1 Then
                                    Else
                                        blnIncludeAllMediaTypes = False
                                    End If
                                End If
                            Case "ToolStripSeparator"
                            Case Else
                                Debug.Print(objMenuItem.GetType.Name)
                        End Select
                    Next
                End If
                ' When every type item is checked, the filter is dropped and All checked instead.
                ' For example, with all 3 types ticked the array is reset to one empty slot.
                If blnIncludeAllMediaTypes = True Then
                    RemoveTreeviewMediaFilter(menuAll)
                End If
                ' When no type is checked, the first slot is still empty, so All is checked again.
                If Len(arrTreeviewMediaFilter(0)) = 0 Then menuAll.Checked = True
                updateDetails.FilterMediaChange = True
                PopulateTreeview(False, True, False)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Switches what the tree displays. It returns at once if the item is already active; otherwise
    ''' it clears the text box, alphabet, media and music filters, checks only the clicked item and
    ''' rebuilds the tree with its first flag True.
    ''' </summary>
    Private Sub mnuTreeview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor

            If sender.checked = True Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim menuAll As New ToolStripMenuItem
            menuAll = mnuViewMediaFilter.DropDownItems("mnuViewMediaFilterAll")
            tbrTreeviewtxtFilter.Text = ""
            strTreeviewFilterAttribute = sender.tag

            Call RemoveAlphabetButtonCheck()
            ' Both filters are reset so the new view starts unfiltered.
            Call RemoveTreeviewMediaFilter(menuAll)
            Call RemoveTreeviewMusicFilter(mnuViewMusicFilterAll)

            Call UncheckMenuItems(mnuTreeview.DropDownItems, True)
            sender.Checked = True
            arrTreeviewFilter = New ArrayList
            ' Narrows rsMenu to the row for this form and the clicked item's name; Detail is then
            ' read from the current record of that filtered set.
            rsMenu.Filter = "FormName = '" & Name & "'" _
                & " and Name = '" & sender.Name & "'"

            selectedTreeviewContents = New clsDisplayContents(CStr(rsMenu.Fields.Item("Detail").Value))
            ' Removing the filter afterwards restores the full rsMenu for later lookups.
            rsMenu.Filter = ADODB.FilterGroupEnum.adFilterNone
            PopulateTreeview(True, False, False)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively unchecks every ToolStripMenuItem in the collection. Separators are skipped and
    ''' any other item type is only printed to debug output. The recursive call always passes True,
    ''' so below the top level every descendant is unchecked.
    ''' </summary>
    Public Sub UncheckMenuItems(ByVal DropDownItems As ToolStripItemCollection, ByVal IncludeSubMenus As Boolean)
        Try
            ' Nested calls also set and reset the cursor; the outermost call's reset runs last.
            Me.Cursor = Cursors.WaitCursor
            Dim objMenuItem As Object = New Object

            For Each objMenuItem In DropDownItems
                Select Case objMenuItem.GetType.Name
                    Case "ToolStripMenuItem"
                        objMenuItem.Checked = False
                        If IncludeSubMenus = True Then UncheckMenuItems(objMenuItem.DropDownItems, True)
                    Case "ToolStripSeparator"

                    Case Else
                        Debug.Print(objMenuItem.GetType.Name)
                End Select
            Next
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
