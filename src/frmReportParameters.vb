Imports QuataBex.clsGenericClasses
''' <summary>
''' Dialog built at load time from the ReportParameters and ReportFields rows of strReportSelected.
''' It sizes itself to the columns those rows use and loads the page settings. On Open it saves the
''' choices, runs the report chosen by name and closes.
''' </summary>
Public Class frmReportParameters
    Private blnComboClear As Boolean = False
    Private blnPageSettingsVisible As Boolean = False
    Private intParameterLowestControl As Double = 0
    Private intFieldLowestControl As Double = 0
    Private intNextTop As Double = 0
    Private intLeftOfColumn As Double = 0
    Private intPreviousColumnNumber As Double = 0
    Private intMaxNumberColumns As Double = 0
    Private blnDataGridError As Boolean = False
    Private Const COLUMN_WIDTH As Integer = 328
    Private Const REPORT_PARAM_LABEL_WIDTH As Integer = 130
    ''' <summary>
    ''' One array is shared by every grid on the form. Each PopulateDataGridView call overwrites it,
    ''' and CellValueNeeded serves row 0 of any grid from it. All grids therefore show the row 0
    ''' values set for the grid built last. Index 0 is the hidden ID (-1 for &lt;All&gt;, -2 for
    ''' &lt;Top 8&gt;) and index 1 is the visible text.
    ''' </summary>
    Private ParamArrayValues() As String
    Private rsPurchaseYear As New ADODB.Recordset
    Private dgvImage As New DataGridView
    Private arrFilter(0) As String
    Private arrFilterField(0) As String
    ''' <summary>
    ''' Focus returns to Open every time the form is activated, not only when it is first shown.
    ''' </summary>
    Private Sub frmReportParameters_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            'Set the focus to the OPEN button
            btnOpen.Focus()

        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears strReportSelected, so anything that reads it, the Open handler included, must do so
    ''' before Close.
    ''' </summary>
    Private Sub frmReportParameters_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Reset module scope variable to an empty string
            strReportSelected = ""
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Both populate passes must run before SizeAndPositionControls, which reads
    ''' the column count, the lowest-control heights and the Tag strings they set. Page settings are
    ''' loaded only once their controls exist. The form stays hidden until the end, so controls are
    ''' not seen being placed.
    ''' </summary>
    Private Sub frmReportParameters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Hide the form while the controls are
            'sized and populated within it
            Me.Visible = False
            'Change the cursor to an hourglass
            Me.Cursor = Cursors.WaitCursor
            'Set the window's icons to the icons from the main form 
            Me.Icon = frmMain.Icon
            'Set the window's title to the report name passed in from the main form
            Me.Text = strReportSelected & " - Parameters"
            '================================================================================
            'This region of code populates the report parameters and report field area.
            'It then adjusts the window dimensions depending on the value of the highest
            'report parameters control and report fields control
            '================================================================================
            SizeAndPopulateParameterFields()
            SizeAndPopulateReportFieldFields()
            SizeAndPositionControls()
            '================================================================================
            'This region of code populates the reports variable fields
            '================================================================================
            FormatForm(Me)
            SetToolTipText()
            LoadPageSettings()
            ' Centres only after the final size is known, with the page settings collapsed.
            CenterToScreen()
            'Change the cursor back to the default pointer
            Me.Cursor = Cursors.Default
            'Show the form as the control have been sized and populated
            Me.Visible = True
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub

