' Edits one colour scheme record through a window of labelled colour swatches. On load the form
' lays itself out in code and copies one row of the shared rsColourScheme recordset into a working
' clsColourScheme object. It then paints each stored colour string onto a swatch. Clicking a
' swatch opens the shared colour dialog, seeded with the current value, and writes the pick back
' to both the swatch and the object, while the name box keeps the object's Name trimmed and
' decides whether saving is allowed. Saving passes the object to MaintainColourSchemeRecord, can
' refresh colours in the main and selection forms, then closes or resets for another new scheme.
' The caller must set strSelectGenericMode, intSelectedItemID and strSelectedItemName before Load,
' because the title, the button layout and the row copied all depend on them.
Option Explicit On

Public Class frmMaintainColourScheme
    Dim blnInitialLoad As Boolean
    ''' <summary>
    ''' Working copy of the scheme being edited. PopulateClass fills it from the recordset, the
    ''' swatch click handlers and txtName_TextChanged change it in place, and btnSave_Click hands it
    ''' to MaintainColourSchemeRecord. Its colour properties hold strings that RGB_FromString turns
    ''' into colours and that RGB_ToString rebuilds after each pick. The object itself is never
    ''' replaced, so every handler works on the same instance for the life of the form.
    ''' </summary>
    Dim clsSelectedColourScheme As New clsColourScheme

    'Form Events----------------------------------------------------------------------------------

    Private Sub frmMaintainColourScheme_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        ' Runs each time the form becomes the active window, not only the first time it is shown.
        ' Focus therefore returns to the name box with the caret after the last character; for a
        ' name such as "Ocean", Len gives 5 and SelectionStart 5 places the caret after the n,
        ' while an empty box gives 0.
        Try
            txtName.Focus()
            txtName.SelectionStart = Len(txtName.Text)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub frmMaintainColourScheme_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The mode is a shared value and is cleared on every close. The next caller must set
            ' it again before opening the form, because Load builds the title from it and
            ' SizeAndPositionControls uses it to choose between the three-button and two-button
            ' layouts.
            strSelectGenericMode = ""
        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub frmMaintainColourScheme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The form stays hidden while it is resized, filled and centred, and is shown only
            ' once everything is in place at the end of the Try block.
            Me.Visible = False
            Me.Cursor = Cursors.WaitCursor

            ' The steps below run in a fixed order. Layout comes first because it reads
            ' strSelectGenericMode to place the buttons. EnableSaveButtons runs while the name box
            ' is still empty. PopulateClass must run before PopulateFields because the fields are
            ' read from the object. Setting txtName.Text inside PopulateFields fires TextChanged,
            ' which runs EnableSaveButtons again with the loaded name.
            blnInitialLoad = True

            'Set Form Settings
            Me.Icon = frmMain.Icon
            ' strSelectGenericMode supplies the leading word of the title, so a mode of "Add"
            ' produces "Add Colour Scheme".
            Me.Text = strSelectGenericMode & " Colour Scheme"

            'Format Form
            FormatForm(Me)

            'Size Controls
            SizeAndPositionControls()

            'Enable Save Buttons
            EnableSaveButtons()

            'Populate Class
            PopulateClass()

            'Populate Fields
            PopulateFields()

            'Populate Tooltip Text
            SetTooltipText()

            ' Centring comes after SizeAndPositionControls has fixed Width and Height, so the
            ' final size is what gets centred over the parent.
            Me.CenterToParent()

            ' These three resets run only when every step above succeeded, because an exception
            ' jumps straight to the Catch.
            Me.Cursor = Cursors.Default
            blnInitialLoad = False
            Me.Visible = True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out every control in code on one grid: rows 21 high with 7-pixel gaps, labels 164 wide
    ''' and right-aligned, and 21-pixel square swatches placed 7 to the right of their label. Each
    ''' row's Top is the previous row's Top plus 28. To insert a row, chain its Top to the row above
    ''' and re-chain the row below it. Frame heights and the form height are derived from the last
    ''' row in each chain, so they follow any change as long as the chain still ends on the label
    ''' they read.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            'Form width
            Me.Width = 656

            'Maintain Colour Scheme Frame
            fraMaintainColourScheme.Width = Me.ClientSize.Width - 14
            ' A Left of 7 matches the 14 taken off the client width, leaving a 7-pixel margin on
            ' each side of the outer frame.
            fraMaintainColourScheme.Left = 7
            fraMaintainColourScheme.Top = 3
            '--------------------------------Name---------------------------------
            lblName.Top = 15
            ' First-column labels start at 7. Their boxes and swatches start at 7 + 164 + 7 = 178,
            ' the x position used by every control to the right of this column's labels.
            lblName.Left = 7
            lblName.Width = 164
            lblName.Height = 21
            lblName.TextAlign = ContentAlignment.MiddleRight

            txtName.Top = 15
            txtName.Width = 184
            txtName.Height = 21
            txtName.Left = lblName.Left + lblName.Width + 7
            ' MaxLength limits keyboard entry to 50 characters, and the name is trimmed wherever
            ' it is stored.
            txtName.MaxLength = 50
            '-----------------------------------Form background-----------------------------------
            lblFormBackground.Top = lblName.Top + lblName.Height + 7
            lblFormBackground.Left = 7
            lblFormBackground.Width = 164
            lblFormBackground.Height = 21
            lblFormBackground.TextAlign = ContentAlignment.MiddleRight

            pctFormBackground.Top = lblFormBackground.Top
            pctFormBackground.Width = 21
            pctFormBackground.Height = 21
            ' 7 + 164 + 7 = 178. The swatch sits on its label's Top, so label and swatch stay on
            ' one line whenever the row moves.
            pctFormBackground.Left = lblFormBackground.Left + lblFormBackground.Width + 7
            '-----------------------------------Highlight Form-----------------------------------
            lblHighlight.Top = lblFormBackground.Top + lblFormBackground.Height + 7
            lblHighlight.Left = 7
            lblHighlight.Width = 164
            lblHighlight.Height = 21
            lblHighlight.TextAlign = ContentAlignment.MiddleRight

            pctHighlight.Top = lblHighlight.Top
            pctHighlight.Width = 21
            pctHighlight.Height = 21
            pctHighlight.Left = lblHighlight.Left + lblHighlight.Width + 7
            '-----------------------------------Splitter bar------------------------------------
            lblSplitter.Top = lblHighlight.Top + lblHighlight.Height + 7
            lblSplitter.Left = 7
            lblSplitter.Width = 164
            lblSplitter.Height = 21
            lblSplitter.TextAlign = ContentAlignment.MiddleRight

            pctSplitter.Top = lblSplitter.Top
            pctSplitter.Width = 21
            pctSplitter.Height = 21
            pctSplitter.Left = lblSplitter.Left + lblSplitter.Width + 7
            '------------------------------Grid row background----------------------------------
            lblGridRowBackground.Top = lblSplitter.Top + lblSplitter.Height + 7
            lblGridRowBackground.Left = 7
            lblGridRowBackground.Width = 164
            lblGridRowBackground.Height = 21
            lblGridRowBackground.TextAlign = ContentAlignment.MiddleRight

            pctGridRowBackground.Top = lblGridRowBackground.Top
            pctGridRowBackground.Width = 21
            pctGridRowBackground.Height = 21
            pctGridRowBackground.Left = lblGridRowBackground.Left + lblGridRowBackground.Width + 7
            '------------------------------Grid row background 2----------------------------------
            lblGridRowBackground2.Top = lblGridRowBackground.Top + lblGridRowBackground.Height + 7
            lblGridRowBackground2.Left = 7
            lblGridRowBackground2.Width = 164
            lblGridRowBackground2.Height = 21
            lblGridRowBackground2.TextAlign = ContentAlignment.MiddleRight

            pctGridRowBackground2.Top = lblGridRowBackground2.Top
            pctGridRowBackground2.Width = 21
            pctGridRowBackground2.Height = 21
            pctGridRowBackground2.Left = lblGridRowBackground2.Left + lblGridRowBackground2.Width + 7
            '------------------------------Maintenance Text-------------------------------------------
            lblText.Top = lblFormBackground.Top
            lblText.Left = pctFormBackground.Left + pctFormBackground.Width + 7
            lblText.Width = 164
            lblText.Height = 21
            lblText.TextAlign = ContentAlignment.MiddleRight

            pctText.Top = lblText.Top
            pctText.Width = 21
            pctText.Height = 21
            pctText.Left = lblText.Left + lblText.Width + 7
            '------------------------------Frame Text----------------------------------
            lblFrameText.Top = lblText.Top + lblText.Height + 7
            ' The later rows of this column take Left from lblText, so moving lblText moves the
            ' whole column. The rows fall at 71, 99 and 127.
            lblFrameText.Left = lblText.Left
            lblFrameText.Width = 164
            lblFrameText.Height = 21
            lblFrameText.TextAlign = ContentAlignment.MiddleRight

            pctFrameText.Top = lblFrameText.Top
            pctFrameText.Width = 21
            pctFrameText.Height = 21
            pctFrameText.Left = lblFrameText.Left + lblFrameText.Width + 7
            '------------------------------Control Border ----------------------------------
            lblControlBorder.Top = lblFrameText.Top + lblFrameText.Height + 7
            lblControlBorder.Left = lblText.Left
            lblControlBorder.Width = 164
            lblControlBorder.Height = 21
            lblControlBorder.TextAlign = ContentAlignment.MiddleRight

            pctControlBorder.Top = lblControlBorder.Top
            pctControlBorder.Width = 21
            pctControlBorder.Height = 21
            pctControlBorder.Left = lblControlBorder.Left + lblControlBorder.Width + 7
            '------------------------------Control Background----------------------------------
            lblControlBackground.Top = lblControlBorder.Top + lblControlBorder.Height + 7
            lblControlBackground.Left = lblText.Left
            lblControlBackground.Width = 164
            lblControlBackground.Height = 21
            lblControlBackground.TextAlign = ContentAlignment.MiddleRight

            pctControlBackground.Top = lblControlBackground.Top
            pctControlBackground.Width = 21
            pctControlBackground.Height = 21
            pctControlBackground.Left = lblControlBackground.Left + lblControlBackground.Width + 7
            '--------------------------------Menu Strip Colours--------------------------------
            fraMenuColours.Width = fraMaintainColourScheme.Width - 14
            fraMenuColours.Left = 7
            ' Its Top sits one gap below the last upper-left row: 155 + 21 + 7 = 183.
            fraMenuColours.Top = lblGridRowBackground2.Top + lblGridRowBackground2.Height + 7
            '------------------------------Context Menu Border Colour----------------------------------
            lblMenuBorder.Top = 15
            lblMenuBorder.Left = 7
            lblMenuBorder.Width = 164
            lblMenuBorder.Height = 21
            lblMenuBorder.TextAlign = ContentAlignment.MiddleRight

            pctMenuBorder.Top = lblMenuBorder.Top
            pctMenuBorder.Width = 21
            pctMenuBorder.Height = 21
            pctMenuBorder.Left = lblMenuBorder.Left + lblMenuBorder.Width + 7
            '------------------------------Context Menu Background Colour----------------------------------
            lblMenuBackground.Top = lblMenuBorder.Top + lblMenuBorder.Height + 7
            lblMenuBackground.Left = 7
            lblMenuBackground.Width = 164
            lblMenuBackground.Height = 21
            lblMenuBackground.TextAlign = ContentAlignment.MiddleRight

            pctMenuBackground.Top = lblMenuBackground.Top
            pctMenuBackground.Width = 21
            pctMenuBackground.Height = 21
            pctMenuBackground.Left = lblMenuBackground.Left + lblMenuBackground.Width + 7
            '------------------------------Context Menu Background Colour ImageMargin----------------------------------
            lblMenuImageMargin.Top = lblMenuBackground.Top + lblMenuBackground.Height + 7
            lblMenuImageMargin.Left = 7
            lblMenuImageMargin.Width = 164
            lblMenuImageMargin.Height = 21
            lblMenuImageMargin.TextAlign = ContentAlignment.MiddleRight

            pctMenuImageMargin.Top = lblMenuImageMargin.Top
            pctMenuImageMargin.Width = 21
            pctMenuImageMargin.Height = 21
            pctMenuImageMargin.Left = lblMenuImageMargin.Left + lblMenuImageMargin.Width + 7
            '------------------------------Selected Menu Item Border Colour----------------------------------
            lblMenuItemSelectedBorder.Top = lblMenuImageMargin.Top + lblMenuImageMargin.Height + 7
            lblMenuItemSelectedBorder.Left = 7
            lblMenuItemSelectedBorder.Width = 164
            lblMenuItemSelectedBorder.Height = 21
            lblMenuItemSelectedBorder.TextAlign = ContentAlignment.MiddleRight

            pctMenuItemSelectedBorder.Top = lblMenuItemSelectedBorder.Top
            pctMenuItemSelectedBorder.Width = 21
            pctMenuItemSelectedBorder.Height = 21
            pctMenuItemSelectedBorder.Left = lblMenuItemSelectedBorder.Left + lblMenuItemSelectedBorder.Width + 7
            '------------------------------Selected Menu Item Background Colour----------------------------------
            lblMenuItemSelectedBackground.Top = lblMenuItemSelectedBorder.Top + lblMenuItemSelectedBorder.Height + 7
            lblMenuItemSelectedBackground.Left = 7
            lblMenuItemSelectedBackground.Width = 164
            lblMenuItemSelectedBackground.Height = 21
            lblMenuItemSelectedBackground.TextAlign = ContentAlignment.MiddleRight

            pctMenuItemSelectedBackground.Top = lblMenuItemSelectedBackground.Top
            pctMenuItemSelectedBackground.Width = 21
            pctMenuItemSelectedBackground.Height = 21
            pctMenuItemSelectedBackground.Left = lblMenuItemSelectedBackground.Left + lblMenuItemSelectedBackground.Width + 7
            '-------------------------------------Check Box Border Colour--------------------------------------
            lblContextMenuCheckBorder.Top = lblMenuItemSelectedBackground.Top + lblMenuItemSelectedBackground.Height + 7
            lblContextMenuCheckBorder.Left = 7
            lblContextMenuCheckBorder.Width = 164
            lblContextMenuCheckBorder.Height = 21
            lblContextMenuCheckBorder.TextAlign = ContentAlignment.MiddleRight

            pctContextMenuCheckBorder.Top = lblContextMenuCheckBorder.Top
            pctContextMenuCheckBorder.Width = 21
            pctContextMenuCheckBorder.Height = 21
            pctContextMenuCheckBorder.Left = lblContextMenuCheckBorder.Left + lblContextMenuCheckBorder.Width + 7
            '-------------------------------------Check Background Colour--------------------------------------
            lblContextMenuCheckBackground.Top = lblContextMenuCheckBorder.Top + lblContextMenuCheckBorder.Height + 7
            lblContextMenuCheckBackground.Left = 7
            lblContextMenuCheckBackground.Width = 164
            lblContextMenuCheckBackground.Height = 21
            lblContextMenuCheckBackground.TextAlign = ContentAlignment.MiddleRight

            ' The swatch on this row is pctCheckBoxBackground, even though its label is
            ' lblContextMenuCheckBackground. PopulateFields and its click handler use the same
            ' swatch, fed from the CheckBoxBackground property.
            pctCheckBoxBackground.Top = lblContextMenuCheckBackground.Top
            pctCheckBoxBackground.Width = 21
            pctCheckBoxBackground.Height = 21
            pctCheckBoxBackground.Left = lblContextMenuCheckBackground.Left + lblContextMenuCheckBackground.Width + 7
            '------------------------------Context Menu Checked Tick Colour----------------------------------
            lblContextMenuCheckTick.Top = lblContextMenuCheckBackground.Top + lblContextMenuCheckBackground.Height + 7
            lblContextMenuCheckTick.Left = 7
            lblContextMenuCheckTick.Width = 164
            lblContextMenuCheckTick.Height = 21
            lblContextMenuCheckTick.TextAlign = ContentAlignment.MiddleRight

            pctContextMenuCheckTick.Top = lblContextMenuCheckTick.Top
            pctContextMenuCheckTick.Width = 21
            pctContextMenuCheckTick.Height = 21
            pctContextMenuCheckTick.Left = lblContextMenuCheckTick.Left + lblContextMenuCheckTick.Width + 7
            '------------------------------Toolstrip Text Enabled Colour----------------------------------
            lblToolstripText.Top = 15
            ' The right column of the menu frame starts at pctMenuBorder.Left + 21 + 7 = 178 + 28
            ' = 206, the same x as lblText in the upper frame. Every row below repeats this
            ' expression, so moving pctMenuBorder moves this whole column.
            lblToolstripText.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblToolstripText.Width = 164
            lblToolstripText.Height = 21
            lblToolstripText.TextAlign = ContentAlignment.MiddleRight

            pctToolstripTextEnabled.Top = lblToolstripText.Top
            pctToolstripTextEnabled.Width = 21
            pctToolstripTextEnabled.Height = 21
            pctToolstripTextEnabled.Left = lblToolstripText.Left + lblToolstripText.Width + 7
            '------------------------------Toolstrip Text Disabled Colour----------------------------------
            pctToolstripTextDisabled.Top = lblToolstripText.Top
            pctToolstripTextDisabled.Width = 21
            pctToolstripTextDisabled.Height = 21
            pctToolstripTextDisabled.Left = pctToolstripTextEnabled.Left + pctToolstripTextEnabled.Width + 7
            '------------------------------Toolstrip Grip Light Colour-----------------------------
            lblGrip.Top = lblToolstripText.Top + lblToolstripText.Height + 7
            lblGrip.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblGrip.Width = 164
            lblGrip.Height = 21
            lblGrip.TextAlign = ContentAlignment.MiddleRight

            pctGripLight.Top = lblGrip.Top
            pctGripLight.Width = 21
            pctGripLight.Height = 21
            pctGripLight.Left = lblGrip.Left + lblGrip.Width + 7
            '------------------------------Toolstrip Grip Dark Colour-----------------------------
            pctGripDark.Top = lblGrip.Top
            pctGripDark.Width = 21
            pctGripDark.Height = 21
            pctGripDark.Left = pctGripLight.Left + pctGripLight.Width + 7
            '------------------------------Toolstrip Arrow Light Colour-----------------------------
            lblToolstripArrow.Top = lblGrip.Top + lblGrip.Height + 7
            lblToolstripArrow.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblToolstripArrow.Width = 164
            lblToolstripArrow.Height = 21
            lblToolstripArrow.TextAlign = ContentAlignment.MiddleRight

            pctToolstripArrowLight.Top = lblToolstripArrow.Top
            pctToolstripArrowLight.Width = 21
            pctToolstripArrowLight.Height = 21
            pctToolstripArrowLight.Left = lblToolstripArrow.Left + lblToolstripArrow.Width + 7
            '------------------------------Toolstrip Arrow Dark Colour-----------------------------
            pctToolstripArrowDark.Top = lblToolstripArrow.Top
            pctToolstripArrowDark.Width = 21
            pctToolstripArrowDark.Height = 21
            pctToolstripArrowDark.Left = pctToolstripArrowLight.Left + pctToolstripArrowLight.Width + 7
            '------------------------------Menu Seperator Colour Light-----------------------------
            lblSeperator.Top = lblToolstripArrow.Top + lblToolstripArrow.Height + 7
            lblSeperator.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblSeperator.Width = 164
            lblSeperator.Height = 21
            lblSeperator.TextAlign = ContentAlignment.MiddleRight

            pctSeperatorLight.Top = lblSeperator.Top
            pctSeperatorLight.Width = 21
            pctSeperatorLight.Height = 21
            pctSeperatorLight.Left = lblSeperator.Left + lblSeperator.Width + 7
            '------------------------------Menu Seperator Colour Dark-----------------------------
            pctSeperatorDark.Top = lblSeperator.Top
            pctSeperatorDark.Width = 21
            pctSeperatorDark.Height = 21
            pctSeperatorDark.Left = pctSeperatorLight.Left + pctSeperatorLight.Width + 7
            '------------------------------Context Menu Item Selected Border Light -----------------------------
            lblContextMenuItemSelectedBorder.Top = lblSeperator.Top + lblSeperator.Height + 7
            lblContextMenuItemSelectedBorder.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblContextMenuItemSelectedBorder.Width = 164
            lblContextMenuItemSelectedBorder.Height = 21
            lblContextMenuItemSelectedBorder.TextAlign = ContentAlignment.MiddleRight

            pctContextMenuItemSelectedBorderLight.Top = lblContextMenuItemSelectedBorder.Top
            pctContextMenuItemSelectedBorderLight.Width = 21
            pctContextMenuItemSelectedBorderLight.Height = 21
            pctContextMenuItemSelectedBorderLight.Left = lblContextMenuItemSelectedBorder.Left + lblContextMenuItemSelectedBorder.Width + 7
            '------------------------------Context Menu Item Selected Border Dark -----------------------------
            pctContextMenuItemSelectedBorderDark.Top = lblContextMenuItemSelectedBorder.Top
            pctContextMenuItemSelectedBorderDark.Width = 21
            pctContextMenuItemSelectedBorderDark.Height = 21
            pctContextMenuItemSelectedBorderDark.Left = pctContextMenuItemSelectedBorderLight.Left + pctContextMenuItemSelectedBorderLight.Width + 7
            '------------------------------Menu Item Selected Colour Light-----------------------------
            lblContextMenuItemSelectedBackground.Top = lblContextMenuItemSelectedBorder.Top + lblContextMenuItemSelectedBorder.Height + 7
            lblContextMenuItemSelectedBackground.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblContextMenuItemSelectedBackground.Width = 164
            lblContextMenuItemSelectedBackground.Height = 21
            lblContextMenuItemSelectedBackground.TextAlign = ContentAlignment.MiddleRight

            pctContextMenuItemSelectedBackgroundLight.Top = lblContextMenuItemSelectedBackground.Top
            pctContextMenuItemSelectedBackgroundLight.Width = 21
            pctContextMenuItemSelectedBackgroundLight.Height = 21
            pctContextMenuItemSelectedBackgroundLight.Left = lblContextMenuItemSelectedBackground.Left + lblContextMenuItemSelectedBackground.Width + 7
            '------------------------------Menu Item Selected Colour Medium-----------------------------
            pctContextMenuItemSelectedBackgroundMedium.Top = lblContextMenuItemSelectedBackground.Top
            pctContextMenuItemSelectedBackgroundMedium.Width = 21
            pctContextMenuItemSelectedBackgroundMedium.Height = 21
            pctContextMenuItemSelectedBackgroundMedium.Left = pctContextMenuItemSelectedBackgroundLight.Left + pctContextMenuItemSelectedBackgroundLight.Width + 7
            '------------------------------Menu Item Selected Colour Dark-----------------------------
            pctContextMenuItemSelectedBackgroundDark.Top = lblContextMenuItemSelectedBackground.Top
            pctContextMenuItemSelectedBackgroundDark.Width = 21
            pctContextMenuItemSelectedBackgroundDark.Height = 21
            pctContextMenuItemSelectedBackgroundDark.Left = pctContextMenuItemSelectedBackgroundMedium.Left + pctContextMenuItemSelectedBackgroundMedium.Width + 7
            '------------------------------Toolbar Item Checked Border Light -----------------------------
            lblToolbarItemCheckedBorder.Top = lblContextMenuItemSelectedBackground.Top + lblContextMenuItemSelectedBackground.Height + 7
            lblToolbarItemCheckedBorder.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblToolbarItemCheckedBorder.Width = 164
            lblToolbarItemCheckedBorder.Height = 21
            lblToolbarItemCheckedBorder.TextAlign = ContentAlignment.MiddleRight

            pctToolbarItemCheckedBorderLight.Top = lblToolbarItemCheckedBorder.Top
            pctToolbarItemCheckedBorderLight.Width = 21
            pctToolbarItemCheckedBorderLight.Height = 21
            pctToolbarItemCheckedBorderLight.Left = lblToolbarItemCheckedBorder.Left + lblToolbarItemCheckedBorder.Width + 7
            '------------------------------Toolbar Item Checked Border Dark -----------------------------
            pctToolbarItemCheckedBorderDark.Top = lblToolbarItemCheckedBorder.Top
            pctToolbarItemCheckedBorderDark.Width = 21
            pctToolbarItemCheckedBorderDark.Height = 21
            pctToolbarItemCheckedBorderDark.Left = pctToolbarItemCheckedBorderLight.Left + pctToolbarItemCheckedBorderLight.Width + 7
            '------------------------------Toolbar Item Checked Colour Light-----------------------------
            lblToolbarItemCheckedBackground.Top = lblToolbarItemCheckedBorder.Top + lblToolbarItemCheckedBorder.Height + 7
            lblToolbarItemCheckedBackground.Left = pctMenuBorder.Left + pctMenuBorder.Width + 7
            lblToolbarItemCheckedBackground.Width = 164
            lblToolbarItemCheckedBackground.Height = 21
            lblToolbarItemCheckedBackground.TextAlign = ContentAlignment.MiddleRight

            pctToolbarItemCheckedBackgroundLight.Top = lblToolbarItemCheckedBackground.Top
            pctToolbarItemCheckedBackgroundLight.Width = 21
            pctToolbarItemCheckedBackgroundLight.Height = 21
            pctToolbarItemCheckedBackgroundLight.Left = lblToolbarItemCheckedBackground.Left + lblToolbarItemCheckedBackground.Width + 7
            '------------------------------Toolbar Item Checked Colour Medium-----------------------------
            pctToolbarItemCheckedBackgroundMedium.Top = lblToolbarItemCheckedBackground.Top
            pctToolbarItemCheckedBackgroundMedium.Width = 21
            pctToolbarItemCheckedBackgroundMedium.Height = 21
            pctToolbarItemCheckedBackgroundMedium.Left = pctToolbarItemCheckedBackgroundLight.Left + pctToolbarItemCheckedBackgroundLight.Width + 7
            '------------------------------Toolbar Item Checked Colour Dark-----------------------------
            pctToolbarItemCheckedBackgroundDark.Top = lblToolbarItemCheckedBackground.Top
            pctToolbarItemCheckedBackgroundDark.Width = 21
            pctToolbarItemCheckedBackgroundDark.Height = 21
            pctToolbarItemCheckedBackgroundDark.Left = pctToolbarItemCheckedBackgroundMedium.Left + pctToolbarItemCheckedBackgroundMedium.Width + 7

            ' The frame height follows the last right-column label: 211 + 21 + 7 = 239. The left
            ' column's tick row also ends at 211, so both columns fit. If a row is added to the
            ' left column only, this line must read from that column's last label instead.
            fraMenuColours.Height = lblToolbarItemCheckedBackground.Top + lblToolbarItemCheckedBackground.Height + 7


            ' The outer frame height is 183 + 239 + 7 = 429, which encloses the menu frame with a
            ' 7-pixel bottom margin.
            fraMaintainColourScheme.Height = fraMenuColours.Top + fraMenuColours.Height + 7

            '---------------------------------Save Buttons-----------------------------------------
            btnSave.Width = 57
            btnSaveAdd.Width = 57
            btnCancel.Width = 57

            btnCancel.Height = 24
            btnSave.Height = 24
            btnSaveAdd.Height = 24

            ' Add mode shows three buttons, each 57 wide, with 20-pixel gaps, centred on the outer
            ' form width. (656 - 171 - 40) / 2 = 222.5, which CInt rounds to the even 222, so Save
            ' sits at 222, Save and Add at 299 and Cancel at 376.
            If strSelectGenericMode = "Add" Then
                btnSave.Left = CInt((Me.Width - 3 * btnSave.Width - 2 * 20) / 2)
                btnSaveAdd.Left = btnSave.Left + btnSave.Width + 20
                ' Save's Left plus two widths and two gaps, which equals chaining off btnSaveAdd:
                ' 222 + 114 + 40 = 376.
                btnCancel.Left = btnSave.Left + 2 * btnSave.Width + 40
            Else
                ' Any other mode hides Save and Add and centres two buttons across one 20-pixel
                ' gap (2 * 10). (656 - 114 - 20) / 2 = 261, so Save sits at 261 and Cancel at 261
                ' + 57 + 20 = 338.
                btnSaveAdd.Visible = False
                btnSave.Left = CInt((Me.Width - 2 * btnSave.Width - 2 * 10) / 2)
                btnCancel.Left = btnSave.Left + btnSave.Width + 20
            End If

            ' The buttons sit one gap below the outer frame: 3 + 429 + 7 = 439.
            btnSave.Top = fraMaintainColourScheme.Top + fraMaintainColourScheme.Height + 7
            btnSaveAdd.Top = btnSave.Top
            btnCancel.Top = btnSave.Top

            ' The height is the buttons' bottom plus a 7-pixel margin (439 + 24 + 7 = 470), plus
            ' BorderSize and the caption height. Layout positions are measured inside the client
            ' area, while Height covers the whole window.
            Me.Height = (btnSave.Top + btnSave.Height + 7 + BorderSize + SystemInformation.CaptionHeight)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tips are given to the name box, the three buttons and the swatches on rows with more than
    ''' one colour. Those rows share a single label, so the Enabled, Disabled, Light, Medium and
    ''' Dark tips are the only on-screen way to see which swatch edits which property.
    ''' </summary>
    Private Sub SetTooltipText()
        Try
            'sets the tooltip text for the controls

            ttp.SetToolTip(txtName, "The name of the colour scheme")
            ttp.SetToolTip(btnSave, "Save the current colour scheme and exit")
            ttp.SetToolTip(btnSaveAdd, "Save the current colour scheme and add another colour scheme")
            ttp.SetToolTip(btnCancel, "Cancel updating the colour scheme")
            ' The first and second swatch of the toolstrip text row, at 377 and 405, edit
            ' TextEnabled and TextDisabled.
            ttp.SetToolTip(pctToolstripTextEnabled, "Enabled")
            ttp.SetToolTip(pctToolstripTextDisabled, "Disabled")
            ttp.SetToolTip(pctGripLight, "Light")
            ttp.SetToolTip(pctGripDark, "Dark")
            ttp.SetToolTip(pctToolstripArrowLight, "Light")
            ttp.SetToolTip(pctToolstripArrowDark, "Dark")
            ttp.SetToolTip(pctSeperatorLight, "Light")
            ttp.SetToolTip(pctSeperatorDark, "Dark")
            ttp.SetToolTip(pctContextMenuItemSelectedBorderLight, "Light")
            ttp.SetToolTip(pctContextMenuItemSelectedBorderDark, "Dark")
            ttp.SetToolTip(pctContextMenuItemSelectedBackgroundLight, "Light")
            ttp.SetToolTip(pctContextMenuItemSelectedBackgroundMedium, "Medium")
            ttp.SetToolTip(pctContextMenuItemSelectedBackgroundDark, "Dark")
            ttp.SetToolTip(pctToolbarItemCheckedBorderLight, "Light")
            ttp.SetToolTip(pctToolbarItemCheckedBorderDark, "Dark")
            ttp.SetToolTip(pctToolbarItemCheckedBackgroundLight, "Light")
            ttp.SetToolTip(pctToolbarItemCheckedBackgroundMedium, "Medium")
            ttp.SetToolTip(pctToolbarItemCheckedBackgroundDark, "Dark")

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    'Control Events--------------------------------------------------------------------------------------
    Private Sub txtName_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown
        Try
            ' Enter is turned into a save. SuppressKeyPress keeps the key from reaching the text
            ' box, and btnSave_Click is called directly with txtName as the sender.
            If e.KeyCode = Keys.Enter Then
                ' The call goes ahead only when btnSave is enabled, so Enter on an empty or
                ' all-space name does nothing. Because btnSave_Click picks its action from
                ' sender.name, "txtName" falls into Case Else and the form closes after a
                ' successful save, just as Save does.
                e.SuppressKeyPress = True
                'Save
                If btnSave.Enabled Then btnSave_Click(sender, e)
            End If
        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub


    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            ' Keeps the object's Name in step with each edit, trimmed, so "  Ocean " is stored as
            ' "Ocean". This also fires when PopulateFields or btnSave_Click assign txtName.Text,
            ' not only when the user types.
            clsSelectedColourScheme.Name = Trim(txtName.Text)
            ' Evaluated again on every change, so the save buttons follow the name as it is typed.
            EnableSaveButtons()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    'Form Processing-------------------------------------------------------------------------------------
    Private Sub PopulateClass()
        ' Chooses the source row by setting a filter on the shared rsColourScheme. ADO then makes
        ' the first matching row current, and every colour column below is read from that row.
        Try

            ' A positive ID means an existing scheme, loaded by its Id. Without one (0 when
            ' adding), the new scheme starts from the row named by
            ' clsReferenceData.SelectedColourScheme when UseColourScheme is True, and otherwise
            ' from the row whose DefaultScheme is true.
            If intSelectedItemID > 0 Then
                rsColourScheme.Filter = "Id =  " & intSelectedItemID
            Else
                If clsReferenceData.UseColourScheme = True Then
                    ' Single quotes in the name are doubled so they stay inside the quoted filter
                    ' literal; a name such as Sea's Edge becomes 'Sea''s Edge'.
                    rsColourScheme.Filter = "Name = '" & Replace(clsReferenceData.SelectedColourScheme, "'", "''") & "'"
                Else
                    rsColourScheme.Filter = "DefaultScheme = true"
                End If
            End If

            ' ID and Name come from the shared selection globals, not from the recordset. A scheme
            ' seeded from another row therefore keeps ID 0 and the caller's name instead of taking
            ' the source row's.
            clsSelectedColourScheme.ID = intSelectedItemID
            clsSelectedColourScheme.Name = strSelectedItemName
            ' Each colour column is read as text with CStr, and property names do not always match
            ' column names. GridRowBackground reads clrRow, GridRowBackground2 reads
            ' clrAlternateRow, ControlBackground reads clrControlBack and CheckBoxBackground reads
            ' clrJBToolstrip_checkBack. If a column holds database Null, CStr raises and control
            ' jumps to the Catch, leaving the later properties as they were.
            clsSelectedColourScheme.FormBackground = CStr(rsColourScheme.Fields("clrFormBackground").Value)
            clsSelectedColourScheme.Highlight = CStr(rsColourScheme.Fields("clrHighlight").Value)
            clsSelectedColourScheme.Splitter = CStr(rsColourScheme.Fields("clrSplitter").Value)
            clsSelectedColourScheme.GridRowBackground = CStr(rsColourScheme.Fields("clrRow").Value)
            clsSelectedColourScheme.GridRowBackground2 = CStr(rsColourScheme.Fields("clrAlternateRow").Value)
            clsSelectedColourScheme.Text = CStr(rsColourScheme.Fields("clrText").Value)
            clsSelectedColourScheme.FrameText = CStr(rsColourScheme.Fields("clrFrameText").Value)
            clsSelectedColourScheme.ControlBorder = CStr(rsColourScheme.Fields("clrControlBorder").Value)
            clsSelectedColourScheme.ControlBackground = CStr(rsColourScheme.Fields("clrControlBack").Value)
            clsSelectedColourScheme.CheckBoxBackground = CStr(rsColourScheme.Fields("clrJBToolstrip_checkBack").Value)
            clsSelectedColourScheme.ContextMenuBackground = CStr(rsColourScheme.Fields("clrJBToolstrip_contextMenuBack").Value)
            clsSelectedColourScheme.GripLight = CStr(rsColourScheme.Fields("clrJBToolstrip_gripLight").Value)
            clsSelectedColourScheme.GripDark = CStr(rsColourScheme.Fields("clrJBToolstrip_gripDark").Value)
            clsSelectedColourScheme.ImageMargin = CStr(rsColourScheme.Fields("clrJBToolstrip_imageMargin").Value)
            clsSelectedColourScheme.MenuBorder = CStr(rsColourScheme.Fields("clrJBToolstrip_menuBorder").Value)
            clsSelectedColourScheme.MenuItemSelectedBorder = CStr(rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBorder").Value)
            clsSelectedColourScheme.MenuItemSelectedBackground = CStr(rsColourScheme.Fields("clrJBToolstrip_menuItemSelectedBackground").Value)
            ' The SeperatorLight and SeperatorDark properties read columns spelled separatorLight
            ' and separatorDark.
            clsSelectedColourScheme.SeperatorLight = CStr(rsColourScheme.Fields("clrJBToolstrip_separatorLight").Value)
            clsSelectedColourScheme.SeperatorDark = CStr(rsColourScheme.Fields("clrJBToolstrip_separatorDark").Value)
            clsSelectedColourScheme.TextEnabled = CStr(rsColourScheme.Fields("clrJBToolstrip_TextEnabled").Value)
            clsSelectedColourScheme.TextDisabled = CStr(rsColourScheme.Fields("clrJBToolstrip_TextDisabled").Value)
            clsSelectedColourScheme.ArrowLight = CStr(rsColourScheme.Fields("clrJBToolstrip_arrowLight").Value)
            clsSelectedColourScheme.ArrowDark = CStr(rsColourScheme.Fields("clrJBToolstrip_arrowDark").Value)
            clsSelectedColourScheme.ContextMenuCheckBorder = CStr(rsColourScheme.Fields("clrJBToolstrip_contextCheckBorder").Value)
            clsSelectedColourScheme.ContextMenuCheckTick = CStr(rsColourScheme.Fields("clrJBToolstrip_contextCheckTick").Value)
            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundLight = CStr(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundLight").Value)
            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundMedium = CStr(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium").Value)
            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundDark = CStr(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBackgroundDark").Value)
            clsSelectedColourScheme.ContextMenuItemSelectedBorderLight = CStr(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderLight").Value)
            clsSelectedColourScheme.ContextMenuItemSelectedBorderDark = CStr(rsColourScheme.Fields("clrJBToolstrip_ContextMenuItemSelectedBorderDark").Value)
            clsSelectedColourScheme.ToolbarItemCheckedBackgroundLight = CStr(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundLight").Value)
            clsSelectedColourScheme.ToolbarItemCheckedBackgroundMedium = CStr(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundMedium").Value)
            clsSelectedColourScheme.ToolbarItemCheckedBackgroundDark = CStr(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBackgroundDark").Value)
            clsSelectedColourScheme.ToolbarItemCheckedBorderLight = CStr(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderLight").Value)
            clsSelectedColourScheme.ToolbarItemCheckedBorderDark = CStr(rsColourScheme.Fields("clrJBToolstrip_ToolbarItemCheckedBorderDark").Value)

            ' Clearing the filter lets the shared recordset show every row again for any other
            ' code that reads it.
            rsColourScheme.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub PopulateFields()
        ' Puts the object on screen. The name goes into the text box, which fires
        ' txtName_TextChanged, and each colour string passes through RGB_FromString into its
        ' swatch's BackColor. Run it after PopulateClass, both during Load and after Save and Add.
        Try
            txtName.Text = clsSelectedColourScheme.Name

            pctFormBackground.BackColor = RGB_FromString(clsSelectedColourScheme.FormBackground)

            pctHighlight.BackColor = RGB_FromString(clsSelectedColourScheme.Highlight)

            pctSplitter.BackColor = RGB_FromString(clsSelectedColourScheme.Splitter)

            pctGridRowBackground.BackColor = RGB_FromString(clsSelectedColourScheme.GridRowBackground)

            pctGridRowBackground2.BackColor = RGB_FromString(clsSelectedColourScheme.GridRowBackground2)

            pctText.BackColor = RGB_FromString(clsSelectedColourScheme.Text)

            pctFrameText.BackColor = RGB_FromString(clsSelectedColourScheme.FrameText)

            pctControlBorder.BackColor = RGB_FromString(clsSelectedColourScheme.ControlBorder)

            pctControlBackground.BackColor = RGB_FromString(clsSelectedColourScheme.ControlBackground)

            ' pctMenuBackground shows ContextMenuBackground and pctCheckBoxBackground shows
            ' CheckBoxBackground. The click handlers below use the same pairings.
            pctMenuBackground.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuBackground)

            pctCheckBoxBackground.BackColor = RGB_FromString(clsSelectedColourScheme.CheckBoxBackground)

            pctGripLight.BackColor = RGB_FromString(clsSelectedColourScheme.GripLight)

            pctGripDark.BackColor = RGB_FromString(clsSelectedColourScheme.GripDark)

            pctMenuImageMargin.BackColor = RGB_FromString(clsSelectedColourScheme.ImageMargin)
            ' MenuBorder is painted on the swatch whose position anchors the whole right-hand menu
            ' column.
            pctMenuBorder.BackColor = RGB_FromString(clsSelectedColourScheme.MenuBorder)
            pctMenuItemSelectedBorder.BackColor = RGB_FromString(clsSelectedColourScheme.MenuItemSelectedBorder)
            pctMenuItemSelectedBackground.BackColor = RGB_FromString(clsSelectedColourScheme.MenuItemSelectedBackground)
            pctSeperatorLight.BackColor = RGB_FromString(clsSelectedColourScheme.SeperatorLight)
            pctSeperatorDark.BackColor = RGB_FromString(clsSelectedColourScheme.SeperatorDark)
            pctToolstripTextEnabled.BackColor = RGB_FromString(clsSelectedColourScheme.TextEnabled)
            pctToolstripTextDisabled.BackColor = RGB_FromString(clsSelectedColourScheme.TextDisabled)
            pctToolstripArrowLight.BackColor = RGB_FromString(clsSelectedColourScheme.ArrowLight)
            pctToolstripArrowDark.BackColor = RGB_FromString(clsSelectedColourScheme.ArrowDark)
            pctContextMenuCheckBorder.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuCheckBorder)
            pctContextMenuCheckTick.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuCheckTick)
            pctContextMenuItemSelectedBackgroundLight.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundLight)
            pctContextMenuItemSelectedBackgroundMedium.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundMedium)
            pctContextMenuItemSelectedBackgroundDark.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundDark)
            pctContextMenuItemSelectedBorderLight.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBorderLight)
            pctContextMenuItemSelectedBorderDark.BackColor = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBorderDark)
            pctToolbarItemCheckedBackgroundLight.BackColor = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundLight)
            pctToolbarItemCheckedBackgroundMedium.BackColor = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundMedium)
            pctToolbarItemCheckedBackgroundDark.BackColor = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundDark)
            pctToolbarItemCheckedBorderLight.BackColor = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBorderLight)
            pctToolbarItemCheckedBorderDark.BackColor = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBorderDark)

        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Handles pctFormBackground.Click, so this method serves the Form background swatch at Top 43,
    ''' Left 178, whatever its name says. Every swatch handler below follows the same three steps.
    ''' The single shared ColorDialog is seeded from the object first, because otherwise it would
    ''' open on whatever colour was last picked for another swatch.
    ''' </summary>
    Private Sub pctColourFormBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctFormBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.FormBackground)
            ' ShowDialog blocks until the dialog closes, so the lines after it read the final
            ' choice. Whether the user presses OK or Cancel, the dialog's Color is copied back;
            ' after Cancel it still holds the seeded colour, so the swatch keeps its colour.
            cdgColourScheme.ShowDialog()
            pctFormBackground.BackColor = cdgColourScheme.Color()

            ' Only R, G and B go into the stored string; a pick of R 0, G 128, B 255 passes 0,
            ' 128, 255 to RGB_ToString. The swatch and the object are updated together, so the
            ' screen and the data saved by btnSave_Click agree.
            clsSelectedColourScheme.FormBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Highlight swatch at Top 71 in the upper-left column. Its value was loaded from clrHighlight.
    ''' </summary>
    Private Sub pctHighlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctHighlight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.Highlight)
            cdgColourScheme.ShowDialog()
            pctHighlight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.Highlight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Splitter swatch at Top 99 in the upper-left column. Its value was loaded from clrSplitter.
    ''' </summary>
    Private Sub pctSplitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSplitter.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.Splitter)
            cdgColourScheme.ShowDialog()
            pctSplitter.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.Splitter = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Grid row swatch at Top 127. It edits GridRowBackground, which PopulateClass loads from
    ''' clrRow.
    ''' </summary>
    Private Sub pctGridRowBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctGridRowBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.GridRowBackground)
            cdgColourScheme.ShowDialog()
            pctGridRowBackground.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.GridRowBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Grid row 2 swatch at Top 155, the last row of the upper-left column. It edits
    ''' GridRowBackground2, which is loaded from clrAlternateRow.
    ''' </summary>
    Private Sub pctGridRowBackground2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctGridRowBackground2.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.GridRowBackground2)
            cdgColourScheme.ShowDialog()
            pctGridRowBackground2.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.GridRowBackground2 = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Text swatch in the upper-right column at Top 43, Left 377. The object's Text property is a
    ''' colour string loaded from clrText, not a caption.
    ''' </summary>
    Private Sub pctText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctText.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.Text)
            cdgColourScheme.ShowDialog()
            pctText.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.Text = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Frame text swatch in the upper-right column at Top 71. Its value was loaded from
    ''' clrFrameText.
    ''' </summary>
    Private Sub pctFrameText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctFrameText.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.FrameText)
            cdgColourScheme.ShowDialog()
            pctFrameText.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.FrameText = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Control border swatch in the upper-right column at Top 99. Its value was loaded from
    ''' clrControlBorder.
    ''' </summary>
    Private Sub pctControlBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctControlBorder.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ControlBorder)
            cdgColourScheme.ShowDialog()
            pctControlBorder.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ControlBorder = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Handles pctControlBackground.Click, the upper-right swatch at Top 127. It edits
    ''' ControlBackground, which is loaded from clrControlBack.
    ''' </summary>
    Private Sub pctControlFormBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctControlBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ControlBackground)
            cdgColourScheme.ShowDialog()
            pctControlBackground.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ControlBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Check background swatch in the menu frame's left column at Top 183. It edits
    ''' CheckBoxBackground, which is loaded from clrJBToolstrip_checkBack.
    ''' </summary>
    Private Sub pctCheckBoxBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctCheckBoxBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.CheckBoxBackground)
            cdgColourScheme.ShowDialog()
            pctCheckBoxBackground.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.CheckBoxBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles pctMenuBackground.Click at Top 43 in the menu frame. It edits ContextMenuBackground,
    ''' which is loaded from clrJBToolstrip_contextMenuBack.
    ''' </summary>
    Private Sub pctContextMenuBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMenuBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuBackground)
            cdgColourScheme.ShowDialog()
            pctMenuBackground.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' First grip swatch at Top 43, Left 377 in the menu frame's right column. It edits GripLight,
    ''' and its tooltip is "Light".
    ''' </summary>
    Private Sub pctGripLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctGripLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.GripLight)
            cdgColourScheme.ShowDialog()
            pctGripLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.GripLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second grip swatch at Left 405 on the same row. It edits GripDark, loaded from
    ''' clrJBToolstrip_gripDark.
    ''' </summary>
    Private Sub pctGripDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctGripDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.GripDark)
            cdgColourScheme.ShowDialog()
            pctGripDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.GripDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Image margin swatch at Top 71 in the menu frame's left column. It edits ImageMargin, loaded
    ''' from clrJBToolstrip_imageMargin.
    ''' </summary>
    Private Sub pctMenuImageMargin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMenuImageMargin.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ImageMargin)
            cdgColourScheme.ShowDialog()
            pctMenuImageMargin.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ImageMargin = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Menu border swatch at Top 15, Left 178. Its position also fixes the right-hand menu column
    ''' at 206, so moving this swatch moves that whole column.
    ''' </summary>
    Private Sub pctMenuBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMenuBorder.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.MenuBorder)
            cdgColourScheme.ShowDialog()
            pctMenuBorder.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.MenuBorder = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles pctMenuItemSelectedBorder.Click at Top 99 in the left menu column. It edits
    ''' MenuItemSelectedBorder, loaded from clrJBToolstrip_menuItemSelectedBorder.
    ''' </summary>
    Private Sub pctMenuItemSelectedBegin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMenuItemSelectedBorder.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.MenuItemSelectedBorder)
            cdgColourScheme.ShowDialog()
            pctMenuItemSelectedBorder.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.MenuItemSelectedBorder = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First separator swatch at Top 99, Left 377. It edits SeperatorLight, which is loaded from
    ''' the column spelled separatorLight.
    ''' </summary>
    Private Sub pctSeperatorLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSeperatorLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.SeperatorLight)
            cdgColourScheme.ShowDialog()
            pctSeperatorLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.SeperatorLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second separator swatch at Left 405. It edits SeperatorDark, loaded from
    ''' clrJBToolstrip_separatorDark.
    ''' </summary>
    Private Sub pctSeperatorDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctSeperatorDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.SeperatorDark)
            cdgColourScheme.ShowDialog()
            pctSeperatorDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.SeperatorDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First toolstrip text swatch at Top 15, Left 377, with the tooltip "Enabled". It edits
    ''' TextEnabled.
    ''' </summary>
    Private Sub pctToolstripTextEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolstripTextEnabled.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.TextEnabled)
            cdgColourScheme.ShowDialog()
            pctToolstripTextEnabled.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.TextEnabled = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Check border swatch at Top 155 in the left menu column. It edits ContextMenuCheckBorder,
    ''' loaded from clrJBToolstrip_contextCheckBorder.
    ''' </summary>
    Private Sub pctContextMenuCheckBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuCheckBorder.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuCheckBorder)
            cdgColourScheme.ShowDialog()
            pctContextMenuCheckBorder.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuCheckBorder = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First arrow swatch at Top 71, Left 377. It edits ArrowLight, loaded from
    ''' clrJBToolstrip_arrowLight.
    ''' </summary>
    Private Sub pctToolstripArrowLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolstripArrowLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ArrowLight)
            cdgColourScheme.ShowDialog()
            pctToolstripArrowLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ArrowLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second arrow swatch at Left 405. It edits ArrowDark, loaded from clrJBToolstrip_arrowDark.
    ''' </summary>
    Private Sub pctToolstripArrowDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolstripArrowDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ArrowDark)
            cdgColourScheme.ShowDialog()
            pctToolstripArrowDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ArrowDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second toolstrip text swatch at Left 405 on the Top 15 row, with the tooltip "Disabled". It
    ''' edits TextDisabled.
    ''' </summary>
    Private Sub pctToolstripTextDisabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolstripTextDisabled.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.TextDisabled)
            cdgColourScheme.ShowDialog()
            pctToolstripTextDisabled.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.TextDisabled = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tick swatch at Top 211, the last row of the left menu column. It edits ContextMenuCheckTick,
    ''' loaded from clrJBToolstrip_contextCheckTick.
    ''' </summary>
    Private Sub pctContextMenuCheckTick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuCheckTick.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuCheckTick)
            cdgColourScheme.ShowDialog()
            pctContextMenuCheckTick.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuCheckTick = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selected background swatch at Top 127 in the left menu column. It edits
    ''' MenuItemSelectedBackground.
    ''' </summary>
    Private Sub pctMenuItemSelectedBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctMenuItemSelectedBackground.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.MenuItemSelectedBackground)
            cdgColourScheme.ShowDialog()
            pctMenuItemSelectedBackground.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.MenuItemSelectedBackground = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First of three swatches on the Top 155 right-column row, at 377. It edits
    ''' ContextMenuItemSelectedBackgroundLight.
    ''' </summary>
    Private Sub pctContextMenuItemSelectedBackgroundLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuItemSelectedBackgroundLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundLight)
            cdgColourScheme.ShowDialog()
            pctContextMenuItemSelectedBackgroundLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Middle swatch at 405 on the same row. It edits ContextMenuItemSelectedBackgroundMedium.
    ''' </summary>
    Private Sub pctContextMenuItemSelectedBackgroundMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuItemSelectedBackgroundMedium.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundMedium)
            cdgColourScheme.ShowDialog()
            pctContextMenuItemSelectedBackgroundMedium.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundMedium = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Last swatch at 433 on the same row. It edits ContextMenuItemSelectedBackgroundDark.
    ''' </summary>
    Private Sub pctContextMenuItemSelectedBackgroundDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuItemSelectedBackgroundDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBackgroundDark)
            cdgColourScheme.ShowDialog()
            pctContextMenuItemSelectedBackgroundDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuItemSelectedBackgroundDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First swatch on the Top 127 right-column row, at 377. It edits
    ''' ContextMenuItemSelectedBorderLight.
    ''' </summary>
    Private Sub pctContextMenuItemSelectedBorderLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuItemSelectedBorderLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBorderLight)
            cdgColourScheme.ShowDialog()
            pctContextMenuItemSelectedBorderLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuItemSelectedBorderLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second swatch at 405 on that row. It edits ContextMenuItemSelectedBorderDark.
    ''' </summary>
    Private Sub pctContextMenuItemSelectedBorderDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctContextMenuItemSelectedBorderDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ContextMenuItemSelectedBorderDark)
            cdgColourScheme.ShowDialog()
            pctContextMenuItemSelectedBorderDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ContextMenuItemSelectedBorderDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First of three swatches on the Top 211 row, the last row of the right column, at 377. It
    ''' edits ToolbarItemCheckedBackgroundLight.
    ''' </summary>
    Private Sub pctToolbarItemCheckedBackgroundLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolbarItemCheckedBackgroundLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundLight)
            cdgColourScheme.ShowDialog()
            pctToolbarItemCheckedBackgroundLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ToolbarItemCheckedBackgroundLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Middle swatch at 405 on the Top 211 row. It edits ToolbarItemCheckedBackgroundMedium.
    ''' </summary>
    Private Sub pctToolbarItemCheckedBackgroundMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolbarItemCheckedBackgroundMedium.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundMedium)
            cdgColourScheme.ShowDialog()
            pctToolbarItemCheckedBackgroundMedium.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ToolbarItemCheckedBackgroundMedium = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Last swatch at 433 on the Top 211 row. It edits ToolbarItemCheckedBackgroundDark.
    ''' </summary>
    Private Sub pctToolbarItemCheckedBackgroundDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolbarItemCheckedBackgroundDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBackgroundDark)
            cdgColourScheme.ShowDialog()
            pctToolbarItemCheckedBackgroundDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ToolbarItemCheckedBackgroundDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' First swatch on the Top 183 right-column row, at 377. It edits
    ''' ToolbarItemCheckedBorderLight.
    ''' </summary>
    Private Sub pctToolbarItemCheckedBorderLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolbarItemCheckedBorderLight.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBorderLight)
            cdgColourScheme.ShowDialog()
            pctToolbarItemCheckedBorderLight.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ToolbarItemCheckedBorderLight = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Second swatch at 405 on the Top 183 row. It edits ToolbarItemCheckedBorderDark, the last
    ''' colour property loaded by PopulateClass.
    ''' </summary>
    Private Sub pctToolbarItemCheckedBorderDark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctToolbarItemCheckedBorderDark.Click
        Try
            cdgColourScheme.Color = RGB_FromString(clsSelectedColourScheme.ToolbarItemCheckedBorderDark)
            cdgColourScheme.ShowDialog()
            pctToolbarItemCheckedBorderDark.BackColor = cdgColourScheme.Color()

            clsSelectedColourScheme.ToolbarItemCheckedBorderDark = RGB_ToString(cdgColourScheme.Color.R, cdgColourScheme.Color.G, cdgColourScheme.Color.B)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub EnableSaveButtons()
        Try

            ' Both save buttons need a name with at least one non-space character. "   " trims to
            ' "" and disables them, while " A " trims to "A" and enables them. The rule is applied
            ' during Load before the fields are filled and again on every TextChanged, and it also
            ' governs Enter in the name box.
            If Len(Trim(txtName.Text)) > 0 Then
                btnSave.Enabled = True
                btnSaveAdd.Enabled = True
            Else
                btnSave.Enabled = False
                btnSaveAdd.Enabled = False
            End If
        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click, btnSaveAdd.Click
        ' Serves Save, Save and Add, and the Enter key in the name box. The sender decides what
        ' happens after a successful write.
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim blnOK As Boolean = False
            ' The trimmed name goes into the shared strSelectedItemName before the write. The
            ' object's Name already holds the same trimmed text through TextChanged.
            strSelectedItemName = Trim(txtName.Text)


            'Store field data in colour scheme table
            blnOK = MaintainColourSchemeRecord(clsSelectedColourScheme)

            ' A False result leaves the form open with its edits intact, so the name or colours
            ' can be changed and saved again. The cursor is reset here because the reset at the
            ' end of the method is skipped.
            If blnOK = False Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'Reload Objects if they have changed

            If ReferencesToLoad.ReloadColourScheme Then
                ' When ReferencesToLoad.ReloadColourScheme is set, the main form reloads its
                ' scheme and frmSelectGenericSingleColumn is formatted again: the form, its grid's
                ' context menu and the grid itself. The grid is passed a name argument made of its
                ' own name plus "Name", giving "dgvSelectionGridName".
                frmMain.ReloadColourScheme()

                FormatForm(frmSelectGenericSingleColumn)
                FormatContextMenuStrip(frmSelectGenericSingleColumn.cmsDgvSelectionGrid)
                GenericFormatDatagrid(frmSelectGenericSingleColumn.dgvSelectionGrid, frmSelectGenericSingleColumn.dgvSelectionGrid.Name & "Name", Nothing, False, False, False, True, False, True, True)
            End If


            ' sender.name is resolved at run time. "btnSave" closes the form, "btnSaveAdd" resets
            ' for another new scheme, and any other sender, such as txtName from the Enter key,
            ' closes the form like Save.
            Select Case sender.name
                Case "btnSave"
                    Me.Close()
                Case "btnSaveAdd"

                    ' The ID is cleared before PopulateClass so that it takes the no-ID branch.
                    ' The next scheme is then seeded from the selected or default scheme's colours
                    ' instead of reloading by Id the one just saved.
                    intSelectedItemID = 0
                    strSelectedItemName = ""

                    ' Emptying the box fires TextChanged, which clears the object's Name and
                    ' disables both save buttons until a new name is typed.
                    txtName.Text = ""
                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

                    ' PopulateClass also resets the object to ID 0 and an empty Name.
                    ' PopulateFields then repaints every swatch from the new seed values.
                    PopulateClass()
                    PopulateFields()

                Case Else
                    Me.Close()
            End Select

            ' Reached after both Select branches, so the wait cursor is cleared once the save and
            ' any reset are done.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Cancel writes nothing, because the working object is never passed to
            ' MaintainColourSchemeRecord.
            Me.Cursor = Cursors.WaitCursor

            ' The shared ID and name are cleared so the caller sees no selected item after the
            ' form closes.
            intSelectedItemID = 0
            strSelectedItemName = ""

            ' Closing runs FormClosed, which also clears strSelectGenericMode. All three shared
            ' values then need setting again before the next open.
            Me.Close()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)

        End Try
    End Sub

End Class
