Option Explicit On

Imports ADODB
Imports QuataBex.modDataAccess
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "User defined constants"

#End Region

#Region "Control events"

    ''<summary>
    ''When a column is clicked, the wishlist data is sorted.
    ''</summary>
    ''<remarks></remarks>
    Private Sub dgvWishlist_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvWishlist.ColumnHeaderMouseClick

        Try

            If e.Button = MouseButtons.Left Then

                ' Only columns set to Programmatic sort mode are sorted here. Automatic and
                ' NotSortable columns are ignored.
                If sender.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                    ' The wishlist recordset is passed to the sort, and then the grid is rebuilt
                    ' from that same recordset.
                    modDataGrid.GenericColumnSorting(modDataAccess.rsWishlistDetails, CType(sender, System.Windows.Forms.DataGridView), sender.Name, sender.Columns(e.ColumnIndex))
                    modDataGrid.GenericPopulateDatagrid(dgvWishlist, dgvWishlist.Name, modDataAccess.rsWishlistDetails, -1, False, "")
                    dgvWishlist.ClearSelection()

                End If

            End If

            ' This also runs for right-clicks and unsortable columns, so a header click never
            ' leaves a row highlighted.
            sender.ClearSelection()

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''<summary>
    ''Shows the relevant context menu on a right click, otherwise selects or unselects the clicked row.
    ''</summary>
    ''<remarks></remarks>
    Private Sub dgvWishlist_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgvWishlist.MouseClick

        Dim ht As DataGridView.HitTestInfo
        Dim dgvTarget As DataGridView
        Dim ptPoint As Point

        Try

            dgvTarget = CType(sender, DataGridView)

            ht = dgvTarget.HitTest(e.X, e.Y)

            If e.Button = Windows.Forms.MouseButtons.Right Then

                'Show the relevant context menu
                Select Case ht.Type

                    Case Windows.Forms.DataGridViewHitTestType.ColumnHeader

                        ' Cursor.Position is in screen coordinates, which is what Show(x, y)
                        ' expects.
                        cmsDgvWishlistColumnHeader.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        ' Any right-click, and any click on a header, turns maintenance off. Only
                        ' a left click on a cell turns it back on. Clicks on other areas leave it
                        ' unchanged.
                        Me.blnAllowMaintain = False

                    Case Windows.Forms.DataGridViewHitTestType.Cell

                        Me.strSelectedContextMenuControl = sender.name
                        ' The menu is filled with the "Album" items before it is shown.
                        modPopulateControls.PopulateContextMenu(Me.Name, sender.name, "Album", "", cmsControlCell)

                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        ' Show does not wait for the menu to close, so the clicked row is
                        ' highlighted while the menu is open.
                        sender.Rows(ht.RowIndex).Selected = True
                        blnAllowMaintain = False

                End Select

            Else

                'Just a left mouse click, so select or unselect the current row

                Select Case ht.Type

                    Case Windows.Forms.DataGridViewHitTestType.ColumnHeader

                        Me.blnAllowMaintain = False

                    Case Windows.Forms.DataGridViewHitTestType.Cell

                        ' A left click on a cell clears its selection but allows maintenance.
                        sender.Rows(ht.RowIndex).Selected = False
                        Me.blnAllowMaintain = True

                End Select

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''<summary>
    ''Event to process the context menu actions for the dgvWishlist datagrid.
    ''</summary>
    ''<remarks></remarks>
    Private Sub cmsDgvWishlistColumnHeader_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsDgvWishlistColumnHeader.ItemClicked

        Dim item As Object

        Try
            item = e.ClickedItem

            'Allow the menu to be shown and contents populated for the target control type, otherwise, jump out!!
            Select Case item.GetType.Name

                ' Only real menu items go on to the generic handler. Separators and other strip
                ' items are ignored.
                Case "ToolStripMenuItem"

                Case Else
                    Exit Sub

            End Select

            Me.Cursor = Cursors.WaitCursor

            modDataGrid.GenericContextMenuClick(dgvWishlist, dgvWishlist.Name, True, sender, e)

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Sizes each of the PictureBoxes to be displayed in the containing panel.
    ''' </summary>
    ''' <param name="NumberOfPicturesWide"></param>
    ''' <param name="NumberOfPicturesHigh"></param>
    ''' <param name="pnlThumbnail">Passed panel containing the PictureBoxes and Labels</param>
    ''' <remarks></remarks>
    Private Sub SizeAndPositionPictureBoxes(ByVal NumberOfPicturesWide As Integer, ByVal NumberOfPicturesHigh As Integer, ByVal pnlThumbnail As Panel)

        Dim cntrl As Object
        Dim PictureBoxLoop As Short
        Dim PictureLoop As Short
        Dim intPictureTop As Integer
        Dim intPictureLeft As Integer
        Dim intPictureNumber As Integer
        Dim pctLast As PictureBox
        Dim pctCurrent As PictureBox
        Dim intPageSize As Integer
        Dim lblCaption As Label
        Dim lblReleaseYear As Label

        Try

            'Starting X,Y point for first picture
            intPictureTop = 0
            intPictureLeft = 0
            intPictureNumber = 0
            PictureBoxLoop = 0
            PictureLoop = 0

            pctLast = New PictureBox
            pctCurrent = New PictureBox
            lblCaption = New Label
            lblReleaseYear = New Label

            intPageSize = 0

            ' This count is kept for the paged view and is wide × high. For example, 6 × 7 gives
            ' 42.
            Me.IntNumberPicturesPerPage = NumberOfPicturesWide * NumberOfPicturesHigh

            'Loop through the collection of PictureBoxes and set the size for the selected size of picture view
            For Each cntrl In pnlThumbnail.Controls

                Select Case cntrl.GetType.Name

                    Case "PictureBox"

                        ' PictureBoxes with no Tag, or any Tag other than "Navigation", are
                        ' resized. Those tagged "Navigation" keep their size.
                        If cntrl.tag Is Nothing Then

                            Select Case True

                                ' Each size flag is tested on its own. If more than one is true,
                                ' the later test wins, so large beats medium and medium beats
                                ' small.
                                Case modMain.clsReferenceData.ViewSmallThumbnails

                                    cntrl.Width = 82S
                                    cntrl.Height = 82S

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewMediumThumbnails

                                    cntrl.width = 143.0
                                    cntrl.height = 143.0

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewLargeThumbnails

                                    cntrl.Width = 204S
                                    cntrl.Height = 204S

                            End Select

                        ElseIf cntrl.tag.ToString <> "Navigation" Then

                            Select Case True

                                Case modMain.clsReferenceData.ViewSmallThumbnails

                                    cntrl.Width = 82S
                                    cntrl.Height = 82S

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewMediumThumbnails

                                    cntrl.width = 143.0
                                    cntrl.height = 143.0

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewLargeThumbnails

                                    cntrl.Width = 204S
                                    cntrl.Height = 204S

                            End Select

                        End If

                    Case "Label"

                        ' Captions are matched by name prefix, so lblNumber page labels and other
                        ' labels are left alone.
                        If Mid(cntrl.name, 1, 10) = "lblCaption" Or Mid(cntrl.name, 1, 14) = "lblReleaseYear" Then

                            'Resize captions
                            Select Case True

                                Case modMain.clsReferenceData.ViewSmallThumbnails

                                    cntrl.Width = 82S

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewMediumThumbnails

                                    cntrl.Width = 143.0

                            End Select

                            Select Case True

                                Case modMain.clsReferenceData.ViewLargeThumbnails

                                    cntrl.Width = 204S

                            End Select

                            ' Two labels of 21 each make up the 42 in the row step used when
                            ' positioning.
                            cntrl.Height = 21S
                            cntrl.TextAlign = ContentAlignment.TopCenter

                        End If

                End Select

            Next

            'Set intPageSize to 42 if the cover images are to be displayed over successive pages.
            'Set intPageSize to 7 if the cover images are to be displayed in a seamless scrollable window.
            Select Case True

                ' In this view intPageSize starts as the top of the first row, not a count. A top
                ' of 42 keeps the first row below the page buttons, which sit at top 15 with
                ' height 15.
                Case modMain.clsReferenceData.ViewThumbnailsPaged

                    intPageSize = 42

            End Select

            Select Case True

                Case modMain.clsReferenceData.ViewThumbnailsScrollable

                    ' The scrollable view has no page buttons, so the first row starts 7 from the
                    ' top.
                    intPageSize = 7

            End Select

            intPictureNumber = 1

            For PictureBoxLoop = 0 To CType(NumberOfPicturesHigh - 1, Int16)

                ' Picture numbers run row by row from 1, so the panel must already hold pct1 to
                ' pctN, lblCaption1 to lblCaptionN and lblReleaseYear1 to lblReleaseYearN, where N
                ' is wide × high. A missing name gives Nothing, so the layout stops part way and
                ' goes to ErrorProcess. N must also fit in a Short.
                For PictureLoop = CType(NumberOfPicturesWide * PictureBoxLoop, Int16) To CType((NumberOfPicturesWide * PictureBoxLoop) + NumberOfPicturesWide - 1, Int16)

                    ' The first column of every row takes this branch, so pctLast is always set
                    ' before the other branch reads it. The empty PictureBox it starts as is never
                    ' used for layout.
                    If PictureLoop = (NumberOfPicturesWide * PictureBoxLoop) Then

                        'First PictureBox in current row (need to add it lower to account for the holy horrors of widows and orphans!!!).
                        'That was the most fun I've had with code for a very long time!!!!!!
                        pctCurrent = CType(pnlThumbnail.Controls("pct" & intPictureNumber), PictureBox)
                        pctCurrent.Left = 7
                        ' The row's top comes from the running value in intPageSize, and the next
                        ' row starts below this picture plus its two 21-high labels and a 7 gap.
                        ' For example, in the small paged view the first row sits at 42 and the
                        ' second at 42 + 82 + 42 + 7 = 173.
                        pctCurrent.Top = intPageSize

                        'Increment the top to allow for the size of the next PictureBox and its labels
                        intPageSize = pctCurrent.Top + pctCurrent.Height + 42 + 7

                    Else

                        pctCurrent = CType(pnlThumbnail.Controls("pct" & intPictureNumber), PictureBox)
                        ' Later pictures in a row sit 14 to the right of the previous one. For
                        ' example, small thumbnails get lefts of 7, 103 and 199.
                        pctCurrent.Left = pctLast.Left + pctLast.Width + 14
                        pctCurrent.Top = pctLast.Top

                    End If

                    'Ensure the PictureBox is sized properly
                    modPicture.MaintainPictureBoxSizeMode(pctCurrent)

                    'Set the associated label position
                    lblCaption = CType(pnlThumbnail.Controls("lblCaption" & intPictureNumber), Label)
                    ' Every size is set in the loop above before any positions are worked out,
                    ' because each left and top is derived from widths and heights.
                    lblCaption.Left = pctCurrent.Left
                    lblCaption.Top = pctCurrent.Top + pctCurrent.Height

                    lblReleaseYear = CType(pnlThumbnail.Controls("lblReleaseYear" & intPictureNumber), Label)
                    lblReleaseYear.Left = pctCurrent.Left
                    lblReleaseYear.Top = lblCaption.Top + lblCaption.Height

                    pctLast = pctCurrent

                    intPictureNumber = intPictureNumber + 1

                Next PictureLoop

            Next PictureBoxLoop

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Adds the required number of page navigation buttons
    ''' </summary>
    ''' <param name="pnlThumbnail">Panel within which the buttons should be ssized and placed.</param>
    ''' <remarks></remarks>
    Private Sub AddPageNavigationButtons(ByVal pnlThumbnail As Panel)

        Dim pct As PictureBox
        Dim pctPrevious As PictureBox
        Dim lblNumber As Label
        Dim lblNumberCurrent As Label

        Dim I As Short

        Try

            I = 0

            ' No more than 9 page buttons are shown, whatever the page count. Zero pages gives
            ' zero buttons.
            If intNumberOfPicturePages < 9 Then

                intNumberPageNavButtons = intNumberOfPicturePages

            Else

                intNumberPageNavButtons = 9

            End If

            ' intNoPageNavButtonsAvailable counts the lblNumberN labels already in the panel. Only
            ' the missing higher numbers are created, and each is named so it can be found by name
            ' later.
            If intNoPageNavButtonsAvailable < intNumberPageNavButtons Then

                'Increase the number of Buttons if required.
                'Create the number of buttons to the left hand of the previous picture
                For I = CType(intNoPageNavButtonsAvailable + 1, Int16) To CType(intNumberPageNavButtons, Int16)

                    lblNumber = New Label
                    FormatLabel(lblNumber)
                    lblNumber.Name = "lblNumber" & I
                    lblNumber.Width = 20
                    lblNumber.Height = 15
                    lblNumber.TextAlign = ContentAlignment.MiddleCenter
                    lblNumber.Top = 15

                    lblNumber.Text = CType(I, String)
                    lblNumber.Cursor = Cursors.Hand

                    AddHandler lblNumber.MouseEnter, AddressOf lblNumber_MouseEnter
                    AddHandler lblNumber.MouseLeave, AddressOf lblNumber_MouseLeave
                    AddHandler lblNumber.MouseClick, AddressOf lblNumber_MouseClick

                    pnlThumbnail.Controls.Add(lblNumber)

                    intNoPageNavButtonsAvailable = I

                Next

            Else

                'Decrease the number of Buttons if required.

                For I = CType(intNoPageNavButtonsAvailable, Int16) To CType(intNumberPageNavButtons + 1, Int16) Step -1

                    ' This step removes the highest-numbered labels first. For example, with 5
                    ' available and 3 needed, labels 5 and 4 go. When the counts are equal, the
                    ' loop does not run.
                    lblNumberCurrent = New Label
                    lblNumberCurrent = CType(pnlThumbnail.Controls("lblNumber" & I), Label)
                    pnlThumbnail.Controls.Remove(lblNumberCurrent)

                    intNoPageNavButtonsAvailable = intNoPageNavButtonsAvailable - 1

                Next

            End If

            ' The old arrows are removed before new ones with the same names are added, so a name
            ' lookup finds only one pctPrevious and one pctNext.
            For Each strOldName As String In New String() {"pctPrevious", "pctNext"}
                Dim ctlOld As Control = pnlThumbnail.Controls(strOldName)
                If ctlOld IsNot Nothing Then
                    ttpMain.SetToolTip(ctlOld, Nothing)
                    pnlThumbnail.Controls.Remove(ctlOld)
                    ctlOld.Dispose()
                End If
            Next

            pctPrevious = New PictureBox
            pct = New PictureBox

            FormatPictureBox(pctPrevious)
            pctPrevious.Name = "pctPrevious"
            pctPrevious.Width = 20
            pctPrevious.Height = 15
            pctPrevious.Top = 15
            pctPrevious.Image = imgIcon.Images.Item("ArrowLeft")
            pctPrevious.Cursor = Cursors.Hand

            AddHandler pctPrevious.Click, AddressOf pctPrevious_Click

            pnlThumbnail.Controls.Add(pctPrevious)

            FormatPictureBox(pct)
            pct.Name = "pctNext"
            pct.Width = 20
            pct.Height = 15
            pct.Top = 15
            pct.Image = imgIcon.Images.Item("ArrowRight")
            pct.Cursor = Cursors.Hand

            AddHandler pct.Click, AddressOf pctNext_Click

            pnlThumbnail.Controls.Add(pct)

            ttpMain.SetToolTip(pct, "Next page")
            ttpMain.SetToolTip(pctPrevious, "Previous page")

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Places the relevant page numbers in the label engraved with lblNumber1, lblNumber2 etc. Where there are the same or less lblNumber labels than pages, the label is made visible; additonal unused labels are made invisible.
    ''' </summary>
    ''' <param name="pnlThumbnail"></param>
    ''' <remarks></remarks>
    Private Sub DisplayPageNavigationButtons(ByVal pnlThumbnail As Panel)

        Dim I As Short
        Dim lblNumber As Label
        Dim lblNumberCurrent As Label
        Dim lblNumberDefault As Label

        Try

            I = 0

            For I = 1 To CType(intNoPageNavButtonsAvailable, Int16)

                lblNumber = New Label

                ' Page labels are only shown or hidden in the paged view. In the scrollable view
                ' this loop changes nothing.
                If modMain.clsReferenceData.ViewThumbnailsPaged Then

                    lblNumber = CType(pnlThumbnail.Controls("lblNumber" & I), Label)

                    If intNumberOfPicturePages >= I Then

                        'Label 1 to the number of pages is made visible
                        intNoPageNavButtonsAvailable = I
                        lblNumber.Visible = True
                        lblNumber.Text = CType(I, String)

                    Else

                        'Any other labels are made invisible
                        lblNumber.Visible = False

                    End If

                End If

            Next I

            'Position each label change the current page button back to the first button
            If modMain.clsReferenceData.ViewThumbnailsPaged Then

                PositionPageNumberLabels(pnlThumbnail)

            End If

            'Set navigation labels to default settings - i.e page 1.
            If IntPictureCurrentPageNumber <= intNumberOfPicturePages And blnInitialLoad = False Then

                ' After the first load, the current page is kept if it still exists. Otherwise,
                ' and during the initial load, the view goes back to page 1.
                lblNumberCurrent = New Label
                lblNumberCurrent = CType(pnlThumbnail.Controls("lblNumber" & IntPictureCurrentPageNumber), Label)
                ChangePage(lblNumberCurrent, pnlThumbnail)

            Else

                lblNumberDefault = New Label
                lblNumberDefault = CType(pnlThumbnail.Controls("lblNumber1"), Label)
                IntPictureCurrentPageNumber = 0 'This is so that pctNext_Click event steps to page 1
                ChangePage(lblNumberDefault, pnlThumbnail)

            End If

        Catch ex As Exception

            ErrorProcess(ex)

        End Try

    End Sub

End Class
