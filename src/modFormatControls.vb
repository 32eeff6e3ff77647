''' <summary>
''' Applies the program's look to a form and to every control nested inside it: fonts, colours,
''' borders, read-only behaviour and toolstrip renderers. FormatForm styles the form itself and
''' passes its control collection to FormatControls. FormatControls picks a formatter by each
''' control's runtime type name and then recurses into that control's children, so containers at any
''' depth are reached. Colours change only when clsReferenceData.UseColourScheme is true, while
''' fonts, borders and editing modes are set either way. Each formatter reports its own exceptions
''' through ErrorProcess, so a failure on one control does not stop the walk.
''' </summary>
Module modFormatControls

    Public Sub FormatForm(frm As Form)
        Try
            If clsReferenceData.UseColourScheme = True Then
                frm.BackColor = clrFormBackground
                frm.ForeColor = clrText
            End If
            ' The font is set whether or not the colour scheme is on, so text size stays the same
            ' in both modes.
            frm.Font = fntNormalSize
            frm.StartPosition = FormStartPosition.CenterParent

            ' Starts the recursive walk over every child control of the form.
            FormatControls(frm.Controls)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatControls(ByVal ctls As Control.ControlCollection)
        Try
            For Each ctl As Control In ctls
                ' Matching uses the exact runtime type name without namespace, so a class derived
                ' from Button or Label does not reach its base type's case and falls to Case Else.
                ' Empty cases mark known types that are left unstyled on purpose.
                Select Case ctl.GetType.Name
                    Case "AxWindowsMediaPlayer"
                    Case "Button" : FormatButton(DirectCast(ctl, Button))
                    Case "CheckBox" : FormatCheckBox(DirectCast(ctl, CheckBox))
                    Case "ComboBox" : FormatComboBox(DirectCast(ctl, ComboBox))
                    Case "DataGridView"
                    Case "DateTimePicker" : FormatDateTimePicker(DirectCast(ctl, DateTimePicker))
                    Case "JBGroupBox" : FormatFrame(DirectCast(ctl, JBGroupBox))
                    Case "HScrollBar"
                    Case "Label" : FormatLabel(DirectCast(ctl, Label))
                    Case "MenuStrip" : FormatMenuStrip(DirectCast(ctl, MenuStrip))
                    Case "Panel" : FormatPanel(DirectCast(ctl, Panel))
                    Case "PictureBox" : FormatPictureBox(DirectCast(ctl, PictureBox))
                    Case "ProgressBar"
                    Case "RadioButton" : FormatRadioButton(DirectCast(ctl, RadioButton))
                    Case "RichTextBox" : FormatRichTextBox(DirectCast(ctl, RichTextBox))
                    Case "SplitContainer" : FormatSplitContainer(DirectCast(ctl, SplitContainer))
                    Case "SplitterPanel" : FormatSplitterPanel(DirectCast(ctl, SplitterPanel))
                    Case "StatusStrip" : FormatStatusStrip(DirectCast(ctl, StatusStrip))
                    Case "TabControl" : FormatTabControl(DirectCast(ctl, TabControl))
                    Case "TabPage" : FormatTabPage(DirectCast(ctl, TabPage))
                    Case "TextBox" : FormatTextbox(DirectCast(ctl, TextBox))
                    Case "TreeView" : FormatTreeview(DirectCast(ctl, TreeView))
                    Case "ToolStrip" : FormatToolstrip(DirectCast(ctl, ToolStrip))
                    Case "ToolStripContainer"
                    Case "ToolStripContentPanel" : FormatToolstripContentPanel(DirectCast(ctl, ToolStripContentPanel))
                    Case "ToolStripPanel" : FormatToolstripPanel(DirectCast(ctl, ToolStripPanel))
                    Case "ToolStripTextBoxControl"
                    Case "VScrollBar"
                    Case "CrystalReportViewer"
                    Case "DocumentControl"
                    Case "PageControl"
                    Case "PageView"
                    Case "ReportGroupTree"
                    Case "Splitter"
                    Case "StatusBar"
                    Case "TotallerTreeView"
                    Case "InteractiveParameterPanel"
                    Case "ToolBar"
                    Case "ProgressButton"
                    Case Else
                        ' Each instance of an unlisted type triggers a message box, so a form with
                        ' three such controls shows three prompts.
                        Debug.Print(ctl.GetType.Name)
                        DisplayMessagebox("New Control", "New Control Type Found: " & ctl.GetType.Name, MsgBoxStyle.OkOnly)
                End Select

                ' Recursion runs for every control, including the skipped types, so SplitContainer
                ' reaches its SplitterPanels, TabControl reaches its TabPages, and a
                ' ToolStripContainer's panels are still formatted.
                FormatControls(ctl.Controls)

            Next

        Catch ex As Exception
            ' An exception raised here ends the loop for the remaining siblings in this collection
            ' only, because each nested call has its own handler.
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets text colour, font and centred text. When Tag holds a non-empty value, that value is
    ''' used as a key into frmMain.imgIcon to set the button image. Len of Nothing is 0, so a button
    ''' with no tag keeps its image.
    ''' </summary>
    Public Sub FormatButton(btn As Button)
        Try
            If clsReferenceData.UseColourScheme = True Then btn.ForeColor = clrText
            btn.Font = fntNormalSize
            btn.TextAlign = ContentAlignment.MiddleCenter

            'Add icon from image list
            If Len(btn.Tag) > 0 Then btn.Image = frmMain.imgIcon.Images.Item(btn.Tag)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatCheckBox(chk As CheckBox)
        Try
            If clsReferenceData.UseColourScheme = True Then
                chk.BackColor = clrFormBackground
                chk.ForeColor = clrText
            End If
            chk.Font = fntNormalSize
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatComboBox(cmb As ComboBox)
        Try
            If clsReferenceData.UseColourScheme = True Then
                ' With OwnerDrawFixed the combo box no longer draws item text itself and relies on
                ' DrawItem handling to show the scheme colours.
                cmb.DrawMode = DrawMode.OwnerDrawFixed
                cmb.BackColor = clrControlBack
                cmb.ForeColor = clrText
            End If
            cmb.Font = fntNormalSize
            ' DropDownList allows only selection from the list, with no typed text.
            cmb.DropDownStyle = ComboBoxStyle.DropDownList
            ' For bound objects, each item shows its Text property.
            cmb.DisplayMember = "Text"
            ' Shows at most 8 rows before the list scrolls.
            cmb.MaxDropDownItems = 8

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' FormatControls does not call this, because a ContextMenuStrip is not in a Controls
    ''' collection, so callers apply it directly.
    ''' </summary>
    Public Sub FormatContextMenuStrip(cms As ContextMenuStrip)
        Try
            If clsReferenceData.UseColourScheme Then
                cms.Renderer = New JBToolstripRenderer.JBToolstripRenderer
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatDateTimePicker(dtp As DateTimePicker)
        Try
            If clsReferenceData.UseColourScheme = True Then
                dtp.ForeColor = clrFrameText
                dtp.BackColor = clrFormBackground
            End If
            dtp.Font = fntNormalSize
            dtp.CalendarFont = fntNormalSize

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatFrame(fra As JBGroupBox)
        Try
            If clsReferenceData.UseColourScheme = True Then
                fra.ForeColor = clrFrameText
                fra.BackColor = clrFormBackground
            End If
            fra.Font = fntNormalSize
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatLabel(lbl As Label)
        Try
            If clsReferenceData.UseColourScheme = True Then
                lbl.BackColor = clrFormBackground
                lbl.ForeColor = clrText
            End If
            lbl.Font = fntNormalSize
            lbl.BorderStyle = BorderStyle.None
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatMenuStrip(mnu As MenuStrip)
        Try
            If clsReferenceData.UseColourScheme = True Then
                mnu.RenderMode = ToolStripRenderMode.ManagerRenderMode
                mnu.Renderer = New JBToolstripRenderer.JBToolstripRenderer
                ' Passes the renderer just assigned, so the strip and all of its drop-down levels
                ' share one renderer instance.
                SetDropDownRenderer(mnu.Items, mnu.Renderer)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' .NET draws a menu's drop-downs with the strip's renderer of the moment; Mono copies it into a
    ''' drop-down only when the drop-down is made (here in InitializeComponent, before the scheme).
    ''' </summary>
    Private Sub SetDropDownRenderer(items As ToolStripItemCollection, renderer As ToolStripRenderer)
        ' Only items that actually have sub-items are visited. The recursion follows nested
        ' submenus to any depth.
        For Each itm In items.OfType(Of ToolStripDropDownItem)().Where(Function(i) i.HasDropDownItems)
            itm.DropDown.Renderer = renderer
            SetDropDownRenderer(itm.DropDownItems, renderer)
        Next
    End Sub

    Private Sub FormatPanel(pnl As Panel)
        Try
            If clsReferenceData.UseColourScheme = True Then
                pnl.ForeColor = clrText
                pnl.BackColor = clrFormBackground
            End If
            pnl.Font = fntNormalSize
            ' Only the exact tag "NoBorder" removes the border. A panel with no tag, or with any
            ' other tag, gets Fixed3D.
            If pnl.Tag = "NoBorder" Then
                pnl.BorderStyle = BorderStyle.None
            Else
                pnl.BorderStyle = BorderStyle.Fixed3D
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatPictureBox(pct As PictureBox)
        Try
            pct.BorderStyle = BorderStyle.None
            ' The TypeOf test means the string comparison runs only on string tags. The
            ' "clrControlBack" tag sets the control background even when the scheme is off.
            If TypeOf pct.Tag Is String AndAlso pct.Tag = "clrControlBack" Then
                pct.BackColor = clrControlBack
            Else
                If clsReferenceData.UseColourScheme = True Then pct.BackColor = clrFormBackground
            End If
            ' pct_Paint is attached on every call, so the number of handlers equals the number of
            ' times the box has been formatted.
            AddHandler pct.Paint, AddressOf modDrawControls.pct_Paint

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatRadioButton(opt As RadioButton)
        Try
            If clsReferenceData.UseColourScheme Then
                opt.BackColor = clrFormBackground
                opt.ForeColor = clrText
            End If
            opt.Font = fntNormalSize

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatRichTextBox(rtb As RichTextBox)
        Try
            If clsReferenceData.UseColourScheme = True Then rtb.ForeColor = clrText
            rtb.Font = fntNormalSize
            rtb.WordWrap = True

            ' The tag "ReadOnly" gives a borderless, non-editable box on the form background with
            ' shortcuts off, so it reads like a label. Any other tag gives an editable, bordered
            ' box with drag-and-drop enabled.
            If rtb.Tag = "ReadOnly" Then
                If clsReferenceData.UseColourScheme = True Then rtb.BackColor = clrFormBackground
                rtb.ReadOnly = True
                rtb.ShortcutsEnabled = False
                rtb.BorderStyle = BorderStyle.None
            Else
                If clsReferenceData.UseColourScheme = True Then rtb.BackColor = clrControlBack
                rtb.ReadOnly = False
                rtb.ShortcutsEnabled = True
                rtb.EnableAutoDragDrop = True
                rtb.BorderStyle = BorderStyle.FixedSingle
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatSplitContainer(spt As SplitContainer)
        Try
            ' The container's own back colour shows in the splitter bar between the two panels,
            ' which FormatSplitterPanel paints with the form background.
            If clsReferenceData.UseColourScheme Then spt.BackColor = clrSplitter
            spt.Font = fntNormalSize
            spt.BorderStyle = BorderStyle.None

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatSplitterPanel(pnl As SplitterPanel)
        Try
            If clsReferenceData.UseColourScheme Then pnl.BackColor = clrFormBackground
            pnl.BorderStyle = BorderStyle.None
            pnl.Font = fntNormalSize

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatStatusStrip(sbr As StatusStrip)
        Try
            If clsReferenceData.UseColourScheme = True Then
                sbr.RenderMode = ToolStripRenderMode.ManagerRenderMode
                ' Unlike menu and tool strips, no pass over drop-downs is made here.
                sbr.Renderer = New JBToolstripRenderer.JBToolstripRenderer
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatTabControl(tab As TabControl)
        Try
            ' Only the font is set here. The tab pages are coloured by FormatTabPage when the walk
            ' recurses into this control.
            tab.Font = fntNormalSize
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatTabPage(tpg As TabPage)
        Try
            If clsReferenceData.UseColourScheme = True Then
                tpg.BackColor = clrFormBackground
                tpg.ForeColor = clrText
            End If
            tpg.Font = fntNormalSize
            tpg.BorderStyle = BorderStyle.None
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub FormatTextbox(txt As TextBox)
        Try
            txt.Font = fntNormalSize
            If clsReferenceData.UseColourScheme = True Then txt.ForeColor = clrText

            ' The mode comes from AccessibleDescription, not Tag. "ReadOnly" gives a borderless
            ' box on the form background with no shortcuts. "ReadOnlyControlBackground" gives a
            ' locked box that still looks like an input and still allows copying. Anything else
            ' gives an editable box.
            If txt.AccessibleDescription = "ReadOnly" Then
                If clsReferenceData.UseColourScheme = True Then txt.BackColor = clrFormBackground
                txt.BorderStyle = BorderStyle.None
                txt.ReadOnly = True
                txt.ShortcutsEnabled = False

            ElseIf txt.AccessibleDescription = "ReadOnlyControlBackground" Then
                If clsReferenceData.UseColourScheme = True Then txt.BackColor = clrControlBack
                txt.BorderStyle = BorderStyle.Fixed3D
                txt.ReadOnly = True
                txt.ShortcutsEnabled = True

            Else
                If clsReferenceData.UseColourScheme = True Then txt.BackColor = clrControlBack
                txt.BorderStyle = BorderStyle.Fixed3D
                txt.ReadOnly = False
                txt.ShortcutsEnabled = True
            End If

            ' Each call replaces any context menu set earlier with a new empty strip. An empty
            ' strip opens no menu, so the text box's default edit menu does not appear either.
            Dim cms As New ContextMenuStrip
            txt.ContextMenuStrip = cms

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatTreeview(tvw As TreeView)
        Try
            If clsReferenceData.UseColourScheme = True Then
                ' OwnerDrawText leaves node text to DrawNode handling so that it can use the
                ' scheme colours.
                tvw.DrawMode = TreeViewDrawMode.OwnerDrawText
                tvw.ForeColor = clrText
                tvw.BackColor = clrControlBack
            End If
            tvw.Font = fntNormalSize
            ' Keeps the selected node highlighted after focus leaves the tree.
            tvw.HideSelection = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatToolstrip(cms As ToolStrip)
        Try
            If clsReferenceData.UseColourScheme Then
                cms.RenderMode = ToolStripRenderMode.ManagerRenderMode
                cms.Renderer = New JBToolstripRenderer.JBToolstripRenderer
                ' Drop-down menus on tool strip buttons get the same renderer as the strip itself,
                ' as for MenuStrip.
                SetDropDownRenderer(cms.Items, cms.Renderer)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatToolstripContentPanel(pnl As ToolStripContentPanel)
        Try
            If clsReferenceData.UseColourScheme Then
                pnl.RenderMode = ToolStripRenderMode.ManagerRenderMode
                ' Content and toolstrip panels have no drop-downs, so only the panel's own
                ' renderer is replaced.
                pnl.Renderer = New JBToolstripRenderer.JBToolstripRenderer
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub FormatToolstripPanel(pnl As ToolStripPanel)
        Try
            If clsReferenceData.UseColourScheme Then
                pnl.RenderMode = ToolStripRenderMode.ManagerRenderMode
                pnl.Renderer = New JBToolstripRenderer.JBToolstripRenderer
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Module
