<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportParameters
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPageSettings = New System.Windows.Forms.Button()
        Me.fraPageSettings = New JBGroupBox()
        Me.optAllPages = New System.Windows.Forms.RadioButton()
        Me.chkHeader = New System.Windows.Forms.CheckBox()
        Me.optFirstPage = New System.Windows.Forms.RadioButton()
        Me.chkFooter = New System.Windows.Forms.CheckBox()
        Me.chkPageNumber = New System.Windows.Forms.CheckBox()
        Me.chkDateTime = New System.Windows.Forms.CheckBox()
        Me.chkReportTitle = New System.Windows.Forms.CheckBox()
        Me.fraReportParameters = New JBGroupBox()
        Me.fraReportFields = New JBGroupBox()
        Me.fraPageSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(122, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 32)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(27, 200)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(89, 32)
        Me.btnOpen.TabIndex = 5
        Me.btnOpen.Text = "&Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnPageSettings
        '
        Me.btnPageSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPageSettings.Location = New System.Drawing.Point(217, 200)
        Me.btnPageSettings.Name = "btnPageSettings"
        Me.btnPageSettings.Size = New System.Drawing.Size(89, 32)
        Me.btnPageSettings.TabIndex = 8
        Me.btnPageSettings.Text = "&More"
        Me.btnPageSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnPageSettings.UseVisualStyleBackColor = True
        '
        'fraPageSettings
        '
        Me.fraPageSettings._BorderColor = System.Drawing.Color.Black
        Me.fraPageSettings.Controls.Add(Me.optAllPages)
        Me.fraPageSettings.Controls.Add(Me.chkHeader)
        Me.fraPageSettings.Controls.Add(Me.optFirstPage)
        Me.fraPageSettings.Controls.Add(Me.chkFooter)
        Me.fraPageSettings.Controls.Add(Me.chkPageNumber)
        Me.fraPageSettings.Controls.Add(Me.chkDateTime)
        Me.fraPageSettings.Controls.Add(Me.chkReportTitle)
        Me.fraPageSettings.Location = New System.Drawing.Point(12, 248)
        Me.fraPageSettings.Name = "fraPageSettings"
        Me.fraPageSettings.Size = New System.Drawing.Size(306, 164)
        Me.fraPageSettings.TabIndex = 12
        Me.fraPageSettings.TabStop = False
        Me.fraPageSettings.Text = "Page Settings"
        '
        'optAllPages
        '
        Me.optAllPages.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optAllPages.Location = New System.Drawing.Point(203, 51)
        Me.optAllPages.Name = "optAllPages"
        Me.optAllPages.Size = New System.Drawing.Size(72, 17)
        Me.optAllPages.TabIndex = 9
        Me.optAllPages.TabStop = True
        Me.optAllPages.Text = "All Pages"
        Me.optAllPages.UseVisualStyleBackColor = True
        '
        'chkHeader
        '
        Me.chkHeader.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHeader.Location = New System.Drawing.Point(19, 45)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(85, 17)
        Me.chkHeader.TabIndex = 7
        Me.chkHeader.Text = "Page Header"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'optFirstPage
        '
        Me.optFirstPage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optFirstPage.Location = New System.Drawing.Point(202, 28)
        Me.optFirstPage.Name = "optFirstPage"
        Me.optFirstPage.Size = New System.Drawing.Size(104, 17)
        Me.optFirstPage.TabIndex = 8
        Me.optFirstPage.TabStop = True
        Me.optFirstPage.Text = "First Page"
        Me.optFirstPage.UseVisualStyleBackColor = True
        '
        'chkFooter
        '
        Me.chkFooter.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFooter.Location = New System.Drawing.Point(19, 111)
        Me.chkFooter.Name = "chkFooter"
        Me.chkFooter.Size = New System.Drawing.Size(89, 17)
        Me.chkFooter.TabIndex = 10
        Me.chkFooter.Text = "Page Footer"
        Me.chkFooter.UseVisualStyleBackColor = True
        '
        'chkPageNumber
        '
        Me.chkPageNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPageNumber.Location = New System.Drawing.Point(181, 133)
        Me.chkPageNumber.Name = "chkPageNumber"
        Me.chkPageNumber.Size = New System.Drawing.Size(84, 17)
        Me.chkPageNumber.TabIndex = 13
        Me.chkPageNumber.Text = "Page No"
        Me.chkPageNumber.UseVisualStyleBackColor = True
        '
        'chkDateTime
        '
        Me.chkDateTime.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateTime.Location = New System.Drawing.Point(193, 87)
        Me.chkDateTime.Name = "chkDateTime"
        Me.chkDateTime.Size = New System.Drawing.Size(84, 17)
        Me.chkDateTime.TabIndex = 11
        Me.chkDateTime.Text = "Date / Time"
        Me.chkDateTime.UseVisualStyleBackColor = True
        '
        'chkReportTitle
        '
        Me.chkReportTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReportTitle.Location = New System.Drawing.Point(193, 110)
        Me.chkReportTitle.Name = "chkReportTitle"
        Me.chkReportTitle.Size = New System.Drawing.Size(84, 17)
        Me.chkReportTitle.TabIndex = 12
        Me.chkReportTitle.Text = "Report Title"
        Me.chkReportTitle.UseVisualStyleBackColor = True
        '
        'fraReportParameters
        '
        Me.fraReportParameters._BorderColor = System.Drawing.Color.Black
        Me.fraReportParameters.Location = New System.Drawing.Point(12, 15)
        Me.fraReportParameters.Name = "fraReportParameters"
        Me.fraReportParameters.Size = New System.Drawing.Size(330, 85)
        Me.fraReportParameters.TabIndex = 11
        Me.fraReportParameters.TabStop = False
        Me.fraReportParameters.Text = "Report Parameter(s)"
        '
        'fraReportFields
        '
        Me.fraReportFields._BorderColor = System.Drawing.Color.Black
        Me.fraReportFields.Location = New System.Drawing.Point(12, 119)
        Me.fraReportFields.Name = "fraReportFields"
        Me.fraReportFields.Size = New System.Drawing.Size(321, 75)
        Me.fraReportFields.TabIndex = 10
        Me.fraReportFields.TabStop = False
        Me.fraReportFields.Text = "Report Field(s)"
        '
        'frmReportParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 416)
        Me.Controls.Add(Me.fraPageSettings)
        Me.Controls.Add(Me.fraReportParameters)
        Me.Controls.Add(Me.btnPageSettings)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.fraReportFields)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportParameters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReportParameters"
        Me.fraPageSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents optAllPages As System.Windows.Forms.RadioButton
    Friend WithEvents optFirstPage As System.Windows.Forms.RadioButton
    Friend WithEvents chkPageNumber As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkFooter As System.Windows.Forms.CheckBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip
    Friend WithEvents btnPageSettings As System.Windows.Forms.Button
    Friend WithEvents fraReportFields As JBGroupBox
    Friend WithEvents fraReportParameters As JBGroupBox
    Friend WithEvents fraPageSettings As JBGroupBox
End Class
