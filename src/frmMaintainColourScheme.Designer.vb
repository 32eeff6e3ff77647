<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainColourScheme
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAdd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cdgColourScheme = New System.Windows.Forms.ColorDialog()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraMaintainColourScheme = New QuataBex.JBGroupBox()
        Me.fraMenuColours = New QuataBex.JBGroupBox()
        Me.pctToolbarItemCheckedBackgroundDark = New System.Windows.Forms.PictureBox()
        Me.pctToolbarItemCheckedBorderDark = New System.Windows.Forms.PictureBox()
        Me.pctToolbarItemCheckedBorderLight = New System.Windows.Forms.PictureBox()
        Me.lblToolbarItemCheckedBorder = New System.Windows.Forms.Label()
        Me.pctToolbarItemCheckedBackgroundMedium = New System.Windows.Forms.PictureBox()
        Me.pctToolbarItemCheckedBackgroundLight = New System.Windows.Forms.PictureBox()
        Me.lblToolbarItemCheckedBackground = New System.Windows.Forms.Label()
        Me.pctContextMenuItemSelectedBackgroundDark = New System.Windows.Forms.PictureBox()
        Me.pctContextMenuItemSelectedBorderDark = New System.Windows.Forms.PictureBox()
        Me.pctContextMenuItemSelectedBorderLight = New System.Windows.Forms.PictureBox()
        Me.lblContextMenuItemSelectedBorder = New System.Windows.Forms.Label()
        Me.pctContextMenuItemSelectedBackgroundMedium = New System.Windows.Forms.PictureBox()
        Me.pctContextMenuItemSelectedBackgroundLight = New System.Windows.Forms.PictureBox()
        Me.lblContextMenuItemSelectedBackground = New System.Windows.Forms.Label()
        Me.pctMenuItemSelectedBackground = New System.Windows.Forms.PictureBox()
        Me.lblMenuItemSelectedBackground = New System.Windows.Forms.Label()
        Me.pctContextMenuCheckBorder = New System.Windows.Forms.PictureBox()
        Me.lblContextMenuCheckBorder = New System.Windows.Forms.Label()
        Me.pctContextMenuCheckTick = New System.Windows.Forms.PictureBox()
        Me.lblContextMenuCheckTick = New System.Windows.Forms.Label()
        Me.pctToolstripArrowDark = New System.Windows.Forms.PictureBox()
        Me.pctToolstripArrowLight = New System.Windows.Forms.PictureBox()
        Me.lblToolstripArrow = New System.Windows.Forms.Label()
        Me.pctToolstripTextDisabled = New System.Windows.Forms.PictureBox()
        Me.pctToolstripTextEnabled = New System.Windows.Forms.PictureBox()
        Me.lblToolstripText = New System.Windows.Forms.Label()
        Me.pctSeperatorDark = New System.Windows.Forms.PictureBox()
        Me.pctSeperatorLight = New System.Windows.Forms.PictureBox()
        Me.lblSeperator = New System.Windows.Forms.Label()
        Me.pctMenuItemSelectedBorder = New System.Windows.Forms.PictureBox()
        Me.lblMenuItemSelectedBorder = New System.Windows.Forms.Label()
        Me.pctMenuBorder = New System.Windows.Forms.PictureBox()
        Me.lblMenuBorder = New System.Windows.Forms.Label()
        Me.pctMenuImageMargin = New System.Windows.Forms.PictureBox()
        Me.lblMenuImageMargin = New System.Windows.Forms.Label()
        Me.pctGripDark = New System.Windows.Forms.PictureBox()
        Me.pctGripLight = New System.Windows.Forms.PictureBox()
        Me.lblGrip = New System.Windows.Forms.Label()
        Me.pctMenuBackground = New System.Windows.Forms.PictureBox()
        Me.lblMenuBackground = New System.Windows.Forms.Label()
        Me.pctCheckBoxBackground = New System.Windows.Forms.PictureBox()
        Me.lblContextMenuCheckBackground = New System.Windows.Forms.Label()
        Me.pctControlBackground = New System.Windows.Forms.PictureBox()
        Me.lblControlBackground = New System.Windows.Forms.Label()
        Me.pctControlBorder = New System.Windows.Forms.PictureBox()
        Me.lblControlBorder = New System.Windows.Forms.Label()
        Me.pctFrameText = New System.Windows.Forms.PictureBox()
        Me.lblFrameText = New System.Windows.Forms.Label()
        Me.pctText = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.pctGridRowBackground2 = New System.Windows.Forms.PictureBox()
        Me.lblGridRowBackground2 = New System.Windows.Forms.Label()
        Me.pctGridRowBackground = New System.Windows.Forms.PictureBox()
        Me.lblGridRowBackground = New System.Windows.Forms.Label()
        Me.pctSplitter = New System.Windows.Forms.PictureBox()
        Me.lblSplitter = New System.Windows.Forms.Label()
        Me.pctHighlight = New System.Windows.Forms.PictureBox()
        Me.lblHighlight = New System.Windows.Forms.Label()
        Me.pctFormBackground = New System.Windows.Forms.PictureBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblFormBackground = New System.Windows.Forms.Label()
        Me.fraMaintainColourScheme.SuspendLayout()
        Me.fraMenuColours.SuspendLayout()
        CType(Me.pctToolbarItemCheckedBackgroundDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolbarItemCheckedBorderDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolbarItemCheckedBorderLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolbarItemCheckedBackgroundMedium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolbarItemCheckedBackgroundLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuItemSelectedBackgroundDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuItemSelectedBorderDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuItemSelectedBorderLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuItemSelectedBackgroundMedium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuItemSelectedBackgroundLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMenuItemSelectedBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuCheckBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctContextMenuCheckTick, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolstripArrowDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolstripArrowLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolstripTextDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctToolstripTextEnabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSeperatorDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSeperatorLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMenuItemSelectedBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMenuBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMenuImageMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctGripDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctGripLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctMenuBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctCheckBoxBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctControlBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctControlBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFrameText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctGridRowBackground2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctGridRowBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctFormBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(187, 726)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(62, 29)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAdd
        '
        Me.btnSaveAdd.Location = New System.Drawing.Point(255, 726)
        Me.btnSaveAdd.Name = "btnSaveAdd"
        Me.btnSaveAdd.Size = New System.Drawing.Size(98, 29)
        Me.btnSaveAdd.TabIndex = 8
        Me.btnSaveAdd.Text = "Save &+"
        Me.btnSaveAdd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(359, 726)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 29)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'fraMaintainColourScheme
        '
        Me.fraMaintainColourScheme._BorderColor = System.Drawing.Color.Black
        Me.fraMaintainColourScheme.Controls.Add(Me.fraMenuColours)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctControlBackground)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblControlBackground)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctControlBorder)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblControlBorder)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctFrameText)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblFrameText)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctText)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblText)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctGridRowBackground2)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblGridRowBackground2)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctGridRowBackground)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblGridRowBackground)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctSplitter)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblSplitter)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctHighlight)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblHighlight)
        Me.fraMaintainColourScheme.Controls.Add(Me.pctFormBackground)
        Me.fraMaintainColourScheme.Controls.Add(Me.txtName)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblName)
        Me.fraMaintainColourScheme.Controls.Add(Me.lblFormBackground)
        Me.fraMaintainColourScheme.Location = New System.Drawing.Point(23, 12)
        Me.fraMaintainColourScheme.Name = "fraMaintainColourScheme"
        Me.fraMaintainColourScheme.Size = New System.Drawing.Size(645, 679)
        Me.fraMaintainColourScheme.TabIndex = 6
        Me.fraMaintainColourScheme.TabStop = False
        '
        'fraMenuColours
        '
        Me.fraMenuColours._BorderColor = System.Drawing.Color.Black
        Me.fraMenuColours.Controls.Add(Me.pctToolbarItemCheckedBackgroundDark)
        Me.fraMenuColours.Controls.Add(Me.pctToolbarItemCheckedBorderDark)
        Me.fraMenuColours.Controls.Add(Me.pctToolbarItemCheckedBorderLight)
        Me.fraMenuColours.Controls.Add(Me.lblToolbarItemCheckedBorder)
        Me.fraMenuColours.Controls.Add(Me.pctToolbarItemCheckedBackgroundMedium)
        Me.fraMenuColours.Controls.Add(Me.pctToolbarItemCheckedBackgroundLight)
        Me.fraMenuColours.Controls.Add(Me.lblToolbarItemCheckedBackground)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuItemSelectedBackgroundDark)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuItemSelectedBorderDark)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuItemSelectedBorderLight)
        Me.fraMenuColours.Controls.Add(Me.lblContextMenuItemSelectedBorder)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuItemSelectedBackgroundMedium)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuItemSelectedBackgroundLight)
        Me.fraMenuColours.Controls.Add(Me.lblContextMenuItemSelectedBackground)
        Me.fraMenuColours.Controls.Add(Me.pctMenuItemSelectedBackground)
        Me.fraMenuColours.Controls.Add(Me.lblMenuItemSelectedBackground)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuCheckBorder)
        Me.fraMenuColours.Controls.Add(Me.lblContextMenuCheckBorder)
        Me.fraMenuColours.Controls.Add(Me.pctContextMenuCheckTick)
        Me.fraMenuColours.Controls.Add(Me.lblContextMenuCheckTick)
        Me.fraMenuColours.Controls.Add(Me.pctToolstripArrowDark)
        Me.fraMenuColours.Controls.Add(Me.pctToolstripArrowLight)
        Me.fraMenuColours.Controls.Add(Me.lblToolstripArrow)
        Me.fraMenuColours.Controls.Add(Me.pctToolstripTextDisabled)
        Me.fraMenuColours.Controls.Add(Me.pctToolstripTextEnabled)
        Me.fraMenuColours.Controls.Add(Me.lblToolstripText)
        Me.fraMenuColours.Controls.Add(Me.pctSeperatorDark)
        Me.fraMenuColours.Controls.Add(Me.pctSeperatorLight)
        Me.fraMenuColours.Controls.Add(Me.lblSeperator)
        Me.fraMenuColours.Controls.Add(Me.pctMenuItemSelectedBorder)
        Me.fraMenuColours.Controls.Add(Me.lblMenuItemSelectedBorder)
        Me.fraMenuColours.Controls.Add(Me.pctMenuBorder)
        Me.fraMenuColours.Controls.Add(Me.lblMenuBorder)
        Me.fraMenuColours.Controls.Add(Me.pctMenuImageMargin)
        Me.fraMenuColours.Controls.Add(Me.lblMenuImageMargin)
        Me.fraMenuColours.Controls.Add(Me.pctGripDark)
        Me.fraMenuColours.Controls.Add(Me.pctGripLight)
        Me.fraMenuColours.Controls.Add(Me.lblGrip)
        Me.fraMenuColours.Controls.Add(Me.pctMenuBackground)
        Me.fraMenuColours.Controls.Add(Me.lblMenuBackground)
        Me.fraMenuColours.Controls.Add(Me.pctCheckBoxBackground)
        Me.fraMenuColours.Controls.Add(Me.lblContextMenuCheckBackground)
        Me.fraMenuColours.Location = New System.Drawing.Point(22, 244)
        Me.fraMenuColours.Name = "fraMenuColours"
        Me.fraMenuColours.Size = New System.Drawing.Size(528, 429)
        Me.fraMenuColours.TabIndex = 25
        Me.fraMenuColours.TabStop = False
        Me.fraMenuColours.Text = "Menu and Toolbar Colours"
        '
        'pctToolbarItemCheckedBackgroundDark
        '
        Me.pctToolbarItemCheckedBackgroundDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolbarItemCheckedBackgroundDark.Location = New System.Drawing.Point(417, 302)
        Me.pctToolbarItemCheckedBackgroundDark.Name = "pctToolbarItemCheckedBackgroundDark"
        Me.pctToolbarItemCheckedBackgroundDark.Size = New System.Drawing.Size(31, 26)
        Me.pctToolbarItemCheckedBackgroundDark.TabIndex = 78
        Me.pctToolbarItemCheckedBackgroundDark.TabStop = False
        Me.pctToolbarItemCheckedBackgroundDark.Tag = "BorderSq"
        '
        'pctToolbarItemCheckedBorderDark
        '
        Me.pctToolbarItemCheckedBorderDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolbarItemCheckedBorderDark.Location = New System.Drawing.Point(380, 270)
        Me.pctToolbarItemCheckedBorderDark.Name = "pctToolbarItemCheckedBorderDark"
        Me.pctToolbarItemCheckedBorderDark.Size = New System.Drawing.Size(31, 26)
        Me.pctToolbarItemCheckedBorderDark.TabIndex = 77
        Me.pctToolbarItemCheckedBorderDark.TabStop = False
        Me.pctToolbarItemCheckedBorderDark.Tag = "BorderSq"
        '
        'pctToolbarItemCheckedBorderLight
        '
        Me.pctToolbarItemCheckedBorderLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolbarItemCheckedBorderLight.Location = New System.Drawing.Point(346, 270)
        Me.pctToolbarItemCheckedBorderLight.Name = "pctToolbarItemCheckedBorderLight"
        Me.pctToolbarItemCheckedBorderLight.Size = New System.Drawing.Size(31, 26)
        Me.pctToolbarItemCheckedBorderLight.TabIndex = 76
        Me.pctToolbarItemCheckedBorderLight.TabStop = False
        Me.pctToolbarItemCheckedBorderLight.Tag = "BorderSq"
        '
        'lblToolbarItemCheckedBorder
        '
        Me.lblToolbarItemCheckedBorder.Location = New System.Drawing.Point(239, 270)
        Me.lblToolbarItemCheckedBorder.Name = "lblToolbarItemCheckedBorder"
        Me.lblToolbarItemCheckedBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblToolbarItemCheckedBorder.TabIndex = 75
        Me.lblToolbarItemCheckedBorder.Text = "Item Checked Border"
        '
        'pctToolbarItemCheckedBackgroundMedium
        '
        Me.pctToolbarItemCheckedBackgroundMedium.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolbarItemCheckedBackgroundMedium.Location = New System.Drawing.Point(380, 302)
        Me.pctToolbarItemCheckedBackgroundMedium.Name = "pctToolbarItemCheckedBackgroundMedium"
        Me.pctToolbarItemCheckedBackgroundMedium.Size = New System.Drawing.Size(31, 26)
        Me.pctToolbarItemCheckedBackgroundMedium.TabIndex = 74
        Me.pctToolbarItemCheckedBackgroundMedium.TabStop = False
        Me.pctToolbarItemCheckedBackgroundMedium.Tag = "BorderSq"
        '
        'pctToolbarItemCheckedBackgroundLight
        '
        Me.pctToolbarItemCheckedBackgroundLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolbarItemCheckedBackgroundLight.Location = New System.Drawing.Point(346, 302)
        Me.pctToolbarItemCheckedBackgroundLight.Name = "pctToolbarItemCheckedBackgroundLight"
        Me.pctToolbarItemCheckedBackgroundLight.Size = New System.Drawing.Size(31, 26)
        Me.pctToolbarItemCheckedBackgroundLight.TabIndex = 73
        Me.pctToolbarItemCheckedBackgroundLight.TabStop = False
        Me.pctToolbarItemCheckedBackgroundLight.Tag = "BorderSq"
        '
        'lblToolbarItemCheckedBackground
        '
        Me.lblToolbarItemCheckedBackground.Location = New System.Drawing.Point(239, 302)
        Me.lblToolbarItemCheckedBackground.Name = "lblToolbarItemCheckedBackground"
        Me.lblToolbarItemCheckedBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblToolbarItemCheckedBackground.TabIndex = 72
        Me.lblToolbarItemCheckedBackground.Text = "Item Checked Background"
        '
        'pctContextMenuItemSelectedBackgroundDark
        '
        Me.pctContextMenuItemSelectedBackgroundDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuItemSelectedBackgroundDark.Location = New System.Drawing.Point(417, 232)
        Me.pctContextMenuItemSelectedBackgroundDark.Name = "pctContextMenuItemSelectedBackgroundDark"
        Me.pctContextMenuItemSelectedBackgroundDark.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuItemSelectedBackgroundDark.TabIndex = 71
        Me.pctContextMenuItemSelectedBackgroundDark.TabStop = False
        Me.pctContextMenuItemSelectedBackgroundDark.Tag = "BorderSq"
        '
        'pctContextMenuItemSelectedBorderDark
        '
        Me.pctContextMenuItemSelectedBorderDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuItemSelectedBorderDark.Location = New System.Drawing.Point(380, 200)
        Me.pctContextMenuItemSelectedBorderDark.Name = "pctContextMenuItemSelectedBorderDark"
        Me.pctContextMenuItemSelectedBorderDark.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuItemSelectedBorderDark.TabIndex = 70
        Me.pctContextMenuItemSelectedBorderDark.TabStop = False
        Me.pctContextMenuItemSelectedBorderDark.Tag = "BorderSq"
        '
        'pctContextMenuItemSelectedBorderLight
        '
        Me.pctContextMenuItemSelectedBorderLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuItemSelectedBorderLight.Location = New System.Drawing.Point(346, 200)
        Me.pctContextMenuItemSelectedBorderLight.Name = "pctContextMenuItemSelectedBorderLight"
        Me.pctContextMenuItemSelectedBorderLight.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuItemSelectedBorderLight.TabIndex = 69
        Me.pctContextMenuItemSelectedBorderLight.TabStop = False
        Me.pctContextMenuItemSelectedBorderLight.Tag = "BorderSq"
        '
        'lblContextMenuItemSelectedBorder
        '
        Me.lblContextMenuItemSelectedBorder.Location = New System.Drawing.Point(239, 200)
        Me.lblContextMenuItemSelectedBorder.Name = "lblContextMenuItemSelectedBorder"
        Me.lblContextMenuItemSelectedBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblContextMenuItemSelectedBorder.TabIndex = 68
        Me.lblContextMenuItemSelectedBorder.Text = "Selected Item Border"
        '
        'pctContextMenuItemSelectedBackgroundMedium
        '
        Me.pctContextMenuItemSelectedBackgroundMedium.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuItemSelectedBackgroundMedium.Location = New System.Drawing.Point(380, 232)
        Me.pctContextMenuItemSelectedBackgroundMedium.Name = "pctContextMenuItemSelectedBackgroundMedium"
        Me.pctContextMenuItemSelectedBackgroundMedium.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuItemSelectedBackgroundMedium.TabIndex = 67
        Me.pctContextMenuItemSelectedBackgroundMedium.TabStop = False
        Me.pctContextMenuItemSelectedBackgroundMedium.Tag = "BorderSq"
        '
        'pctContextMenuItemSelectedBackgroundLight
        '
        Me.pctContextMenuItemSelectedBackgroundLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuItemSelectedBackgroundLight.Location = New System.Drawing.Point(346, 232)
        Me.pctContextMenuItemSelectedBackgroundLight.Name = "pctContextMenuItemSelectedBackgroundLight"
        Me.pctContextMenuItemSelectedBackgroundLight.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuItemSelectedBackgroundLight.TabIndex = 66
        Me.pctContextMenuItemSelectedBackgroundLight.TabStop = False
        Me.pctContextMenuItemSelectedBackgroundLight.Tag = "BorderSq"
        '
        'lblContextMenuItemSelectedBackground
        '
        Me.lblContextMenuItemSelectedBackground.Location = New System.Drawing.Point(239, 232)
        Me.lblContextMenuItemSelectedBackground.Name = "lblContextMenuItemSelectedBackground"
        Me.lblContextMenuItemSelectedBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblContextMenuItemSelectedBackground.TabIndex = 65
        Me.lblContextMenuItemSelectedBackground.Text = "Selected Item Background"
        '
        'pctMenuItemSelectedBackground
        '
        Me.pctMenuItemSelectedBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctMenuItemSelectedBackground.Location = New System.Drawing.Point(124, 184)
        Me.pctMenuItemSelectedBackground.Name = "pctMenuItemSelectedBackground"
        Me.pctMenuItemSelectedBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctMenuItemSelectedBackground.TabIndex = 64
        Me.pctMenuItemSelectedBackground.TabStop = False
        Me.pctMenuItemSelectedBackground.Tag = "BorderSq"
        '
        'lblMenuItemSelectedBackground
        '
        Me.lblMenuItemSelectedBackground.Location = New System.Drawing.Point(17, 184)
        Me.lblMenuItemSelectedBackground.Name = "lblMenuItemSelectedBackground"
        Me.lblMenuItemSelectedBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblMenuItemSelectedBackground.TabIndex = 63
        Me.lblMenuItemSelectedBackground.Text = "Selected Menu Background"
        '
        'pctContextMenuCheckBorder
        '
        Me.pctContextMenuCheckBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuCheckBorder.Location = New System.Drawing.Point(124, 252)
        Me.pctContextMenuCheckBorder.Name = "pctContextMenuCheckBorder"
        Me.pctContextMenuCheckBorder.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuCheckBorder.TabIndex = 62
        Me.pctContextMenuCheckBorder.TabStop = False
        Me.pctContextMenuCheckBorder.Tag = "BorderSq"
        '
        'lblContextMenuCheckBorder
        '
        Me.lblContextMenuCheckBorder.Location = New System.Drawing.Point(17, 252)
        Me.lblContextMenuCheckBorder.Name = "lblContextMenuCheckBorder"
        Me.lblContextMenuCheckBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblContextMenuCheckBorder.TabIndex = 61
        Me.lblContextMenuCheckBorder.Text = "Menu Item Checked Border"
        '
        'pctContextMenuCheckTick
        '
        Me.pctContextMenuCheckTick.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctContextMenuCheckTick.Location = New System.Drawing.Point(124, 286)
        Me.pctContextMenuCheckTick.Name = "pctContextMenuCheckTick"
        Me.pctContextMenuCheckTick.Size = New System.Drawing.Size(31, 26)
        Me.pctContextMenuCheckTick.TabIndex = 60
        Me.pctContextMenuCheckTick.TabStop = False
        Me.pctContextMenuCheckTick.Tag = "BorderSq"
        '
        'lblContextMenuCheckTick
        '
        Me.lblContextMenuCheckTick.Location = New System.Drawing.Point(17, 286)
        Me.lblContextMenuCheckTick.Name = "lblContextMenuCheckTick"
        Me.lblContextMenuCheckTick.Size = New System.Drawing.Size(101, 19)
        Me.lblContextMenuCheckTick.TabIndex = 59
        Me.lblContextMenuCheckTick.Text = "Menu Item Checked Tick"
        '
        'pctToolstripArrowDark
        '
        Me.pctToolstripArrowDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolstripArrowDark.Location = New System.Drawing.Point(380, 131)
        Me.pctToolstripArrowDark.Name = "pctToolstripArrowDark"
        Me.pctToolstripArrowDark.Size = New System.Drawing.Size(31, 30)
        Me.pctToolstripArrowDark.TabIndex = 58
        Me.pctToolstripArrowDark.TabStop = False
        Me.pctToolstripArrowDark.Tag = "BorderSq"
        '
        'pctToolstripArrowLight
        '
        Me.pctToolstripArrowLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolstripArrowLight.Location = New System.Drawing.Point(346, 131)
        Me.pctToolstripArrowLight.Name = "pctToolstripArrowLight"
        Me.pctToolstripArrowLight.Size = New System.Drawing.Size(31, 30)
        Me.pctToolstripArrowLight.TabIndex = 57
        Me.pctToolstripArrowLight.TabStop = False
        Me.pctToolstripArrowLight.Tag = "BorderSq"
        '
        'lblToolstripArrow
        '
        Me.lblToolstripArrow.Location = New System.Drawing.Point(239, 131)
        Me.lblToolstripArrow.Name = "lblToolstripArrow"
        Me.lblToolstripArrow.Size = New System.Drawing.Size(101, 23)
        Me.lblToolstripArrow.TabIndex = 56
        Me.lblToolstripArrow.Text = "Menu Item Arrow"
        '
        'pctToolstripTextDisabled
        '
        Me.pctToolstripTextDisabled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolstripTextDisabled.Location = New System.Drawing.Point(380, 52)
        Me.pctToolstripTextDisabled.Name = "pctToolstripTextDisabled"
        Me.pctToolstripTextDisabled.Size = New System.Drawing.Size(31, 26)
        Me.pctToolstripTextDisabled.TabIndex = 55
        Me.pctToolstripTextDisabled.TabStop = False
        Me.pctToolstripTextDisabled.Tag = "BorderSq"
        '
        'pctToolstripTextEnabled
        '
        Me.pctToolstripTextEnabled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctToolstripTextEnabled.Location = New System.Drawing.Point(346, 52)
        Me.pctToolstripTextEnabled.Name = "pctToolstripTextEnabled"
        Me.pctToolstripTextEnabled.Size = New System.Drawing.Size(31, 26)
        Me.pctToolstripTextEnabled.TabIndex = 54
        Me.pctToolstripTextEnabled.TabStop = False
        Me.pctToolstripTextEnabled.Tag = "BorderSq"
        '
        'lblToolstripText
        '
        Me.lblToolstripText.Location = New System.Drawing.Point(239, 52)
        Me.lblToolstripText.Name = "lblToolstripText"
        Me.lblToolstripText.Size = New System.Drawing.Size(101, 19)
        Me.lblToolstripText.TabIndex = 53
        Me.lblToolstripText.Text = "Text"
        '
        'pctSeperatorDark
        '
        Me.pctSeperatorDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeperatorDark.Location = New System.Drawing.Point(380, 167)
        Me.pctSeperatorDark.Name = "pctSeperatorDark"
        Me.pctSeperatorDark.Size = New System.Drawing.Size(31, 26)
        Me.pctSeperatorDark.TabIndex = 41
        Me.pctSeperatorDark.TabStop = False
        Me.pctSeperatorDark.Tag = "BorderSq"
        '
        'pctSeperatorLight
        '
        Me.pctSeperatorLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSeperatorLight.Location = New System.Drawing.Point(346, 167)
        Me.pctSeperatorLight.Name = "pctSeperatorLight"
        Me.pctSeperatorLight.Size = New System.Drawing.Size(31, 26)
        Me.pctSeperatorLight.TabIndex = 40
        Me.pctSeperatorLight.TabStop = False
        Me.pctSeperatorLight.Tag = "BorderSq"
        '
        'lblSeperator
        '
        Me.lblSeperator.Location = New System.Drawing.Point(239, 167)
        Me.lblSeperator.Name = "lblSeperator"
        Me.lblSeperator.Size = New System.Drawing.Size(101, 19)
        Me.lblSeperator.TabIndex = 39
        Me.lblSeperator.Text = "Menu Seperator"
        '
        'pctMenuItemSelectedBorder
        '
        Me.pctMenuItemSelectedBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctMenuItemSelectedBorder.Location = New System.Drawing.Point(124, 147)
        Me.pctMenuItemSelectedBorder.Name = "pctMenuItemSelectedBorder"
        Me.pctMenuItemSelectedBorder.Size = New System.Drawing.Size(31, 26)
        Me.pctMenuItemSelectedBorder.TabIndex = 31
        Me.pctMenuItemSelectedBorder.TabStop = False
        Me.pctMenuItemSelectedBorder.Tag = "BorderSq"
        '
        'lblMenuItemSelectedBorder
        '
        Me.lblMenuItemSelectedBorder.Location = New System.Drawing.Point(17, 147)
        Me.lblMenuItemSelectedBorder.Name = "lblMenuItemSelectedBorder"
        Me.lblMenuItemSelectedBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblMenuItemSelectedBorder.TabIndex = 30
        Me.lblMenuItemSelectedBorder.Text = "Selected Menu Border"
        '
        'pctMenuBorder
        '
        Me.pctMenuBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctMenuBorder.Location = New System.Drawing.Point(124, 55)
        Me.pctMenuBorder.Name = "pctMenuBorder"
        Me.pctMenuBorder.Size = New System.Drawing.Size(31, 26)
        Me.pctMenuBorder.TabIndex = 29
        Me.pctMenuBorder.TabStop = False
        Me.pctMenuBorder.Tag = "BorderSq"
        '
        'lblMenuBorder
        '
        Me.lblMenuBorder.Location = New System.Drawing.Point(17, 55)
        Me.lblMenuBorder.Name = "lblMenuBorder"
        Me.lblMenuBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblMenuBorder.TabIndex = 28
        Me.lblMenuBorder.Text = "Menu Border"
        '
        'pctMenuImageMargin
        '
        Me.pctMenuImageMargin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctMenuImageMargin.Location = New System.Drawing.Point(124, 114)
        Me.pctMenuImageMargin.Name = "pctMenuImageMargin"
        Me.pctMenuImageMargin.Size = New System.Drawing.Size(31, 26)
        Me.pctMenuImageMargin.TabIndex = 27
        Me.pctMenuImageMargin.TabStop = False
        Me.pctMenuImageMargin.Tag = "BorderSq"
        '
        'lblMenuImageMargin
        '
        Me.lblMenuImageMargin.Location = New System.Drawing.Point(17, 114)
        Me.lblMenuImageMargin.Name = "lblMenuImageMargin"
        Me.lblMenuImageMargin.Size = New System.Drawing.Size(101, 19)
        Me.lblMenuImageMargin.TabIndex = 26
        Me.lblMenuImageMargin.Text = "Menu Margin Background"
        '
        'pctGripDark
        '
        Me.pctGripDark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctGripDark.Location = New System.Drawing.Point(380, 84)
        Me.pctGripDark.Name = "pctGripDark"
        Me.pctGripDark.Size = New System.Drawing.Size(31, 26)
        Me.pctGripDark.TabIndex = 25
        Me.pctGripDark.TabStop = False
        Me.pctGripDark.Tag = "BorderSq"
        '
        'pctGripLight
        '
        Me.pctGripLight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctGripLight.Location = New System.Drawing.Point(346, 84)
        Me.pctGripLight.Name = "pctGripLight"
        Me.pctGripLight.Size = New System.Drawing.Size(31, 26)
        Me.pctGripLight.TabIndex = 24
        Me.pctGripLight.TabStop = False
        Me.pctGripLight.Tag = "BorderSq"
        '
        'lblGrip
        '
        Me.lblGrip.Location = New System.Drawing.Point(239, 84)
        Me.lblGrip.Name = "lblGrip"
        Me.lblGrip.Size = New System.Drawing.Size(101, 19)
        Me.lblGrip.TabIndex = 23
        Me.lblGrip.Text = "Toolbar Grip"
        '
        'pctMenuBackground
        '
        Me.pctMenuBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctMenuBackground.Location = New System.Drawing.Point(124, 84)
        Me.pctMenuBackground.Name = "pctMenuBackground"
        Me.pctMenuBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctMenuBackground.TabIndex = 22
        Me.pctMenuBackground.TabStop = False
        Me.pctMenuBackground.Tag = "BorderSq"
        '
        'lblMenuBackground
        '
        Me.lblMenuBackground.Location = New System.Drawing.Point(17, 84)
        Me.lblMenuBackground.Name = "lblMenuBackground"
        Me.lblMenuBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblMenuBackground.TabIndex = 21
        Me.lblMenuBackground.Text = "Menu Background"
        '
        'pctCheckBoxBackground
        '
        Me.pctCheckBoxBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctCheckBoxBackground.Location = New System.Drawing.Point(124, 223)
        Me.pctCheckBoxBackground.Name = "pctCheckBoxBackground"
        Me.pctCheckBoxBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctCheckBoxBackground.TabIndex = 20
        Me.pctCheckBoxBackground.TabStop = False
        Me.pctCheckBoxBackground.Tag = "BorderSq"
        '
        'lblContextMenuCheckBackground
        '
        Me.lblContextMenuCheckBackground.Location = New System.Drawing.Point(17, 219)
        Me.lblContextMenuCheckBackground.Name = "lblContextMenuCheckBackground"
        Me.lblContextMenuCheckBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblContextMenuCheckBackground.TabIndex = 19
        Me.lblContextMenuCheckBackground.Text = "Menu Item Checked Background"
        '
        'pctControlBackground
        '
        Me.pctControlBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctControlBackground.Location = New System.Drawing.Point(288, 178)
        Me.pctControlBackground.Name = "pctControlBackground"
        Me.pctControlBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctControlBackground.TabIndex = 24
        Me.pctControlBackground.TabStop = False
        Me.pctControlBackground.Tag = "BorderSq"
        '
        'lblControlBackground
        '
        Me.lblControlBackground.Location = New System.Drawing.Point(181, 178)
        Me.lblControlBackground.Name = "lblControlBackground"
        Me.lblControlBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblControlBackground.TabIndex = 23
        Me.lblControlBackground.Text = "Control Background"
        '
        'pctControlBorder
        '
        Me.pctControlBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctControlBorder.Location = New System.Drawing.Point(288, 148)
        Me.pctControlBorder.Name = "pctControlBorder"
        Me.pctControlBorder.Size = New System.Drawing.Size(31, 26)
        Me.pctControlBorder.TabIndex = 22
        Me.pctControlBorder.TabStop = False
        Me.pctControlBorder.Tag = "BorderSq"
        '
        'lblControlBorder
        '
        Me.lblControlBorder.Location = New System.Drawing.Point(181, 148)
        Me.lblControlBorder.Name = "lblControlBorder"
        Me.lblControlBorder.Size = New System.Drawing.Size(101, 19)
        Me.lblControlBorder.TabIndex = 21
        Me.lblControlBorder.Text = "Control Border"
        '
        'pctFrameText
        '
        Me.pctFrameText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctFrameText.Location = New System.Drawing.Point(288, 112)
        Me.pctFrameText.Name = "pctFrameText"
        Me.pctFrameText.Size = New System.Drawing.Size(31, 26)
        Me.pctFrameText.TabIndex = 20
        Me.pctFrameText.TabStop = False
        Me.pctFrameText.Tag = "BorderSq"
        '
        'lblFrameText
        '
        Me.lblFrameText.Location = New System.Drawing.Point(181, 112)
        Me.lblFrameText.Name = "lblFrameText"
        Me.lblFrameText.Size = New System.Drawing.Size(101, 19)
        Me.lblFrameText.TabIndex = 19
        Me.lblFrameText.Text = "Frame Text"
        '
        'pctText
        '
        Me.pctText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctText.Location = New System.Drawing.Point(288, 74)
        Me.pctText.Name = "pctText"
        Me.pctText.Size = New System.Drawing.Size(31, 26)
        Me.pctText.TabIndex = 18
        Me.pctText.TabStop = False
        Me.pctText.Tag = "BorderSq"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(181, 74)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(101, 19)
        Me.lblText.TabIndex = 17
        Me.lblText.Text = "Text"
        '
        'pctGridRowBackground2
        '
        Me.pctGridRowBackground2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctGridRowBackground2.Location = New System.Drawing.Point(126, 212)
        Me.pctGridRowBackground2.Name = "pctGridRowBackground2"
        Me.pctGridRowBackground2.Size = New System.Drawing.Size(31, 26)
        Me.pctGridRowBackground2.TabIndex = 16
        Me.pctGridRowBackground2.TabStop = False
        Me.pctGridRowBackground2.Tag = "BorderSq"
        '
        'lblGridRowBackground2
        '
        Me.lblGridRowBackground2.Location = New System.Drawing.Point(19, 212)
        Me.lblGridRowBackground2.Name = "lblGridRowBackground2"
        Me.lblGridRowBackground2.Size = New System.Drawing.Size(101, 19)
        Me.lblGridRowBackground2.TabIndex = 15
        Me.lblGridRowBackground2.Text = "Grid Row Background 2"
        '
        'pctGridRowBackground
        '
        Me.pctGridRowBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctGridRowBackground.Location = New System.Drawing.Point(126, 179)
        Me.pctGridRowBackground.Name = "pctGridRowBackground"
        Me.pctGridRowBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctGridRowBackground.TabIndex = 14
        Me.pctGridRowBackground.TabStop = False
        Me.pctGridRowBackground.Tag = "BorderSq"
        '
        'lblGridRowBackground
        '
        Me.lblGridRowBackground.Location = New System.Drawing.Point(19, 179)
        Me.lblGridRowBackground.Name = "lblGridRowBackground"
        Me.lblGridRowBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblGridRowBackground.TabIndex = 13
        Me.lblGridRowBackground.Text = "Grid Row Background"
        '
        'pctSplitter
        '
        Me.pctSplitter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctSplitter.Location = New System.Drawing.Point(126, 144)
        Me.pctSplitter.Name = "pctSplitter"
        Me.pctSplitter.Size = New System.Drawing.Size(31, 26)
        Me.pctSplitter.TabIndex = 12
        Me.pctSplitter.TabStop = False
        Me.pctSplitter.Tag = "BorderSq"
        '
        'lblSplitter
        '
        Me.lblSplitter.Location = New System.Drawing.Point(19, 144)
        Me.lblSplitter.Name = "lblSplitter"
        Me.lblSplitter.Size = New System.Drawing.Size(101, 19)
        Me.lblSplitter.TabIndex = 11
        Me.lblSplitter.Text = "Splitter Bar"
        '
        'pctHighlight
        '
        Me.pctHighlight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctHighlight.Location = New System.Drawing.Point(126, 109)
        Me.pctHighlight.Name = "pctHighlight"
        Me.pctHighlight.Size = New System.Drawing.Size(31, 26)
        Me.pctHighlight.TabIndex = 10
        Me.pctHighlight.TabStop = False
        Me.pctHighlight.Tag = "BorderSq"
        '
        'lblHighlight
        '
        Me.lblHighlight.Location = New System.Drawing.Point(19, 109)
        Me.lblHighlight.Name = "lblHighlight"
        Me.lblHighlight.Size = New System.Drawing.Size(101, 19)
        Me.lblHighlight.TabIndex = 9
        Me.lblHighlight.Text = "Highlight"
        '
        'pctFormBackground
        '
        Me.pctFormBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctFormBackground.Location = New System.Drawing.Point(126, 74)
        Me.pctFormBackground.Name = "pctFormBackground"
        Me.pctFormBackground.Size = New System.Drawing.Size(31, 26)
        Me.pctFormBackground.TabIndex = 8
        Me.pctFormBackground.TabStop = False
        Me.pctFormBackground.Tag = "BorderSq"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(163, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(107, 20)
        Me.txtName.TabIndex = 4
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(19, 22)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(79, 13)
        Me.lblName.TabIndex = 5
        Me.lblName.Text = "Name"
        '
        'lblFormBackground
        '
        Me.lblFormBackground.Location = New System.Drawing.Point(19, 74)
        Me.lblFormBackground.Name = "lblFormBackground"
        Me.lblFormBackground.Size = New System.Drawing.Size(101, 19)
        Me.lblFormBackground.TabIndex = 7
        Me.lblFormBackground.Text = "Form Background"
        '
        'frmMaintainColourScheme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 781)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.fraMaintainColourScheme)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMaintainColourScheme"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintain Colour Scheme"
        Me.fraMaintainColourScheme.ResumeLayout(False)
        Me.fraMaintainColourScheme.PerformLayout()
        Me.fraMenuColours.ResumeLayout(False)
        CType(Me.pctToolbarItemCheckedBackgroundDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolbarItemCheckedBorderDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolbarItemCheckedBorderLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolbarItemCheckedBackgroundMedium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolbarItemCheckedBackgroundLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuItemSelectedBackgroundDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuItemSelectedBorderDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuItemSelectedBorderLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuItemSelectedBackgroundMedium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuItemSelectedBackgroundLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMenuItemSelectedBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuCheckBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctContextMenuCheckTick, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolstripArrowDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolstripArrowLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolstripTextDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctToolstripTextEnabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSeperatorDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSeperatorLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMenuItemSelectedBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMenuBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMenuImageMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctGripDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctGripLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctMenuBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctCheckBoxBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctControlBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctControlBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFrameText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctGridRowBackground2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctGridRowBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctFormBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents fraMaintainColourScheme As JBGroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cdgColourScheme As System.Windows.Forms.ColorDialog
    Friend WithEvents lblFormBackground As System.Windows.Forms.Label
    Friend WithEvents pctFormBackground As System.Windows.Forms.PictureBox
    Friend WithEvents pctControlBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblControlBackground As System.Windows.Forms.Label
    Friend WithEvents pctControlBorder As System.Windows.Forms.PictureBox
    Friend WithEvents lblControlBorder As System.Windows.Forms.Label
    Friend WithEvents pctFrameText As System.Windows.Forms.PictureBox
    Friend WithEvents lblFrameText As System.Windows.Forms.Label
    Friend WithEvents pctText As System.Windows.Forms.PictureBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents pctGridRowBackground2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblGridRowBackground2 As System.Windows.Forms.Label
    Friend WithEvents pctGridRowBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblGridRowBackground As System.Windows.Forms.Label
    Friend WithEvents pctSplitter As System.Windows.Forms.PictureBox
    Friend WithEvents lblSplitter As System.Windows.Forms.Label
    Friend WithEvents pctHighlight As System.Windows.Forms.PictureBox
    Friend WithEvents lblHighlight As System.Windows.Forms.Label
    Friend WithEvents fraMenuColours As JBGroupBox
    Friend WithEvents pctMenuBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblMenuBackground As System.Windows.Forms.Label
    Friend WithEvents pctCheckBoxBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblContextMenuCheckBackground As System.Windows.Forms.Label
    Friend WithEvents pctGripDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctGripLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblGrip As System.Windows.Forms.Label
    Friend WithEvents pctMenuImageMargin As System.Windows.Forms.PictureBox
    Friend WithEvents lblMenuImageMargin As System.Windows.Forms.Label
    Friend WithEvents pctMenuBorder As System.Windows.Forms.PictureBox
    Friend WithEvents lblMenuBorder As System.Windows.Forms.Label
    Friend WithEvents pctMenuItemSelectedBorder As System.Windows.Forms.PictureBox
    Friend WithEvents lblMenuItemSelectedBorder As System.Windows.Forms.Label
    Friend WithEvents pctSeperatorDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctSeperatorLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblSeperator As System.Windows.Forms.Label
    Friend WithEvents pctToolstripArrowDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolstripArrowLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblToolstripArrow As System.Windows.Forms.Label
    Friend WithEvents pctToolstripTextDisabled As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolstripTextEnabled As System.Windows.Forms.PictureBox
    Friend WithEvents lblToolstripText As System.Windows.Forms.Label
    Friend WithEvents pctContextMenuCheckBorder As System.Windows.Forms.PictureBox
    Friend WithEvents lblContextMenuCheckBorder As System.Windows.Forms.Label
    Friend WithEvents pctContextMenuCheckTick As System.Windows.Forms.PictureBox
    Friend WithEvents lblContextMenuCheckTick As System.Windows.Forms.Label
    Friend WithEvents pctMenuItemSelectedBackground As System.Windows.Forms.PictureBox
    Friend WithEvents lblMenuItemSelectedBackground As System.Windows.Forms.Label
    Friend WithEvents pctContextMenuItemSelectedBorderDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctContextMenuItemSelectedBorderLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblContextMenuItemSelectedBorder As System.Windows.Forms.Label
    Friend WithEvents pctContextMenuItemSelectedBackgroundMedium As System.Windows.Forms.PictureBox
    Friend WithEvents pctContextMenuItemSelectedBackgroundLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblContextMenuItemSelectedBackground As System.Windows.Forms.Label
    Friend WithEvents pctContextMenuItemSelectedBackgroundDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolbarItemCheckedBackgroundDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolbarItemCheckedBorderDark As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolbarItemCheckedBorderLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblToolbarItemCheckedBorder As System.Windows.Forms.Label
    Friend WithEvents pctToolbarItemCheckedBackgroundMedium As System.Windows.Forms.PictureBox
    Friend WithEvents pctToolbarItemCheckedBackgroundLight As System.Windows.Forms.PictureBox
    Friend WithEvents lblToolbarItemCheckedBackground As System.Windows.Forms.Label
    Friend WithEvents ttp As ToolTip
End Class
