' Checks whether a song duplicates another song of the same name, and saves single-name lookup
' records such as artist roles, composer roles, countries, discography groups and formats.
' ValidateSong reads every other song with the selected song's name, ordered by song and composer
' sequence. It makes two passes: first it looks for an exact ordered composer match, then for the
' same composers in a different order. MaintainSingleFieldData routes an entity name to a
' per-table routine. Each routine filters a shared module-level recordset to find duplicates, adds
' or edits a row, saves it when that entity's updateDetails flag is set, records the row's ID in
' intSelectedItemID, and clears the filter before returning.
Partial Module modMaintainData
    Public Function ValidateSong(ByVal arrComposerID() As Integer, ByVal DisplayMessagebox As Boolean, ByVal AlwaysUpdateSelectedSongID As Boolean) As Boolean
        ' Validations
        ' Song Does Not Allow Duplicates if Composer IDs are same. (same Song & Composer combination)
        ' Song Duplicates allowed in all other cases.
        Try
            ' One flag per slot of arrComposerID, sized again for each candidate song in the
            ' second pass. A slot becomes True when the song's composer row at that position is
            ' found somewhere in arrComposerID.
            Dim blnDuplicateSongComposer() As Boolean
            Dim blnSongIsUnique As Boolean = True
            Dim blnProcessSongComposer As Boolean = True
            Dim blnComposerMatch As Boolean = True
            Dim blnDuplicateSongComposerExists As Boolean = False
            Dim strReturnMessage As String = ""
            Dim lngDuplicateSongID As Integer = 0
            Dim rsFind As ADODB.Recordset = New ADODB.Recordset
            Dim lngSongID As Integer = 0
            Dim intCount2 As Short = 0
            Dim intSongComposerCount As Short = 0

            ' Excludes the selected song's own ID so that editing a song never matches itself. The
            ' ordering by SongID then ComposerSequence lets the loops below walk each candidate
            ' song as one contiguous block of composer rows.
            strSQl = "SELECT * FROM SongSaveValidation WHERE SongID <> " & clsSelectedSong.ID & " AND SongName = '" & FormatApostrophe(clsSelectedSong.Name) & "' ORDER BY SongID, ComposerSequence"
            rsFind = SelectGenericSQL(strSQl)

            ' First pass, the exact ordered match. Each candidate song starts out presumed a
            ' duplicate. The loop stops at the first song whose rows line up, slot by slot, with
            ' arrComposerID, leaving lngDuplicateSongID on that song. With no rows at all the loop
            ' never runs and the song stays unique.
            Do Until rsFind.EOF Or blnSongIsUnique = False
                blnSongIsUnique = False
                lngDuplicateSongID = rsFind.Fields("SongId").Value
                lngSongID = rsFind.Fields("SongId").Value
                ' Check for first record.  If Composer Values Do Not Match, that can be considered to be different song
                If arrComposerID.Length = 0 Then
                    If rsFind.Fields("ComposerID").Value > 0 Then
                        blnSongIsUnique = True
                    End If
                Else
                    ' Compares composer i with the i-th row, moving forward one row per slot. For
                    ' example, composers (3, 5) against stored rows 3 then 5 never set unique, so
                    ' the loop ends with that song as the duplicate. Running out of rows, or
                    ' reaching another song's rows, counts as a difference.
                    For intCount2 = 0 To UBound(arrComposerID)
                        If rsFind.EOF Then
                            blnSongIsUnique = True
                            Exit For
                        Else
                            If arrComposerID(intCount2) <> rsFind.Fields("ComposerID").Value Or lngSongID <> rsFind.Fields("SongId").Value Then
                                blnSongIsUnique = True
                                Exit For
                            End If
                        End If
                        rsFind.MoveNext()
                    Next intCount2
                End If

                ' Skips any rows of the current candidate not consumed above. This leaves the
                ' cursor on the first row of the next song for the next outer iteration.
                Do Until rsFind.EOF
                    If rsFind.Fields("SongID").Value = lngSongID Then
                        rsFind.MoveNext()
                    Else
                        Exit Do
                    End If
                Loop
            Loop

            ' Second pass, run only when no exact ordered match was found. It rewinds and tests
            ' each candidate for the same composers in any order.
            If blnSongIsUnique And rsFind.RecordCount > 0 Then
                rsFind.MoveFirst()
                Do Until rsFind.EOF Or blnProcessSongComposer = False
                    blnProcessSongComposer = False
                    blnComposerMatch = False
                    lngSongID = rsFind.Fields("SongID").Value
                    blnComposerMatch = True
                    ' When arrComposerID is empty, UBound is -1 and this gives an empty flag
                    ' array. The all-true check below then passes trivially, and only the
                    ' ComposerID > 0 test can clear the match.
                    ReDim blnDuplicateSongComposer(UBound(arrComposerID))
                    intSongComposerCount = 0

                    ' Walks the rows of one candidate song. intSongComposerCount is the row's
                    ' position within that song, and the guard at the flag write ignores rows
                    ' beyond the array's size. The loop exits either at EOF or positioned on the
                    ' next song's first row.
                    Do Until rsFind.EOF
                        If arrComposerID.Length = 0 Then
                            If rsFind.Fields("ComposerID").Value > 0 Then
                                blnComposerMatch = False
                            End If
                        Else
                            For intCount2 = 0 To UBound(arrComposerID)
                                If rsFind.EOF Then
                                    Exit For
                                Else
                                    ' For this row, searches arrComposerID for its ComposerID. If
                                    ' found, it marks the slot for this row position, not the
                                    ' array position. For example, stored rows (5, 3) against
                                    ' composers (3, 5) set slots 0 and 1.
                                    If rsFind.Fields("SongID").Value = lngSongID Then
                                        If arrComposerID(intCount2) = rsFind.Fields("ComposerID").Value Then
                                            If intSongComposerCount >= arrComposerID.Length Then
                                            Else
                                                blnDuplicateSongComposer(intSongComposerCount) = True
                                            End If
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next intCount2
                        End If

                        If rsFind.EOF Then
                            Exit Do
                        Else
                            If rsFind.Fields("SongID").Value = lngSongID Then
                                rsFind.MoveNext()
                            Else
                                Exit Do
                            End If
                        End If
                        intSongComposerCount += 1
                    Loop

                    ' The candidate matches only if every slot was marked. Any unmarked slot, such
                    ' as a stored song with fewer composer rows than arrComposerID, clears
                    ' blnComposerMatch.
                    For intCount2 = 0 To UBound(blnDuplicateSongComposer)
                        If blnDuplicateSongComposer(intCount2) = True Then
                        Else
                            blnComposerMatch = False
                        End If
                    Next intCount2

                    ' On a reordered match the user is asked whether to cancel the save. No keeps
                    ' scanning later candidates, treating this one as acceptable. Yes, or running
                    ' without a message box, makes the song a duplicate of this candidate and ends
                    ' the scan.
                    If blnComposerMatch Then
                        blnDuplicateSongComposerExists = True
                        If DisplayMessagebox Then
                            strReturnMessage = modMain.DisplayMessagebox("Song Exists With Same Composer(s)", "A song with the same name and the same composer(s) but in a different order already exists" & vbCrLf & "Cancel saving the song", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.YesNo)
                            If strReturnMessage = MsgBoxResult.No Then
                                blnProcessSongComposer = True
                                Continue Do
                            Else
                                blnSongIsUnique = False
                                blnProcessSongComposer = False
                                lngDuplicateSongID = lngSongID
                                Exit Do
                            End If
                        Else
                            blnSongIsUnique = False
                            blnProcessSongComposer = False
                            lngDuplicateSongID = lngSongID
                            Exit Do
                        End If
                    Else
                        blnProcessSongComposer = True
                    End If
                Loop
            End If

            ' Copying the duplicate's ID into clsSelectedSong lets the caller reuse the existing
            ' song. This happens when the caller requests it, or during the add-track-for-song
            ' flow in Add mode when AutomaticallyAddTrack is enabled.
            If blnSongIsUnique = False Then
                If AlwaysUpdateSelectedSongID Then
                    clsSelectedSong.ID = lngDuplicateSongID
                ElseIf blnAddTrackForSongProcess And strMaintainSongMode = "Add" And clsReferenceData.AutomaticallyAddTrack Then
                    clsSelectedSong.ID = lngDuplicateSongID
                End If
                ' blnDuplicateSongComposerExists is True only after the reordered prompt path,
                ' which has already spoken to the user. So this message appears only for the
                ' exact-order duplicate from the first pass.
                If blnDuplicateSongComposerExists = False Then
                    If DisplayMessagebox Then
                        DisplayErrorMessageBox(strMaintainSongMode & " Song", "Save Song", "Song Name '" & clsSelectedSong.Name & "' already exists with the same composer(s)", MsgBoxStyle.OkOnly)
                    End If
                End If
            End If
            ' True means the song may be saved. On an exception, ErrorProcess runs and the
            ' function falls through to End Function, returning the Boolean default, False.
            Return blnSongIsUnique
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ' 30 Aug 2010
    Public Function MaintainSingleFieldData(ByVal EntityName As String, ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            Dim strReturnMessage As String = ""

            ' Each branch returns the helper's Boolean result: True once the record is saved,
            ' False when the name is already taken.
            Select Case EntityName
                Case "Artist_Role"
                    strReturnMessage = MaintainArtistRoleRecord(ItemID, ItemName)
                Case "Composer_Role"
                    strReturnMessage = MaintainComposerRoleRecord(ItemID, ItemName)
                Case "Country"
                    strReturnMessage = MaintainCountryRecord(ItemID, ItemName)
                Case "Discography_Group"
                    strReturnMessage = MaintainDiscographyGroupRecord(ItemID, ItemName)
                Case "Format"
                    strReturnMessage = MaintainFormatRecord(ItemID, ItemName)
                Case "Genre"
                    strReturnMessage = MaintainGenreRecord(ItemID, ItemName)
                Case "Merchant"
                    strReturnMessage = MaintainMerchantRecord(ItemID, ItemName)
                Case "Packaging"
                    strReturnMessage = MaintainPackagingRecord(ItemID, ItemName)
                Case "Record_Label"
                    strReturnMessage = MaintainRecordLabelRecord(ItemID, ItemName)
            End Select
            Return strReturnMessage
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Saves one artist role. It rejects a trimmed name already used by another ID. Otherwise it
    ''' adds a row when ItemID is 0, or edits the row with that ID.
    ''' </summary>
    Private Function MaintainArtistRoleRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            ' Excluding ItemID lets an edit keep its own name. For a new item, ItemID is 0, so any
            ' existing row with the name counts as a duplicate. FormatApostrophe is applied only
            ' inside the filter string; the stored value uses the plain trimmed name.
            rsArtistRole.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            ' The filter is cleared before returning so that later code sees the whole recordset
            ' again.
            If rsArtistRole.RecordCount > 0 Then
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsArtistRole.AddNew()
                    rsArtistRole.Fields("Name").Value = Trim(ItemName)
                    ' AlternateName is always the trimmed name with one leading space. For
                    ' example, "  Producer " stores Name "Producer" and AlternateName " Producer".
                    rsArtistRole.Fields("AlternateName").Value = " " & Trim(ItemName)
                    artistRoleMajorUpdate()
                Else
                    ' Narrows the recordset to the edited row so that Fields reads and writes that
                    ' row. Each field is written, and the major-update routine called, only when
                    ' its value actually differs.
                    rsArtistRole.Filter = "id = " & ItemID
                    If rsArtistRole.Fields("Name").Value = Trim(ItemName) Then
                    Else
                        rsArtistRole.Fields("Name").Value = Trim(ItemName)
                        artistRoleMajorUpdate()
                    End If

                    If rsArtistRole.Fields("AlternateName").Value = " " & Trim(ItemName) Then
                    Else
                        rsArtistRole.Fields("AlternateName").Value = " " & Trim(ItemName)
                        artistRoleMajorUpdate()
                    End If
                End If
                ' Changes are written with Update only when the ArtistRoleMajorUpdate flag in
                ' updateDetails is set.
                If updateDetails.ArtistRoleMajorUpdate Then rsArtistRole.Update()

                ' Read while the filter still points at the saved row. The ID is left in
                ' intSelectedItemID so that the caller can reselect the item.
                intSelectedItemID = rsArtistRole.Fields("ID").Value
                rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same add, edit, duplicate and save sequence as the artist role routine, applied to
    ''' rsComposerRole. It also keeps AlternateName as the name with a leading space, and saves when
    ''' the ComposerMajorUpdate flag is set.
    ''' </summary>
    Private Function MaintainComposerRoleRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            rsComposerRole.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsComposerRole.RecordCount > 0 Then
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsComposerRole.AddNew()
                    rsComposerRole.Fields("Name").Value = Trim(ItemName)
                    rsComposerRole.Fields("AlternateName").Value = " " & Trim(ItemName)
                    composerMajorUpdate()
                Else
                    rsComposerRole.Filter = "id = " & ItemID
                    If rsComposerRole.Fields("Name").Value = Trim(ItemName) Then
                    Else
                        rsComposerRole.Fields("Name").Value = Trim(ItemName)
                        composerMajorUpdate()
                    End If

                    If rsComposerRole.Fields("AlternateName").Value = " " & Trim(ItemName) Then
                    Else
                        rsComposerRole.Fields("AlternateName").Value = " " & Trim(ItemName)
                        composerMajorUpdate()
                    End If
                End If
                If updateDetails.ComposerMajorUpdate Then rsComposerRole.Update()

                intSelectedItemID = rsComposerRole.Fields("ID").Value
                rsComposerRole.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same sequence for rsCountry, but with only the Name field and no AlternateName. The
    ''' duplicate message says "Name" after the entity type.
    ''' </summary>
    Private Function MaintainCountryRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            rsCountry.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsCountry.RecordCount > 0 Then
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsCountry.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsCountry.AddNew()
                    rsCountry.Fields("Name").Value = Trim(ItemName)
                    countryMajorUpdate()
                Else
                    rsCountry.Filter = "id = " & ItemID
                    If rsCountry.Fields("Name").Value = Trim(ItemName) Then
                    Else
                        rsCountry.Fields("Name").Value = Trim(ItemName)
                        countryMajorUpdate()
                    End If
                End If
                ' Updates only when the CountryMajorUpdate flag in updateDetails is set. A new row
                ' is therefore written only if that flag is set.
                If updateDetails.CountryMajorUpdate Then rsCountry.Update()

                intSelectedItemID = rsCountry.Fields("ID").Value
                rsCountry.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same Name-only sequence for rsDiscographyGroup. It is saved when the
    ''' DiscographyGroupMajorUpdate flag is set.
    ''' </summary>
    Private Function MaintainDiscographyGroupRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            rsDiscographyGroup.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsDiscographyGroup.RecordCount > 0 Then
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsDiscographyGroup.AddNew()
                    rsDiscographyGroup.Fields("Name").Value = Trim(ItemName)
                    discographyGroupMajorUpdate()
                Else
                    rsDiscographyGroup.Filter = "id = " & ItemID
                    If rsDiscographyGroup.Fields("Name").Value = Trim(ItemName) Then
                    Else
                        rsDiscographyGroup.Fields("Name").Value = Trim(ItemName)
                        discographyGroupMajorUpdate()
                    End If
                End If
                If updateDetails.DiscographyGroupMajorUpdate Then rsDiscographyGroup.Update()

                intSelectedItemID = rsDiscographyGroup.Fields("ID").Value
                rsDiscographyGroup.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same Name-only sequence for rsFormat. It is saved when the FormatMajorUpdate flag is set,
    ''' and the saved row's ID is reported through intSelectedItemID.
    ''' </summary>
    Private Function MaintainFormatRecord(ByVal ItemID As Integer, ByVal ItemName As String) As Boolean
        Try
            rsFormat.Filter = "Name = '" & Trim(FormatApostrophe(ItemName)) & "' and ID <> " & ItemID

            If rsFormat.RecordCount > 0 Then
                DisplayErrorMessageBox(strSelectGenericMode & ReplaceUnderscore(strSelectGenericType), "Save " & ReplaceUnderscore(strSelectGenericType), ReplaceUnderscore(strSelectGenericType) & " Name '" & ItemName & "' already exists.", MsgBoxStyle.OkOnly)
                rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return False
            Else
                If ItemID = 0 Then
                    rsFormat.AddNew()
                    rsFormat.Fields("Name").Value = Trim(ItemName)
                    formatMajorUpdate()
                Else
                    rsFormat.Filter = "id = " & ItemID
                    If rsFormat.Fields("Name").Value = Trim(ItemName) Then
                    Else
                        rsFormat.Fields("Name").Value = Trim(ItemName)
                        formatMajorUpdate()
                    End If
                End If
                If updateDetails.FormatMajorUpdate Then rsFormat.Update()

                intSelectedItemID = rsFormat.Fields("ID").Value
                rsFormat.Filter = ADODB.FilterGroupEnum.adFilterNone
                Return True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
End Module
