Imports System.Windows.Forms

' Main window jobs: colour scheme, album summary, right-click menus, toolbars,
' media and music filters, collapse and expand, on a catalogue made in a temp folder.
Public Class MainWindowMenusAndFiltersCatalogue
    Implements IDisposable
    ''' <summary>
    ''' One folder and catalogue is shared by every test in the class through IClassFixture, so any
    ''' test that changes data or settings must restore them.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mainwinmenus" & Guid.NewGuid.ToString("N")) & "/"
    ''' <summary>
    ''' This counts handle creations of the artist splitter's first panel. The last test expects
    ''' exactly one.
    ''' </summary>
    Public SplitPanelHandlesMade As Integer
    ''' <summary>
    ''' One song is shared by every track, so each album holds a track of the same song.
    ''' </summary>
    Private songId As Integer

    ''' <summary>
    ''' Adds an album with its artist link, one disc and one track. An empty music folder gives a
    ''' track with no media file.
    ''' </summary>
    Private Sub AddAlbum(artistId As Integer, name As String, mediaId As Integer, music As String)
        ' The value Add gives back is used as the album key for the link, disc and track rows.
        Dim albumId = Add(rsAlbum, "Name", name, "ReleaseYear", "1969", "Rating", -1, "FK_MediaID", mediaId, "FK_CountryID", 0, "Fk_GenreID", 0, "Fk_MerchantID", 0,
            "FK_PackagingID", 0, "FK_RecordLabelID", 0, "PurchasePrice", 0, "CurrentValue", 0, "RereleaseYear", "", "CatalogueNumber", "", "Barcode", "", "Notes", "",
            "PictureThumbnailDirectory", "", "PictureThumbnailFileName", "", "PictureDirectory", "", "PictureFileName", "", "PurchaseDate", "")
        Add(rsAlbumArtist, "FK_ArtistID", artistId, "FK_AlbumID", albumId, "Sequence", 0, "FK_ArtistRoleID", 1)
        Dim discId = Add(rsDisc, "Name", "Disc 1", "Sequence", 1, "FK_AlbumID", albumId, "BonusDisc", 0, "PictureDirectory", "", "PictureFilename", "")
        ' Only a track given a music folder gets the file name "a.mp3". Here that is Abbey Road's
        ' track, which the music filter tests rely on.
        Add(rsTrack, "Name", name & " Song", "FK_AlbumID", albumId, "FK_DiscID", discId, "FK_SongID", songId, "TrackNo", "1", "TrackSubNo", "", "Sequence", 1, "Length", 100,
            "Notes", "", "SortTrackNo", 1, "MultiTrackSequence", 0, "MediaDirectory", music, "MediaFilename", If(music = "", "", "a.mp3"))
    End Sub

    Public Sub New()
        ' Clearing the default instance makes Main build a new window, so no earlier fixture's
        ' window is reused.
        QuataBex.My.MyProject.Forms.frmMain = Nothing
        QuataBex.My.MySettings.Default.DonatePopupLastShown = Now
        InitialDirectoryControl()
        ' The directory and database name must be set before modMain.Main, which creates the
        ' catalogue there.
        strDataBaseDirectory = Folder
        strDatabaseName = "cat.mdb"
        modMain.Main(True, True)
        Dim cd = Add(rsMedia, "Name", "CD", "FK_MediaTypeID", 1)
        ' Only CD and LP media exist, so a filter on any other medium leaves the tree empty.
        Dim lp = Add(rsMedia, "Name", "LP", "FK_MediaTypeID", 3)
        Dim artist As Func(Of String, Integer) = Function(n) Add(rsArtist, "Name", n, "SortName", n, "FK_TypeID", 0, "FK_CountryID", 0, "Notes", "", "PictureDirectory", "", "PictureFileName", "", "Website", "")
        songId = Add(rsSong, "Name", "Song", "Sortname", "Song", "Instrumental", 0, "Lyrics", "", "LyricSource", "", "Notes", "")
        Dim beatles = artist("Beatles, The"), dylan = artist("Dylan, Bob")
        AddAlbum(beatles, "Abbey Road", cd, Folder)
        AddAlbum(beatles, "The White Album", lp, "")
        ' Abbey Road is on CD with music, while The White Album and Highway 61 are on LP without
        ' music.
        AddAlbum(dylan, "Highway 61", lp, "")
        ' The recordsets are closed and reopened after the rows are added directly, and then
        ' reference data and colours are loaded for the window.
        CloseAllRecordSet() : populateRS()
        LoadReferenceData(True)
        LoadColourScheme()
        ' The handler is attached before Show, so the panel's first handle is counted too.
        AddHandler Main.sptArtist.Panel1.HandleCreated, Sub() SplitPanelHandlesMade += 1
        Main.Show()
        ' This lets the newly shown window handle its pending messages before any test runs.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
    End Sub
