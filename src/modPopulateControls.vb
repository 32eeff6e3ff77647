' Fills WinForms context menus, menu strips and combo boxes from ADODB recordsets. Each routine
' narrows a module-level or passed recordset with Filter and Sort, walks it to EOF with MoveNext,
' and builds one item per row. The context-menu and menu routines put the shared recordset's
' Filter back to adFilterNone when done, and the role routines clear it before reading. Exceptions
' go to ErrorProcess and are not rethrown, so a failure can leave a control partly filled.
Imports ADODB

Module modPopulateControls

    Public Sub PopulateContextMenu(ByVal FormName As String, ByVal ControlName As String, _
                                   ByVal Field As String, ByVal DefaultField As String, _
                                   ByVal cms As ContextMenuStrip)
        Dim Count As Short

        Try
            Count = 0

            'Get the context information
            rsContextMenu.Filter = "FormName = '" & Trim(FormName) & "' and ControlName = '" _
                                   & Trim(ControlName) & "' and Field = '" & Trim(FormatApostrophe(Field)) & "'"
            'no records? Then try the default field
            If rsContextMenu.RecordCount = 0 Then
                ' Fall back to the DefaultField rows when the specific field has none; if that
                ' also has none, the loop never runs and the menu is left empty after the Clear
                ' below.
                rsContextMenu.Filter = "FormName = '" & Trim(FormName) & "' and ControlName = '" _
                & Trim(ControlName) & "' and Field = '" & Trim(FormatApostrophe(DefaultField)) & "'"
            End If
            ' Sorting is applied after the filter is chosen, so Sequence sets the order of items
            ' in the menu.
            rsContextMenu.Sort = "Sequence"
            ' Clearing first lets the same strip be rebuilt without duplicating items.
            cms.Items.Clear()
            cms.ShowImageMargin = True

            While rsContextMenu.EOF = False
                ' A row whose Name is "Seperator", spelled exactly that way, becomes a separator
                ' line instead of a command.
                If Trim(rsContextMenu("Name").Value) = "Seperator" Then
                    Dim NewSep As New ToolStripSeparator()
                    cms.Items.Add(NewSep)
                Else
                    Dim NewCommand As New ToolStripMenuItem

                    NewCommand.Name = Trim(rsContextMenu("Name").Value)
                    NewCommand.CheckOnClick = False
                    NewCommand.Text = Trim(rsContextMenu("Title").Value)
                    If Not IsDBNull(rsContextMenu("ShortcutKey").Value) Then
                        NewCommand.ShortcutKeyDisplayString = Trim(rsContextMenu("ShortcutKey").Value)
                    End If
                    If Not IsDBNull(rsContextMenu("Image").Value) Then
                        ' The Image column value is used as the key or index into the main form's
                        ' image list.
                        NewCommand.Image = frmMain.imgIcon.Images.Item(rsContextMenu("Image").Value)
                    End If
                    cms.Items.Add(NewCommand)
                End If
                rsContextMenu.MoveNext()
            End While

            rsContextMenu.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub PopulateListComboBox(ByVal Control As Object, ByVal rsTemp As Recordset, ByVal AddBlank As Boolean)
        'this is for combo box controls that have a records source in the form RecSource;RecID

        Dim SortField As String

        Try
            'check for records
            If rsTemp.RecordCount = 0 Then Exit Sub

            ' Setting Sort throws when a column is missing, so each level falls back: SortName
            ' first, then Default descending with Name, then plain Name. SortField also decides
            ' which column is shown as the item text.
            Try
                SortField = "SortName"
                rsTemp.Sort = SortField 'this way we use the SortName when applicable
            Catch
                Try
                    SortField = "Name"
                    rsTemp.Sort = "Default desc, Name" 'this is for when there is no SortName
                Catch
                    SortField = "Name"
                    rsTemp.Sort = SortField 'this throws an error if there is no name
                End Try
            End Try

            If AddBlank = True Then
                ' The blank entry carries ID 0 and sits first, ahead of the sorted rows.
                Control.Items.Add(New clsGenericClasses.ListComboboxItem("", 0, ""))
            End If

            While rsTemp.EOF = False
                ' If building the item with ImageKey fails, for example because the column is
                ' absent, the row is added again with an empty image key.
                Try 'try to add an Image
                    Control.Items.Add(New clsGenericClasses.ListComboboxItem(rsTemp.Fields(SortField).Value, rsTemp.Fields("ID").Value, rsTemp.Fields("ImageKey").Value))
                Catch ex As Exception 'no image available
                    Control.Items.Add(New clsGenericClasses.ListComboboxItem(rsTemp.Fields(SortField).Value, rsTemp.Fields("ID").Value, ""))
                End Try
                rsTemp.MoveNext()
            End While
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub PopulateMenu(ByVal frmTemp As Form, ByVal FormName As String, ByVal mnuTemp As MenuStrip)
        Dim NewMenu As ToolStripMenuItem
        Dim NewSubMenu As ToolStripMenuItem
        Try
            ' Top-level items are the rows whose ParentMenuName equals the form name itself.
            rsMenu.Filter = "FormName = '" & FormName & "' And ParentMenuName = '" & FormName & "'"
            rsMenu.Sort = "Sequence"
            While rsMenu.EOF = False
                NewMenu = New ToolStripMenuItem
                NewMenu.Name = rsMenu.Fields("Name").Value
                NewMenu.Tag = rsMenu.Fields("Tag").Value
                NewMenu.Text = rsMenu.Fields("Text").Value
                mnuTemp.Items.Add(NewMenu)
                rsMenu.MoveNext()
            End While
            ' Child rows are added in a second pass, looked up by parent name among the top-level
            ' items only, so every parent must already exist from the first pass; a missing parent
            ' makes the lookup return Nothing and the Add call fails into ErrorProcess.
            rsMenu.Filter = "FormName = '" & FormName & "' And ParentMenuName <> '" & FormName & "'"
            rsMenu.Sort = "Sequence"
            While rsMenu.EOF = False
                NewSubMenu = New ToolStripMenuItem
                NewSubMenu.Name = rsMenu.Fields("Name").Value
                NewSubMenu.Tag = rsMenu.Fields("Tag").Value
                NewSubMenu.Text = rsMenu.Fields("Text").Value
                mnuTemp.Items.Item(rsMenu.Fields("ParentMenuName").Value).DropDownItems.Add(NewSubMenu)
                rsMenu.MoveNext()
            End While
            'reset the filter
            rsMenu.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub PopulateArtistRoleComboBox(ByVal cmbArtistRole As ComboBox)
        Dim i As Integer

        Try
            i = 0
            'ARTIST TAB
            'cmbRole
            'get the index of the selected role
            i = cmbArtistRole.SelectedIndex

            rsArtistRole.Filter = FilterGroupEnum.adFilterNone
            rsArtistRole.Sort = "Name"
            cmbArtistRole.Items.Clear()
            While rsArtistRole.EOF = False
                'fill the role combobox
                cmbArtistRole.Items.Add(rsArtistRole.Fields("Name").Value)
                rsArtistRole.MoveNext()
            End While

            'restore to the same role as before
            If i > 0 Then
                cmbArtistRole.SelectedIndex = i
            Else
                cmbArtistRole.SelectedIndex = 0
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub PopulateComposerRoleComboBox(ByVal cmbComposerRole As ComboBox)

        Try
            'Composer role combo box
            rsComposerRole.Filter = FilterGroupEnum.adFilterNone
            rsComposerRole.Sort = "Name"
            cmbComposerRole.Items.Clear()
            While rsComposerRole.EOF = False
                cmbComposerRole.Items.Add(rsComposerRole.Fields("Name").Value)
                rsComposerRole.MoveNext()
            End While

            'select the default
            cmbComposerRole.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Module