#Region "Form Resizing and Screen Control"
    Private Sub SizeAndPositionControls()
        Dim intLeftOfPageSettingsColumn1 As Integer = 0
        Dim intLeftOfPageSettingsColumn2 As Integer = 0
        Try
            'Set the left position of the parameter 
            'and properties group box's relative to the form
            Me.ClientSize = New Size((intMaxNumberColumns * COLUMN_WIDTH) + 28, 10)
            ' The client width set above is one COLUMN_WIDTH per column plus 28, so two columns
            ' give 684. Both group boxes are 14 narrower and start at 7, leaving 7 on each side.
            ' The height of 10 is only held until the real height is set at the end from the
            ' button row.
            fraReportParameters.Width = Me.ClientSize.Width - 14
            fraReportParameters.Left = 7
            fraReportParameters.Top = 3
            ' The lowest control bottom from the parameter pass, or 0 when there were no rows. In
            ' that case the fields box starts at 3 + 0 + 7 = 10.
            fraReportParameters.Height = intParameterLowestControl
            fraReportFields.Width = Me.ClientSize.Width - 14
            fraReportFields.Left = 7
            fraReportFields.Top = fraReportParameters.Top + fraReportParameters.Height + 7
            fraReportFields.Height = intFieldLowestControl
            'Width of buttons
            btnOpen.Width = 57
            btnCancel.Width = 57
            btnPageSettings.Width = 57
            'Height of buttons
            btnOpen.Height = 24
            btnCancel.Height = 24
            btnPageSettings.Height = 24

            'All buttons sized - set the left coordinates for the the buttons
            btnOpen.Left = (Me.ClientSize.Width - 211) / 2
            ' The left of Open (above) centres the whole button row: 211 is three 57-wide buttons
            ' plus two gaps of 20. With a client width of 684, Open sits at 236, Cancel at 313 and
            ' More at 390.
            btnCancel.Left = btnOpen.Left + btnOpen.Width + 20
            btnPageSettings.Left = btnCancel.Left + btnCancel.Width + 20
            'Set the top coordinates of the buttons
            If fraReportFields.Tag = "Visible" Then
                ' Placement reads the Tag strings set by the populate passes rather than Visible.
                ' The form is hidden while it is laid out, and a child control's Visible reads
                ' False while its parent is hidden. The buttons go 7 below the lowest shown group
                ' box, or 7 from the top when both boxes are hidden.
                btnOpen.Top = fraReportFields.Top + fraReportFields.Height + 7
            ElseIf fraReportParameters.Tag = "Visible" Then
                btnOpen.Top = fraReportParameters.Top + fraReportParameters.Height + 7
            Else
                btnOpen.Top = 7
            End If
            btnCancel.Top = btnOpen.Top
            btnPageSettings.Top = btnOpen.Top

            btnPageSettings.Image = frmMain.imgIcon.Images.Item("DoubleArrowDown")


            '=============================================================
            'Set the width and left position of the Page Settings group
            'box
            '=============================================================
            fraPageSettings.Width = Me.Width - (2 * (7 + SystemInformation.Border3DSize.Width))
            ' Based on the outer form Width, less 7 and one 3D border on each side.
            fraPageSettings.Left = 7
            fraPageSettings.Top = btnOpen.Top + btnOpen.Height + 7
            'Divide the width into 2 and position the first column of
            'controls accordingly
            intLeftOfPageSettingsColumn1 = (fraPageSettings.Width / 2) - 14 - 90
            'Divide the width into 2 and position the second column of
            'controls accordingly
            intLeftOfPageSettingsColumn2 = (fraPageSettings.Width / 2) + 14
            'Set the height and left position of the page settings controls
            chkHeader.Width = 90
            chkHeader.Top = 20
            chkHeader.Left = intLeftOfPageSettingsColumn1

            optFirstPage.Width = 90
            optFirstPage.Top = chkHeader.Top
            optFirstPage.Left = intLeftOfPageSettingsColumn2

            optAllPages.Width = 90
            optAllPages.Top = optFirstPage.Top + optFirstPage.Height
            optAllPages.Left = intLeftOfPageSettingsColumn2

            chkFooter.Width = 90
            chkFooter.Top = optAllPages.Top + optAllPages.Height + 14
            chkFooter.Left = intLeftOfPageSettingsColumn1

            chkDateTime.Width = 90
            chkDateTime.Left = intLeftOfPageSettingsColumn2
            chkDateTime.Top = chkFooter.Top

            chkReportTitle.Width = 90
            chkReportTitle.Left = intLeftOfPageSettingsColumn2
            chkReportTitle.Top = chkDateTime.Top + chkDateTime.Height

            chkPageNumber.Width = 90
            chkPageNumber.Left = intLeftOfPageSettingsColumn2
            chkPageNumber.Top = chkReportTitle.Top + chkReportTitle.Height

            fraPageSettings.Height = chkPageNumber.Top + chkPageNumber.Height + 7

            'Change the height of the form to accomodate all the new positioned controls
            Me.Height = btnOpen.Top + btnOpen.Height + 7 + SystemInformation.CaptionHeight + BorderSize
            ' The height set above ends just below the buttons, so page settings start collapsed,
            ' matching the "&More" button text.
            fraPageSettings.Visible = False

        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one label and control per rsReportParameters row of the selected report, ordered by
    ''' column and then by Sequence. It records the lowest control bottom as the group box height.
    ''' intNextTop is reset here because the field pass reuses it.
    ''' </summary>
    Private Sub SizeAndPopulateParameterFields()
        Try
            intNextTop = 0
            fraReportParameters.Tag = "Visible"
            rsReportParameters.Filter = "Report = " & "'" & strReportSelected & "'"
            rsReportParameters.Sort = "ColumnNumber, Sequence"
            If rsReportParameters.RecordCount > 0 Then
                While Not rsReportParameters.EOF
                    AddControl(fraReportParameters,
                               rsReportParameters.Fields("ID").Value,
                               rsReportParameters.Fields("Sequence").Value,
                               rsReportParameters.Fields("ColumnNumber").Value,
                               rsReportParameters.Fields("ControlType").Value,
                               rsReportParameters.Fields("ControlName").Value,
                               rsReportParameters.Fields("Text").Value,
                               rsReportParameters.Fields("CheckBoxValue").Value,
                               rsReportParameters.Fields("ComboBoxContents").Value,
                               rsReportParameters.Fields("ComboSelectionAll").Value)
                    ' Each row's top depends only on its own Sequence, not on the rows before it.
                    ' The group box height is therefore the largest bottom seen, not the last one.
                    If intParameterLowestControl < intNextTop Then
                        intParameterLowestControl = intNextTop
                    End If
                    rsReportParameters.MoveNext()
                End While
            Else
                ' With no parameter rows the box is hidden with zero height. The column count is
                ' forced to 1 so the form still gets one column's width.
                fraReportParameters.Tag = "Invisible"
                fraReportParameters.Visible = False
                fraReportParameters.Height = 0
                intMaxNumberColumns = 1
            End If
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same layout pass as for parameters, but over rsReportFields. Field rows never build combo
    ''' contents, so they pass an empty key and no &lt;All&gt; entry.
    ''' </summary>
    Private Sub SizeAndPopulateReportFieldFields()
        Try
            'Loop through the ReportFields table, passing in parameters to produce 
            'a series of controls that will then be housed in the Report Fields 
            'group box
            intNextTop = 0
            fraReportFields.Tag = "Visible"
            rsReportFields.Filter = "Report = " & "'" & strReportSelected & "'"
            rsReportFields.Sort = "ColumnNumber, Sequence"
            If rsReportFields.RecordCount > 0 Then
                While Not rsReportFields.EOF
                    AddControl(fraReportFields,
                               rsReportFields.Fields("ID").Value,
                               rsReportFields.Fields("Sequence").Value,
                               rsReportFields.Fields("ColumnNumber").Value,
                               rsReportFields.Fields("ControlType").Value,
                               rsReportFields.Fields("ControlName").Value,
                               rsReportFields.Fields("Text").Value,
                               rsReportFields.Fields("CheckBoxValue").Value,
                               "",
                               False)
                    If intFieldLowestControl < intNextTop Then
                        intFieldLowestControl = intNextTop
                    End If
                    rsReportFields.MoveNext()
                End While
            Else
                ' Unlike the parameter pass, an empty field list leaves the column count as the
                ' parameter rows set it.
                fraReportFields.Tag = "Invisible"
                fraReportFields.Visible = False
                fraReportFields.Height = 0
            End If
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Variable Control Assignment"
    Private Sub SetToolTipText()
        Try
            ttp.SetToolTip(btnPageSettings, "Page settings")
            ttp.SetToolTip(btnCancel, "Cancel")
            ttp.SetToolTip(btnOpen, "Open ")
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one label and one control to the group box for a single parameter or field row. A
    ''' column's left edge is 7 for column 1 and (ColumnNumber - 1) * 328 otherwise. Labels are 130
    ''' wide, and the control starts 137 right of the column edge. The row's top comes from Sequence
    ''' alone: Sequence 2 gives 2 * 28 + 20 = 76. On return, intNextTop is the control's bottom plus
    ''' 7, so a 133-high grid at 76 gives 216.
    ''' </summary>
    Private Sub AddControl(ByVal Ctl As Control,
                           ByVal ParameterId As Integer,
                           ByVal Sequence As Integer,
                           ByVal ColumnNumber As Double,
                           ByVal ParameterControlType As String,
                           ByVal ParameterControlName As String,
                           ByVal ParameterText As String,
                           ByVal ParameterCheckBoxValue As Boolean,
                           ByVal ControlContents As String,
                           ByVal ComboSelectionAll As Boolean)
        'Enumerate variables
        Dim intControlHeight As Integer = 0
        Dim cmb As ComboBox
        Dim dgv As DataGridView
        Dim chk As CheckBox
        Dim rbn As RadioButton
        Try
            '============================================================================
            'Determine which column the control should start in
            If ColumnNumber = 1 Then
                intLeftOfColumn = 7
            Else
                intLeftOfColumn = (ColumnNumber - 1) * COLUMN_WIDTH
            End If

            'If further columns are being created, increment the MaxNumberColumns variable
            'which stores how many columns are needed - this is then fed into the SizeAndPositionControls
            'procedure which sizes and positions the labels, controls and other buttons etc
            If intMaxNumberColumns < ColumnNumber Then
                ' Subtracting ColumnNumber Mod 1 drops any fraction, so 2.5 counts as 2 columns.
                ' The count only grows, so rows from both group boxes decide the form width.
                intMaxNumberColumns = ColumnNumber - (ColumnNumber Mod 1)
            End If
            '============================================================================
            'Add a label for every control that is created
            intNextTop = (Sequence * 28) + 20
            ' AddLabel reads intNextTop and intLeftOfColumn, so both must be set before this call.
            ' The label name drops the first three characters of the control name: "cmbArtist"
            ' becomes "lblArtist".
            AddLabel(Mid(ParameterControlName, 4), Ctl, ParameterText)

            Select Case ParameterControlType
                Case "ComboBox"
                    'Create new combobox
                    cmb = New ComboBox
                    PopulateComboBox(cmb, ControlContents, ComboSelectionAll)
                    cmb.ItemHeight = 14
                    cmb.Width = 184
                    cmb.Left = intLeftOfColumn + REPORT_PARAM_LABEL_WIDTH + 7
                    cmb.Top = intNextTop
                    cmb.Name = ParameterControlName
                    cmb.Tag = ParameterId
                    'Add the new control to the tab's container group box
                    Ctl.Controls.Add(cmb)
                    intControlHeight = cmb.Height
                Case "DataGridView"
                    'Create new datagrid
                    dgv = New DataGridView
                    dgv.Width = 184
                    dgv.Left = intLeftOfColumn + REPORT_PARAM_LABEL_WIDTH + 7
                    dgv.Top = intNextTop
                    dgv.Name = ParameterControlName
                    dgv.Tag = ParameterId
                    ' AccessibleName carries the contents key, such as "ArtistSortName".
                    ' PopulateDataGridView, CellValueNeeded and the column header handler all pick
                    ' their recordset by it, so it must match one of their Case labels.
                    dgv.AccessibleName = ControlContents
                    dgv.Height = 133
                    ' .NET's cells follow the font the grid later inherits from the form (FormatForm); under Mono they keep the
                    ' one GenericFormatDatagrid copies now, the default font, too tall for a 17px row, so Mono drew no text.
                    dgv.Font = fntNormalSize
                    ' The form-level dgvImage ends up holding the last grid created.
                    dgvImage = dgv
                    ' The grid is populated before VirtualMode and the handlers below are set, so
                    ' none of the handlers added here run during population.
                    PopulateDataGridView(dgv)
                    'Make the grid virtual
                    dgv.VirtualMode = True
                    dgv.MultiSelect = True
                    'Add the event handler so that the grid populates itself
                    AddHandler dgv.CellValueNeeded, AddressOf dgv_CellValueNeeded
                    AddHandler dgv.MouseClick, AddressOf dgv_MouseClick
                    AddHandler dgv.CellDoubleClick, AddressOf dgv_CellDoubleClick
                    AddHandler dgv.ColumnHeaderMouseClick, AddressOf dgv_ColumnHeaderMouseClick
                    AddHandler dgv.CellMouseDown, AddressOf dgv_CellMouseDown
                    AddHandler dgv.RowPrePaint, AddressOf dgv_RowPrePaint
                    AddHandler dgv.RowEnter, AddressOf dgv_RowEnter

                    'Add the new control to the tab's container group box
                    Ctl.Controls.Add(dgv)
                    'Set the datagrid's services list selection to the first row
                    'When the datagrid looses the focus, this selection is automatically retained, unlike in the
                    'dgvCriteria datagrid in the Catalogue Search form
                    dgv.Rows(0).Selected = True
                    ' Column 1 is the visible column and column 0 holds the hidden ID. This needs
                    ' at least one row, which the row 0 inserted by PopulateDataGridView provides.
                    dgv.Rows(0).Cells(1).Selected = True
                    intControlHeight = dgv.Height
                Case "CheckBox"
                    'Create new checkbox
                    chk = New CheckBox
                    chk.Text = ""
                    chk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    chk.Left = intLeftOfColumn + REPORT_PARAM_LABEL_WIDTH + 7
                    chk.Top = intNextTop
                    chk.Name = ParameterControlName
                    chk.Tag = ParameterId
                    chk.Checked = ParameterCheckBoxValue
                    chk.Width = 15
                    'Add the new control to the tab's container group box
                    Ctl.Controls.Add(chk)
                    intControlHeight = chk.Height
                Case "RadioButton"
                    'Create new radio button
                    rbn = New RadioButton
                    rbn.Text = ""
                    rbn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    rbn.Left = intLeftOfColumn + REPORT_PARAM_LABEL_WIDTH + 7
                    rbn.Top = intNextTop
                    rbn.Name = ParameterControlName
                    rbn.Tag = ParameterId
                    rbn.Checked = ParameterCheckBoxValue
                    rbn.Width = 15
                    'Add the new control to the tab's container group box
                    Ctl.Controls.Add(rbn)
                    intControlHeight = rbn.Height
            End Select

            intNextTop = intNextTop + intControlHeight + 7
            intPreviousColumnNumber = ColumnNumber

        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddLabel(ByVal lblName As String,
                         ByVal ctl As Control,
                         ByVal Text As String)
        Try
            'Create a new lable and size / position it in preparation for the addition of the relevant controlt o the form
            Dim lbl As New Label
            lbl.Height = 21
            lbl.Width = REPORT_PARAM_LABEL_WIDTH
            lbl.Left = intLeftOfColumn
            lbl.Top = intNextTop
            lbl.Name = "lbl" & lblName
            lbl.Text = Text
            lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            'Add the label to the grid event grouphox
            ctl.Controls.Add(lbl)
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Page Settings Event Handlers"
    ''' <summary>
    ''' Falls back to the row named 'Default' when the report has none, so a 'Default' row must
    ''' exist. With neither row, the field reads fail into ErrorProcess. The filter is cleared so
    ''' other users of the shared recordset see every row.
    ''' </summary>
    Private Sub LoadPageSettings()
        Try
            Dim strWhere As String = "ReportName = " & "'" & FormatApostrophe(strReportSelected) & "'"
            rsReportPageSettings.Filter = strWhere
            If rsReportPageSettings.RecordCount = 0 Then
                rsReportPageSettings.Filter = "ReportName = 'Default'"
            End If
            chkHeader.Checked = rsReportPageSettings.Fields("PageHeader").Value
            optFirstPage.Checked = rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            ' Both radio buttons come from one field, so exactly one of them starts checked.
            optAllPages.Checked = Not rsReportPageSettings.Fields("PageHeaderFirstOnly").Value
            chkFooter.Checked = rsReportPageSettings.Fields("PageFooter").Value
            chkDateTime.Checked = rsReportPageSettings.Fields("PageFooterDateTime").Value
            chkReportTitle.Checked = rsReportPageSettings.Fields("PageFooterTitle").Value
            chkPageNumber.Checked = rsReportPageSettings.Fields("PageFooterPageNo").Value
            rsReportPageSettings.Filter = adFilterNone
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a row for a report saved for the first time, otherwise updates the filtered row. Only
    ''' optFirstPage is stored; All Pages is rebuilt on load as its opposite.
    ''' </summary>
    Private Sub SavePageSettings()
        Try
            Dim strWhere As String = "ReportName = " & "'" & FormatApostrophe(strReportSelected) & "'"
            rsReportPageSettings.Filter = strWhere
            If rsReportPageSettings.RecordCount = 0 Then
                AddReportPageSettingsRecord(strReportSelected,
                                            chkHeader.Checked,
                                            optFirstPage.Checked,
                                            chkFooter.Checked,
                                            chkDateTime.Checked,
                                            chkReportTitle.Checked,
                                            chkPageNumber.Checked)
            Else
                rsReportPageSettings.Fields("PageHeader").Value = chkHeader.Checked
                rsReportPageSettings.Fields("PageHeaderFirstOnly").Value = optFirstPage.Checked
                rsReportPageSettings.Fields("PageFooter").Value = chkFooter.Checked
                rsReportPageSettings.Fields("PageFooterDateTime").Value = chkDateTime.Checked
                rsReportPageSettings.Fields("PageFooterTitle").Value = chkReportTitle.Checked
                rsReportPageSettings.Fields("PageFooterPageNo").Value = chkPageNumber.Checked
                rsReportPageSettings.Update()
                rsReportPageSettings.Filter = adFilterNone
            End If

        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Save Controls Values"
    ''' <summary>
    ''' Writes each dynamic check box and radio button state back to CheckBoxValue, which AddControl
    ''' reads on the next opening. Controls are found by the ControlName that AddControl gave them.
    ''' Combo and grid selections are not stored.
    ''' </summary>
    Private Sub SaveReportParameterCheckBoxValues()
        Try
            rsReportParameters.Filter = "Report = " & "'" & strReportSelected & "'"
            While Not rsReportParameters.EOF
                Select Case rsReportParameters.Fields("ControlType").Value
                    Case "CheckBox"
                        Dim chk As New CheckBox
                        chk = fraReportParameters.Controls.Item(rsReportParameters.Fields("ControlName").Value)
                        rsReportParameters.Fields("CheckBoxValue").Value = chk.Checked
                        rsReportParameters.Update()
                    Case "RadioButton"
                        Dim rbn As New RadioButton
                        rbn = fraReportParameters.Controls.Item(rsReportParameters.Fields("ControlName").Value)
                        rsReportParameters.Fields("CheckBoxValue").Value = rbn.Checked
                        rsReportParameters.Update()
                End Select
                rsReportParameters.MoveNext()
            End While
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as for the parameter rows, over the report fields.
    ''' </summary>
    Private Sub SaveReportFieldsCheckBoxValues()
        Try
            rsReportFields.Filter = "Report = " & "'" & strReportSelected & "'"
            While Not rsReportFields.EOF
                Select Case rsReportFields.Fields("ControlType").Value
                    Case "CheckBox"
                        Dim chk As New CheckBox
                        chk = fraReportFields.Controls.Item(rsReportFields.Fields("ControlName").Value)
                        rsReportFields.Fields("CheckBoxValue").Value = chk.Checked
                        rsReportFields.Update()
                    Case "RadioButton"
                        Dim rbn As New RadioButton
                        rbn = fraReportFields.Controls.Item(rsReportFields.Fields("ControlName").Value)
                        rsReportFields.Fields("CheckBoxValue").Value = rbn.Checked
                        rsReportFields.Update()
                End Select
                rsReportFields.MoveNext()
            End While
        Catch ex As Exception
            'ErrorProcess Procedure - handles errors
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Populate ComboBoxes"
    ''' <summary>
    ''' blnComboClear stops the owner-draw handlers from drawing while the items are cleared. When
    ''' ComboSelectionAll is set, "&lt;All&gt;" is item 0, the text the Retrieve functions map to ID
    ''' 0. An unknown contents key leaves only that entry, or an empty list.
    ''' </summary>
    Private Sub PopulateComboBox(ByVal cmb As ComboBox, ByVal ComboBoxContents As String, ByVal ComboSelectionAll As Boolean)
        Try
            blnComboClear = True
            cmb.Items.Clear()
            blnComboClear = False
            If ComboSelectionAll = True Then cmb.Items.Add("<All>")
            Select Case ComboBoxContents
                Case "ArtistSortName" : AddArtistSortNameToComboBox(cmb)
                Case "ArtistType" : AddArtistTypesToComboBox(cmb)
                Case "ComposerSortName" : AddComposerSortNameToComboBox(cmb)
                ' MediaImageKey clears the list itself and adds its own "<All>" item, so the one
                ' added above is replaced.
                Case "MediaImageKey" : AddMediaImageKeyToComboBox(cmb)
                Case "Merchant" : AddMerchantsToComboBox(cmb)
                Case "PurchaseYear" : AddPurchaseYearsToComboBox(cmb)
                Case "Opacity" : AddOpacityToComboBox(cmb)
            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddArtistSortNameToComboBox(ByVal cmb As ComboBox)
        Try
            rsArtist.Filter = adFilterNone
            rsArtist.Sort = "Sortname asc"

            While rsArtist.EOF = False
                cmb.Items.Add(rsArtist.Fields("Sortname").Value)
                rsArtist.MoveNext()
            End While
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            ' With no items, setting index 0 raises an error that ErrorProcess handles.
            cmb.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddArtistTypesToComboBox(ByVal cmb As ComboBox)
        Try
            rsArtistType.Filter = adFilterNone
            rsArtistType.Sort = "Name asc"

            While rsArtistType.EOF = False
                cmb.Items.Add(rsArtistType.Fields("Name").Value)
                rsArtistType.MoveNext()
            End While
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            cmb.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddComposerSortNameToComboBox(ByVal cmb As ComboBox)
        Try
            rsComposer.Filter = adFilterNone
            rsComposer.Sort = "Sortname asc"

            While rsComposer.EOF = False
                cmb.Items.Add(rsComposer.Fields("Sortname").Value)
                rsComposer.MoveNext()
            End While
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            cmb.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Items are ListComboboxItem entries with text, an index and an image key from
    ''' frmMain.imgMediaTypes. Item 0 is "&lt;All&gt;" with no image, and image i is item i + 1.
    ''' </summary>
    Private Sub AddMediaImageKeyToComboBox(ByVal cmbImage As ComboBox)
        Try
            FormatComboBox(cmbImage)
            cmbImage.Items.Clear()
            cmbImage.Items.Add(New ListComboboxItem("<All>", 0, Nothing))
            For i As Int16 = 0 To frmMain.imgMediaTypes.Images.Count - 1
                cmbImage.Items.Add(New ListComboboxItem(frmMain.imgMediaTypes.Images.Keys(i), i, frmMain.imgMediaTypes.Images.Keys(i)))
            Next
            AddHandler cmbImage.DrawItem, AddressOf cmbParameterImage_DrawItem
            cmbImage.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub cmbParameterImage_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Try
            ' Skips drawing while PopulateComboBox clears the list.
            If blnComboClear = False Then
                DrawImageComboBoxItems(frmMain.imgMediaTypes, sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub AddMerchantsToComboBox(ByVal cmb As ComboBox)
        Try
            rsMerchant.Filter = adFilterNone
            rsMerchant.Sort = "Name asc"

            While rsMerchant.EOF = False
                cmb.Items.Add(rsMerchant.Fields("Name").Value)
                rsMerchant.MoveNext()
            End While
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            cmb.SelectedIndex = 0
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same year extraction as AddPurchaseYearsToRecordset, but filling a combo box.
    ''' </summary>
    Private Sub AddPurchaseYearsToComboBox(ByVal cmb As ComboBox)
        Try
            Dim strSQL As String = " Select Distinct Mid(PurchaseDate,7,4) AS PurchaseYear from Album where PurchaseDate > ''" &
                                " Order By Mid(PurchaseDate,7,4) desc"

            rsTemp = SelectGenericSQL(strSQL)

            While rsTemp.EOF = False
                cmb.Items.Add(rsTemp.Fields("PurchaseYear").Value)
                rsTemp.MoveNext()
            End While
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            cmb.SelectedIndex = 0

            ' Swaps in a fresh, unopened recordset once the years are in the combo.
            rsTemp = New ADODB.Recordset
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lists 5, 15, ..., 245 and then 255. The loop stops when the value reaches 255, and 255 - 10
    ''' = 245 is below 255, so with these constants the final 255 is added.
    ''' </summary>
    Private Sub AddOpacityToComboBox(ByVal cmb As ComboBox)
        Try
            Dim intStartNumber As Integer = 5
            Dim intIncrement As Integer = 10

            While intStartNumber < 255
                cmb.Items.Add(intStartNumber)
                intStartNumber = intStartNumber + intIncrement
            End While
            'Add the maximum
            If intStartNumber - intIncrement < 255 Then cmb.Items.Add("255")
            AddHandler cmb.DrawItem, AddressOf cmbParameter_DrawItem
            cmb.SelectedIndex = 0

            rsTemp = New ADODB.Recordset
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    Private Sub cmbParameter_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Try
            If blnComboClear = False Then
                DrawComboBoxItems(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

#Region "Populate DataGridViews"
    ''' <summary>
    ''' Sets up one virtual grid from its AccessibleName: the row 0 values, the layout name for
    ''' GenericFormatDatagrid, the sort read from the rsDataGridProperties row for that layout and
    ''' column, then PopulateJITDataGrid. The layouts "dgvReportParameters_SortName" and
    ''' "dgvReportParameters_Name" are shared by several grids, and the purchase-year grid uses
    ''' "dgvReportParameters_Name_Desc". A name that matches no case skips all of that but still
    ''' gets row 0 inserted.
    ''' </summary>
    Private Sub PopulateDataGridView(ByVal dgv As DataGridView)
        Try
            Select Case dgv.AccessibleName
                Case "ArtistSortName"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_SortName",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_SortName' and ColumnName = 'SortName'"
                    rsArtist.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "SortName"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsArtist, dgv, "dgvReportParameters_SortName", "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "ArtistType"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_Name",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
                    rsArtistType.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "Name"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsArtistType, dgv, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "ComposerSortName"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_SortName",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_SortName' and ColumnName = 'SortName'"
                    rsComposer.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "SortName"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsComposer, dgv, "dgvReportParameters_SortName", "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "MediaType"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_Name",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
                    rsMediaType.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "Name"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsMediaType, dgv, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)


                Case "MediaTypeTop8"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -2
                    ParamArrayValues(1) = "<Top 8>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_Name",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
                    rsMediaType.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "Name"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsMediaType, dgv, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "Merchant"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_Name",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name' and ColumnName = 'Name'"
                    rsMerchant.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "Name"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsMerchant, dgv, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)

                Case "PurchaseYear"
                    'Redim array for top two rows which appear at the top of every datagrid
                    ReDim ParamArrayValues(1)
                    ParamArrayValues(0) = -1
                    ParamArrayValues(1) = "<All>"

                    ' The recordset is rebuilt before formatting, so the sort and population below
                    ' use the current years.
                    AddPurchaseYearsToRecordset()
                    'Call procedure to set up the datagrid's appearance and create the
                    'binding and mappings information for the panel that is called
                    GenericFormatDatagrid(dgv,
                                          "dgvReportParameters_Name_Desc",
                                          Nothing,
                                          False, False,
                                          False,
                                          True, False,
                                          True,
                                          True)

                    'Determine sort order for data grid
                    rsDataGridProperties.Filter = "DataGridName = 'dgvReportParameters_Name_Desc' and ColumnName = 'Name'"
                    rsPurchaseYear.Sort = rsDataGridProperties.Fields("SortField").Value

                    'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                    arrFilter(0) = ""
                    arrFilterField(0) = "Name"

                    'Populate the datagrid
                    PopulateJITDataGrid(rsPurchaseYear, dgv, "dgvReportParameters_Name_Desc", "NormalHeight", arrFilter, arrFilterField, 0, False)
            End Select

            'Add the top two rows - this needs to be done outside the 
            'case statement above due to the datagrid being in virtual mode
            dgv.Rows.Insert(0, ParamArrayValues)
            'Automatically select the first row in the datagrid i.e. <All>
            dgv.Rows(0).Selected = True
            dgv.Rows(0).Cells(1).Selected = True

            ' Clears the filter set in the case, so later lookups on rsDataGridProperties see
            ' every row.
            rsDataGridProperties.Filter = adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Supplies every cell of every dynamic grid in virtual mode. Row 0 is in no recordset: its
    ''' hidden ID cell (column 0) and its visible text cell come from ParamArrayValues. Any other
    ''' grid row r is recordset record r, reached by MoveFirst and then Move(r - 1), so grid row 3
    ''' is the third record. The position is rebuilt from the first record for each cell, so cells
    ''' can be asked for in any order. The value is read by the grid column's Name, so every column
    ''' Name must equal a field name in the recordset.
    ''' </summary>
    Private Sub dgv_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            'Populate data grid with the underlying recordset values
            'Set the top datagrid row manually
            If e.RowIndex = 0 Then
                If e.ColumnIndex = 0 Then
                    'Create an invisible column value that holds the artistID - this is utilised
                    'when the artist whose works you search for are selected in the datagrid
                    e.Value = ParamArrayValues(0)
                Else
                    'Visible column that appears to the APP user
                    e.Value = ParamArrayValues(1)
                End If
                'Exit - we do not need to continue below which populates all other grid rows
                Exit Sub
            End If

            Select Case sender.AccessibleName
                Case "ArtistSortName"
                    ' An empty recordset, or blnDataGridClear being set, leaves the cell empty
                    ' instead of moving on the recordset. Every case below follows the same
                    ' pattern.
                    If rsArtist.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsArtist.MoveFirst()
                    rsArtist.Move(e.RowIndex - 1)
                    e.Value = rsArtist.Fields(sender.Columns(e.ColumnIndex).Name).Value

                Case "ArtistType"
                    If rsArtistType.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsArtistType.MoveFirst()
                    rsArtistType.Move(e.RowIndex - 1)
                    e.Value = rsArtistType.Fields(sender.Columns(e.ColumnIndex).Name).Value

                Case "ComposerSortName"
                    If rsComposer.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsComposer.MoveFirst()
                    rsComposer.Move(e.RowIndex - 1)
                    e.Value = rsComposer.Fields(sender.Columns(e.ColumnIndex).Name).Value

                Case "MediaType"
                    If rsMediaType.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsMediaType.MoveFirst()
                    rsMediaType.Move(e.RowIndex - 1)
                    e.Value = rsMediaType.Fields(sender.Columns(e.ColumnIndex).Name).Value

                Case "MediaTypeTop8"
                    If rsMediaType.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsMediaType.MoveFirst()
                    rsMediaType.Move(e.RowIndex - 1)
                    e.Value = rsMediaType.Fields(sender.Columns(e.ColumnIndex).Name).Value
                Case "Merchant"
                    If rsMerchant.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsMerchant.MoveFirst()
                    rsMerchant.Move(e.RowIndex - 1)
                    e.Value = rsMerchant.Fields(sender.Columns(e.ColumnIndex).Name).Value

                Case "PurchaseYear"

                    If rsPurchaseYear.RecordCount = 0 Or blnDataGridClear Then Exit Sub
                    rsPurchaseYear.MoveFirst()
                    rsPurchaseYear.Move(e.RowIndex - 1)
                    e.Value = rsPurchaseYear.Fields(sender.Columns(e.ColumnIndex).Name).Value
            End Select


            blnDataGridError = False
        Catch ex As Exception
            ' If reading a cell fails, for example when Move goes past the last record, the flag
            ' is set and the handler runs again for the same cell. The flag is cleared after the
            ' next read that succeeds. If that pass fails too, the flag is cleared and the cell
            ' is left empty.
            If blnDataGridError Then
                blnDataGridError = False
            Else
                blnDataGridError = True
                dgv_CellValueNeeded(sender, e)
            End If
        End Try
    End Sub
    Private Sub dgv_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            'Check user clicked in a row, if true, reselect the originally selected row
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            'Check user clicked in a row, if true, reselect the originally selected row
            ReselectDataGridRow(sender)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgv_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            ' Only a left click on a column whose SortMode is Programmatic re-sorts. Other header
            ' clicks do nothing here.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso sender.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                Select Case sender.AccessibleName
                    Case "ArtistSortName"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsArtist, sender, "dgvReportParameters_SortName", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "SortName"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsArtist, sender, "dgvReportParameters_SortName", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        ' One row is added after repopulating, so the grid again has row 0 plus a
                        ' row per record. Row 0 is served from ParamArrayValues by
                        ' CellValueNeeded.
                        sender.rows.add()

                    Case "ArtistType"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsArtistType, sender, "dgvReportParameters_Name", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "Name"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsArtistType, sender, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                    Case "ComposerSortName"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsComposer, sender, "dgvReportParameters_SortName", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "SortName"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsComposer, sender, "dgvReportParameters_SortName", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                    Case "MediaType"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsMediaType, sender, "dgvReportParameters_Name", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "Name"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsMediaType, sender, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                    Case "MediaTypeTop8"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsMediaType, sender, "dgvReportParameters_Name", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "Name"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsMediaType, sender, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                    Case "Merchant"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsMerchant, sender, "dgvReportParameters_Name", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "Name"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsMerchant, sender, "dgvReportParameters_Name", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                    Case "PurchaseYear"
                        'Call procedure to programatically sort the recordset on any field by tagging 
                        'DataGridViewColumnSortMode.Programmatic at design-time on the column heading properties
                        GenericColumnSorting(rsPurchaseYear, sender, "dgvReportParameters_Name_Desc", sender.columns(e.columnindex))

                        'Set a filter for the datgrid's recordsource so that data is only presented for some fields
                        arrFilter(0) = ""
                        arrFilterField(0) = "Name"

                        'Populate the datagrid
                        PopulateJITDataGrid(rsPurchaseYear, sender, "dgvReportParameters_Name_Desc", "NormalHeight", arrFilter, arrFilterField, 0, False)
                        sender.rows.add()

                End Select

                ' After a re-sort the selection goes back to row 0, the <All> or <Top 8> row.
                If sender.RowCount > 0 Then

                    'Re-select the selected row
                    sender.Rows(0).Selected = True
                    sender.Rows(0).cells(1).Selected = True
                End If

            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgv_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        Try
            If sender.rowcount > 0 Then
                If sender.SelectedRows.count > 0 Then
                    intCtrlSelectedRow = sender.SelectedRows(0).Index
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub dgv_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        Try
            PaintRowWithoutFocusRectangle(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Makes row 0 exclusive. Entering the &lt;All&gt; or &lt;Top 8&gt; row clears every other
    ''' selection, and entering any other row unselects row 0. The test is on the visible cell's
    ''' text, not on the row index.
    ''' </summary>
    Private Sub dgv_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If sender.rows(e.rowindex).cells(1).value = "<All>" Or sender.rows(e.rowindex).cells(1).value = "<Top 8>" Then
                sender.ClearSelection()
                sender.rows(0).selected = True
                sender.rows(0).cells(1).selected = True
            Else
                sender.rows(0).selected = False
                sender.rows(e.rowindex).selected = True
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Name and ID are both characters 7 to 10 of the PurchaseDate text, which is the year when
    ''' dates are stored as dd/mm/yyyy or mm/dd/yyyy. Empty and null dates fail &gt; '' and are left
    ''' out. Descending text order puts the newest four-digit year first.
    ''' </summary>
    Private Sub AddPurchaseYearsToRecordset()
        Try
            Dim strSQL As String = " Select Distinct Mid(PurchaseDate,7,4) AS Name, Mid(PurchaseDate,7,4) AS ID " &
                            " From Album Where PurchaseDate > ''" &
                            " Order By Mid(PurchaseDate,7,4) desc"

            rsPurchaseYear = SelectGenericSQL(strSQL)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

    'Process controls to determine the values
    'selected and thus inputted by the user

    'ArtistSortName
    Private Function RetrieveArtistID(ByVal ArtistSortName As String) As Integer
        ' "<All>" and a name with no match both return 0, which the code's comments treat as no
        ' filter. The name is trimmed and passed through FormatApostrophe before filtering, and
        ' the filter is cleared afterwards. The other Retrieve functions follow the same rules.
        Try
            'Check the 'All' option was not selected in the combo box 
            'and only proceed if otherwise
            If ArtistSortName = "<All>" Then
                'During report generation, detection of an artistID of zero
                'will result in all artists being returned in the report
                'I.e. results are not filtered by artist
                Return 0
            Else
                'Query the artist table and return the artistID
                rsArtist.Filter = "Sortname = '" & Trim(FormatApostrophe(ArtistSortName)) & "'"
                If rsArtist.RecordCount > 0 Then
                    RetrieveArtistID = rsArtist.Fields("ID").Value
                Else
                    RetrieveArtistID = 0
                End If
                rsArtist.Filter = adFilterNone
            End If
        Catch ex As Exception
            'Set ArtistId to zero (run report returning all records)
            'and call error handler
            RetrieveArtistID = 0
            ErrorProcess(ex)
        End Try
    End Function
    'Merchant
    Private Function RetrieveMerchantID(ByVal MerchantName As String) As Integer
        Try
            'Check the 'All' option was not selected in the combo box 
            'and only proceed if otherwise
            If MerchantName = "<All>" Then
                'During report generation, detection of an merchantID of zero
                'will result in all merchants being returned in the report
                'I.e. results are not filtered by merchant
                Return 0
            Else
                'Query the merchant table and return the merchantID
                rsMerchant.Filter = "Name = '" & Trim(FormatApostrophe(MerchantName)) & "'"
                If rsMerchant.RecordCount > 0 Then
                    RetrieveMerchantID = rsMerchant.Fields("ID").Value
                Else
                    RetrieveMerchantID = 0
                End If
                rsMerchant.Filter = adFilterNone
            End If
        Catch ex As Exception
            'Set MerchantId to zero (run report returning all records)
            'and call error handler
            RetrieveMerchantID = 0
            ErrorProcess(ex)
        End Try
    End Function
    'Artist Type
    Private Function RetrieveArtistTypeID(ByVal ArtistTypeName As String) As Integer
        Try
            'Check the 'All' option was not selected in the combo box 
            'and only proceed if otherwise
            If ArtistTypeName = "<All>" Then
                'During report generation, detection of an artisttypeID of zero
                'will result in all artist types being returned in the report
                'I.e. results are not filtered by artist type
                Return 0
            Else
                'Query the artist type table and return the artist type
                rsArtistType.Filter = "Name = '" & Trim(FormatApostrophe(ArtistTypeName)) & "'"
                If rsArtistType.RecordCount > 0 Then
                    RetrieveArtistTypeID = rsArtistType.Fields("ID").Value
                Else
                    RetrieveArtistTypeID = 0
                End If
                rsArtistType.Filter = adFilterNone
            End If
        Catch ex As Exception
            'Set ArtistTypeId to zero (run report returning all records)
            'and call error handler
            RetrieveArtistTypeID = 0
            ErrorProcess(ex)
        End Try
    End Function
    'Composer SortName
    Private Function RetrieveComposerID(ByVal ComposerSortName As String) As Integer
        Try
            'Check the 'All' option was not selected in the combo box 
            'and only proceed if otherwise
            If ComposerSortName = "<All>" Then
                'During report generation, detection of an composerID of zero
                'will result in all composers being returned in the report
                'I.e. results are not filtered by composer
                Return 0
            Else
                'Query the ComposerSortName table and return the respective ID
                rsComposer.Filter = "Sortname = '" & Trim(FormatApostrophe(ComposerSortName)) & "'"
                If rsComposer.RecordCount > 0 Then
                    RetrieveComposerID = rsComposer.Fields("ID").Value
                Else
                    RetrieveComposerID = 0
                End If
                rsComposer.Filter = adFilterNone
            End If
        Catch ex As Exception
            'Set ComposerID to zero (run report returning all records)
            'and call error handler
            RetrieveComposerID = 0
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Page settings and check box states are saved before the report runs, so they are kept even
    ''' if the report call fails; on failure ErrorProcess is called and the form stays open. Each
    ''' case finds its grids by control name, so names such as "dgvArtists" must match the
    ''' ControlName of a parameter row for that report. A missing name yields Nothing, and the case
    ''' then fails into ErrorProcess. Each array is sized from the selected row count. With nothing
    ''' selected the upper bound is -1 and the array is empty. A selected &lt;All&gt; row passes ID
    ''' -1, and &lt;Top 8&gt; passes -2.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Try


            Me.Cursor = Cursors.WaitCursor
            ' Int16 limits these loops to 32767 selected rows.
            Dim intX As Int16 = 0
            'Save report settings and individual checkbox states
            SavePageSettings()
            SaveReportParameterCheckBoxValues()
            SaveReportFieldsCheckBoxValues()
            'Call a procedure that runs the report with the chosen parameters
            Select Case strReportSelected
                Case "Album by Artist"
                    Dim dgvArtist As New DataGridView
                    Dim dgvImage As New DataGridView
                    dgvArtist = fraReportParameters.Controls("dgvArtists")
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all relevant artist IDs selected in the dgv 'Artist' control
                    Dim arrArtistIDs(dgvArtist.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtist.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtist.SelectedRows(intX).Cells("Id").Value
                    Next
                    'Get all relevant media image keys selected in the dgv 'MediaImageKey' control
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist ID's and array of media image key IDs
                    ProduceAlbumByArtistReport(arrArtistIDs,
                                               arrMediaImageKeys)

                Case "Album with Missing Artwork"
                    Dim dgvImage As New DataGridView
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all media types selected in the dgv 'MediaImageKey' control
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of media image key IDs
                    ProduceAlbumWithMissingArtwork(arrMediaImageKeys)

                Case "Album by Artist Detailed"
                    Dim dgvArtist As New DataGridView
                    Dim dgvImage As New DataGridView
                    dgvArtist = fraReportParameters.Controls("dgvArtists")
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all relevant artist IDs selected in the dgv 'Artist' control
                    Dim arrArtistIDs(dgvArtist.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtist.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtist.SelectedRows(intX).Cells("Id").Value
                    Next
                    'Get all relevant media image keys selected in the dgv 'MediaImageKey' control
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist ID's and array of media image key IDs
                    'Passing the literal 0 is defined as follows: Track = 0; Album = 1 E.g. cannot pass enumeration here
                    'due to the constanct being declared within the frmMain class
                    ProduceAlbumByArtistDetailedReport(arrArtistIDs, arrMediaImageKeys, 0)
                Case "Album by Artist Thumbnail"
                    Dim dgvArtist As New DataGridView
                    Dim dgvImage As New DataGridView
                    dgvArtist = fraReportParameters.Controls("dgvArtists")
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all relevant artist IDs selected in the dgv 'Artist' control
                    Dim arrArtistIDs(dgvArtist.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtist.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtist.SelectedRows(intX).Cells("Id").Value
                    Next
                    'Get all relevant media image keys selected in the dgv 'MediaImageKey' control
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist ID's and array of media image key IDs
                    ProduceAlbumByArtistThumbnailReport(arrArtistIDs, arrMediaImageKeys)
                Case "Album Cover"
                    Dim dgvArtist As New DataGridView
                    Dim dgvImage As New DataGridView
                    dgvArtist = fraReportParameters.Controls("dgvArtists")
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all relevant artist IDs selected in the dgv 'Artist' control
                    Dim arrArtistIDs(dgvArtist.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtist.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtist.SelectedRows(intX).Cells("Id").Value
                    Next
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist ID's and media types
                    'Passing the literal 0 is defined as follows: Track = 0; Album = 1 E.g. cannot pass enumeration here
                    'due to the constanct being declared within the frmMain class
                    ProduceAlbumCoverReport(arrArtistIDs, arrMediaImageKeys, 0)
                Case "Album Value"
                    Dim dgvArtist As New DataGridView
                    Dim dgvImage As New DataGridView
                    dgvArtist = fraReportParameters.Controls("dgvArtists")
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all relative artist IDs selected in the dgv 'Artist' control
                    Dim arrArtistIDs(dgvArtist.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtist.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtist.SelectedRows(intX).Cells("Id").Value
                    Next
                    'Get all relevant media image keys selected in the dgv 'MediaImageKey' control
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvImage.SelectedRows.Count - 1
                        arrMediaImageKeys(intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist ID's and array of media images
                    ProduceAlbumValueReport(arrArtistIDs, arrMediaImageKeys)

                Case "Artist by Artist Type"
                    Dim dgvArtistType As New DataGridView
                    dgvArtistType = fraReportParameters.Controls("dgvArtistType")

                    'Get all relevant Artist Type IDs selected in the dgv 'ArtistType' control
                    Dim arrArtistTypeIDs(dgvArtistType.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtistType.SelectedRows.Count - 1
                        arrArtistTypeIDs(intX) = dgvArtistType.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of artist type ID's
                    ProduceArtistByArtistTypeReport(arrArtistTypeIDs)

                Case "Artist Media Summary"
                    Dim dgvImage As New DataGridView
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all media types selected in the dgv 'MediaImageKey' control - in desc order
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = dgvImage.SelectedRows.Count - 1 To 0 Step -1
                        ' Fills the array from the back, so it holds SelectedRows in reverse
                        ' order. With three selected rows, SelectedRows(2) goes to element 0,
                        ' SelectedRows(1) to element 1 and SelectedRows(0) to element 2.
                        arrMediaImageKeys(UBound(arrMediaImageKeys) - intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next

                    'Call the report
                    ProduceArtistMediaSummaryReport(arrMediaImageKeys)

                Case "Merchant Media Summary"
                    Dim dgvImage As New DataGridView
                    dgvImage = fraReportParameters.Controls("dgvMediaImageKey")

                    'Get all media types selected in the dgv 'MediaImageKey' control - in desc order
                    Dim arrMediaImageKeys(dgvImage.SelectedRows.Count - 1) As Integer
                    For intX = dgvImage.SelectedRows.Count - 1 To 0 Step -1
                        ' Same reversal as for Artist Media Summary.
                        arrMediaImageKeys(UBound(arrMediaImageKeys) - intX) = dgvImage.SelectedRows(intX).Cells("ID").Value
                    Next

                    'Call the report
                    ProduceMerchantMediaSummaryReport(arrMediaImageKeys)

                Case "Purchases by Merchant"
                    Dim dgvMerchant As New DataGridView
                    Dim dgvPurchaseYear As New DataGridView
                    dgvMerchant = fraReportParameters.Controls("dgvMerchant")
                    dgvPurchaseYear = fraReportParameters.Controls("dgvPurchaseYear")

                    'Get all relevant merchantIDs selected in the dgv 'Merchant' control
                    Dim arrMerchantIDs(dgvMerchant.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvMerchant.SelectedRows.Count - 1
                        arrMerchantIDs(intX) = dgvMerchant.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Get all relevant purchase years selected in the dgv 'PurchaseYear' control
                    Dim arrPurchaseYears(dgvPurchaseYear.SelectedRows.Count - 1) As String
                    For intX = 0 To dgvPurchaseYear.SelectedRows.Count - 1
                        ' Purchase years are passed as text, because both Name and ID of
                        ' rsPurchaseYear are the year characters. The <All> row gives "-1".
                        arrPurchaseYears(intX) = dgvPurchaseYear.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of merchant ID's and purchase years
                    ProducePurchasesByMerchantReport(arrMerchantIDs, arrPurchaseYears)

                Case "Purchases by Year"
                    Dim dgvPurchaseYear As New DataGridView
                    dgvPurchaseYear = fraReportParameters.Controls("dgvPurchaseYear")

                    'Get all relevant purchase years selected in the dgv 'PurchaseYear' control
                    Dim arrPurchaseYears(dgvPurchaseYear.SelectedRows.Count - 1) As String
                    For intX = 0 To dgvPurchaseYear.SelectedRows.Count - 1
                        arrPurchaseYears(intX) = dgvPurchaseYear.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters are the array of purchase years
                    ProducePurchasesByYearReport(arrPurchaseYears)

                Case "Song by Composer"
                    Dim dgvComposer As New DataGridView
                    dgvComposer = fraReportParameters.Controls("dgvComposers")

                    'Get all relevant Composer IDs selected in the dgv 'Composer' control
                    Dim arrComposerIDs(dgvComposer.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvComposer.SelectedRows.Count - 1
                        arrComposerIDs(intX) = dgvComposer.SelectedRows(intX).Cells("ID").Value
                    Next
                    'Call the report whose parameters is the array of composer ID's
                    ProduceSongByComposerReport(arrComposerIDs)

                Case "Catalogue Statistics"
                    'Call the report showing the general statistics for catalogue
                    ProduceStatisticsReport()
                Case "Redundant Data"
                    'Call the report showing the redundant data in the catalogue
                    ProduceRedundantDataReport()
                Case "Wishlist"
                    'Call the report showing the artists with missing artwork
                    'from the purchase media types defined
                    ProduceWishlistReport()
                Case "Discography"
                    Dim dgvArtists As New DataGridView
                    dgvArtists = fraReportParameters.Controls("dgvArtists")
                    'Create array to hold the selected values
                    'Get all relevant Artist IDs selected in the dgv 'Artists' control
                    Dim arrArtistIDs(dgvArtists.SelectedRows.Count - 1) As Integer
                    For intX = 0 To dgvArtists.SelectedRows.Count - 1
                        arrArtistIDs(intX) = dgvArtists.SelectedRows(intX).Cells("Id").Value
                    Next
                    'Call the report whose parameters is the array of artist ID's
                    ProduceDiscographyReport(arrArtistIDs)

            End Select
            Me.Cursor = Cursors.Default
            ' Close below raises FormClosed, which clears strReportSelected. The Select above has
            ' already used it.
            blnReportLoaded = False
            'Close ReportParameters form.  This is done here rather than in the
            'button click event handler which calls the report
            'This allows the report or print preview call to occur asynchronously
            'which then allows the parameters to be sent to print preview and
            'also thereby allows the routine to handle multiple instances
            Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Closes without saving anything, so page settings and check box states stay as last stored.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles on the button text, so Text must stay exactly "&amp;More" or "&amp;Less". Expanding
    ''' sets the form height to the page settings box bottom plus 7, plus the caption and border.
    ''' Collapsing returns it to just below the buttons.
    ''' </summary>
    Private Sub btnPageSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSettings.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If btnPageSettings.Text = "&More" Then
                btnPageSettings.Text = "&Less"
                btnPageSettings.Image = frmMain.imgIcon.Images.Item("DoubleArrowUp")
                blnPageSettingsVisible = True
                Me.Height = fraPageSettings.Top + fraPageSettings.Height + 7 + SystemInformation.CaptionHeight + BorderSize
                fraPageSettings.Visible = True
            Else
                btnPageSettings.Text = "&More"
                btnPageSettings.Image = frmMain.imgIcon.Images.Item("DoubleArrowDown")
                blnPageSettingsVisible = False
                Me.Height = btnOpen.Top + btnOpen.Height + 7 + SystemInformation.CaptionHeight + BorderSize
                fraPageSettings.Visible = False
            End If
            Me.Cursor = Cursors.Default


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