End Class

Public Class MainWindowMenusAndFiltersTests
    Implements IClassFixture(Of MainWindowMenusAndFiltersCatalogue)
    Private ReadOnly cat As MainWindowMenusAndFiltersCatalogue

    Public Sub New(c As MainWindowMenusAndFiltersCatalogue)
        cat = c
        ' xUnit builds this class for each test, so every test starts in the Artist/Media/Album
        ' view.
        View("mnuTreeviewArtistArtistMediaAlbum").PerformClick()
    End Sub

    Private Function View(name As String) As ToolStripMenuItem
        ' Searches the top-level view menus and their sub-items, so a name can match at either
        ' level.
        Return Main.mnuTreeview.DropDownItems.OfType(Of ToolStripMenuItem).SelectMany(Function(p) p.DropDownItems.OfType(Of ToolStripMenuItem).Concat({p})).First(Function(i) i.Name = name)
    End Function

    Private Function Nodes(Optional col As TreeNodeCollection = Nothing) As IEnumerable(Of TreeNode)
        ' Walks the whole tree depth-first, putting each node before its children.
        Return If(col, Main.tvwMain.Nodes).Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    Private Function TreeTexts() As String()
        ' Returns only the top-level nodes' texts.
        Return Main.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    ' Selects the album's node as a click on it does.
    Private Sub SelectAlbum(name As String)
        ' Expands all nodes first, so that album and track nodes are among those Nodes() walks.
        Main.mnuViewTreeviewExpandAll.PerformClick()
        Main.tvwMain.SelectedNode = Nodes().First(Function(n) n.Text = name)
        Main.PopulateTreeview(False, False, False)
    End Sub

    ' A click on a shown menu's item raises the menu's ItemClicked (Mono's PerformClick raises Click only).
    Private Sub ClickItem(cms As ContextMenuStrip, name As String)
        ' The menu is shown first if it is hidden, at the window's top-left corner.
        If Not cms.Visible Then cms.Show(Main, Drawing.Point.Empty)
        ' OnItemClicked is protected on ToolStrip, so it is called by reflection to raise
        ' ItemClicked for the named item.
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cms, {New ToolStripItemClickedEventArgs(cms.Items(name))})
    End Sub

    ' Runs a job that opens a modal form of type T and closes that form once shown, giving back
    ' what read(form) found on it.
    Private Function FromDialog(Of T As Form)(job As Action, read As Func(Of T, String)) As String
        Dim found As String = Nothing
        ' A WinForms timer ticks on the UI thread, so it still fires while the modal form's own
        ' message loop is running.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                 If frm Is Nothing Then Return
                                 ' The timer is stopped before read runs, so a later tick cannot
                                 ' close a second form. Closing the form ends the modal call
                                 ' inside job.
                                 tmr.Stop() : found = read(frm) : frm.Close()
                             End Sub
        ' The timer is stopped again after job in case the form never opened. found then stays
        ' Nothing.
        tmr.Start() : job() : tmr.Stop()
        Return found
    End Function

    <Fact>
    Public Sub ChosenColourSchemeRepaintsMenusToolbarsAndDropDowns()
        Try
            MaintainReferenceData("ColourScheme", "Selected", "", "Grey")
            ReferencesToLoad.ReloadColourScheme = True
            LoadReferenceData(False)
            Main.ReloadColourScheme()
            ' This is the menu/toolbar back colour that the Grey scheme sets.
            Assert.Equal(Drawing.Color.FromArgb(234, 236, 236), JBToolstripRenderer.JBToolstripColorTable.clrJBToolstrip_menuToolBack)
            Assert.IsType(Of JBToolstripRenderer.JBToolstripRenderer)(Main.tbrMain.Renderer)
            ' The drop-downs must share the main menu's renderer, or they would keep the old
            ' scheme's colours.
            Assert.Same(Main.mnuMain.Renderer, Main.mnuView.DropDown.Renderer)
            Assert.Same(Main.mnuMain.Renderer, Main.mnuViewMusicFilter.DropDown.Renderer)
        Finally
            ' The default scheme is restored so later tests on the shared window see the usual
            ' colours. The load flags are reset before the colour reload is asked for again.
            MaintainReferenceData("ColourScheme", "Selected", "", "Blue (Default)")
            ResetReferencesToLoadVariables()
            ReferencesToLoad.ReloadColourScheme = True
            LoadReferenceData(False)
            Main.ReloadColourScheme()
        End Try
    End Sub

    <Fact>
    Public Sub ColourSchemeAppliesAfterAThumbnailView()
        ' The album tiles keep their album ID in the Tag that FormatPictureBox reads too.
        Main.tvwMain.SelectedNode = Main.tvwMain.Nodes(0)
        ' Selecting a node fills the album view before switching to medium thumbnails and back to
        ' details.
        Main.PopulateTreeview(False, False, False)
        Main.mnuViewMediumThumbnails.PerformClick()
        Main.mnuViewDetails.PerformClick()
        ' read ignores the form and returns strErrorDetails. The result is Nothing only if no
        ' error form opened during the colour reload.
        Assert.Null(FromDialog(Of frmError)(Sub() Main.ReloadColourScheme(), Function(f) strErrorDetails))
    End Sub

    <Fact>
    Public Sub ColourSchemeMenuListsTheSchemesToMaintain()
        Dim names = FromDialog(Of frmSelectGenericSingleColumn)(Sub() Main.mnuToolsColourScheme.PerformClick(),
            Function(f) String.Join(",", f.dgvSelectionGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Name").Value)))
        ' Only Grey is offered, so the default scheme is not listed among those to maintain.
        Assert.Equal("Grey", names)
    End Sub

    <Fact>
    Public Sub AlbumMenuSummaryShowsTheSelectedAlbum()
        SelectAlbum("The White Album")
        Dim title = FromDialog(Of frmAlbumSummary)(Sub() Main.mnuAlbumAlbumSummary.PerformClick(), Function(f) f.txtAlbumName.Text)
        ' The summary title ends with the album's artist, a dash and the album name.
        Assert.EndsWith("Beatles, The - The White Album", title)
    End Sub

    <Fact>
    Public Sub RightClickMenuOfAnAlbumNodeOpensTheJobsItNames()
        SelectAlbum("Abbey Road")
        Dim node = Main.tvwMain.SelectedNode
        Dim click = Main.GetType.GetMethod("tvwMain_NodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The private NodeMouseClick handler is called with a right click at a point inside the
        ' node's bounds, which fills cmsControlCell.
        click.Invoke(Main, {Main.tvwMain, New TreeNodeMouseClickEventArgs(node, MouseButtons.Right, 1, node.Bounds.X + 2, node.Bounds.Y + 2)})
        Dim items = Main.cmsControlCell.Items.OfType(Of ToolStripMenuItem).Select(Function(i) i.Name).ToArray()
        Assert.Contains("AlbumMaintain", items)
        Dim title = FromDialog(Of frmAlbumSummary)(Sub() ClickItem(Main.cmsControlCell, "AlbumSummary"), Function(f) f.txtAlbumName.Text)
        Assert.EndsWith("Abbey Road", title)
    End Sub

    <Fact>
    Public Sub ToolbarChoiceHidesTheToolbarAndIsRemembered()
        ' Each click toggles the toolbar: the first hides it and saves "False" in the reference
        ' row, and the second shows it again.
        ClickItem(Main.cmsToolbar, "ToolbarMusicPlayer")
        Assert.False(Main.tbrMusicPlayer.Visible)
        rsReference.Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarMusicPlayer'"
        Assert.Equal("False", CStr(rsReference.Fields("Details").Value))
        ClickItem(Main.cmsToolbar, "ToolbarMusicPlayer")
        Assert.True(Main.tbrMusicPlayer.Visible)
        ' The filter is cleared because rsReference is shared with the rest of the window and the
        ' other tests.
        rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone
    End Sub

    <Fact>
    Public Sub MediaFilterKeepsTheArtistsWithThatMedia()
        ' Media filter items are named "mnuViewTreeviewFilter" followed by the medium's name.
        Dim filter As Func(Of String, ToolStripItem) = Function(n) Main.mnuViewMediaFilter.DropDownItems("mnuViewTreeviewFilter" & n)
        filter("CD").PerformClick()
        Assert.Equal({"Beatles, The"}, TreeTexts())
        ' The second click on CD unchecks it. Cassette Tape matches no album, so no artist is
        ' left.
        filter("CD").PerformClick() : filter("Cassette Tape").PerformClick()
        Assert.Empty(TreeTexts())
        Main.mnuViewMediaFilter.DropDownItems("mnuViewMediaFilterAll").PerformClick()
        ' "All" removes the media filter, bringing back both artists.
        Assert.Equal(2, TreeTexts().Length)
    End Sub

    <Fact>
    Public Sub MusicFilterKeepsTracksWithOrWithoutMusic()
        Main.mnuViewMusicFilterWithMusic.PerformClick()
        Main.mnuViewTreeviewExpandAll.PerformClick()
        ' With music, the only leaf left is Abbey Road's track, shown as its track number, a dash
        ' and its name.
        Assert.Equal({"1 - Abbey Road Song"}, Nodes().Where(Function(n) n.Nodes.Count = 0).Select(Function(n) n.Text).ToArray())
        Main.mnuViewMusicFilterWithoutMusic.PerformClick()
        ' Both artists stay in the tree, since each has at least one track without music.
        Assert.Equal({"Beatles, The", "Dylan, Bob"}, TreeTexts())
        Main.mnuViewMusicFilterAll.PerformClick()
        Assert.True(Main.mnuViewMusicFilterAll.Checked)
    End Sub

    ' A track's credit in the album's track list is what it adds to the album's artists.
    <Fact>
    Public Sub ATrackCreditKeepsAnAddedArtistThatContainsTheAlbumArtist()
        ' Only the album artist's own name at the start is removed. For example, "Ann & Annie"
        ' with album artist "Ann" keeps "& Annie" whole.
        Assert.Equal("& Annie", getTrackArtistsToDisplay("Ann", "Ann & Annie"))
    End Sub

    <Fact>
    Public Sub CollapseAllAndExpandAllFoldTheTree()
        Main.mnuViewTreeviewExpandAll.PerformClick()
        Assert.True(Nodes().Where(Function(n) n.Nodes.Count > 0).All(Function(n) n.IsExpanded))
        Main.mnuViewTreeviewCollapseAll.PerformClick()
        ' After collapsing, only the top-level nodes are checked.
        Assert.True(Main.tvwMain.Nodes.Cast(Of TreeNode).All(Function(n) Not n.IsExpanded))
    End Sub

    <Fact>
    Public Sub MusicFilterIsIgnoredInAViewWithoutMusic()
        View("mnuTreeviewSongComposerSong").PerformClick()
        Main.mnuViewMusicFilterWithMusic.PerformClick()
        ' In a song/composer view the click leaves With Music unchecked and All checked.
        Assert.False(Main.mnuViewMusicFilterWithMusic.Checked)
        Assert.True(Main.mnuViewMusicFilterAll.Checked)
    End Sub

    <Fact>
    Public Sub AlbumsWithTheSelectedSongShowAsThumbnailsInReleaseOrder()
        ' All three albums are from 1969, so the stored release-year sort orders them by name.
        View("mnuTreeviewArtistArtistAlbum").PerformClick()
        ' In this view the track node of the shared song is selected, which leads to all three
        ' albums.
        SelectAlbum("1 - Abbey Road Song")
        Try
            Main.mnuViewMediumThumbnails.PerformClick()
            ' The three captions are the controls lblCaption1 to lblCaption3 in the thumbnail
            ' panel.
            Dim captions = Enumerable.Range(1, 3).Select(Function(i) Main.pnlTrackThumbnail.Controls("lblCaption" & i).Text).ToArray()
            Assert.Equal({"Abbey Road", "Highway 61", "The White Album"}, captions)
        Finally
            ' The view is returned to details so later tests start in the usual view.
            Main.mnuViewDetails.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub ARatingChangeRegroupsTheRatingView()
        View("mnuTreeviewAlbumRatingAlbum").PerformClick()
        Main.tvwMain.SelectedNode = Main.tvwMain.Nodes(0)
        Main.PopulateTreeview(False, False, False)
        rsAlbum.Filter = "Name = 'Highway 61'"
        Try
            ' Highway 61 moves from -1 to a rating of 30. The rating is written back before
            ' Update.
            rsAlbum.Fields("Rating").Value = 30
            modDataUpdate.albumRatingUpdate()
            rsAlbum.Update()
            Main.PopulateTreeview(False, False, False)
            ' The rating nodes have no text; their key is K and the rating.
            Assert.Equal({"K30", "K-1"}, Main.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name).ToArray())
        Finally
            rsAlbum.Filter = "Name = 'Highway 61'"
            ' Rating -1 is restored for later tests on the shared catalogue.
            rsAlbum.Fields("Rating").Value = -1
            rsAlbum.Update()
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
    End Sub

    <Fact>
    Public Sub AnArtistsOnlyAlbumWithAnUnreadableCoverShowsNoCover()
        ' A cover file that is not an image fails for the first record as well.
        File.WriteAllText(cat.Folder & "cover.jpg", "not an image")
        rsAlbum.Filter = "Name = 'Highway 61'"
        rsAlbum.Fields("PictureThumbnailDirectory").Value = cat.Folder : rsAlbum.Fields("PictureThumbnailFileName").Value = "cover.jpg"
        rsAlbum.Update()
        Try
            Main.mnuViewDetails.PerformClick()
            ' Dylan, Bob has only Highway 61, so the details grid has a single row.
            Main.tvwMain.SelectedNode = Main.tvwMain.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Dylan, Bob")
            Main.PopulateTreeview(False, False, False)
            ' The unreadable cover leaves the thumbnail cell empty, but the row is still filled.
            Assert.Null(Main.dgvAlbumDetails.Rows(0).Cells("PictureThumbnail").Value)
            Assert.Equal("Highway 61", Main.dgvAlbumDetails.Rows(0).Cells("Name").Value)
        Finally
            rsAlbum.Filter = "Name = 'Highway 61'"
            rsAlbum.Fields("PictureThumbnailDirectory").Value = "" : rsAlbum.Fields("PictureThumbnailFileName").Value = ""
            rsAlbum.Update()
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
        End Try
    End Sub

    <Fact>
    Public Sub FormattingTheWindowKeepsTheWindowsOfItsPanels()
        ' Under Mono a changed BorderStyle remakes the panel's window and leaves the old windows
        ' of its controls on screen, unpainted.
        Assert.Equal(1, cat.SplitPanelHandlesMade)
    End Sub

End Class
