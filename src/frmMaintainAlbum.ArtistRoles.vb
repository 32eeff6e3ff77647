Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

#Region "Grid artists"

#Region "Member functions"

    ''' <summary>
    ''' Does nothing for an album with ID 0. Combo boxes are created before the rows are added so
    ''' that there is a box for each row index passed to SelectArtistRoleComboBoxItem.
    ''' </summary>
    Private Sub AddArtistsToDataGrid()
        '********************************************************************************
        'Procedure:      AddArtistsToDataGrid
        'Purpose:        Add artists to grid on form
        'Arguments:      None
        'Returns:        Nothing
        'Date            Version     Notes
        '07/03/08        1.1         Original
        '********************************************************************************

        Try
            'exit if no album exists yet
            If clsSelectedAlbum.ID = 0 Then Exit Sub

            'set the album artist filter
            rsAlbumArtist.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
            ' Rows are added in Sequence order. Combo box i is placed beside grid row i, so this
            ' order is what pairs each role with its artist.
            rsAlbumArtist.Sort = "Sequence"

            'add combo boxes to pnlArtists
            AddArtistRoleComboBoxesToForm(intNumberOfArtistRoleCombos, rsAlbumArtist.RecordCount)

            'populate grid
            Do While Not rsAlbumArtist.EOF
                'set the tables filter
                rsArtist.Filter = "id =" & rsAlbumArtist.Fields("FK_ArtistID").Value
                'add the artist row
                dgvArtists.Rows.Add(rsAlbumArtist.Fields("FK_ArtistID").Value, rsArtist.Fields("Name").Value)
                'see if this artist has an artist role assigned (artist role ID is not 0 or null)
                If Not IsDBNull(rsAlbumArtist.Fields("FK_ArtistRoleID").Value) AndAlso rsAlbumArtist.Fields("FK_ArtistRoleID").Value > 0 Then
                    'set the artist role table filter
                    rsArtistRole.Filter = "ID = " & rsAlbumArtist.Fields("FK_ArtistRoleID").Value
                    'select the combo box item
                    SelectArtistRoleComboBoxItem(dgvArtists.RowCount - 1, rsArtistRole.Fields("Name").Value)
                End If
                ' Without this the loop never reaches EOF.
                rsAlbumArtist.MoveNext()
            Loop
            'selects the first row in the grid - must select the row and the cells it holds
            If dgvArtists.RowCount > 0 Then
                dgvArtists.Rows(0).Selected = True
                dgvArtists.Rows(0).Cells(1).Selected = True
            End If

            'remove filters
            rsArtistRole.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' Filters are cleared so later code sees the whole recordsets again.
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This only ever adds boxes. When the counts are equal it returns before the grid height and
    ''' scroll range are set. For example, with 2 boxes and 5 artists it creates cmbArtistRole2 to 4
    ''' at 34, 51 and 68 pixels below the grid top and sets the grid height to 86.
    ''' </summary>
    Private Sub AddArtistRoleComboBoxesToForm(ByVal NumberArtistRoleComboBoxes As Integer, _
                                             ByVal NumberOfArtists As Integer)
        '********************************************************************************
        'Procedure:      AddArtistRoleComboBoxesToForm
        'Purpose:        Adds number of specified combo boxes to pnlArtists
        'Arguments:      NumberArtistRoleComboBoxes = number of combo boxes that already exist on form
        '                NumberOfArtists = total number of artists in selected album (includes primary artist)
        'Returns:        Nothing
        'Date            Version     Notes
        '07/03/08        1.1         Original
        '********************************************************************************
        Dim I As Short
        Dim cmb As ComboBox
        Try
            'set counter to 0
            I = 0

            'first check if there are no new artists for album
            If NumberArtistRoleComboBoxes = NumberOfArtists Then
                'no new artists so do nothing
                Exit Sub
            ElseIf NumberArtistRoleComboBoxes < NumberOfArtists Then
                'need for additional artists
                'are not enough artists on album so loop through and fill out the
                'rest of the artist role combo boxes
                For I = NumberArtistRoleComboBoxes To NumberOfArtists - 1
                    'create a new combo box object and set its settings
                    cmb = New ComboBox
                    'reused existing code so use a sub!
                    FormatComboBox(cmb)
                    ' The index in the name is how the removal and lookup code finds this box, so
                    ' it must match its grid row.
                    cmb.Name = "cmbArtistRole" & I
                    cmb.Width = 100
                    cmb.ItemHeight = 12
                    cmb.Left = 0
                    cmb.TabStop = False
                    'the rowheight is 17
                    cmb.Top = dgvArtists.Top + (I * 17)
                    'populate combo box with artist roles
                    PopulateArtistRoleComboBox(cmb)
                    'add the handlers - found at the bottom of the section
                    'triggered on combobox selections - responsible for sorting into order
                    AddHandler cmb.DrawItem, AddressOf Me.cmb_DrawItem
                    'for when artist roles on multiple tracks are changed to the same
                    AddHandler cmb.LostFocus, AddressOf Me.cmb_LostFocus
                    'for when artist roles change
                    AddHandler cmb.SelectedValueChanged, AddressOf cmb_SelectedValueChanged
                    'add new combo box to artist panel
                    pnlArtists.Controls.Add(cmb)
                    'bring to front
                    cmb.BringToFront()
                    'increment the number of combo artist role combo boxes
                    intNumberOfArtistRoleCombos += 1
                Next
            End If

            'resize the height of the grid to match the number of artists
            'row height is 17
            'This is to account for the header height
            dgvArtists.Height = (17 * NumberOfArtists) + 1

            'bring grid to front
            dgvArtists.BringToFront()

            'set maximum scroll on panel so numerous artists can be scrolled
            'row height is 17
            pnlArtists.VerticalScroll.Maximum = (17 * NumberOfArtists)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Names of the remaining boxes are kept contiguous from 0. For example, with 4 boxes, removing
    ''' number 1 moves boxes 2 and 3 up 17 pixels and renames them 1 and 2, leaving the count at 3.
    ''' The grid height follows dgvArtists.RowCount, so it only matches once the grid row has
    ''' already been removed.
    ''' </summary>
    Private Sub RemoveArtistRoleComboBox(ByVal ArtistRoleNumber As Integer)
        '********************************************************************************
        'Procedure:      RemoveArtistRoleComboBox
        'Purpose:        Removes specified combo box from pnlArtists on artists tab
        'Arguments:      ArtistRoleNumber (this indicates which combo box to remove)
        'Returns:        Nothing
        'Date            Version     Notes
        '07/03/08        1.1         Original
        '********************************************************************************
        Dim I As Short
        Dim cmb As ComboBox
        Try
            'set counter to 0
            I = 0

            'create new combo box object
            cmb = New ComboBox

            'find the combo box being removed and remove it
            If ArtistRoleNumber = 0 Then
                cmb = pnlArtists.Controls("cmbArtistRole" & 0)
                pnlArtists.Controls.Remove(cmb)
                If cmb IsNot Nothing Then cmb.Dispose()
                cmb = Nothing
                'reset the artistrolenumber to 0 as it was decremented in the delete sub
                ArtistRoleNumber = 0
            Else
                cmb = pnlArtists.Controls("cmbArtistRole" & ArtistRoleNumber)
                pnlArtists.Controls.Remove(cmb)
                If cmb IsNot Nothing Then cmb.Dispose()
                cmb = Nothing
            End If

            'now loop through all combo boxes ABOVE the one removed and reposition up one
            For I = (ArtistRoleNumber + 1) To (intNumberOfArtistRoleCombos - 1)
                'create a new combo box object
                cmb = New ComboBox
                'set the object variable equal to the combo box to be moved up
                cmb = pnlArtists.Controls("cmbArtistRole" & I)
                'move the combo box up one position
                'ITEM HEIGHT = 17
                cmb.Top = cmb.Top - 17
                'rename the combo box
                cmb.Name = "cmbArtistRole" & (I - 1)
            Next
            'decrement the number of artist role combos on form
            intNumberOfArtistRoleCombos -= 1

            'resize the grid to match the number of artists
            'row height is 17
            dgvArtists.Height = (17 * dgvArtists.RowCount) + 1

            'bring grid above combo boxes so user still sees row headers
            dgvArtists.BringToFront()
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

#End Region
    'Handles the lostfocus event
    Private Sub cmb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMessage As String
        Dim temp() As Integer
        Dim temp2() As Integer
        Try
            'do nothing if still changing primary artist through remove of artist role
            'or if the combobox selectedvaluechanged flag is set to false
            If blnComboBoxProgramaticEdit = True Or blnArtistRoleChanged = False Then
                Exit Sub
            End If
            'change the selection change flag
            blnArtistRoleChanged = False

            'check if new album
            strMessage = ""
            ' A new album has ID 0 and no tracks to update.
            If clsSelectedAlbum.ID > 0 Then
                'album is not a new album
                'set the track filter to the selected album ID
                rsTrack.Filter = "FK_AlbumID = " & clsSelectedAlbum.ID
                'check if the album has tracks on it
                If rsTrack.RecordCount > 0 Then
                    'album has tracks so prompt user to see if they would like to update
                    'artist roles on the tracks to the same as assigned to the album
                    strMessage = DisplayMessagebox("Update Artist Role", "Update artist role on all tracks on album?", MsgBoxStyle.YesNo)
                    If strMessage = vbYes Then
                        'populate an array of artist roles in the same order as the artists are displayed in the artists grid
                        'array is 0 indexed 
                        ReDim temp(intNumberOfArtistRoleCombos - 1)
                        'populate  an array of artist IDs int he same order as the artists grid
                        'array is 0 indexed
                        ReDim temp2(dgvArtists.RowCount - 1)
                        ' Element i of temp is the role for the artist in element i of temp2, both
                        ' taken in grid order.
                        PopulateintArtistRole(pnlArtists, temp, intNumberOfArtistRoleCombos)
                        PopulateArrID(dgvArtists, temp2)
                        'update each tacks artist roles to match
                        Do While Not rsTrack.EOF
                            updateTrackArtistRoles(CInt(rsTrack.Fields("Id").Value), temp, temp2)
                            ' Without this the loop never reaches EOF.
                            rsTrack.MoveNext()
                        Loop
                    End If
                    'remove filter
                    rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
                End If
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    'Changes blnArtistRoleChanged to TRUE if the combobox value is changed by the user
    Private Sub cmb_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This fires for programmatic selection changes as well as user ones, so
        ' blnComboBoxProgramaticEdit is what keeps those from prompting.
        blnArtistRoleChanged = True
    End Sub

#End Region

    Private Sub lblRating_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRating.Click

    End Sub
End Class
