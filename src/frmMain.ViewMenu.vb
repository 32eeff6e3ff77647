' Switches the form's view between details and three thumbnail sizes from the View menu. The
' choice is recorded as flags in clsReferenceData, and the tree view is then reloaded while
' blnViewMenuSource is raised.
Imports ADODB, CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared, System.Data.OleDb
Imports System.Drawing.Printing, System.Drawing.Drawing2D
Imports System.Text, System.Math
Imports System.IO, TORVIRIA.ToolStrip
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "View Menu"
    ''' <summary>
    ''' One handler serves all four view items; sender is used late-bound, so its Checked property
    ''' is read and set without a cast.
    ''' </summary>
    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewDetails.Click, mnuViewLargeThumbnails.Click, mnuViewMediumThumbnails.Click, mnuViewSmallThumbnails.Click
        Try
            ' Display the new view and select the appropriate menu item.
            Me.Cursor = Cursors.WaitCursor
            ' Clicking the already-checked item restores the cursor and returns before any reload.
            If sender.checked = True Then  ' already the selected menu option - no need to reload the treeview
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            UncheckMenuItems(mnuView.DropDownItems, False)
            ' All four flags are cleared first, then set again from each item's Checked state once
            ' sender is checked.
            clsReferenceData.ViewSmallThumbnails = False
            clsReferenceData.ViewMediumThumbnails = False
            clsReferenceData.ViewLargeThumbnails = False
            clsReferenceData.ViewDetails = False
            sender.checked = True
            If mnuViewSmallThumbnails.Checked = True Then clsReferenceData.ViewSmallThumbnails = True
            If mnuViewMediumThumbnails.Checked = True Then clsReferenceData.ViewMediumThumbnails = True
            If mnuViewLargeThumbnails.Checked = True Then clsReferenceData.ViewLargeThumbnails = True
            If mnuViewDetails.Checked = True Then clsReferenceData.ViewDetails = True
            ' The flag is True only while PopulateTreeview runs, so code reached during that
            ' reload sees the View menu as its source.
            blnViewMenuSource = True
            PopulateTreeview(False, False, True)
            blnViewMenuSource = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' After an exception, the cursor and flag resets above are skipped.
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

End Class
