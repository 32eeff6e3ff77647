' Handles the artist panel's events on the main form: discography grid clicks and context menus,
' the artist splitter, the thumbnail panel's resize, links in the artist notes and website boxes,
' and the cells of the albums-with-same-song grid. Shared form-level flags tie these handlers
' together. blnsptArtistMoving and blnPnlArtistThumbanilResized carry state between the splitter's
' mouse-down and moved events. blnAllowMaintain records whether the last discography click was a
' left-click on a cell. The same-song grid fills each cell on demand from the rsAlbumsWithSameSong
' recordset.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web.UI
Imports Shell32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Form Events"

    ''' <summary>
    ''' The hit-test type is compared as a number: 2 is a column header and 1 is a cell.
    ''' Right-clicks open a context menu at the screen cursor position. Left-clicks only set
    ''' blnAllowMaintain, which is true only after a left-click on a cell.
    ''' </summary>
    Private Sub dgvDiscography_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim HTI As DataGridView.HitTestInfo
        Dim dgv As DataGridView
        Dim pos As DataGridViewHitTestType
        Dim loc As Point
        Try
            dgv = sender
            HTI = dgv.HitTest(e.X, e.Y)
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case HTI.Type
                    Case 2
                        cmsdgvDiscographyStudioColumnHeader.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        blnAllowMaintain = False
                    Case 1
                        ' These two names record which grid and menu were used before the shared
                        ' cell menu is built and shown.
                        strSelectedContextMenuControl = "dgvDiscographyGrouping"
                        strSelectedDiscographyGird = sender.Name
                        PopulateContextMenu(Me.Name, "dgvDiscographyGrouping", "Discography", "", cmsControlCell)
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                        ' The row under the cursor is selected so the menu applies to a visible
                        ' row. A left-click on a cell clears that selection instead.
                        sender.Rows(HTI.RowIndex).Selected = True
                        blnAllowMaintain = False
                End Select
            Else
                Select Case HTI.Type
                    Case 2
                        blnAllowMaintain = False
                    Case 1
                        sender.Rows(HTI.RowIndex).Selected = False
                        blnAllowMaintain = True
                End Select
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only ToolStripMenuItem clicks are acted on; any other kind of strip item is ignored.
    ''' </summary>
    Private Sub cmsdgvDiscographyStudioColumnHeader_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsdgvDiscographyStudioColumnHeader.ItemClicked
        Dim intLoopInteger As Integer
        Dim objDGV As Object
        Dim lblGroupLabel As Label
        Dim dgvGrid As DataGridView
        Try
            objDGV = e.ClickedItem
            If objDGV.GetType().Name = "ToolStripMenuItem" Then
                Me.Cursor = Cursors.WaitCursor
                intLoopInteger = 0
                ' The grids are found by name with suffixes 1 to intNumberOfDiscographyGrids, and
                ' the same header choice is applied to each one. The panel is laid out only once,
                ' after every grid has been updated.
                For intLoopInteger = 1 To intNumberOfDiscographyGrids
                    lblGroupLabel = pnlDiscography.Controls("lblDiscographyGroup_" & intLoopInteger)
                    dgvGrid = pnlDiscography.Controls("dgvDiscographyGroup_" & intLoopInteger)
                    GenericContextMenuClick(dgvGrid, "dgvDiscographyGrouping", True, sender, e)
                Next
                SizeAndPositionDiscographyPanel()
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' The cursor is restored here as well, so a failure part-way through the loop does not
            ' leave the wait cursor showing.
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub txtArtistName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtistName.TextChanged
        Try
            SetFontSize(txtArtistName, lblTemp)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The new distance is saved only when a mouse-down started the move. This stops
    ''' sptArtist_Resize, which sets SplitterDistance in code, from overwriting the saved value.
    ''' </summary>
    Private Sub sptArtist_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles sptArtist.SplitterMoved
        Try
            If blnsptArtistMoving Then
                ' Each display mode keeps its own saved distance: one for the treeview discography
                ' and one for the other view.
                If blnDiscographyTreeview Then
                    intSptArtistDiscographyPosition = sptArtist.SplitterDistance
                Else
                    intSptArtistPosition = sptArtist.SplitterDistance
                End If
                If blnInitialLoad = False Then
                    SizeAndPositionControls()
                End If
            End If
            ' Both flags are cleared after every move, whether or not it was a drag.
            blnPnlArtistThumbanilResized = False
            blnsptArtistMoving = False
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub sptArtist_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sptArtist.MouseDown
        Try
            blnsptArtistMoving = True
            blnPnlArtistThumbanilResized = False
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved distance for the current mode, so resizing keeps the splitter where the
    ''' user last put it.
    ''' </summary>
    Private Sub sptArtist_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles sptArtist.Resize
        Try
            If blnDiscographyTreeview Then
                sptArtist.SplitterDistance = intSptArtistDiscographyPosition
            Else
                sptArtist.SplitterDistance = intSptArtistPosition
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub pnlArtistThumbnail_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlArtistThumbnail.Resize
        Try
            ' Nothing is rebuilt during either initial load. The flag set below is cleared again
            ' by the splitter's mouse-down and moved events.
            If blnInitialLoad = False And blnWindowsInitialLoad = False Then
                blnPnlArtistThumbanilResized = True
                ' The panel stays hidden while the picture boxes are counted, added, sized and
                ' paged, so the partial layout is never drawn. The count is calculated before the
                ' boxes are added and positioned.
                sender.Visible = False
                CalculateNumberOfPictureBoxes(pnlArtistThumbnail)
                AddPictureBoxesToForm(sender)
                SizeAndPositionPictureBoxes(intNumberPicturesWide, intNumberPicturesHigh, sender)
                PositionPageNumberLabels(sender)
                CalculateNumberOfPages(sender)
                sender.Visible = True
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub rtbArtist_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbArtistNotes.LinkClicked, rtbArtistWebsite.LinkClicked
        Try
            ' Passes the clicked link text to xdg-open, which opens it with the desktop's default
            ' handler.
            System.Diagnostics.Process.Start("xdg-open", e.LinkText)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies cell values on demand from rsAlbumsWithSameSong. Grid row n is the recordset record
    ''' n places after the first, so row 3 reads the fourth record.
    ''' </summary>
    Private Sub dgvAlbumsWithSameSong_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgvAlbumsWithSameSong.CellValueNeeded
        Dim imgThePicture As Image
        Dim imgFS As FileStream
        Dim imgFSThumbnail As FileStream
        Dim imgNoPicture As Image
        Try
            ' Nothing is supplied while the grid is being cleared, while the recordset is closed
            ' or while it is empty.
            If blnDataGridClear Then
                Exit Sub
            End If
            If rsAlbumsWithSameSong.State = ADODB.ObjectStateEnum.adStateClosed Then
                Exit Sub
            End If
            If rsAlbumsWithSameSong.RecordCount = 0 Then
                Exit Sub
            End If
            rsAlbumsWithSameSong.MoveFirst()
            ' The retry after a failure also moves to the row, so it reads the same record.
            rsAlbumsWithSameSong.Move(e.RowIndex, 0)
            Select Case sender.Columns(e.ColumnIndex).CellType.Name
                Case "DataGridViewImageCell"
                    Select Case sender.Columns(e.ColumnIndex).Name
                        Case "PictureThumbnail"
                            ' Appending "" turns a null field into an empty string before its
                            ' length is checked. The thumbnail file is preferred, then the full
                            ' picture, and the cell is left empty when neither file exists.
                            If Len(rsAlbumsWithSameSong.Fields("PictureThumbnail").Value & "") > 0 AndAlso File.Exists(rsAlbumsWithSameSong.Fields("PictureThumbnail").Value) Then
                                imgFSThumbnail = New FileStream(rsAlbumsWithSameSong.Fields("PictureThumbnail").Value, FileMode.Open, FileAccess.Read)
                                Using imgFSThumbnail
                                    Using imgTemp As Image = System.Drawing.Image.FromStream(imgFSThumbnail)
                                        ' The image is copied into a new Bitmap. An Image read
                                        ' with FromStream needs its stream open for its whole
                                        ' life, and this copy lets the file stream be closed and
                                        ' the file released.
                                        imgThePicture = New Bitmap(imgTemp)
                                    End Using
                                End Using
                            ElseIf Len(rsAlbumsWithSameSong.Fields("Picture").Value & "") > 0 AndAlso File.Exists(rsAlbumsWithSameSong.Fields("Picture").Value) Then
                                imgNoPicture = Nothing
                                imgFS = New FileStream(rsAlbumsWithSameSong.Fields("Picture").Value, FileMode.Open, FileAccess.Read)
                                Using imgFS
                                    Using imgTemp As Image = Image.FromStream(imgFS)
                                        imgThePicture = New Bitmap(imgTemp)
                                    End Using
                                End Using
                            Else
                                imgThePicture = Nothing
                            End If
                            e.Value = imgThePicture
                        Case "Rating"
                            ' The rating image is looked up in the image list by the rating value
                            ' as a string key.
                            e.Value = imgDefaultRatingImages.Images(rsAlbumsWithSameSong.Fields("Rating").Value.ToString)
                    End Select
                Case "DataGridViewTextBoxCell"
                    Select Case sender.Columns(e.ColumnIndex).Tag
                        Case "Details"
                            ' Shows the column's own field, the artist name and the track name on
                            ' three separate lines.
                            e.Value = rsAlbumsWithSameSong.Fields(sender.Columns(e.ColumnIndex).Name).Value & vbCrLf & rsAlbumsWithSameSong.Fields("ArtistName").Value & vbCrLf & rsAlbumsWithSameSong.Fields("TrackName").Value
                        Case "Tick"
                            If rsAlbumsWithSameSong.Fields(sender.Columns(e.ColumnIndex).Name).Value = True Then
                                e.Value = "a"
                            Else
                                e.Value = ""
                            End If
                        Case "Price"
                            ' Only positive prices are shown, in pounds with two decimals; for
                            ' example 7.5 becomes "£7.50". Zero or less shows blank.
                            If rsAlbumsWithSameSong.Fields(sender.Columns(e.ColumnIndex).Name).Value > 0 Then
                                e.Value = "£" & Format(rsAlbumsWithSameSong.Fields(sender.Columns(e.ColumnIndex).Name).Value, "#0.00")
                            Else
                                e.Value = ""
                            End If
                        Case Else
                            ' Any other text column shows the field with the same name as the
                            ' column.
                            e.Value = rsAlbumsWithSameSong.Fields(sender.Columns(e.ColumnIndex).Name).Value
                    End Select
            End Select
            ' A successful fill resets the flag, so the next failure gets its own retry.
            blnDataGridError = False
        Catch ex As Exception
            ' The first failure sets the flag and calls this handler once more. If that call also
            ' fails, the flag is already set, so it is cleared and the cell is left without a
            ' value instead of retrying forever.
            If blnDataGridError Then
                blnDataGridError = False
            Else
                blnDataGridError = True
                dgvAlbumsWithSameSong_CellValueNeeded(sender, e)
            End If
        End Try
    End Sub

#End Region

End Class
