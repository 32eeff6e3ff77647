''' <summary>
''' Loads application settings from the shared rsReference recordset into clsReferenceData, and
''' writes single settings back to that recordset by key or by ID. Every lookup narrows a recordset
''' with a Filter string, reads or writes the first visible record's Details field, and then sets
''' the Filter back to adFilterNone so the next caller sees all rows. The role helpers turn the
''' names chosen in numbered role combo boxes into role IDs using rsComposerRole or rsArtistRole in
''' the same way. PopulateArrID copies a grid's ID column into an array. Every method sends any
''' exception to ErrorProcess instead of rethrowing it, so callers get no signal that a step failed.
''' </summary>
Module modMaintainData
    ''' <summary>
    ''' LoadAllSettings loads every group, and it is the only way to load the general group (startup
    ''' and auto-update). Any other group loads only when its flag in ReferencesToLoad is set. If a
    ''' filter matches no row, reading Details raises an error that jumps to ErrorProcess, so later
    ''' groups are skipped and the filter is left in place.
    ''' </summary>
    Public Sub LoadReferenceData(ByVal LoadAllSettings As Boolean)
        Try
            With rsReference
                If LoadAllSettings = True Then
                    '+ General settings +
                    'Startup
                    .Filter = "Type = 'Preferences' and Code = 'Startup' and SubCode = 'Maximised'"
                    clsReferenceData.StartupMaximised = .Fields("Details").Value
                    'AutoUpdate
                    .Filter = "Type = 'Update' and Code = 'AutoUpdate' and SubCode = 'Setting'"
                    ' All four flags are cleared before the match, so at most one ends up True.
                    ' For example, "optWeekly" sets only AutoUpdateSettingWeekly, and an unknown
                    ' or blank value leaves all four False.
                    clsReferenceData.AutoUpdateSettingNever = False
                    clsReferenceData.AutoUpdateSettingDaily = False
                    clsReferenceData.AutoUpdateSettingWeekly = False
                    clsReferenceData.AutoUpdateSettingMonthly = False
                    Select Case .Fields("Details").Value
                        Case "optNever"
                            clsReferenceData.AutoUpdateSettingNever = True
                        Case "optDaily"
                            clsReferenceData.AutoUpdateSettingDaily = True
                        Case "optWeekly"
                            clsReferenceData.AutoUpdateSettingWeekly = True
                        Case "optMonthly"
                            clsReferenceData.AutoUpdateSettingMonthly = True
                    End Select
                    .Filter = "Type = 'Update' and Code = 'AutoUpdate' and SubCode = 'LastCheck'"
                    Try
                        ' A Details value that cannot be parsed as a date is caught here rather
                        ' than by the outer handler, so loading carries on with a fixed fallback
                        ' date.
                        clsReferenceData.AutoUpdateLastCheck = Date.Parse(CStr(.Fields("Details").Value))
                    Catch
                        clsReferenceData.AutoUpdateLastCheck = New Date(2010, 1, 1)
                    End Try
                End If
                If ReferencesToLoad.LoadDatabaseSettings = True Or LoadAllSettings = True Then
                    '+ Database settings +
                    .Filter = "Type = 'Database' and Code = 'Backup' and SubCode = 'Compress'"
                    clsReferenceData.DatabaseBackupCompress = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadExportSettings = True Or LoadAllSettings = True Then
                    '+ Export settings +
                    .Filter = "Type = 'Export' and Code = 'FileLocation'"
                    clsReferenceData.ExportFileLocation = .Fields("Details").Value
                    'Catalogue
                    .Filter = "Type = 'Catalogue' and Code = 'ExportedAlbums' and SubCode = 'Directory'"
                    clsReferenceData.CatalogueExportedAlbumsDirectory = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadMergeComposer = True Or LoadAllSettings = True Then
                    '+ Merge composer settings +
                    .Filter = "Type = 'MergeComposer' and Code = 'DeleteComposer'"
                    clsReferenceData.MergeComposer_DeleteComposer = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadImageSettings = True Or LoadAllSettings = True Then
                    '+ Image Settings +
                    .Filter = "Type = 'Picture' and Code = 'ThumbnailPictureMaxSize'"
                    clsReferenceData.ThumbnailPictureMaxSize = .Fields("Details").Value
                End If
                If ReferencesToLoad.ReloadColourScheme = True Or LoadAllSettings = True Then
                    '+ Colour Scheme +
                    .Filter = "Type = 'ColourScheme' and Code = 'Selected'"
                    clsReferenceData.SelectedColourScheme = .Fields("Details").Value
                    ' Only the exact text "System Colours" turns the scheme off; any other value,
                    ' including an empty one, sets UseColourScheme to True.
                    If clsReferenceData.SelectedColourScheme = "System Colours" Then
                        clsReferenceData.UseColourScheme = False
                    Else
                        clsReferenceData.UseColourScheme = True
                    End If
                End If
                If ReferencesToLoad.LoadSongSettings = True Or LoadAllSettings = True Then
                    '+ Song section +
                    'Add track
                    .Filter = "Type = 'Song' and Code = 'AddTrack'"
                    clsReferenceData.AutomaticallyAddTrack = .Fields("Details").Value
                    'Retain lyrics
                    .Filter = "Type = 'Song' and Code = 'RetainLyrics'"
                    clsReferenceData.RetainLyrics = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadTrackSettings = True Or LoadAllSettings = True Then
                    '+ Track Settings +
                    'Bonus text
                    .Filter = "Type = 'Track' and Code = 'BonusText'"
                    clsReferenceData.TrackBonusText = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadReportSettings = True Or LoadAllSettings = True Then
                    '+ Report Settings +
                    'Opacity
                    .Filter = "Type = 'Report' and Code = 'Opacity'"
                    clsReferenceData.ReportOpacity = .Fields("Details").Value
                    'Album cover
                    .Filter = "Type = 'Report' and Code = 'AlbumCover' and SubCode = 'Width'"
                    clsReferenceData.ReportAlbumCoverWidth = .Fields("Details").Value
                    .Filter = "Type = 'Report' and Code = 'AlbumCover' and SubCode = 'Height'"
                    clsReferenceData.ReportAlbumCoverHeight = .Fields("Details").Value
                    .Filter = "Type = 'Report' and Code = 'AlbumCover' and SubCode = 'MaxTracksPerCover'"
                    clsReferenceData.ReportAlbumCoverMaxTracksPerCover = .Fields("Details").Value
                End If
                If ReferencesToLoad.PictureThumbnailSuffix = True Or LoadAllSettings = True Then
                    ' This group depends on the PictureThumbnailSuffix flag, separate from the
                    ' other picture settings loaded by LoadImageSettings and LoadImageDirectory.
                    .Filter = "Type = 'Picture' and Code = 'Thumbnail' and SubCode = 'Suffix'"
                    clsReferenceData.PictureThumbnailFileNameSuffix = CStr(.Fields("Details").Value)
                End If
                If ReferencesToLoad.PopulateTreeview = True Or LoadAllSettings = True Then
                    '+ Treeview options +
                    .Filter = "Type = 'Treeview' and Code = 'ShowIcons'"
                    clsReferenceData.TreeviewShowIcons = CBool(.Fields("Details").Value)
                End If
                If ReferencesToLoad.LoadImageDirectory = True Or LoadAllSettings = True Then
                    '+ Image Settings +
                    'Directory
                    .Filter = "Type = 'Picture' and Code = 'Directory'"
                    clsReferenceData.ImageDirectory = CStr(.Fields("Details").Value)
                    .Filter = "Type = 'Picture' and Code = 'AlbumArtSubDirectory'"
                    clsReferenceData.AlbumArtSubDirecoty = CStr(.Fields("Details").Value)
                    .Filter = "Type = 'Picture' and Code = 'ArtistSubDirectory'"
                    clsReferenceData.ArtistSubDirectory = CStr(.Fields("Details").Value)
                End If
                If ReferencesToLoad.LoadMusicDirectory = True Or LoadAllSettings = True Then
                    '+ Music Settings +
                    .Filter = "Type = 'Music' and Code = 'Directory'"
                    clsReferenceData.MusicDirectory = CStr(.Fields("Details").Value)
                End If
                If ReferencesToLoad.LoadImportImageSettings = True Or LoadAllSettings = True Then
                    '+ Import image +
                    .Filter = "Type = 'ImportImage' and Code = 'DirectoryToImport'"
                    clsReferenceData.ImportImage_DirectoryToImport = CStr(.Fields("Details").Value)
                    .Filter = "Type = 'ImportImage' and Code = 'NumberOfDigitsToRemove'"
                    ' The text is stored into ImportImage_NumberOfDigitsToRemove as it stands, and
                    ' any conversion depends on that member's type.
                    clsReferenceData.ImportImage_NumberOfDigitsToRemove = CStr(.Fields("Details").Value)
                End If
                If ReferencesToLoad.LoadImportMusicSettings = True Or LoadAllSettings = True Then
                    '+ Import music +
                    .Filter = "Type = 'ImportMusic' and Code = 'DirectoryToImport'"
                    clsReferenceData.ImportMusic_DirectoryToImport = CStr(.Fields("Details").Value)
                    .Filter = "Type = 'ImportMusic' and Code = 'CopyImportedMusicToMusicFolder'"
                    clsReferenceData.CopyImportedMusicToMusicFolder = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadImportLogSettings = True Or LoadAllSettings = True Then
                    '+ Import logs +
                    .Filter = "Type = 'Logs' and Code = 'SaveLogs'"
                    clsReferenceData.Import_SaveLogs = .Fields("Details").Value
                End If
                If ReferencesToLoad.DisplayToolbars = True Or LoadAllSettings = True Then
                    '+ Display Toolbars +
                    'Main
                    .Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarMain'"
                    clsReferenceData.ViewToolbarMain = .Fields("Details").Value
                    'Music player
                    .Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarMusicPlayer'"
                    clsReferenceData.ViewToolbarMusicPlayer = .Fields("Details").Value
                    'Filter
                    .Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarFilter'"
                    clsReferenceData.ViewToolbarFilterTreeview = .Fields("Details").Value

                    .Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarAlphabeticFilter'"
                    clsReferenceData.ViewToolbarAlphabeticTreeviewFilter = .Fields("Details").Value

                    .Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarLocked'"
                    clsReferenceData.ToolbarsLocked = .Fields("Details").Value
                End If
                If ReferencesToLoad.MainScreenDisplay = True Or LoadAllSettings = True Then
                    '+ Main screen display format +
                    .Filter = "Type = 'View' and Code = 'Display' and SubCode = 'MultiTrack'"
                    clsReferenceData.MultiTrackDisplayed = .Fields("Details").Value
                    .Filter = "Type = 'View' and Code = 'Composer' and SubCode = 'DisplayFormat'"
                    clsReferenceData.ViewComposerDisplayFormat = .Fields("Details").Value
                End If
                If ReferencesToLoad.RebuildViewMenu = True Or LoadAllSettings = True Then
                    '+ View +
                    .Filter = "Type = 'View' and Code = 'SelectedView'"
                    ' The four view flags are reset first so that only the option named in Details
                    ' stays True. For example, "optDetails" sets only ViewDetails, and an unknown
                    ' value leaves all four False.
                    clsReferenceData.ViewSmallThumbnails = False
                    clsReferenceData.ViewMediumThumbnails = False
                    clsReferenceData.ViewLargeThumbnails = False
                    clsReferenceData.ViewDetails = False
                    Select Case .Fields("Details").Value
                        Case "optSmallThumbnails"
                            clsReferenceData.ViewSmallThumbnails = True
                        Case "optMediumThumbnails"
                            clsReferenceData.ViewMediumThumbnails = True
                        Case "optLargeThumbnails"
                            clsReferenceData.ViewLargeThumbnails = True
                        Case "optDetails"
                            clsReferenceData.ViewDetails = True
                    End Select
                End If
                If ReferencesToLoad.SetThumbnailPanelsScrollbarStatus = True Or LoadAllSettings = True Then
                    .Filter = "Type = 'View' and Code = 'Thumbnails'"
                    'Reset values
                    clsReferenceData.ViewThumbnailsScrollable = False
                    clsReferenceData.ViewThumbnailsPaged = False
                    'Set to True
                    Select Case .Fields("Details").Value
                        Case "optScrollable"
                            clsReferenceData.ViewThumbnailsScrollable = True
                        Case "optPaged"
                            clsReferenceData.ViewThumbnailsPaged = True
                    End Select
                End If
                If ReferencesToLoad.LoadMusicPlayerSettings = True Or LoadAllSettings = True Then
                    '+ Music player settings +
                    .Filter = "Type = 'MusicPlayer' and Code = 'DisplayLengthPlayed'"
                    clsReferenceData.MediaPlayer_DisplayLengthPlayed = .Fields("Details").Value

                    ' With no SubCode condition this filter also matches the Volume/Muted row read
                    ' next, so the volume comes from whichever of the two records is first.
                    .Filter = "Type = 'MusicPlayer' and Code = 'Volume'"
                    clsReferenceData.MusicPlayerVolume = .Fields("Details").Value

                    .Filter = "Type = 'MusicPlayer' and Code = 'Volume' and SubCode = 'Muted'"
                    clsReferenceData.MusicPlayerVolumeMuted = .Fields("Details").Value
                End If
                If ReferencesToLoad.LoadItunes = True Or LoadAllSettings = True Then
                    '+ Itunes +
                    'Itunes music library xml file
                    .Filter = "Type = 'Itunes' and Code = 'ItunesMusicLibraryXML' and SubCode = 'Location'"
                    clsReferenceData.ItunesMusicLibraryXMlLocation = .Fields("Details").Value
                    .Filter = "Type = 'Itunes' and Code = 'ItunesMusicLibraryXML' and SubCode = 'AppendOnly'"
                    clsReferenceData.ItunesMusicLibraryXMlAppendOnly = .Fields("Details").Value
                    .Filter = "Type = 'Itunes' and Code = 'ItunesMusicLibraryXML' and SubCode = 'LastTrackIDLoaded'"
                    clsReferenceData.ItunesMusicLibraryXMlLastTrackIDLoaded = .Fields("Details").Value
                    'Mp3 Music folder
                    .Filter = "Type = 'MP3' and Code = 'MusicFolder'"
                    clsReferenceData.MP3MusicFolder = .Fields("Details").Value
                    .Filter = "Type = 'MP3' and Code = 'MusicFolder' and SubCode = 'AppendOnly'"
                    clsReferenceData.MP3MusicFolderAppendOnly = .Fields("Details").Value
                End If
                '+ Reset filter +
                .Filter = ADODB.FilterGroupEnum.adFilterNone
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates the Details field of the first record that matches Type, Code and, when given,
    ''' SubCode. An empty SubCode drops that condition, so any SubCode under Type/Code can be the
    ''' row that gets changed. If nothing matches, setting the field raises an error that goes to
    ''' ErrorProcess, and the filter is not reset.
    ''' </summary>
    Public Sub MaintainReferenceData(ByVal Type As String, ByVal Code As String, ByVal SubCode As String, ByVal Details As String)
        Try
            With rsReference
                'Filter data to modify
                If Len(SubCode) > 0 Then
                    ' Single quotes are doubled so that values with apostrophes stay inside the
                    ' filter's quoted literals. For example, Code "O'Brien" becomes 'O''Brien'.
                    .Filter = "Type = '" & Replace(Type, "'", "''") & "' and Code = '" & Replace(Code, "'", "''") & "' and SubCode = '" & Replace(SubCode, "'", "''") & "'"
                Else
                    .Filter = "Type = '" & Replace(Type, "'", "''") & "' and Code = '" & Replace(Code, "'", "''") & "'"
                End If
                'Modify data
                .Fields("Details").Value = Details
                ' Update writes the change on the current record, which is the first row of the
                ' filtered view, back through the recordset.
                .Update()
                ' Clearing the filter is needed because rsReference is shared and
                ' LoadReferenceData sets its own filters on top of the full set.
                .Filter = ADODB.FilterGroupEnum.adFilterNone
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same update as MaintainReferenceData but keyed on the Id column. The integer is concatenated
    ''' straight into the filter, so for example ID 42 gives "Id = 42".
    ''' </summary>
    Public Sub MaintainReferenceDataFromID(ByVal ID As Integer, ByVal Details As String)
        Try
            With rsReference
                .Filter = "Id = " & ID
                'Modify data
                .Fields("Details").Value = Details
                .Update()
                .Filter = ADODB.FilterGroupEnum.adFilterNone
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads NumberComposerRoleCombos combo boxes named cmbComposerRole0, cmbComposerRole1 and so
    ''' on from Control, and writes one role ID per combo into intComposerRole. The array is not
    ''' resized here, so it must already hold at least that many elements. A count of zero leaves it
    ''' untouched.
    ''' </summary>
    Public Sub PopulateintComposerRole(ByVal Control As Control, ByRef intComposerRole() As Integer, ByRef NumberComposerRoleCombos As Integer)
        Try
            Dim cmbRole As New ComboBox
            Dim intCount As Short
            intCount = 0
            For intCount = 0 To NumberComposerRoleCombos - 1
                ' The combo is looked up by name in Control's own Controls collection. A missing
                ' name or a non-ComboBox control makes the cast or the next line fail, which is
                ' caught and passed to ErrorProcess.
                cmbRole = Control.Controls("cmbComposerRole" & CStr(intCount))
                ' If nothing is selected, SelectedItem is Nothing and ToString throws. That
                ' exception is caught below, so the remaining combos are not processed and the
                ' role filter stays set.
                If Len(Trim(cmbRole.SelectedItem.ToString)) = 0 Then
                    ' A blank first combo falls back to ID 0, and a blank later combo falls back
                    ' to ID 1, as the inline comments give those defaults.
                    If intCount = 0 Then
                        intComposerRole(intCount) = 0 'Default composer role to composer
                    Else
                        intComposerRole(intCount) = 1 'Get role from other'
                    End If
                Else
                    ' The role name is matched against the Name column, and the ID of the first
                    ' matching role row is used. A name with no matching row makes the ID read
                    ' fail into ErrorProcess.
                    rsComposerRole.Filter = "Name = '" & FormatApostrophe(cmbRole.SelectedItem.ToString) & "'"
                    intComposerRole(intCount) = rsComposerRole.Fields("ID").Value 'Get role id
                End If
            Next
            ' The shared role recordset is unfiltered again only after every combo has been
            ' handled.
            rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works like PopulateintComposerRole, but for combos named cmbArtistRole0 upward and looking
    ''' up IDs in rsArtistRole. The array must already hold at least one element and at least
    ''' NumberArtistRoleCombos elements.
    ''' </summary>
    Public Sub PopulateintArtistRole(ByVal Control As Control, ByRef intArtistRole() As Integer, ByRef NumberArtistRoleCombos As Integer)
        Try
            Dim cmbRole As New ComboBox
            Dim intCount As Short
            intCount = 0
            ' Element 0 is set before the loop, so it is 0 even when there are no combos. A blank
            ' first combo also gives 0, and a blank later combo gives 1.
            intArtistRole(0) = 0 'Default artist role to artist
            For intCount = 0 To NumberArtistRoleCombos - 1
                cmbRole = Control.Controls("cmbArtistRole" & CStr(intCount))
                If Len(Trim(cmbRole.SelectedItem.ToString)) = 0 Then
                    If intCount = 0 Then
                        intArtistRole(intCount) = 0 'Default artist role to artist
                    Else
                        intArtistRole(intCount) = 1
                    End If
                Else
                    ' The selected role name goes into a quoted filter literal on the Name column,
                    ' and the first matching row's ID is stored for this combo's index.
                    rsArtistRole.Filter = "Name = '" & FormatApostrophe(cmbRole.SelectedItem.ToString) & "'"
                    intArtistRole(intCount) = rsArtistRole.Fields("ID").Value 'Get role id
                End If
            Next
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces arrtID with a new array that has one element per grid row, holding each row's ID
    ''' cell in row order.
    ''' </summary>
    Public Sub PopulateArrID(ByVal dgvData As DataGridView, ByRef arrtID() As Integer)
        Try
            Dim intCount As Short
            intCount = 0
            'Populate tID array
            ReDim arrtID(dgvData.RowCount - 1)
            For intCount = 0 To dgvData.RowCount - 1
                ' The ID cell value is converted to Integer on assignment. A value that cannot be
                ' converted raises an error that goes to ErrorProcess, leaving the later elements
                ' at 0.
                arrtID(intCount) = dgvData.Rows(intCount).Cells("ID").Value
            Next
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Module
