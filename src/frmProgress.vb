' Shows a small progress dialog for one long-running job, chosen by the shared strProgressMode
' value, and runs that job off the UI thread until it finishes. Load first fills a text list of
' steps and lays out the window. It then starts the job through a delegate's BeginInvoke, passing
' Me so the job can report back. The job calls the public wrappers (moveToNextWorkListItem,
' updateProgress, setProgressBarMax), which marshal onto the form's thread before touching
' controls. When the job ends, its AsyncCallback calls EndInvoke on the same delegate field and
' posts either a report display or a plain close back to the UI thread.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports System.Windows.Forms

#End Region

Public Class frmProgress

#Region "Variables"

    ''' <summary>
    ''' Count of step rows added by AddWorkListItem. SizeAndPositionControls turns it into the
    ''' height of both list boxes at 14 pixels per row, so every AddWorkListItem call must come
    ''' before layout.
    ''' </summary>
    Private intProgressWorkListNoRows As Integer = 0
    ''' <summary>
    ''' Load sets this for report, backup, compact and iTunes modes. Layout then hides the progress
    ''' bar, status label and Cancel button and shrinks the window to just the step list.
    ''' </summary>
    Private blnWorkListOnly As Boolean = False
    ''' <summary>
    ''' How many steps have been ticked so far. addTick raises it, and the two-argument
    ''' moveToNextWorkListItemImpl compares it with the caller's expected count.
    ''' </summary>
    Private noTicked As Integer = 0

#End Region

#Region "Form Level Delegate Declarations"

    ''' <summary>
    ''' Each job's delegate is kept in a field rather than a local because its callback must call
    ''' EndInvoke on the same delegate instance that began the call in order to collect the result.
    ''' </summary>
    Private reportHandler As modReports.CreateReportHandler
    Private importExportHandler As modImportExportCatalogue.ImportExportAlbumHandler
    Private loadItunesMp3Handler As modMusic.MusicLoadItunesMp3Handler
    Private installCrystalReportsHandler As modReports.InstallCrystalReportsHandler
    Private updateHandler As modUpdate.UpdateHandler
    Private catalogueUtilsHandler As modCatalogueUtilities.CatalogueUtilsHandler

#End Region

#Region "Form Level Callbacks"

    ''' <summary>
    ''' These are built once per form instance and handed to BeginInvoke. The matching callback then
    ''' runs on a thread-pool thread when the job returns, not on the UI thread.
    ''' </summary>
    Private reportCallbackHandler As New AsyncCallback(AddressOf reportCallback)
    Private catalogueUtilsCallbackHandler As New AsyncCallback(AddressOf catalogueUtilsCallback)
    Private importExportCallbackHandler As New AsyncCallback(AddressOf importExportCallback)
    Private loadItunesMp3CallbackHandler As New AsyncCallback(AddressOf loadItunesMp3Callback)
    Private updateCallbackHandler As New AsyncCallback(AddressOf updateCallback)
    Private installCrystalReportsCallbackHandler As New AsyncCallback(AddressOf installCrystalReportsCallback)

#End Region

#Region "Form Procedures"

    ''' <summary>
    ''' Two Select Case blocks on strProgressMode run in sequence: the first names the steps and
    ''' picks the layout, the second starts the job, so a mode string must be spelled the same in
    ''' both. Layout sits between them so the window is fully sized and shown before any background
    ''' work can report progress.
    ''' </summary>
    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'format the form
            Visible = False
            ' The form stays hidden while its steps and size are set, so it is never drawn at its
            ' designer size first.
            Cursor = Cursors.WaitCursor
            Refresh()
            Icon = frmMain.Icon

            'set the work list for the processing that is to be carried out
            Select Case strProgressMode
                ' The two album modes, LoadMP3Folder, both update modes and Install Crystal
                ' Reports leave blnWorkListOnly False. They therefore keep the progress bar,
                ' status label and Cancel button.
                Case "CatalogueAlbums"
                    Text = "Cataloguing Albums"
                    AddWorkListItem("Verifiying")
                    AddWorkListItem("Catalogue Artist Role")
                    AddWorkListItem("Catalogue Artist Type")
                    AddWorkListItem("Catalogue Composer Role")
                    AddWorkListItem("Catalogue Composer")
                    AddWorkListItem("Catalogue Country")
                    AddWorkListItem("Catalogue Genre")
                    AddWorkListItem("Catalogue Media Type")
                    AddWorkListItem("Catalogue Media")
                    AddWorkListItem("Catalogue Merchant")
                    AddWorkListItem("Catalogue Packaging")
                    AddWorkListItem("Catalogue Record Label")
                    AddWorkListItem("Catalogue Artist")
                    AddWorkListItem("Catalogue Song")
                    AddWorkListItem("Catalogue Album")
                    Cursor = Cursors.Default
                Case "ExportAlbums"
                    Text = "Exporting Albums"
                    AddWorkListItem("Export Artist Role")
                    AddWorkListItem("Export Artist Type")
                    AddWorkListItem("Export Composer Role")
                    AddWorkListItem("Export Composer")
                    AddWorkListItem("Export Country")
                    AddWorkListItem("Export Genre")
                    AddWorkListItem("Export Media Type")
                    AddWorkListItem("Export Media")
                    AddWorkListItem("Export Merchant")
                    AddWorkListItem("Export Packaging")
                    AddWorkListItem("Export Record Label")
                    AddWorkListItem("Export Artist")
                    AddWorkListItem("Export Song")
                    AddWorkListItem("Export Album")
                    Cursor = Cursors.Default
                Case "CreateReport"
                    Text = "Creating " & strReportSelected & " Report"
                    AddWorkListItem("Load Data")
                    AddWorkListItem("Process Data")
                    AddWorkListItem("Create Report")
                    blnWorkListOnly = True
                Case "BackupCatalogue"
                    Text = "Backing Up Catalogue"
                    AddWorkListItem("Close Catalogue")
                    AddWorkListItem("Backup Catalogue")
                    AddWorkListItem("Open Catalogue")
                    blnWorkListOnly = True
                Case "CompactCatalogue"
                    Text = "Compacting Catalogue"
                    AddWorkListItem("Close Catalogue")
                    AddWorkListItem("Compact Catalogue")
                    AddWorkListItem("Open Catalogue")
                    blnWorkListOnly = True
                Case "LoadMP3Folder"
                    Text = "Loading MP3 Files"
                    AddWorkListItem("Read MP3 Files")
                    AddWorkListItem("Create Tracks")
                    AddWorkListItem("Create Albums")
                Case "LoadiTunesLibrary"
                    Text = "Loading iTunes Music Library"
                    AddWorkListItem("Read iTunes Music Library")
                    AddWorkListItem("Create Albums")
                    blnWorkListOnly = True
                Case "Update"
                    Text = "Updating TORVIRIA Music Catalogue"
                    AddWorkListItem("Download Update")
                    AddWorkListItem("Install Update")
                Case "Update From File"
                    Text = "Updating TORVIRIA Music Catalogue"
                    AddWorkListItem("Check Update")
                    AddWorkListItem("Install Update")
                Case "Install Crystal Reports"
                    Text = "Installing Crystal Reports"
                    AddWorkListItem("Download Crystal Reports")
                    AddWorkListItem("Install Crystal Reports")
            End Select

            'display the appropriate cursor
            If blnWorkListOnly = True Then
                ' List-only modes get a wait cursor because nothing on the window can be clicked.
                ' The other modes get the default cursor so Cancel stays usable.
                Cursor = Cursors.WaitCursor
                Refresh()
            Else
                Cursor = Cursors.Default
                Refresh()
            End If

            FormatForm(Me)
            SizeAndPositionControls()
            SetTooltipText()
            ' The check column gets the font named for ticks; addTick writes one character per
            ' completed row into this box.
            txtWorkListCheck.Font = fntTextTick

            'centre in parent
            CenterToParent()
            Visible = True
            Refresh()

            'perform the required task
            Select Case strProgressMode
                Case "CatalogueAlbums"
                    ' Each case builds a fresh delegate over a module procedure and calls
                    ' BeginInvoke, which returns at once. The last two arguments are the
                    ' completion callback and a Nothing state object, and Me lets the job call
                    ' this form's wrappers. Import passes a file location and no album IDs; export
                    ' does the reverse.
                    importExportHandler = New modImportExportCatalogue.ImportExportAlbumHandler(AddressOf modImportExportCatalogue.ImportAlbums)
                    importExportHandler.BeginInvoke(strCatalogueAlbumsFileLocation, Nothing, Me, importExportCallbackHandler, Nothing)
                Case "ExportAlbums"
                    importExportHandler = New modImportExportCatalogue.ImportExportAlbumHandler(AddressOf modImportExportCatalogue.ExportAlbums)
                    importExportHandler.BeginInvoke(Nothing, arrExportAlbumID, Me, importExportCallbackHandler, Nothing)
                Case "BackupCatalogue"
                    catalogueUtilsHandler = New modCatalogueUtilities.CatalogueUtilsHandler(AddressOf modCatalogueUtilities.BackupCatalogueProcess)
                    catalogueUtilsHandler.BeginInvoke(Me, catalogueUtilsCallbackHandler, Nothing)
                Case "CompactCatalogue"
                    catalogueUtilsHandler = New modCatalogueUtilities.CatalogueUtilsHandler(AddressOf modCatalogueUtilities.CompactCatalogueProcess)
                    catalogueUtilsHandler.BeginInvoke(Me, catalogueUtilsCallbackHandler, Nothing)
                Case "LoadiTunesLibrary"
                    loadItunesMp3Handler = New modMusic.MusicLoadItunesMp3Handler(AddressOf modMusic.LoadItunesLibrary)
                    loadItunesMp3Handler.BeginInvoke(Me, loadItunesMp3CallbackHandler, Nothing)
                Case "LoadMP3Folder"
                    loadItunesMp3Handler = New modMusic.MusicLoadItunesMp3Handler(AddressOf modMusic.LoadMP3Folder)
                    loadItunesMp3Handler.BeginInvoke(Me, loadItunesMp3CallbackHandler, Nothing)
                Case "Update"
                    updateHandler = New modUpdate.UpdateHandler(AddressOf modUpdate.DownloadUpdate)
                    updateHandler.BeginInvoke(Me, updateCallbackHandler, Nothing)
                Case "Update From File"
                    updateHandler = New modUpdate.UpdateHandler(AddressOf modUpdate.PerformFileUpdate)
                    updateHandler.BeginInvoke(Me, updateCallbackHandler, Nothing)
                Case "Install Crystal Reports"
                    installCrystalReportsHandler = New modReports.InstallCrystalReportsHandler(AddressOf modReports.InstallCrystalReports)
                    installCrystalReportsHandler.BeginInvoke(Me, installCrystalReportsCallbackHandler, Nothing)
                Case "CreateReport"
                    ' Every report job gets the large white report image from the main form's
                    ' image list. Only the Detailed and Discography reports also receive the
                    ' rating images; the rest pass Nothing in that slot.
                    Select Case strReportSelected
                        Case "Album by Artist"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumByArtistReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Album with Missing Artwork"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumWithMissingArtworkReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Album by Artist Thumbnail"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumByArtistThumbnailReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Album by Artist Detailed"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumByArtistDetailedReport)
                            ' getRatingImages runs here, on the UI thread, and the finished
                            ' dictionary is what the job receives.
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), getRatingImages, Me, reportCallbackHandler, Nothing)
                        Case "Album Cover"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumCoverReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Album Value"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateAlbumValueReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Artist by Artist Type"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateArtistByArtistTypeReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Artist Media Summary"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateArtistMediaSummaryReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Merchant Media Summary"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateMerchantMediaSummaryReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Purchases by Merchant"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreatePurchasesByMerchantReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Purchases by Year"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreatePurhcaseByYearReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Song by Composer"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateSongByComposerReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Catalogue Statistics"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateStatiticsReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Redundant Data"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateRedundantDataReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Wishlist"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateWishlistReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), Nothing, Me, reportCallbackHandler, Nothing)
                        Case "Discography"
                            reportHandler = New modReports.CreateReportHandler(AddressOf modReports.CreateDiscographyReport)
                            reportHandler.BeginInvoke(frmMain.imgPicture.Images("Report_WhiteLarge"), getRatingImages, Me, reportCallbackHandler, Nothing)
                    End Select
            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared flags so the next progress dialog starts uncancelled and with no mode left
    ''' over from this one.
    ''' </summary>
    Private Sub frmProgress_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            'set the form cursor back to the default
            Cursor = Cursors.Default

            'reset progress cancelled flag
            blnProgressCancelled = False

            'reset the progress mode flag
            strProgressMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region

#Region "User Defined Procedures"

    ''' <summary>
    ''' Example with three steps in a bar mode: the lists are 42 high at top 15. The bar top is
    ''' 15+42+7=64 and the label top is 64+21+7=92. The frame height is 92+14+7=113, and the Cancel
    ''' button top is 3+113+7=123. That gives a window height of 123+24+7 plus the border and
    ''' caption sizes.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            'force the width of the form so things format nicely
            Width = 328

            'frame occupies all of form's client area
            fraProgress.Width = Me.ClientSize.Width - 14
            fraProgress.Left = 7
            fraProgress.Top = 3

            'format WorkList
            txtWorkListCheck.Top = 15
            txtWorkListCheck.Left = 7
            txtWorkListCheck.Width = 15
            txtWorkList.Top = 15
            txtWorkList.Left = txtWorkListCheck.Left + txtWorkListCheck.Width
            ' The list width leaves a 7-pixel margin on each side inside the frame, plus room for
            ' the 15-pixel check column beside it.
            txtWorkList.Width = fraProgress.Width - 14 - txtWorkListCheck.Width

            ' The count is zero only when the mode matched none of Load's cases; both boxes then
            ' collapse to zero height.
            If intProgressWorkListNoRows > 0 Then
                txtWorkListCheck.Height = intProgressWorkListNoRows * 14
                txtWorkList.Height = txtWorkListCheck.Height
            Else
                txtWorkListCheck.Height = 0
                txtWorkList.Height = 0
            End If

            If blnWorkListOnly = True Then

                'form occupies progress from start to end
                fraProgress.Height = txtWorkList.Top + txtWorkList.Height + 7
                ' The window height adds the border and title bar sizes to the content so the
                ' frame ends 7 pixels above the bottom edge.
                Me.Height = fraProgress.Top + fraProgress.Height + 7 + BorderSize + SystemInformation.CaptionHeight
                pbrProgress.Visible = False
                lblProgress.Visible = False
                btnCancel.Visible = False
            Else

                'format progress bar
                pbrProgress.Height = 21
                pbrProgress.Width = fraProgress.Width - 14
                pbrProgress.Left = 7
                pbrProgress.Top = txtWorkList.Top + txtWorkList.Height + 7

                'format status label
                lblProgress.Top = pbrProgress.Top + pbrProgress.Height + 7
                lblProgress.Left = 7
                lblProgress.Width = pbrProgress.Width
                lblProgress.Height = 14
                lblProgress.TextAlign = System.Drawing.ContentAlignment.TopLeft
                lblProgress.AutoEllipsis = True
                lblProgress.UseMnemonic = False

                'form occupies progress from start to end
                fraProgress.Height = lblProgress.Top + lblProgress.Height + 7

                'format cancel button
                btnCancel.Width = 57
                btnCancel.Height = 24
                ' With Width forced to 328 this is (328-57)/2 = 135.5, which the implicit
                ' conversion to the Integer Left property rounds to the even value 136.
                btnCancel.Left = (Me.Width - 57) / 2
                btnCancel.Top = fraProgress.Top + fraProgress.Height + 7
                Me.Height = btnCancel.Top + btnCancel.Height + 7 + BorderSize + SystemInformation.CaptionHeight
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub SetTooltipText()
        Try
            ttp.SetToolTip(Me.btnCancel, "Cancel")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling only sets the shared blnProgressCancelled flag and disables the button so it
    ''' cannot be pressed again. The running job is not stopped here, and the form stays open until
    ''' the job's callback closes it.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            Cursor = Cursors.WaitCursor

            blnProgressCancelled = True
            btnCancel.Enabled = False

            Cursor = Cursors.Default

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passing zero expected ticks makes the other overload call addTick exactly once.
    ''' </summary>
    Private Sub moveToNextWorkListItemImpl(ByVal MaxProgressBarValue As Integer)
        Try
            moveToNextWorkListItemImpl(MaxProgressBarValue, 0)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks until noTicked reaches noTicksExpected, so a job can mark several steps at once: with
    ''' noTicked at 1 and 3 expected, two ticks are added. If noTicked is already at or past a
    ''' nonzero expected count, nothing is ticked; a count of 0 calls addTick once. The bar is then
    ''' reset for the new step's item count.
    ''' </summary>
    Private Sub moveToNextWorkListItemImpl(ByVal MaxProgressBarValue As Integer, ByVal noTicksExpected As Integer)
        Try
            'move to next worklist item, setting progress arrow and progress bar to reflect new item
            While noTicked < noTicksExpected
                addTick()
            End While

            If (noTicksExpected = 0) Then
                addTick()
            End If

            setProgressBarMaxImpl(MaxProgressBarValue)

            'force repaint
            txtWorkListCheck.Update()
            ' Update makes the check box paint now rather than when the message queue next gets to
            ' it.
            pbrProgress.Refresh()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is ticked while the step list is blank. Each tick goes on a new CRLF-separated line
    ''' so tick n sits beside step n, and the first tick has no leading break. noTicked rises in
    ''' both branches, so it matches the number of tick lines written.
    ''' </summary>
    Private Sub addTick()
        Try

            'add tick to indicate that this item is complete
            If (Len(Trim(txtWorkList.Text)) > 0) Then
                If Len(txtWorkListCheck.Text) > 0 Then
                    noTicked = noTicked + 1
                    txtWorkListCheck.Text = txtWorkListCheck.Text & vbCrLf & "a"
                Else
                    noTicked = noTicked + 1
                    txtWorkListCheck.Text = "a"
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Value is set to 0 first so each step starts with an empty bar. A maximum of zero or less
    ''' leaves the bar at 0 and disabled, so later updateProgress calls change only the label. The
    ''' status text is cleared because it belonged to the previous step.
    ''' </summary>
    Private Sub setProgressBarMaxImpl(ByVal MaxProgressBarValue As Integer)
        Try
            'set progress bar properties for processing phase and clear progress message 
            pbrProgress.Value = 0
            If (MaxProgressBarValue > 0) Then
                pbrProgress.Maximum = MaxProgressBarValue
                pbrProgress.Enabled = True
            Else
                pbrProgress.Maximum = 0
                pbrProgress.Enabled = False
            End If
            lblProgress.Text = ""
            lblProgress.Refresh()
            pbrProgress.Refresh()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Steps are trimmed and joined with CRLF so row n of this box lines up with line n of the
    ''' check column.
    ''' </summary>
    Private Sub AddWorkListItem(ByVal Text As String)
        Try
            intProgressWorkListNoRows = intProgressWorkListNoRows + 1
            If (Len(txtWorkList.Text) > 0) Then
                txtWorkList.Text = txtWorkList.Text & vbCrLf & Trim(Text)
            Else
                txtWorkList.Text = Trim(Text)
            End If
            txtWorkList.Refresh()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each call advances the bar by one, stopping at Maximum. With Maximum 5, the sixth and later
    ''' calls leave it at 5 but still replace the label text.
    ''' </summary>
    Private Sub updateProgressImpl(ByVal ProgressText As String)
        Try
            If pbrProgress.Value < pbrProgress.Maximum Then
                pbrProgress.Value = pbrProgress.Value + 1
            End If
            lblProgress.Text = Trim(ProgressText)
            lblProgress.Refresh()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which resets the shared flags. Errors here go to
    ''' CrystalReportError rather than ErrorProcess.
    ''' </summary>
    Private Sub closeForm()
        Try
            Me.Close()
        Catch ex As Exception
            CrystalReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every image in the main form's rating image list into a new dictionary under the same
    ''' keys. The report job then reads that dictionary instead of the ImageList.
    ''' </summary>
    Private Function getRatingImages() As Dictionary(Of String, Image)
        Dim currKey As String
        Dim ratingImages As New Dictionary(Of String, Image)

        For Each currKey In frmMain.imgReportRatingImages.Images.Keys
            ratingImages.Add(currKey, frmMain.imgReportRatingImages.Images.Item(currKey))
        Next

        Return ratingImages
    End Function

#End Region

#Region "Form Delegate Helper Functions"

    ' Mono records the window's thread only once Load has returned, and the jobs start in Load: a quick job (Discography)
    ' found InvokeRequired False, drew from its own thread and hung. As in .NET, the answer is the thread that made the form.
    Private ReadOnly uiThread As Threading.Thread = Threading.Thread.CurrentThread
    ''' <summary>
    ''' Because this property is Shadows, it applies only when the caller's reference is typed as
    ''' frmProgress; a call through a Control reference gets the framework's answer. uiThread is
    ''' captured when the form is constructed, so the form must be created on the UI thread for this
    ''' test to hold.
    ''' </summary>
    Public Shadows ReadOnly Property InvokeRequired As Boolean
        Get
            Return Threading.Thread.CurrentThread IsNot uiThread
        End Get
    End Property

    Public Delegate Sub MoveToNextWorkListItemHandler(ByVal MaxProgressBarValue As Integer)
    ''' <summary>
    ''' Each public wrapper follows one pattern. Off the UI thread it packs its arguments into an
    ''' Object array, queues the matching Impl method with BeginInvoke and returns without waiting;
    ''' on the UI thread it calls the Impl directly. Queued calls run in the order posted, so a
    ''' job's step moves and status updates appear in sequence.
    ''' </summary>
    Public Shadows Sub moveToNextWorkListItem(ByVal MaxProgressBarValue As Integer)
        If Me.InvokeRequired = True Then
            Dim args(0) As Object
            Dim d As New MoveToNextWorkListItemHandler(AddressOf moveToNextWorkListItemImpl)
            args(0) = MaxProgressBarValue
            Me.BeginInvoke(d, args)
        Else
            moveToNextWorkListItemImpl(MaxProgressBarValue)
        End If
    End Sub

    Public Delegate Sub MoveToNextWorkListItemHandler2(ByVal MaxProgressBarValue As Integer, ByVal noTicksExpected As Integer)
    Public Shadows Sub moveToNextWorkListItem(ByVal MaxProgressBarValue As Integer, ByVal noTicksExpected As Integer)
        If Me.InvokeRequired = True Then
            Dim args(1) As Object
            ' The two-parameter delegate type makes AddressOf pick the two-argument Impl overload.
            Dim d As New MoveToNextWorkListItemHandler2(AddressOf moveToNextWorkListItemImpl)
            args(0) = MaxProgressBarValue
            args(1) = noTicksExpected
            Me.BeginInvoke(d, args)
        Else
            moveToNextWorkListItemImpl(MaxProgressBarValue, noTicksExpected)
        End If
    End Sub

    Public Delegate Sub UpdateProgressHandler(ByVal ProgressText As String)
    Public Shadows Sub updateProgress(ByVal ProgressText As String)
        If Me.InvokeRequired = True Then
            Dim args(0) As Object
            Dim d As New UpdateProgressHandler(AddressOf updateProgressImpl)
            args(0) = ProgressText
            Me.BeginInvoke(d, args)
        Else
            updateProgressImpl(ProgressText)
        End If
    End Sub

    Public Delegate Sub SetProgressBarMaxHandler(ByVal MaxProgressBarValue As Integer)
    Public Shadows Sub setProgressBarMax(ByVal maxProgressBarValue As Integer)
        If Me.InvokeRequired = True Then
            Dim args(0) As Object
            Dim d As New SetProgressBarMaxHandler(AddressOf setProgressBarMaxImpl)
            args(0) = (maxProgressBarValue)
            Me.BeginInvoke(d, args)
        Else
            setProgressBarMaxImpl(maxProgressBarValue)
        End If
    End Sub

#End Region

#Region "Form Callbacks"

    ''' <summary>
    ''' Runs on a thread-pool thread when the report job returns. EndInvoke on the stored delegate
    ''' returns the report object the job built, which is then passed to the UI thread.
    ''' </summary>
    Public Sub reportCallback(ByVal ar As System.IAsyncResult)

        Dim rpt As Object

        rpt = reportHandler.EndInvoke(ar)
        displayReport(rpt)

        'explicitly clean up
        rpt = Nothing
    End Sub

    Public Delegate Sub DisplayReportHandler(ByVal crReport As Object)
    ''' <summary>
    ''' The viewer form must be created on the UI thread, so the report is handed across before any
    ''' form is built.
    ''' </summary>
    Public Shadows Sub displayReport(ByVal crReport As Object)
        If Me.InvokeRequired = True Then
            Dim args(0) As Object
            Dim d As New DisplayReportHandler(AddressOf displayReportImpl)
            args(0) = crReport
            Me.BeginInvoke(d, args)
            'explicitly clean up
            crReport = Nothing
        Else
            displayReportImpl(crReport)
            'explicitly clean up
            crReport = Nothing
        End If
    End Sub

    Private Sub displayReportImpl(ByVal crReport As Object)
        Try

            ' A Nothing report opens no viewer, but the progress form is still closed below.
            If crReport Is Nothing Then
            Else
                Dim frmReportViewerNewInstance As New frmReportViewer
                ' Appending the current time gives each viewer opened a Name that differs from the
                ' others.
                frmReportViewerNewInstance.Name = frmReportViewer.Name & Now()
                frmReportViewerNewInstance.crViewer.ReportSource = crReport
                OpenFormNonModal(frmReportViewerNewInstance)

                'explicitly clean up
                crReport = Nothing
            End If

            'clear the form off
            closeForm()
        Catch ex As Exception
            CrystalReportError(ex)
        End Try
    End Sub

    Public Sub catalogueUtilsCallback(ByVal ar As System.IAsyncResult)

        Dim importExportResult As Object

        importExportResult = catalogueUtilsHandler.EndInvoke(ar)
        catalogueUtilsEndProcessing(importExportResult)

        'explicitly clean up
        importExportResult = Nothing
    End Sub

    Public Delegate Sub CatalogueUtilsEndProcessingHandler(ByVal obj As Object)
    Public Shadows Sub catalogueUtilsEndProcessing(ByVal obj As Object)
        If Me.InvokeRequired = True Then
            Dim args(0) As Object
            Dim d As New CatalogueUtilsEndProcessingHandler(AddressOf catalogueUtilsEndProcessingImpl)
            args(0) = obj
            Me.BeginInvoke(d, args)
            'explicitly clean up
            obj = Nothing
        Else
            catalogueUtilsEndProcessingImpl(obj)
            'explicitly clean up
            obj = Nothing
        End If
    End Sub

    ''' <summary>
    ''' For backup and compact, whose step lists include closing and reopening the catalogue, the
    ''' main form's tree is rebuilt before this dialog closes.
    ''' </summary>
    Private Sub catalogueUtilsEndProcessingImpl(ByVal obj As Object)
        Try

            'force the tree to repopulate
            frmMain.PopulateTreeview(True, False, True)
            'explicitly clean up
            obj = Nothing

            'clear the form off
            closeForm()
        Catch ex As Exception
            CrystalReportError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The import or export result is not inspected; whatever the job returned, finishing it only
    ''' closes the dialog.
    ''' </summary>
    Public Sub importExportCallback(ByVal ar As System.IAsyncResult)

        Dim importExportResult As Object

        importExportResult = importExportHandler.EndInvoke(ar)

        processGenericCallback(importExportResult)
    End Sub

    Public Sub loadItunesMp3Callback(ByVal ar As System.IAsyncResult)

        Dim loadItunesMp3Result As Object

        loadItunesMp3Result = loadItunesMp3Handler.EndInvoke(ar)

        processGenericCallback(loadItunesMp3Result)

    End Sub

    Public Sub updateCallback(ByVal ar As System.IAsyncResult)

        Dim updateResult As Object

        updateResult = updateHandler.EndInvoke(ar)

        processGenericCallback(updateResult)

        'explicitly clean up
        updateResult = Nothing
    End Sub

    Public Sub installCrystalReportsCallback(ByVal ar As System.IAsyncResult)

        Dim installResult As Object

        installResult = installCrystalReportsHandler.EndInvoke(ar)

        processGenericCallback(installResult)

        'explicitly clean up
        installResult = Nothing
    End Sub

    Public Delegate Sub GenericHandler()
    ''' <summary>
    ''' The job's result is ignored, and only the close is marshalled. args(-1) declares an empty
    ''' array, matching GenericHandler's lack of parameters.
    ''' </summary>
    Public Sub processGenericCallback(ByVal obj As Object)

        If Me.InvokeRequired = True Then
            Dim args(-1) As Object
            Dim d As New GenericHandler(AddressOf closeForm)
            Me.BeginInvoke(d, args)
        Else
            closeForm()
        End If
    End Sub

#End Region

End Class
