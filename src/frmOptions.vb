' Builds the options dialog at run time from option definitions held in the shared recordsets: one
' tab page per group, group boxes per sub-group, and a label plus input control per item, placed
' in columns and rows. Layout state (next top, column left, lowest bottom, widest column count)
' lives in form fields that AddTab, AddGroupItems, AddControl, AddLabel and AddBrowseDirectoryBox
' read and update in turn, so these must run in that nested order. Save walks every control
' recursively, writes each value back through its reference id and raises reload flags named by
' the item's post-save actions. Text boxes are checked on losing focus against the item's
' validation type and range.
Option Explicit On

Imports System.IO

Public Class frmOptions
    ''' <summary>
    ''' Horizontal pitch of one layout column; a group box spanning N columns is N times this wide.
    ''' </summary>
    Private Const COLUMN_WIDTH As Integer = 366
    ''' <summary>
    ''' Width of every caption label; input controls start 7 pixels to the right of it.
    ''' </summary>
    Private Const OPTIONS_LABEL_WIDTH As Integer = 130

    ''' <summary>
    ''' Vertical position for the next row inside the container being filled; rows are 28 pixels
    ''' apart, starting at 20.
    ''' </summary>
    Private intNextTop As Double = 0
    ''' <summary>
    ''' X position of the current column, set by AddControl (or AddTab for group boxes) and then
    ''' read by AddLabel and AddBrowseDirectoryBox, so those helpers depend on AddControl having run
    ''' first.
    ''' </summary>
    Private LeftOfColumn As Double = 0
    ''' <summary>
    ''' Lowest row bottom reached on any tab; it is never reset between tabs, so the tab control is
    ''' sized to fit the tallest page.
    ''' </summary>
    Private intLowestControl As Double = 0
    ''' <summary>
    ''' Result slot for GetExistingDirectory, which returns its answer here rather than as a value.
    ''' </summary>
    Private strExistingDirectory As String = ""
    ''' <summary>
    ''' Column of the last item placed; a change of column restarts the row position.
    ''' </summary>
    Private intPreviousColumnNumber As Double = 0
    Private blnInFrame As Boolean = False
    ''' <summary>
    ''' Set for each new sub-group so its first item is placed from its own Sequence rather than
    ''' following the previous group.
    ''' </summary>
    Private blnNewGroup As Boolean = False
    ''' <summary>
    ''' Widest column extent found over all tabs, used to size the form width.
    ''' </summary>
    Private intMaxNumberColumns As Double = 0
    ''' <summary>
    ''' Lowest row reached inside the current group box; it sets that box's height and is reset to 0
    ''' after each box.
    ''' </summary>
    Private intLowestControlInFrame As Double = 0

    ''' <summary>
    ''' Keeps the form hidden while controls are generated; SizeAndPositionContols relies on
    ''' intMaxNumberColumns and intLowestControl, which are only known after AddTabGroups has
    ''' created every control.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim rs As New ADODB.Recordset

            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            Me.Icon = frmMain.Icon

            Call AddTabGroups()
            Call FormatForm(Me)
            Call SizeAndPositionContols()
            Call SetTooltipText()

            Me.Text = "Options"

            Me.CenterToParent()
            Me.Cursor = Cursors.Default
            Me.Visible = True

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Fits the form to the generated content. Example: one column gives 380 + 35 = 415 client
    ''' width; two columns give 2 * 373 + 35 = 781, so the frame is 767 wide and the tab control
    ''' 753.
    ''' </summary>
    Private Sub SizeAndPositionContols()
        Try

            If intMaxNumberColumns = 1 Then
                Me.ClientSize = New Size((intMaxNumberColumns * 380) + 35, 50)
            Else
                Me.ClientSize = New Size((intMaxNumberColumns * (COLUMN_WIDTH + 7)) + 35, 50)
            End If

            fraOptions.Width = Me.ClientSize.Width - 14
            fraOptions.Left = 7
            fraOptions.Top = 3

            tabOptions.Width = fraOptions.Width - 14
            tabOptions.Top = 15
            tabOptions.Left = 7
            ' Tab height is the lowest control found on any tab plus the tab header height, so
            ' every page has room for its content.
            tabOptions.Height = intLowestControl + tabOptions.ItemSize.Height + 7

            fraOptions.Height = tabOptions.Height + 15 + 7

            btnSave.Width = 57
            btnCancel.Width = 57
            btnCancel.Height = 24
            btnSave.Height = 24
            ' Centres the pair of 57-pixel buttons with a 20-pixel gap: 134 pixels in total are
            ' subtracted from the form width and the rest split evenly.
            btnSave.Left = CInt((Me.Width - ((57 * 2) + 20)) / 2)
            btnCancel.Left = btnSave.Left + 57 + 20
            btnSave.Top = fraOptions.Top + fraOptions.Height + 7
            btnCancel.Top = btnSave.Top

            ' Height is set last because it depends on where the buttons ended up below the frame.
            Me.ClientSize = New Size(Me.ClientSize.Width, btnSave.Top + btnSave.Height + 7)

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(btnSave, "Save and exit")
            ttp.SetToolTip(btnCancel, "Cancel")
        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try

    End Sub
    ''' <summary>
    ''' Creates one tab page per row of rsOptionsGroup in Sequence order.
    ''' </summary>
    Private Sub AddTabGroups()
        Try

            rsOptionsGroup.Sort = "Sequence"

            While rsOptionsGroup.EOF = False
                Call AddTab(CInt(rsOptionsGroup.Fields("Id").Value), CStr(rsOptionsGroup.Fields("Name").Value), CInt(rsOptionsGroup.Fields("Sequence").Value))
                ' Resets the row position so the next tab's content starts at the top again.
                intNextTop = 11
                rsOptionsGroup.MoveNext()
            End While

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one tab page: first the items placed directly on the tab (sub-group id 0), then one
    ''' group box per sub-group ordered by column and sequence, each filled by AddGroupItems. The
    ''' page Name holds the group id and the Tag its sequence.
    ''' </summary>
    Private Sub AddTab(ByVal ID As Integer, ByVal Name As String, ByVal Sequence As Integer)
        Try
            Dim tp As New TabPage
            tp.Text = Name

            tp.Name = CStr(ID)
            tp.BorderStyle = BorderStyle.None
            tp.Tag = Sequence

            AddGroupItems(ID, 0, tp)

            rsOptionsSubGroup.Filter = "FK_Parent_GroupID = " & CStr(ID)
            rsOptionsSubGroup.Sort = "ColumnNumber, Sequence"

            While rsOptionsSubGroup.EOF = False

                blnInFrame = True
                blnNewGroup = True

                Dim grp As New JBGroupBox
                ' New groupbox so start at first location
                If rsOptionsSubGroup.Fields("ColumnNumber").Value <> intPreviousColumnNumber - (intPreviousColumnNumber Mod 1) Then
                    intNextTop = 11
                End If

                ' A group box reaches to ColumnNumber + NumberOfColumns - 1; for example one in
                ' column 2 spanning 2 columns pushes the maximum to 3.
                If intMaxNumberColumns < rsOptionsSubGroup.Fields("ColumnNumber").Value + (rsOptionsSubGroup.Fields("NumberOfColumns").Value - 1) Then
                    intMaxNumberColumns = rsOptionsSubGroup.Fields("ColumnNumber").Value + (rsOptionsSubGroup.Fields("NumberOfColumns").Value - 1)
                End If

                ' Column 1 starts at 7; column 2 at 366 + 14 = 380; column 3 at 746.
                If rsOptionsSubGroup.Fields("ColumnNumber").Value = 1 Then
                    LeftOfColumn = 7
                Else
                    LeftOfColumn = ((rsOptionsSubGroup.Fields("ColumnNumber").Value - 1) * COLUMN_WIDTH) + 14
                End If
                grp.Left = CInt(LeftOfColumn)
                grp.Top = CInt(intNextTop)
                grp.Width = rsOptionsSubGroup.Fields("NumberOfColumns").Value * COLUMN_WIDTH
                grp.Text = CStr(rsOptionsSubGroup.Fields("Name").Value)
                ' The name combines parent group id and sub-group id with "~", giving each box a
                ' distinct name across tabs.
                grp.Name = CStr(rsOptionsSubGroup.Fields("FK_Parent_GroupID").Value & "~" & rsOptionsSubGroup.Fields("ID").Value)
                grp.Tag = rsOptionsSubGroup.Fields("Sequence").Value
                Call AddGroupItems(CInt(rsOptionsSubGroup.Fields("FK_Parent_GroupID").Value), CInt(rsOptionsSubGroup.Fields("Id").Value), grp)
                ' Box height follows the lowest row its items reached. Example: a box at top 11
                ' whose last item has Sequence 2 ends with 76, so it is 83 high and the next box
                ' starts at 11 + 76 + 14 = 101.
                grp.Height = intLowestControlInFrame + 7
                intNextTop = grp.Top + intLowestControlInFrame + 7 + 7
                intLowestControlInFrame = 0
                If intLowestControl < intNextTop Then intLowestControl = intNextTop
                tp.Controls.Add(grp)

                rsOptionsSubGroup.MoveNext()
            End While

            ' Cleared so the next tab's top-level items are not treated as the start of a group
            ' box.
            blnInFrame = False
            tabOptions.Controls.Add(tp)

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Adds every item belonging to the given group and sub-group to the container, sorted by
    ''' column and sequence, and tracks the column and lowest row reached for the caller's sizing.
    ''' </summary>
    Private Sub AddGroupItems(ByVal GroupID As Integer, ByVal SubGroupID As Integer, ByVal ctl As Control)
        Try

            rsOptionsItems.Filter = "FK_OptionsGroupID = " & CStr(GroupID) & " and FK_OptionsSubGroupID = " & CStr(SubGroupID)
            rsOptionsItems.Sort = "ColumnNumber,Sequence"

            While rsOptionsItems.EOF = False

                ' And binds tighter than Or here, so the row position is recalculated for the
                ' first item of a new group box or whenever the column changes. Example: Sequence
                ' 3 gives (3 - 1) * 28 + 20 = 76.
                If blnInFrame = True And blnNewGroup = True Or rsOptionsItems.Fields("ColumnNumber").Value <> intPreviousColumnNumber Then
                    intNextTop = ((rsOptionsItems.Fields("Sequence").Value - 1) * 28) + 20
                    blnNewGroup = False
                ElseIf rsOptionsItems.Fields("ColumnNumber").Value <> intPreviousColumnNumber Then
                    intNextTop = ((rsOptionsItems.Fields("Sequence").Value - 1) * 28) + 20
                End If

                Call AddControl(ctl, CInt(rsOptionsItems.Fields("Id").Value), CInt(rsOptionsItems.Fields("Sequence").Value), CDbl(rsOptionsItems.Fields("ColumnNumber").Value), _
                    CStr(rsOptionsItems.Fields("ControlType").Value), CStr(rsOptionsItems.Fields("ControlName").Value), CStr(rsOptionsItems.Fields("Text").Value), _
                    CStr(rsOptionsItems.Fields("AdditionalItem").Value), CStr(rsOptionsItems.Fields("SQL").Value), CBool(rsOptionsItems.Fields("BrowseDirectoryBox").Value), CStr(rsOptionsItems.Fields("BrowseDirectoryBoxDescription").Value), _
                    CInt(rsOptionsItems.Fields("FK_ReferenceId").Value))

                ' Stored for the next item's column test and for AddTab's test on the next group
                ' box.
                intPreviousColumnNumber = CDbl(rsOptionsItems.Fields("ColumnNumber").Value)

                ' Only the whole part of a fractional column counts toward the column total, so an
                ' item in column 1.5 still counts as column 1.
                If intMaxNumberColumns < intPreviousColumnNumber - (rsOptionsItems.Fields("ColumnNumber").Value Mod 1) Then
                    intMaxNumberColumns = intPreviousColumnNumber - (rsOptionsItems.Fields("ColumnNumber").Value Mod 1)
                End If
                ' Uses the position AddControl left in intNextTop, which is the row below the item
                ' just placed.
                If intLowestControlInFrame < intNextTop Then intLowestControlInFrame = intNextTop

                rsOptionsItems.MoveNext()
            End While

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the label and input control for one option item at the current column and row,
    ''' preloads its stored value and tags it with the item id so save and validation can find the
    ''' definition again.
    ''' </summary>
    Private Sub AddControl(ByVal ctl As Control, ByVal OptionsItemID As Integer, ByVal Sequence As Integer, ByVal ColumnNumber As Double, _
    ByVal ControlType As String, ByVal ControlName As String, ByVal Text As String, ByVal AddtionalItem As String, ByVal SQL As String, _
    ByVal BrowseDirectoryBox As Boolean, ByVal BrowseDirectoryBoxDescription As String, ByVal ReferenceId As Integer)
        Try
            Dim strSelectedItem As String = ""
            Dim blnMultiOptions As Boolean = False

            If ColumnNumber = 1 Then
                LeftOfColumn = 7
            Else
                ' ColumnNumber is a Double, so a fractional column places controls part way
                ' across: column 1.5 gives 0.5 * 366 = 183.
                LeftOfColumn = ((ColumnNumber - 1) * COLUMN_WIDTH)
            End If

            ' The stored value comes from the reference recordset's Details field; the filter is
            ' cleared right after so later lookups see every row. With no reference the value
            ' stays empty.
            If ReferenceId > 0 Then
                rsReference.Filter = "Id = " & CStr(ReferenceId)
                strSelectedItem = CStr(rsReference.Fields("Details").Value)
                rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            ' "-1" means the item has no list query; otherwise rsTemp holds the rows that the
            ' combo box or radio button list below consumes.
            If SQL <> "-1" Then rsTemp = SelectGenericSQL(SQL)

            Select Case ControlType
                Case "ComboBox"
                    ' Mid$ from position 4 drops the first three characters of the control name to
                    ' form the label name; the other control types drop the first two.
                    Call AddLabel(Mid$(ControlName, 4), ctl, Text)
                    Dim cmbComboBox As New ComboBox
                    Call PopulateComboBox(cmbComboBox, strSelectedItem, AddtionalItem)
                    AddHandler cmbComboBox.DrawItem, AddressOf cmb_DrawItem
                    cmbComboBox.ItemHeight = 14
                    cmbComboBox.Width = 184
                    cmbComboBox.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7)
                    cmbComboBox.Top = CInt(intNextTop)
                    cmbComboBox.Name = ControlName
                    cmbComboBox.Tag = OptionsItemID
                    ctl.Controls.Add(cmbComboBox)
                Case "TextBox"
                    Call AddLabel(Mid(ControlName, 3), ctl, Text)
                    Dim txtTextbox As New TextBox
                    txtTextbox.Text = strSelectedItem
                    txtTextbox.Height = 21
                    txtTextbox.Width = 184
                    txtTextbox.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7)
                    txtTextbox.Top = CInt(intNextTop)
                    txtTextbox.Name = ControlName
                    txtTextbox.Tag = OptionsItemID
                    ' Marks text boxes that take their value from the browse button with this
                    ' accessible description string.
                    If BrowseDirectoryBox = True Then txtTextbox.AccessibleDescription = "ReadOnlyControlBackground"
                    AddHandler txtTextbox.LostFocus, AddressOf txt_LostFocus
                    ctl.Controls.Add(txtTextbox)
                Case "CheckBox"
                    Call AddLabel(Mid(ControlName, 3), ctl, Text)
                    Dim chkCheckbox As New CheckBox
                    chkCheckbox.Text = ""
                    chkCheckbox.TextAlign = ContentAlignment.MiddleRight
                    chkCheckbox.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7)
                    chkCheckbox.Top = CInt(intNextTop)
                    chkCheckbox.Width = 15
                    chkCheckbox.Name = ControlName
                    chkCheckbox.Tag = OptionsItemID
                    ' The stored text is converted to Boolean to set the tick.
                    chkCheckbox.Checked = CBool(strSelectedItem)
                    ctl.Controls.Add(chkCheckbox)
                Case "RadioButton"
                    ' With no query a single radio button is made; it is checked when the stored
                    ' value equals its own control name, so several such items sharing one
                    ' reference form a set within the same container.
                    If SQL = "-1" Then
                        Call AddLabel(Mid(ControlName, 3), ctl, Text)
                        Dim radRadioButton As New RadioButton
                        radRadioButton.Text = ""
                        radRadioButton.TextAlign = ContentAlignment.MiddleRight
                        radRadioButton.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7)
                        radRadioButton.Top = CInt(intNextTop)
                        radRadioButton.Width = 15
                        radRadioButton.Name = ControlName
                        radRadioButton.Tag = OptionsItemID
                        If strSelectedItem = ControlName Then
                            radRadioButton.Checked = True
                        Else
                            radRadioButton.Checked = False
                        End If
                        ctl.Controls.Add(radRadioButton)

                    Else
                        ' One labelled radio button per query row, each named after the row's Name
                        ' and spaced 28 pixels apart; the one matching the stored value is
                        ' checked.
                        While rsTemp.EOF = False
                            Call AddLabel(Mid(ControlName, 3) & rsTemp.Fields("Name").Value, ctl, CStr(rsTemp.Fields("Name").Value))
                            Dim radRadioButton As New RadioButton
                            radRadioButton.Text = ""
                            radRadioButton.TextAlign = ContentAlignment.MiddleRight
                            radRadioButton.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7)
                            radRadioButton.Top = CInt(intNextTop)
                            radRadioButton.Width = 15
                            radRadioButton.Name = CStr(rsTemp.Fields("Name").Value)
                            radRadioButton.Tag = OptionsItemID
                            If radRadioButton.Name = strSelectedItem Then
                                radRadioButton.Checked = True
                            Else
                                radRadioButton.Checked = False
                            End If
                            ctl.Controls.Add(radRadioButton)
                            intNextTop += 7 + 21
                            rsTemp.MoveNext()
                        End While
                        ' Prevents the row reset below, so the next item continues under the last
                        ' radio button instead of at its own Sequence row.
                        blnMultiOptions = True
                    End If

            End Select
            If BrowseDirectoryBox = True Then Call AddBrowseDirectoryBox(ControlName, BrowseDirectoryBoxDescription, ctl)
            ' Moves to the row below this item's Sequence; for example Sequence 3 leaves 3 * 28 +
            ' 20 = 104.
            If blnMultiOptions = False Then intNextTop = (Sequence * 28) + 20
            If intLowestControl < intNextTop Then intLowestControl = intNextTop


        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try

    End Sub
    ''' <summary>
    ''' Places a right-aligned caption at the current column and row; the name gets an "lbl" prefix.
    ''' </summary>
    Private Sub AddLabel(ByVal lblName As String, ByVal ctl As Control, ByVal Text As String)
        Try
            Dim lblLabel As New Label
            lblLabel.Height = 21
            lblLabel.Width = OPTIONS_LABEL_WIDTH
            lblLabel.Left = CInt(LeftOfColumn)
            lblLabel.Top = CInt(intNextTop)
            lblLabel.Name = "lbl" & lblName
            lblLabel.Text = Text
            lblLabel.TextAlign = ContentAlignment.MiddleRight
            ctl.Controls.Add(lblLabel)
        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a "..." button to the right of a text box: the box starts at column + 137 and is 184
    ''' wide, so with a 7-pixel gap the button sits at column + 328.
    ''' </summary>
    Private Sub AddBrowseDirectoryBox(ByVal Name As String, ByVal BrowseDirectoryBoxDescription As String, ByVal ctl As Control)
        Try
            Dim btnButton As New Button
            Call FormatButton(btnButton)
            btnButton.UseVisualStyleBackColor = True
            ' The "btn" prefix lets the click handler strip three characters and find the text box
            ' of the same name in the same container.
            btnButton.Name = "btn" & Name
            btnButton.Width = 24
            btnButton.Height = 24
            ' Centres the 24-pixel button on a 21-pixel row: for intNextTop 20 the value is 18.5,
            ' which CInt rounds to the even 18.
            btnButton.Top = CInt(intNextTop - ((btnButton.Height - 21) / 2))
            btnButton.Left = CInt(LeftOfColumn + OPTIONS_LABEL_WIDTH + 7 + 7 + 184)
            btnButton.Text = "..."
            AddHandler btnButton.Click, AddressOf btnBrowseDirectory_Click
            ' The Tag carries the folder dialog's description text.
            btnButton.Tag = BrowseDirectoryBoxDescription
            ctl.Controls.Add(btnButton)

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the list from rsTemp's DisplayText column, with the optional extra entry ("-1" means
    ''' none) placed first; the entry equal to the stored value becomes selected, and if none
    ''' matches nothing is selected.
    ''' </summary>
    Private Sub PopulateComboBox(ByVal cmb As ComboBox, ByVal ItemToSelect As String, ByVal AdditionalItem As String)
        Try
            cmb.Items.Clear()

            If AdditionalItem <> "-1" Then
                cmb.Items.Add(AdditionalItem)
                If AdditionalItem = ItemToSelect Then cmb.SelectedIndex = cmb.Items.Count - 1

            End If

            While rsTemp.EOF = False

                cmb.Items.Add(rsTemp.Fields("DisplayText").Value)
                If rsTemp.Fields("DisplayText").Value = ItemToSelect Then cmb.SelectedIndex = cmb.Items.Count - 1
                rsTemp.MoveNext()
            End While
        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    Private Sub cmb_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Try
            Call DrawComboBoxItems(sender, e)
        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Sender is late bound; its Tag holds the option item id. On failure focus is pulled back and
    ''' the caret put at the end of the text, so the user stays in the box until the value passes.
    ''' </summary>
    Private Sub txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ValidateInputData(sender.text, sender.tag) = False Then
                sender.Focus()
                sender.SelectionStart = Len(sender.Text)
            End If

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the item's definition by id, checks the text against its ValidationType and range,
    ''' and shows a message when it fails. The result starts as False so any exception also reports
    ''' invalid.
    ''' </summary>
    Private Function ValidateInputData(ByVal txt As String, ByVal OptionsItemID As Integer) As Boolean
        ValidateInputData = False

        Try
            Dim blnHasMinAndMaxValues As Boolean = False
            Dim blnIsInvalid As Boolean = False
            Dim strMessage As String = ""

            rsOptionsItems.Filter = "Id = " & CStr(OptionsItemID)
            ' -1 marks an unset bound; if either bound is set, both are tested.
            If rsOptionsItems.Fields("MinValue").Value <> -1 Or rsOptionsItems.Fields("MaxValue").Value <> -1 Then blnHasMinAndMaxValues = True

            Select Case rsOptionsItems.Fields("ValidationType").Value
                Case "Alphanumeric"
                    If blnHasMinAndMaxValues = True And blnIsInvalid = False Then
                        If txt < rsOptionsItems.Fields("MinValue").Value Then blnIsInvalid = True
                        If txt > rsOptionsItems.Fields("MaxValue").Value Then blnIsInvalid = True
                    End If

                Case "Alpha"
                    ' A character passes when the alphabetic helper returns it unchanged; the
                    ' first one that does not marks the input invalid.
                    For Each chrCurrentChar As Char In txt
                        If chrCurrentChar = ValidateAlphabeticInput(chrCurrentChar, True) Then
                        Else
                            blnIsInvalid = True
                            Exit For
                        End If
                    Next
                    If blnHasMinAndMaxValues = True And blnIsInvalid = False Then
                        If txt < rsOptionsItems.Fields("MinValue").Value Then blnIsInvalid = True
                        If txt > rsOptionsItems.Fields("MaxValue").Value Then blnIsInvalid = True
                    End If
                Case "Numeric"
                    ' An empty numeric value is invalid; the range test then converts with CInt,
                    ' so a digit string too large for Integer raises and ends in the error handler
                    ' with False.
                    If txt.Length() = 0 Then blnIsInvalid = True
                    For Each chrCurrentChar As Char In txt
                        If chrCurrentChar = ValidateNumericInput(chrCurrentChar, False) Then
                        Else
                            blnIsInvalid = True
                            Exit For
                        End If
                    Next
                    If blnHasMinAndMaxValues = True And blnIsInvalid = False Then
                        If CInt(txt) < CInt(rsOptionsItems.Fields("MinValue").Value) Then blnIsInvalid = True
                        If CInt(txt) > CInt(rsOptionsItems.Fields("MaxValue").Value) Then blnIsInvalid = True
                    End If
            End Select

            If blnIsInvalid = True Then
                strMessage = ""
                ' Example message: "Input must be Numeric" followed on a new line by "and between
                ' 1 and 100".
                strMessage = "Input must be " & rsOptionsItems.Fields("ValidationType").Value
                If blnHasMinAndMaxValues = True Then strMessage = strMessage & vbNewLine & "and between " & rsOptionsItems.Fields("MinValue").Value & " and " & rsOptionsItems.Fields("MaxValue").Value
                DisplayMessagebox("Validation Error", strMessage, vbOKOnly)
                ValidateInputData = False
            Else
                ValidateInputData = True
            End If
            ' Clears the id filter so later code sees all option items again.
            rsOptionsItems.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Function
    ' Starting at subdirectory and work up to existing parent
    Private Sub btnBrowseDirectory_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Directory As New Control
            Dim cntr As Control = CType(sender.parent, Control)
            ' The button name minus its "btn" prefix names the text box it serves in the same
            ' container.
            Directory = cntr.Controls(Mid(sender.name, 4))
            dlgFileBrowser.Description = CStr(sender.tag)

            If Directory Is Nothing Then
            Else
                If Len(Directory.Text) > 0 Then
                    ' An existing path opens the dialog there; if only the drive root exists the
                    ' nearest existing parent is used.
                    If System.IO.Directory.Exists(Directory.Text) Then
                        dlgFileBrowser.SelectedPath = Directory.Text
                    ElseIf System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(Directory.Text)) Then
                        Call GetExistingDirectory(Directory.Text)
                        dlgFileBrowser.SelectedPath = strExistingDirectory
                    Else
                        dlgFileBrowser.SelectedPath = "0"
                    End If
                Else
                    dlgFileBrowser.SelectedPath = "0"
                End If

                ' The chosen folder is written back with a trailing backslash.
                If dlgFileBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then Directory.Text = dlgFileBrowser.SelectedPath & "\"
            End If
            Directory.Focus()

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Walks up parent by parent until one exists. Example: for C:\a\b\c where only C:\a exists,
    ''' C:\a\b fails, the recursion tries C:\a and stores it.
    ''' </summary>
    Private Sub GetExistingDirectory(ByVal strDirectory As String)
        strExistingDirectory = ""
        Try
            Dim DirectoryToCheck As String = ""
            DirectoryToCheck = Directory.GetParent(strDirectory).FullName
            If Directory.Exists(DirectoryToCheck) Then
                strExistingDirectory = DirectoryToCheck
            Else
                GetExistingDirectory(DirectoryToCheck)
            End If

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the controls of every tab page, then clears the option item filter that
    ''' SaveControlValues leaves set.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            frmMain.Cursor = Cursors.WaitCursor
            Dim pg As TabPage
            For Each pg In tabOptions.TabPages
                Call SaveControlValues(pg.Controls)
            Next

            rsOptionsItems.Filter = ADODB.FilterGroupEnum.adFilterNone
            Me.Close()

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub
    ''' <summary>
    ''' Recursively saves every input control under the collection: labels, buttons and group boxes
    ''' are skipped as values but still searched for children. Each control's Tag selects its option
    ''' item definition.
    ''' </summary>
    Private Sub SaveControlValues(ByVal ctls As Control.ControlCollection)
        Try
            Dim intLoopcount As Short = 0
            Dim ctl As Control
            Dim blnHasChanged As Boolean = False
            ' Objects to store data temporarily
            Dim cmb As ComboBox, chk As CheckBox, rdo As RadioButton

            For Each ctl In ctls

                If ctl.GetType().Name <> "Label" And ctl.GetType().Name <> "Button" And ctl.GetType().Name <> "JBGroupBox" Then
                    rsOptionsItems.Filter = "Id = " & ctl.Tag
                    Select Case ctl.GetType().Name
                        Case "ComboBox"
                            cmb = CType(ctl, ComboBox)
                            ' Only items with a reference id are stored. The change flag compares
                            ' the stored Details with the current value, but the value is written
                            ' back either way.
                            If rsOptionsItems.Fields("Fk_ReferenceID").Value > 0 Then
                                rsReference.Filter = "Id = " & rsOptionsItems.Fields("Fk_ReferenceID").Value
                                If rsReference.Fields("Details").Value = cmb.SelectedItem Then
                                    ' Don't change flag as no change has happened
                                Else
                                    blnHasChanged = True
                                End If
                                rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone

                                ' TrimContents removes surrounding spaces before storing.
                                If rsOptionsItems.Fields("TrimContents").Value Then
                                    Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), Trim$(CStr(cmb.SelectedItem)))
                                Else
                                    Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), CStr(cmb.SelectedItem))
                                End If

                            End If

                        Case "TextBox"
                            If rsOptionsItems.Fields("Fk_ReferenceID").Value > 0 Then
                                rsReference.Filter = "Id = " & rsOptionsItems.Fields("Fk_ReferenceID").Value
                                If rsReference.Fields("Details").Value = ctl.Text Then
                                    ' Don't change flag as no change has happened
                                Else
                                    blnHasChanged = True
                                End If

                                rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone

                                If rsOptionsItems.Fields("TrimContents").Value Then
                                    Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), Trim$(ctl.Text))
                                Else
                                    Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), ctl.Text)
                                End If
                            End If
                        Case "CheckBox"
                            chk = CType(ctl, CheckBox)
                            If rsOptionsItems.Fields("Fk_ReferenceID").Value > 0 Then
                                rsReference.Filter = "Id = " & rsOptionsItems.Fields("Fk_ReferenceID").Value
                                ' The stored Details is compared with the tick state, and the tick
                                ' state is stored as text.
                                If rsReference.Fields("Details").Value = chk.Checked Then
                                    ' Don't change flag as no change has happened
                                Else
                                    blnHasChanged = True
                                End If
                                Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), CStr(chk.Checked))
                            End If

                        Case "RadioButton"
                            rdo = CType(ctl, RadioButton)
                            If rsOptionsItems.Fields("Fk_ReferenceID").Value > 0 Then
                                rsReference.Filter = "Id = " & rsOptionsItems.Fields("Fk_ReferenceID").Value
                                ' Only the checked button stores its name; unchecked buttons never
                                ' count as a change.
                                If rsReference.Fields("Details").Value = rdo.Name Or rdo.Checked = False Then
                                    ' Don't change flag as no change has happened
                                Else
                                    blnHasChanged = True
                                End If
                                If rdo.Checked Then Call MaintainReferenceDataFromID(CInt(rsOptionsItems.Fields("Fk_ReferenceID").Value), rdo.Name)
                            End If
                    End Select

                    ' Any actions to be completed after saving control value
                    If blnHasChanged = True Then
                        ' PostSaveProcess holds "~"-separated action names, for example
                        ' "Restart~PopulateTreeview" sets two flags. Names not listed below are
                        ' ignored.
                        Dim strSplitArray() As String = Split(CStr(rsOptionsItems.Fields("PostSaveProcess").Value), "~")
                        Dim strCurrentAction As String

                        For intLoopcount = 0 To UBound(strSplitArray)
                            strCurrentAction = strSplitArray(intLoopcount)
                            If strCurrentAction = "Restart" Then
                                ReferencesToLoad.RestartRequired = True
                            ElseIf strCurrentAction = "RenameImageDirectories" Then
                                ReferencesToLoad.LoadImageDirectory = True
                                ' Folder renames run only when the new text is not blank.
                                If Len(Trim$(ctl.Text)) > 0 Then RenamePictureDirectories(ctl.Text)
                            ElseIf strCurrentAction = "RenameMusicDirectories" Then
                                ReferencesToLoad.LoadMusicDirectory = True
                                If Len(Trim$(ctl.Text)) > 0 Then RenameMusicDirectories(clsReferenceData.MusicDirectory, ctl.Text, "Music Folder")
                            ElseIf strCurrentAction = "MainScreenDisplay" Then
                                ReferencesToLoad.MainScreenDisplay = True
                            ElseIf strCurrentAction = "PictureThumbnailSuffix" Then
                                ' This action sets a number rather than True.
                                ReferencesToLoad.PictureThumbnailSuffix = -1
                            ElseIf strCurrentAction = "PopulateTreeview" Then
                                ReferencesToLoad.PopulateTreeview = True
                            ElseIf strCurrentAction = "RebuildViewMenu" Then
                                ReferencesToLoad.RebuildViewMenu = True
                            ElseIf strCurrentAction = "SetThumbnailPanelsScrollbarStatus" Then
                                ReferencesToLoad.SetThumbnailPanelsScrollbarStatus = True
                            ElseIf strCurrentAction = "DisplayToolbars" Then
                                ReferencesToLoad.DisplayToolbars = True
                            ElseIf strCurrentAction = "LoadSongSettings" Then
                                ReferencesToLoad.LoadSongSettings = True
                            ElseIf strCurrentAction = "LoadTrackSettings" Then
                                ReferencesToLoad.LoadTrackSettings = True
                            ElseIf strCurrentAction = "LoadReportSettings" Then
                                ReferencesToLoad.LoadReportSettings = True
                            ElseIf strCurrentAction = "ReloadColourScheme" Then
                                ReferencesToLoad.ReloadColourScheme = True
                            ElseIf strCurrentAction = "PopulateTreeviewMenu" Then
                                ReferencesToLoad.PopulateTreeviewMenu = True
                            ElseIf strCurrentAction = "LoadImageSettings" Then
                                ReferencesToLoad.LoadImageSettings = True
                            ElseIf strCurrentAction = "LoadImportMusicSettings" Then
                                ReferencesToLoad.LoadImportMusicSettings = True
                                If Len(Trim$(ctl.Text)) > 0 Then RenameMusicDirectories(clsReferenceData.ImportMusic_DirectoryToImport, ctl.Text, "Import Music Folder")
                            ElseIf strCurrentAction = "LoadImportLogSettings" Then
                                ReferencesToLoad.LoadImportLogSettings = True
                            ElseIf strCurrentAction = "LoadImportImageSettings" Then
                                ReferencesToLoad.LoadImportImageSettings = True

                            ElseIf strCurrentAction = "LoadDatabaseSettings" Then
                                ReferencesToLoad.LoadDatabaseSettings = True
                            End If
                        Next
                    End If

                End If

                ' Recursion covers group boxes and other nested containers.
                Call SaveControlValues(ctl.Controls)
                ' Reset after each control so one changed value does not trigger the next
                ' control's post-save actions.
                blnHasChanged = False
            Next

        Catch excep As Exception
            ErrorProcess(excep)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving, so values typed into the generated controls are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Close()
            Me.Cursor = Cursors.Default

        Catch excep As Exception
            Call ErrorProcess(excep)
        End Try
    End Sub

End Class
