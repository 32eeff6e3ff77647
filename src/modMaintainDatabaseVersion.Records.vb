' Each routine appends exactly one row to a module-level recordset by calling AddNew, copying its
' arguments into fields looked up by name, and then calling Update to commit the row. All of them
' rely on shared state: the recordset each one uses (rsVersion, rsMenu, rsOptionsGroup and so on)
' must already be open on an updatable table before the call. Errors are caught inside each
' routine and handed to ErrorProcess without being rethrown, so a caller seeding many rows keeps
' going after a failed insert. Option Strict Off allows late-bound field writes, such as the
' Object argument in AddReferenceRecord.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Reflection

Partial Module modMaintainDatabaseVersion

#Region "Data Add Methods"

    ''' <summary>
    ''' Writes one column definition for a named data grid into rsDataGridProperties. ColumnNumber
    ''' orders the column, and the four Default arguments hold a second set of layout values. These
    ''' Default values are optional, so callers seeding older layouts can leave them out. The
    ''' sentinels 9999 and Nothing mark "not supplied".
    ''' </summary>
    Private Sub AddDatagridPropertiesRecord(DataGridName As String, _
                                            ColumnNumber As Integer, _
                                            ColumnSubNumber As String, _
                                            ColumnName As String, _
                                            ColumnType As String, _
                                            AlternateField As String, _
                                            ConcatenateDataIDField As String, _
                                            ColumnAlignment As String, _
                                            HeaderText As String, _
                                            ColumnWidth As Integer, _
                                            Visible As Boolean, _
                                            PopulateColumn As Boolean, _
                                            Sortable As Boolean, _
                                            SortField As String, _
                                            ContextMenuDisplay As Boolean, _
                                            ContextMenuEnabled As Boolean, _
                                            AllowCustomisation As Boolean, _
                                            Optional DefaultColumnNumber As Integer = 9999, _
                                            Optional DefaultColumnSubNumber As String = Nothing, _
                                            Optional DefaultColumnWidth As Integer = 9999, _
                                            Optional DefaultVisible As Boolean = False)

        ' If any field name is missing from the open table, or a value can't be converted, the
        ' exception skips Update and goes to ErrorProcess. The sub then returns normally.
        Try
            With rsDataGridProperties
                .AddNew()
                .Fields("DataGridName").Value = DataGridName
                .Fields("ColumnNumber").Value = ColumnNumber
                .Fields("ColumnSubNumber").Value = ColumnSubNumber
                .Fields("ColumnName").Value = ColumnName
                .Fields("ColumnType").Value = ColumnType
                .Fields("AlternateField").Value = AlternateField
                .Fields("ConcatenateDataIDField").Value = ConcatenateDataIDField
                .Fields("ColumnAlignment").Value = ColumnAlignment
                .Fields("HeaderText").Value = HeaderText
                .Fields("ColumnWidth").Value = ColumnWidth
                .Fields("Visible").Value = Visible
                .Fields("PopulateColumn").Value = PopulateColumn
                .Fields("Sortable").Value = Sortable
                .Fields("SortField").Value = SortField
                .Fields("ContextMenuDisplay").Value = ContextMenuDisplay
                .Fields("ContextMenuEnabled").Value = ContextMenuEnabled
                .Fields("AllowCustomisation").Value = AllowCustomisation

                ' With the optional argument omitted, DefaultColumnNumber is 9999, the If fails,
                ' and the field is left unassigned on the new row. A caller that really means the
                ' value 9999 hits the same path, so 9999 can never be stored through this
                ' parameter.
                If DefaultColumnNumber <> 9999 Then .Fields("DefaultColumnNumber").Value = DefaultColumnNumber
                ' Only Nothing is skipped here. An empty string "" is not Nothing, so it is
                ' written to DefaultColumnSubNumber.
                If Not DefaultColumnSubNumber Is Nothing Then .Fields("DefaultColumnSubNumber").Value = DefaultColumnSubNumber
                ' Same sentinel rule as DefaultColumnNumber. For example, passing 120 writes 120,
                ' while omitting the argument leaves DefaultColumnWidth unassigned.
                If DefaultColumnWidth <> 9999 Then .Fields("DefaultColumnWidth").Value = DefaultColumnWidth
                ' Unlike the other Default fields, DefaultVisible is always written, because a
                ' Boolean has no spare sentinel. Omitting it stores False.
                .Fields("DefaultVisible").Value = DefaultVisible

                ' Update commits the pending row created by AddNew. Nothing assigned above reaches
                ' the table until this line runs.
                .Update()
            End With
        Catch ex As Exception
            ' The exception stops here and is not rethrown, so the caller gets no signal that this
            ' row was not added.
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub AddVersionRecord(Major As Integer, Minor As Integer, MajorRevision As Integer, MinorRevision As Integer)


        Try
            With rsVersion
                .AddNew()

                .Fields("Major").Value = Major
                .Fields("Minor").Value = Minor
                .Fields("MajorRevision").Value = MajorRevision
                .Fields("MinorRevision").Value = MinorRevision

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one named colour scheme to rsColourScheme, with every colour passed as a String and
    ''' stored unchanged. DefaultScheme is also a String, not a Boolean, so the caller supplies
    ''' whatever text the column expects. No colour is parsed or checked here.
    ''' </summary>
    Private Sub AddColourSchemeRecord(Name As String, _
                                         DefaultScheme As String, _
                                         clrFormBackground As String, _
                                         clrHighlight As String, _
                                         clrSplitter As String, _
                                         clrRow As String, _
                                         clrAlternateRow As String, _
                                         clrText As String, _
                                         clrFrameText As String, _
                                         clrControlBorder As String, _
                                         clrControlBack As String, _
                                         clrJBToolstrip_checkBack As String, _
                                         clrJBToolstrip_contextMenuBack As String, _
                                         clrJBToolstrip_gripLight As String, _
                                         clrJBToolstrip_gripDark As String, _
                                         clrJBToolstrip_imageMargin As String, _
                                         clrJBToolstrip_menuBorder As String, _
                                         clrJBToolstrip_menuItemSelectedBackground As String, _
                                         clrJBToolstrip_menuItemSelectedBorder As String, _
                                         clrJBToolstrip_separatorLight As String, _
                                         clrJBToolstrip_separatorDark As String, _
                                         clrJBToolstrip_TextEnabled As String, _
                                         clrJBToolstrip_TextDisabled As String, _
                                         clrJBToolstrip_arrowLight As String, _
                                         clrJBToolstrip_arrowDark As String, _
                                         clrJBToolstrip_contextCheckBorder As String, _
                                         clrJBToolstrip_contextCheckTick As String, _
                                         clrJBToolstrip_ContextMenuItemSelectedBorderLight As String, _
                                         clrJBToolstrip_ContextMenuItemSelectedBorderDark As String, _
                                         clrJBToolstrip_ContextMenuItemSelectedBackgroundLight As String, _
                                         clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium As String, _
                                         clrJBToolstrip_ContextMenuItemSelectedBackgroundDark As String, _
                                         clrJBToolstrip_ToolbarItemCheckedBorderLight As String, _
                                         clrJBToolstrip_ToolbarItemCheckedBorderDark As String, _
                                         clrJBToolstrip_ToolbarItemCheckedBackgroundLight As String, _
                                         clrJBToolstrip_ToolbarItemCheckedBackgroundMedium As String, _
                                         clrJBToolstrip_ToolbarItemCheckedBackgroundDark As String)

        Try
            With rsColourScheme
                .AddNew()

                .Fields("Name").Value = Name
                .Fields("DefaultScheme").Value = DefaultScheme
                .Fields("clrFormBackground").Value = clrFormBackground
                .Fields("clrHighlight").Value = clrHighlight
                .Fields("clrSplitter").Value = clrSplitter
                .Fields("clrRow").Value = clrRow
                .Fields("clrAlternateRow").Value = clrAlternateRow
                .Fields("clrText").Value = clrText
                .Fields("clrFrameText").Value = clrFrameText
                .Fields("clrControlBorder").Value = clrControlBorder
                .Fields("clrControlBack").Value = clrControlBack
                .Fields("clrJBToolstrip_checkBack").Value = clrJBToolstrip_checkBack
                .Fields("clrJBToolstrip_contextMenuBack").Value = clrJBToolstrip_contextMenuBack
                .Fields("clrJBToolstrip_gripLight").Value = clrJBToolstrip_gripLight
                .Fields("clrJBToolstrip_gripDark").Value = clrJBToolstrip_gripDark
                .Fields("clrJBToolstrip_imageMargin").Value = clrJBToolstrip_imageMargin
                .Fields("clrJBToolstrip_menuBorder").Value = clrJBToolstrip_menuBorder
                ' These two assignments are in the opposite order to the parameter list. Fields
                ' are matched by name, so the order of assignments has no effect on which column
                ' receives which value.
                .Fields("clrJBToolstrip_menuItemSelectedBorder").Value = clrJBToolstrip_menuItemSelectedBorder
                .Fields("clrJBToolstrip_menuItemSelectedBackground").Value = clrJBToolstrip_menuItemSelectedBackground
                .Fields("clrJBToolstrip_separatorLight").Value = clrJBToolstrip_separatorLight
                .Fields("clrJBToolstrip_separatorDark").Value = clrJBToolstrip_separatorDark
                .Fields("clrJBToolstrip_TextEnabled").Value = clrJBToolstrip_TextEnabled
                .Fields("clrJBToolstrip_TextDisabled").Value = clrJBToolstrip_TextDisabled
                .Fields("clrJBToolstrip_arrowLight").Value = clrJBToolstrip_arrowLight
                .Fields("clrJBToolstrip_arrowDark").Value = clrJBToolstrip_arrowDark
                .Fields("clrJBToolstrip_contextCheckBorder").Value = clrJBToolstrip_contextCheckBorder
                .Fields("clrJBToolstrip_contextCheckTick").Value = clrJBToolstrip_contextCheckTick
                .Fields("clrJBToolstrip_ContextMenuItemSelectedBorderLight").Value = clrJBToolstrip_ContextMenuItemSelectedBorderLight
                .Fields("clrJBToolstrip_ContextMenuItemSelectedBorderDark").Value = clrJBToolstrip_ContextMenuItemSelectedBorderDark
                .Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundLight").Value = clrJBToolstrip_ContextMenuItemSelectedBackgroundLight
                .Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium").Value = clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium
                .Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundDark").Value = clrJBToolstrip_ContextMenuItemSelectedBackgroundDark
                .Fields("clrJBToolstrip_ToolbarItemCheckedBorderLight").Value = clrJBToolstrip_ToolbarItemCheckedBorderLight
                .Fields("clrJBToolstrip_ToolbarItemCheckedBorderDark").Value = clrJBToolstrip_ToolbarItemCheckedBorderDark
                .Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundLight").Value = clrJBToolstrip_ToolbarItemCheckedBackgroundLight
                .Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundMedium").Value = clrJBToolstrip_ToolbarItemCheckedBackgroundMedium
                .Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundDark").Value = clrJBToolstrip_ToolbarItemCheckedBackgroundDark

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a composer role with a Name and an AlternateName to rsComposerRole. No check is made
    ''' for an existing role with the same name, so calling this twice with the same Name attempts a
    ''' second row.
    ''' </summary>
    Private Sub AddComposerRoleRecord(Name As String, _
                                      AlternateName As String)

        Try
            With rsComposerRole
                .AddNew()

                .Fields("Name").Value = Name
                .Fields("AlternateName").Value = AlternateName

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a role holding only a Name to rsItunesRole. Any other columns in that table are left
    ''' unassigned by this routine.
    ''' </summary>
    Private Sub AddItunesRoleRecord(Name As String)

        Try
            With rsItunesRole
                .AddNew()

                .Fields("Name").Value = Name

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a media type with its image path and row highlight colour. It never touches the
    ''' AllowEdit field, so that column is left unassigned on rows added here.
    ''' </summary>
    Private Sub AddMediaTypeRecord(Name As String, _
                                   ImageLocation As String, _
                                   DataGridRowHighlightColour As String)

        Try
            With rsMediaType
                .AddNew()

                .Fields("Name").Value = Name
                .Fields("ImageLocation").Value = ImageLocation
                .Fields("DataGridRowHighlightColour").Value = DataGridRowHighlightColour

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same three fields as AddMediaTypeRecord into the same rsMediaType recordset, plus
    ''' the AllowEdit field. A table opened without an AllowEdit column would make this routine fail
    ''' and go to ErrorProcess, while the three-field routine would still succeed.
    ''' </summary>
    Private Sub AddNewMediaTypeRecord(Name As String, _
                                   ImageLocation As String, _
                                   DataGridRowHighlightColour As String, _
                                   AllowEdits As Boolean)

        Try
            With rsMediaType
                .AddNew()

                .Fields("Name").Value = Name
                .Fields("ImageLocation").Value = ImageLocation
                .Fields("DataGridRowHighlightColour").Value = DataGridRowHighlightColour
                ' The parameter is named AllowEdits, but the field written is "AllowEdit". Any
                ' rename must keep the field string matching the table column.
                .Fields("AllowEdit").Value = AllowEdits

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a music format with its file extension and a CanRip flag. The extension is stored
    ''' exactly as passed, with or without a leading dot.
    ''' </summary>
    Private Sub AddMusicFormatRecord(Name As String, _
                                     FileExtension As String, _
                                     CanRip As Boolean)

        Try
            With rsMusicFormat
                .AddNew()

                .Fields("Name").Value = Name
                .Fields("FileExtension").Value = FileExtension
                .Fields("CanRip").Value = CanRip

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one menu entry for a form. ParentMenuName and RootMenuName link entries by name rather
    ''' than by id, and Sequence is stored as given. Image and Detail are plain strings.
    ''' </summary>
    Private Sub AddMenuRecord(FormName As String, _
                              ParentMenuName As String, _
                              RootMenuName As String, _
                              Name As String, _
                              Sequence As Integer, _
                              Text As String, _
                              FormattedText As String, _
                              Tag As String, _
                              Image As String, _
                              Detail As String)

        Try
            With rsMenu
                .AddNew()

                .Fields("FormName").Value = FormName
                .Fields("ParentMenuName").Value = ParentMenuName
                .Fields("RootMenuName").Value = RootMenuName
                .Fields("Name").Value = Name
                .Fields("Sequence").Value = Sequence
                .Fields("Text").Value = Text
                .Fields("FormattedText").Value = FormattedText
                .Fields("Tag").Value = Tag
                .Fields("Image").Value = Image
                .Fields("Detail").Value = Detail

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' The caller supplies Id explicitly rather than leaving it to the table. This lets later
    ''' AddOptionsSubGroupRecord and AddOptionsItemRecord calls refer to the group by a known
    ''' number.
    ''' </summary>
    Private Sub AddOptionsGroupRecord(ID As Integer, _
                                      Name As String, _
                                      Sequence As Integer)

        Try
            With rsOptionsGroup
                .AddNew()

                ' The field is looked up as "Id" here but "ID" in AddReferenceRecord. ADO field
                ' names are matched by name without regard to case.
                .Fields("Id").Value = ID
                .Fields("Name").Value = Name
                .Fields("Sequence").Value = Sequence

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a sub-group under an options group, again with an explicit Id. NumberOfColumns is taken
    ''' as a String while ColumnNumber is an Integer, so each value is written in the form the
    ''' caller passes.
    ''' </summary>
    Private Sub AddOptionsSubGroupRecord(ID As Integer, _
                                         Name As String, _
                                         Sequence As Integer, _
                                         ColumnNumber As Integer, _
                                         NumberOfColumns As String, _
                                         FK_Parent_GroupID As Integer)

        Try
            With rsOptionsSubGroup
                .AddNew()

                .Fields("Id").Value = ID
                .Fields("Name").Value = Name
                .Fields("Sequence").Value = Sequence
                .Fields("ColumnNumber").Value = ColumnNumber
                .Fields("NumberOfColumns").Value = NumberOfColumns
                ' Stores the Id previously given to AddOptionsGroupRecord. This routine does not
                ' check that the group exists, so the parent group should be added first for the
                ' link to point at a real row.
                .Fields("FK_Parent_GroupID").Value = FK_Parent_GroupID

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one option control row. The row ties together a group, a sub-group and a reference
    ''' entry through the three FK arguments. Sql, ValidationType, MinValue and MaxValue are stored
    ''' as text without being run or checked here. MinValue and MaxValue are strings, so numeric
    ''' limits are written in string form.
    ''' </summary>
    Private Sub AddOptionsItemRecord(Sequence As Integer, ColumnNumber As Double, ControlType As String, ControlName As String, _
                                     Text As String, AdditionalItem As String, Sql As String, TrimContents As Boolean, _
                                     BrowseDirectoryBox As Boolean, BrowseDirectoryBoxDescription As String, _
                                     PostSaveProcess As String, FK_ReferenceId As Integer, _
                                     FK_OptionsGroupID As Integer, FK_OptionsSubGroupID As Integer, ByVal ValidationType As String, ByVal MinValue As String, ByVal MaxValue As String)

        Try
            With rsOptionsItems
                .AddNew()

                .Fields("Sequence").Value = Sequence
                ' ColumnNumber is a Double here, unlike the Integer column numbers used elsewhere
                ' in this module. A value such as 1.5 is passed through unchanged to the field.
                .Fields("ColumnNumber").Value = ColumnNumber
                .Fields("ControlType").Value = ControlType
                .Fields("ControlName").Value = ControlName
                .Fields("Text").Value = Text
                .Fields("AdditionalItem").Value = AdditionalItem
                .Fields("Sql").Value = Sql
                .Fields("TrimContents").Value = TrimContents
                .Fields("BrowseDirectoryBox").Value = BrowseDirectoryBox
                .Fields("BrowseDirectoryBoxDescription").Value = BrowseDirectoryBoxDescription
                .Fields("PostSaveProcess").Value = PostSaveProcess
                .Fields("FK_ReferenceId").Value = FK_ReferenceId
                .Fields("FK_OptionsGroupID").Value = FK_OptionsGroupID
                .Fields("FK_OptionsSubGroupID").Value = FK_OptionsSubGroupID
                .Fields("ValidationType").Value = ValidationType
                .Fields("MinValue").Value = MinValue
                .Fields("MaxValue").Value = MaxValue

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a reference row with an explicit ID, which items can then point to through
    ''' FK_ReferenceId. Type is bracketed because it is a Visual Basic keyword.
    ''' </summary>
    Private Sub AddReferenceRecord(ID As Integer, _
                                   [Type] As String, _
                                   Code As String, _
                                   SubCode As String, _
                                   Details As Object, _
                                   Notes As String)

        Try
            With rsReference
                .AddNew()

                .Fields("ID").Value = ID
                .Fields("Type").Value = [Type]
                .Fields("Code").Value = Code
                .Fields("SubCode").Value = SubCode
                ' Details is declared As Object, so any value the field can accept may be passed,
                ' including a number or DBNull. Under Option Strict Off the value is assigned
                ' late-bound, and any conversion error surfaces at this line and goes to
                ' ErrorProcess.
                .Fields("Details").Value = Details
                .Fields("Notes").Value = Notes

                .Update()
            End With
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

End Module
