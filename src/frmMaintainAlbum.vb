Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form still releases its handle and controls even if
        ' disposing a component throws.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' may already be finalized, so the component list is only disposed on an explicit
            ' Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmsRichTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnMorePictures As System.Windows.Forms.Button
    Friend WithEvents dgvArtistsHeading As System.Windows.Forms.DataGridView
    Friend WithEvents pnlArtists As System.Windows.Forms.Panel
    Friend WithEvents dgvArtists As System.Windows.Forms.DataGridView
    Friend WithEvents btnArtistAdd As System.Windows.Forms.Button
    Friend WithEvents btnArtistRemove As System.Windows.Forms.Button
    Friend WithEvents btnArtistMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnArtistMoveUp As System.Windows.Forms.Button
    Friend WithEvents cmspctThumbnailRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmspctAlbumRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents fraMaintainAlbum As QuataBex.JBGroupBox
    Friend WithEvents fraNotes As QuataBex.JBGroupBox
    Friend WithEvents fraArtists As QuataBex.JBGroupBox
    Friend WithEvents fraAlbumArt As QuataBex.JBGroupBox
    Friend WithEvents fraAlbumArtThumbnail As QuataBex.JBGroupBox
    Friend WithEvents fraCheckboxes As QuataBex.JBGroupBox
    Friend WithEvents cmbRating As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveAdd As System.Windows.Forms.Button
    Friend WithEvents txtCurrentValue As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrentValue As System.Windows.Forms.Label

#Region "Declarations of Variables"

    Private blnComboClear As Boolean = False   'Flag used to prevent infinite loop caused by SelectedIndexChanged event
    Private strSelectedNodeType As String = ""
    Private blnFontButtonClicked As Boolean = False   'Flag used so that only some code runs when font button clicked rather than album select
    Private intNumberOfArtistRoleCombos As Integer = 0    'Number of comboboxes used to store a role for an artist (a combobox to each row in datagridview)
    ''' <summary>
    ''' Each form instance gets its own node, so two open copies of this form never share tree
    ''' nodes.
    ''' </summary>
    Private nodx As New TreeNode
    ''' <summary>
    ''' With As New, each of the three names gets its own TreeNode instance, so the three fields
    ''' never share one node.
    ''' </summary>
    Private nodTrack, nodDisc, nodMultiTrack As New TreeNode
    Private intPrevDiscID As Integer = 0
    ''' <summary>
    ''' The recordset is created unopened with the form, so its fields and record count cannot be
    ''' read until it has been opened against a source.
    ''' </summary>
    Private rsCurrentAlbumArtists As New ADODB.Recordset
    Private blnComboBoxProgramaticEdit As Boolean = False
    Private blnArtistRoleChanged As Boolean = False

#End Region

    ''' <summary>
    ''' Every control field above stays Nothing until InitializeComponent runs, so any setup added
    ''' to the constructor must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
