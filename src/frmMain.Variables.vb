' Holds the main form's class-level state: flags, counters, remembered IDs, filter arrays, tree
' nodes and lookup tables shared across the form's event handlers, along with the form's
' constructor and disposal. The fields start at neutral values (zero, empty string, False or a
' fresh object), with two flags starting True. Construction builds the designer controls, and
' disposal releases the designer's component container before handing off to the base form.
Imports System.IO.Path
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.FileSystemUtils
Imports System.Media.SystemSounds
Imports System.Math
Imports QuataBex.JBFileIO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Xml.XPath
Imports System.Data.DataView
Imports WMPLib
Imports JBToolstrip2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"
    Private blnDataGridError As Boolean = False

    'Treeview Variables
    Private strAlbumArtists As String = ""
    ''' <summary>
    ''' Created empty at construction, so code can add entries without first checking for Nothing.
    ''' </summary>
    Private arrTreeviewFilter As New ArrayList
    ''' <summary>
    ''' Declared with an upper bound of 0, so it starts as a one-element array holding Nothing, not
    ''' an empty array.
    ''' </summary>
    Private arrTreeviewMediaFilter(0) As String
    Private strTreeviewMusicFilter As String = ""
    Private strTreeviewFilterAttribute As String = ""
    Private blnRefreshAll As Boolean = False
    ''' <summary>
    ''' These previous IDs start at 0 and, like the strings below, hold a value to compare against
    ''' the next one seen.
    ''' </summary>
    Private intPrevAlbumID As Integer = 0
    Private intPrevDiscID As Integer = 0
    Private intPrevArtistId As Integer = 0
    Private intPrevSongId As Integer = 0
    Private intPrevMediaTypeID As Integer = 0
    Private strPrevPurchaseYear As String = ""
    Private strPrevArtistSortName As String = ""
    ''' <summary>
    ''' Each node is created at construction, so these fields are never Nothing before their first
    ''' use.
    ''' </summary>
    Private nodArtist As New TreeNode
    Private nodAlbum As New TreeNode
    Private nodImageKey As New TreeNode
    Private nodDisc As New TreeNode
    Private nodTrack As New TreeNode
    Private nodMultiTrack As New TreeNode
    Private nodSong As New TreeNode
    Private nodPurchaseYear As New TreeNode
    Private blnDiscographyTreeview As Boolean = False
    Private blnDiscographyView As Boolean = False

    'Album Listview Variables
    Private blnItemClicked As Boolean = False
    Private blnArtist As Boolean = False
    Private blnAlbum As Boolean = False
    Private blnTrack As Boolean = False
    Private blnSong As Boolean = False
    Private blnInitialLoad As Boolean = False
    Private intNextAlbumCheckboxRow As Integer = 0
    Private intNextTrackDataRow As Integer = 0
    Private intNextTrackDataColumn As Integer = 0
    ''' <summary>
    ''' Starts True, unlike the other flags in this group.
    ''' </summary>
    Private blnProcessDisplayIndexChanged As Boolean = True

    'SplitContainer Variables
    Private intSptArtistPosition As Integer = 0
    Private intSptArtistDiscographyPosition As Integer = 0
    Private intSptAlbumPosition As Integer = 0
    Private intSptTrackPosition As Integer = 0
    Private blnsptMainMoving As Boolean = False
    Private blnsptArtistMoving As Boolean = False
    Private blnsptAlbumMoving As Boolean = False
    Private blnsptTrackMoving As Boolean = False
    Private blnPnlArtistThumbanilResized As Boolean = False
    Private blnPnlTrackThumbanilResized As Boolean = False
    ''' <summary>
    ''' Starts True, so it reads as set until code clears it.
    ''' </summary>
    Private blnWindowsInitialLoad As Boolean = True
    Private blnAlbumPictureLoaded As Boolean = False
    Private blnArtistPictureLoaded As Boolean = False

    ' Context Menu
    Private strSelectedContextMenuControl As String = ""

    ' Discography Views 
    Private blnTreeviewExpandAll As Boolean = False
    Private intSelectedPictureAlbumID As Integer = 0

    'Discography Global Variables
    Private discographyGridGroupings As New Hashtable
    ''' <summary>
    ''' Has no As clause, so the field is typed Object rather than Integer and holds a boxed 0.
    ''' </summary>
    Private intNumberOfDiscographyGrids = 0
    Private strSelectedDiscographyGird As String = ""

    ' Filter Arrays
    Private arrFilter(0) As String
    Private arrFilterField(0) As String

    ' Pictures Tab ---------------------------------------------------------
    Private intNumberPicturesWide As Integer = 0
    Private intNumberPicturesHigh As Integer = 0
    Private intNumberOfPicturePages As Integer = 0
    Private IntNumberPicturesPerPage As Integer = 0
    Private IntPictureCurrentPageNumber As Integer = 0
    Private intNumberOfPictures As Integer = 0
    Private intPicturelblNumberSelected As Integer = 0
    Private intPictureSourceID As Integer = 0
    Private intSelPictureNumber As Integer = 0
    Private intMaxPictureSequenceNumber As Integer = 0
    Private intNoPageNavButtonsAvailable As Integer = 0
    Private intNumberPageNavButtons As Integer = 0
    Private blnViewMenuSource As Boolean = False
    Private blnViewSmallThumbnailLoaded As Boolean = False
    Private blnViewMediumThumbnailLoaded As Boolean = False
    Private blnViewLargeThumbnailLoaded As Boolean = False
    Private blnViewDetailsLoaded As Boolean = False
    Private blnRefreshViewDetails As Boolean = False

    'Picture Properties
    Private pictureDirectories As New Hashtable
    Private pictureFilenames As New Hashtable
    ' End - Pictures Tab ---------------------------------------------------

#End Region

    ''' <summary>
    ''' Field initializers such as the New TreeNode and Hashtable instances run before this body, so
    ''' they exist before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit dispose and only if the container was
            ' created. When disposing is False, the managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
