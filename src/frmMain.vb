Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports WMPLib.WMPPlayState
Imports System.Data.Sql

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgvAlbumDetails As System.Windows.Forms.DataGridView
    Friend WithEvents tabArtistPageDiscography As System.Windows.Forms.TabPage
    Friend WithEvents pnlDiscography As System.Windows.Forms.Panel
    Friend WithEvents mnuFileOpenLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSeperator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReportsAlbumWithMissingArtwork As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataDiscographyGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMergeDataDiscographyGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpPleaseDonate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRequestFeature As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnterProductKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportsAlbumValue As System.Windows.Forms.ToolStripMenuItem

#Region "********** Class Declarations / Page Load / Resize / Filter on startup**********"
#Region " Windows Form Designer generated code "

#End Region

    Private selectedTreeviewContents As clsDisplayContents
    Private selectedScreenContents As clsDisplayContents


    ' TreeView Node Objects

    'boolean properties flagging when to diplay disography in treeview, grid or both

    Private blnAllowMaintain As Boolean ' boolean that allows or disallows a user to edit/add/delete data in the mnu* control arrays.

#End Region

    'variable to store the number of rows and columns and hence number of pictures to be displayed on the thumbnail picture frame.

End Class
