' A Windows Forms form for maintaining a track, holding its buttons, JBGroupBox frames and notes
' RichTextBox as WithEvents fields, plus private state flags and counters. The constructor runs
' InitializeComponent, and Dispose releases the components container before the base form cleans
' up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintainTrack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, so any setup added here belongs after it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose call, not on the finalizer
            ' path, and a never-created container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form is disposed even if releasing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnArtistRemove As Button
    Friend WithEvents btnArtistMoveDown As Button
    Friend WithEvents btnArtistMoveUp As Button
    Friend WithEvents btnMaintainLyrics As Button
    Friend WithEvents btnMultiTrackTextAdd As Button
    Friend WithEvents btnConvert As Button
    Friend WithEvents btnMultiTrackAddLengths As Button
    Friend WithEvents btnMultiTrackMoveDown As Button
    Friend WithEvents btnMultiTrackMoveUp As Button
    Friend WithEvents fraMultiTrack As JBGroupBox
    Friend WithEvents fraMaintainTrack As JBGroupBox
    Friend WithEvents fraArtists As JBGroupBox
    Friend WithEvents fraCheckboxes As JBGroupBox
    Friend WithEvents fraAdditionalComposers As JBGroupBox
    Friend WithEvents fraNotes As JBGroupBox
    Friend WithEvents rtbNotes As RichTextBox
    Friend WithEvents btnAutoNumber As Button
    Friend WithEvents btnArtistRoleAdd As Button
    Friend WithEvents btnImportMusic As Button

#Region "Declarations"
    Private blnSecondsValidated As Boolean = False
    ''' <summary>
    ''' This flag is Public, so other code can set it, unlike the private flags below.
    ''' </summary>
    Public blnTrackMainSong As Boolean = False

    Private blnInitalLoad As Boolean = False
    Dim intNumberOfComposerRoleCombos As Integer = 0
    Private blnNameConcatenated As Boolean = True
    Dim intNumberofArtistRoleCombos As Integer = 0
    Dim strTrackSubNumberFormat As String = ""
    Private blnCancelled As Boolean = False
#End Region

End Class
