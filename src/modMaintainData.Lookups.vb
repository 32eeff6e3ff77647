Option Explicit On

Imports ADODB
Imports System.Windows.Forms
Partial Module modMaintainData

#Region "Maintain Data"
    ''' <summary>
    ''' Adds a genre when ItemID is 0, otherwise renames the genre with that ID. Sets
    ''' intSelectedItemID to the saved ID. Returns False when another genre already has the name or
    ''' when an error occurs.
    ''' </summary>
    Private Function MaintainGenreRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        'Inputs: The primary key, the name of the record
        'Processing: Either add a new record if the key is 0, or update the existing record
        'Outputs: Boolean value if the save was successful

        Try
            'First check if the name has changed for an existing record, or if an existing record already has this name for a new record
            rsGenre.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            ' For a new record ItemID is 0, so any row with the same name and an ID other than 0
            ' blocks the save. For an existing record its own row is excluded, so saving it again
            ' under an unchanged name passes.
            If rsGenre.RecordCount > 0 Then
                'Name is used by a different record.
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                ' The recordset is shared by the module. The filter is cleared on each normal exit
                ' so that later code sees all rows.
                rsGenre.Filter = FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsGenre.AddNew()
                    ' Only the trimmed name is stored. The FormatApostrophe result is used only
                    ' inside the filter text.
                    rsGenre.Fields("Name").Value = Trim(ItemName)
                    'Prepare for update
                    genreMajorUpdate()
                Else
                    'Check which fields have changed, and prepare for update
                    rsGenre.Filter = "id = " & ItemID
                    ' This reads as (Value = Trim(ItemName)) = False, so it is true only when the
                    ' stored name differs. The id filter must match a row; if it matches none,
                    ' reading Fields throws and the function returns False through the Catch.
                    If rsGenre.Fields("Name").Value = Trim(ItemName) = False Then
                        rsGenre.Fields("Name").Value = Trim(ItemName)
                        'Prepare for update
                        genreMajorUpdate()
                    End If
                End If

                ' An existing record whose name has not changed is not saved. The function still
                ' sets intSelectedItemID and returns True.
                If updateDetails.GenreMajorUpdate = True Then
                    'Save new record
                    rsGenre.Update()
                End If

                ' The ID must be read before the filter is cleared, because setting Filter makes
                ' the first row of the new set current. For a new record the current row is the
                ' one just added.
                intSelectedItemID = CInt(rsGenre.Fields("ID").Value)

                'Clear filter
                rsGenre.Filter = FilterGroupEnum.adFilterNone

                Return True
            End If
        Catch ex As Exception
            ' On an exception the function falls past End Try and returns the Boolean default,
            ' False. The filter is not cleared on this path.
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same rules as MaintainGenreRecord, applied to rsMerchant and the merchant update flag.
    ''' </summary>
    Private Function MaintainMerchantRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        'Inputs: The primary key, the name of the record
        'Processing: Either add a new record if the key is 0, or update the existing record
        'Outputs: Boolean value if the save was successful

        Try
            'First check if the name has changed for an existing record, or if an existing record already has this name for a new record
            rsMerchant.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsMerchant.RecordCount > 0 Then
                'Name is used by a different record.
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsMerchant.Filter = FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsMerchant.AddNew()
                    rsMerchant.Fields("Name").Value = Trim(ItemName)
                    'Prepare for update
                    merchantMajorUpdate()
                Else
                    'Check which fields have changed, and prepare for update
                    rsMerchant.Filter = "id = " & ItemID
                    If rsMerchant.Fields("Name").Value = Trim(ItemName) = False Then
                        rsMerchant.Fields("Name").Value = Trim(ItemName)
                        'Prepare for update
                        merchantMajorUpdate()
                    End If
                End If

                If updateDetails.MerchantMajorUpdate = True Then
                    'Save new record
                    rsMerchant.Update()
                End If

                intSelectedItemID = CInt(rsMerchant.Fields("ID").Value)

                'Clear filter
                rsMerchant.Filter = FilterGroupEnum.adFilterNone

                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same rules as MaintainGenreRecord, applied to rsPackaging and the packaging update flag.
    ''' </summary>
    Private Function MaintainPackagingRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        'Inputs: The primary key, the name of the record
        'Processing: Either add a new record if the key is 0, or update the existing record
        'Outputs: Boolean value if the save was successful

        Try
            'First check if the name has changed for an existing record, or if an existing record already has this name for a new record
            rsPackaging.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsPackaging.RecordCount > 0 Then
                'Name is used by a different record.
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsPackaging.Filter = FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsPackaging.AddNew()
                    rsPackaging.Fields("Name").Value = Trim(ItemName)
                    'Prepare for update
                    packagingMajorUpdate()
                Else
                    'Check which fields have changed, and prepare for update
                    rsPackaging.Filter = "id = " & ItemID
                    If rsPackaging.Fields("Name").Value = Trim(ItemName) = False Then
                        rsPackaging.Fields("Name").Value = Trim(ItemName)
                        'Prepare for update
                        packagingMajorUpdate()
                    End If
                End If

                If updateDetails.PackagingMajorUpdate = True Then
                    'Save new record
                    rsPackaging.Update()
                End If

                intSelectedItemID = CInt(rsPackaging.Fields("ID").Value)

                'Clear filter
                rsPackaging.Filter = FilterGroupEnum.adFilterNone

                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same rules as MaintainGenreRecord, applied to rsRecordLabel and the record label update
    ''' flag.
    ''' </summary>
    Private Function MaintainRecordLabelRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        'Inputs: The primary key, the name of the record
        'Processing: Either add a new record if the key is 0, or update the existing record
        'Outputs: Boolean value if the save was successful

        Try
            'First check if the name has changed for an existing record, or if an existing record already has this name for a new record
            rsRecordLabel.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsRecordLabel.RecordCount > 0 Then
                'Name is used by a different record.
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsRecordLabel.Filter = FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsRecordLabel.AddNew()
                    rsRecordLabel.Fields("Name").Value = Trim(ItemName)
                    'Prepare for update
                    recordLabelMajorUpdate()
                Else
                    'Check which fields have changed, and prepare for update
                    rsRecordLabel.Filter = "id = " & ItemID
                    If rsRecordLabel.Fields("Name").Value = Trim(ItemName) = False Then
                        rsRecordLabel.Fields("Name").Value = Trim(ItemName)
                        'Prepare for update
                        recordLabelMajorUpdate()
                    End If
                End If

                If updateDetails.RecordLabelMajorUpdate = True Then
                    'Save new record
                    rsRecordLabel.Update()
                End If

                intSelectedItemID = CInt(rsRecordLabel.Fields("ID").Value)

                'Clear filter
                rsRecordLabel.Filter = FilterGroupEnum.adFilterNone

                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds or updates an artist type with its name, default flag and sort name formatting key. A
    ''' name change counts as a major update, and a default or formatting change counts as minor;
    ''' either one triggers the save. Saving with DefaultArtistType True clears the default flag on
    ''' another artist type.
    ''' </summary>
    Public Function MaintainArtistTypeRecord(ByVal ArtistTypeID As Integer, ByVal ArtistTypeName As String, ByVal DefaultArtistType As Boolean, ByVal ArtistTypeFormatting As Integer) As Boolean
        'Inputs: The primary key, the name of the record
        'Processing: Either add a new record if the key is 0, or update the existing record
        'Outputs: Boolean value if the save was successful

        Try
            'First check if the name has changed for an existing record, or if an existing record already has this name for a new record
            rsArtistType.Filter = "Name = '" & Trim(FormatApostrophe(ArtistTypeName)) & "' and ID <> " & ArtistTypeID

            If rsArtistType.RecordCount > 0 Then
                'Name is used by a different record.
                DisplayErrorMessageBox(strSelectGenericMode & " Artist Type", "Save Artist Type", "Artist Type '" & ArtistTypeName & "' already exists.", MsgBoxStyle.OkOnly)
                rsArtistType.Filter = FilterGroupEnum.adFilterNone
                Return False
            Else
                If ArtistTypeID = 0 Then
                    rsArtistType.AddNew()
                    rsArtistType.Fields("Name").Value = Trim(ArtistTypeName)
                    rsArtistType.Fields("Default").Value = DefaultArtistType
                    rsArtistType.Fields("Fk_SortNameFormattingID").Value = ArtistTypeFormatting

                    'Prepare for update
                    artistTypeMajorUpdate()
                    ' A new record sets both flags, so the save below always runs for it.
                    artistTypeMinorUpdate()
                Else

                    'Check which fields have changed, and prepare for update
                    rsArtistType.Filter = "id = " & ArtistTypeID
                    If rsArtistType.Fields("Name").Value = Trim(ArtistTypeName) = False Then
                        'Prepare for update
                        artistTypeMajorUpdate()
                        rsArtistType.Fields("Name").Value = Trim(ArtistTypeName)
                    End If
                    If rsArtistType.Fields("Default").Value = DefaultArtistType = False Then
                        'Prepare for update
                        artistTypeMinorUpdate()
                        rsArtistType.Fields("Default").Value = DefaultArtistType
                    End If
                    If rsArtistType.Fields("Fk_SortNameFormattingID").Value = ArtistTypeFormatting = False Then
                        'Prepare for update
                        artistTypeMinorUpdate()
                        rsArtistType.Fields("Fk_SortNameFormattingID").Value = ArtistTypeFormatting
                    End If
                End If

                ' An existing record with no changed field is not saved, but the default check
                ' below still runs.
                If updateDetails.ArtistTypeMajorUpdate = True Or updateDetails.ArtistTypeMinorUpdate = True Then
                    'Save new record
                    rsArtistType.Update()
                End If

                ' For a new record ArtistTypeID is still 0 here. Reloading it from the saved row
                ' makes the default check below skip the record just saved rather than ID 0, so
                ' the new default is not switched straight back off.
                ArtistTypeID = CInt(rsArtistType.Fields("ID").Value)

                intSelectedItemID = CInt(rsArtistType.Fields("ID").Value)

                'Only one default artist type is possible at a time
                'Turn if off for any other artist type 
                'Clear filter
                rsArtistType.Filter = FilterGroupEnum.adFilterNone

                ' Other defaults are cleared only when this record is saved as default. Saving
                ' with False can leave no artist type as default.
                If DefaultArtistType Then
                    rsArtistType.Filter = "Default = True and ID <> " & ArtistTypeID
                    If rsArtistType.RecordCount > 0 Then
                        ' Only the current row of the filtered set is changed. The one-default
                        ' rule holds only while at most one other artist type is marked default.
                        rsArtistType.Fields("Default").Value = False
                    End If
                    'Clear filter
                    rsArtistType.Filter = FilterGroupEnum.adFilterNone

                End If
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function


#Region "Colour Scheme"
    ''' <summary>
    ''' Saves every colour setting of the scheme, whether new or existing. Sets intSelectedItemID
    ''' and returns False on a duplicate name or an error.
    ''' </summary>
    Public Function MaintainColourSchemeRecord(ByVal clsSelectedColourScheme As clsColourScheme) As Boolean
        'Inputs: Object containing the all settings for the colour scheme
        'Processing: Either add or update a colour scheme record with all of the setting
        'Outputs: Boolean value if the save was successful

        Try
            Dim strSelectedItemName As String = ""
            ' The formatted name is used only to build the filter. The stored name is the trimmed
            ' original.
            strSelectedItemName = Trim(FormatApostrophe(clsSelectedColourScheme.Name))

            rsColourScheme.Filter = "Name = '" & strSelectedItemName & "' and ID <> " & clsSelectedColourScheme.ID

            ' The filter is cleared before the message is shown, so the recordset is unfiltered on
            ' this early return.
            If rsColourScheme.RecordCount > 0 Then
                'Name is used by a different record.
                rsColourScheme.Filter = FilterGroupEnum.adFilterNone
                DisplayErrorMessageBox(strSelectGenericMode & " Colour Scheme", "Save Colour Scheme", "Colour Scheme Name '" & clsSelectedColourScheme.Name & "' already exists.", MsgBoxStyle.OkOnly)
                Return False
            Else
                'If the selected ID is 0 then a new colour scheme is being created 
                If clsSelectedColourScheme.ID = 0 Then
                    ' Unlike the other lookups, every field is written below and Update always
                    ' runs, even when no value changed.
                    rsColourScheme.AddNew()
                Else
                    'Check which fields have changed, and prepare for update
                    rsColourScheme.Filter = "id = " & clsSelectedColourScheme.ID
                    ' The stored name is checked before it is overwritten below, so renaming the
                    ' scheme that is in use still flags it for reload. A new scheme never sets the
                    ' flag.
                    If rsColourScheme.Fields("Name").Value = clsReferenceData.SelectedColourScheme Then
                        ReferencesToLoad.ReloadColourScheme = True
                    End If

                End If
                'Save values that have been amended in memory plus any new colour scheme data
                rsColourScheme.Fields("Name").Value = Trim(clsSelectedColourScheme.Name)
                rsColourScheme.Fields("clrFormBackground").Value = clsSelectedColourScheme.FormBackground
                rsColourScheme.Fields("clrHighlight").Value = clsSelectedColourScheme.Highlight
                rsColourScheme.Fields("clrSplitter").Value = clsSelectedColourScheme.Splitter
                rsColourScheme.Fields("clrRow").Value = clsSelectedColourScheme.GridRowBackground
                rsColourScheme.Fields("clrAlternateRow").Value = clsSelectedColourScheme.GridRowBackground2
                rsColourScheme.Fields("clrText").Value = clsSelectedColourScheme.Text
                rsColourScheme.Fields("clrFrameText").Value = clsSelectedColourScheme.FrameText
                rsColourScheme.Fields("clrControlBorder").Value = clsSelectedColourScheme.ControlBorder
                rsColourScheme.Fields("clrControlBack").Value = clsSelectedColourScheme.ControlBackground

                rsColourScheme.Fields("clrJBToolstrip_checkBack").Value = clsSelectedColourScheme.CheckBoxBackground
                rsColourScheme.Fields("clrJBToolstrip_contextMenuBack").Value = clsSelectedColourScheme.ContextMenuBackground
                rsColourScheme.Fields("clrJBToolstrip_gripLight").Value = clsSelectedColourScheme.GripLight
                rsColourScheme.Fields("clrJBToolstrip_gripDark").Value = clsSelectedColourScheme.GripDark
                rsColourScheme.Fields("clrJBToolstrip_imageMargin").Value = clsSelectedColourScheme.ImageMargin
                rsColourScheme.Fields("clrJBToolstrip_menuBorder").Value = clsSelectedColourScheme.MenuBorder
                rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBorder").Value = clsSelectedColourScheme.MenuItemSelectedBorder
                rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBackground").Value = clsSelectedColourScheme.MenuItemSelectedBackground
                rsColourScheme.Fields("clrJBToolstrip_separatorLight").Value = clsSelectedColourScheme.SeperatorLight
                rsColourScheme.Fields("clrJBToolstrip_separatorDark").Value = clsSelectedColourScheme.SeperatorDark
                rsColourScheme.Fields("clrJBToolstrip_TextEnabled").Value = clsSelectedColourScheme.TextEnabled
                rsColourScheme.Fields("clrJBToolstrip_TextDisabled").Value = clsSelectedColourScheme.TextDisabled
                rsColourScheme.Fields("clrJBToolstrip_arrowLight").Value = clsSelectedColourScheme.ArrowLight
                rsColourScheme.Fields("clrJBToolstrip_arrowDark").Value = clsSelectedColourScheme.ArrowDark
                rsColourScheme.Fields("clrJBToolstrip_contextCheckBorder").Value = clsSelectedColourScheme.ContextMenuCheckBorder
                rsColourScheme.Fields("clrJBToolstrip_contextCheckTick").Value = clsSelectedColourScheme.ContextMenuCheckTick
                rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderDark").Value = clsSelectedColourScheme.ContextMenuItemSelectedBorderDark
                rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderLight").Value = clsSelectedColourScheme.ContextMenuItemSelectedBorderLight
                rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundLight").Value = clsSelectedColourScheme.ContextMenuItemSelectedBackgroundLight
                rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium").Value = clsSelectedColourScheme.ContextMenuItemSelectedBackgroundMedium
                rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundDark").Value = clsSelectedColourScheme.ContextMenuItemSelectedBackgroundDark
                rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderDark").Value = clsSelectedColourScheme.ToolbarItemCheckedBorderDark
                rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderLight").Value = clsSelectedColourScheme.ToolbarItemCheckedBorderLight
                rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundLight").Value = clsSelectedColourScheme.ToolbarItemCheckedBackgroundLight
                rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundMedium").Value = clsSelectedColourScheme.ToolbarItemCheckedBackgroundMedium
                rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundDark").Value = clsSelectedColourScheme.ToolbarItemCheckedBackgroundDark

                'Save the record.
                rsColourScheme.Update()

                intSelectedItemID = CInt(rsColourScheme.Fields("ID").Value)

                'Clear filter
                rsColourScheme.Filter = FilterGroupEnum.adFilterNone

                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
#End Region

#End Region

End Module
