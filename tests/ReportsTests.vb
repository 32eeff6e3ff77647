Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>A catalogue in a temp folder with two artists, three albums (one with a cover), discs, tracks, songs and
''' composers, two merchants (one unused), a wishlist entry and three discography entries.</summary>
Public Class ReportsCatalogue
    ''' <summary>
    ''' Dir ends in "/" so file names can be appended directly, as in Dir &amp; "cover.jpg".
    ''' </summary>
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "reports-" & Guid.NewGuid.ToString("N")) & "/"
    Public Beatles, Davis, Band, Solo, Amazon, Abbey, Blue, Lennon As Integer

    Public Sub New()
        Directory.CreateDirectory(Dir)
        strDataBaseDirectory = Dir : strDatabaseName = "Reports.mdb"
        modMain.Main(True, True)
        LoadReferenceData(True)
        ' A blank 20×20 JPEG becomes Abbey Road's cover; AlbumCoverJewelCaseWithoutTrackDetails
        ' compares the report's image bytes with this file.
        Using b As New Bitmap(20, 20)
            b.Save(Dir & "cover.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        ' Band is the default artist type and Solo is not; ArtistByArtistTypeForOneType selects
        ' only Solo.
        Band = Add(rsArtistType, "Name", "Band", "Default", True, "FK_SortnameFormattingID", 1)
        Solo = Add(rsArtistType, "Name", "Solo Artist", "Default", False, "FK_SortnameFormattingID", 2)
        Beatles = Add(rsArtist, "Name", "The Beatles", "SortName", "Beatles, The", "FK_TypeID", Band, "Notes", "", "PictureDirectory", "", "PictureFileName", "", "FK_CountryID", 0, "Website", "")
        Davis = Add(rsArtist, "Name", "Miles Davis", "SortName", "Davis, Miles", "FK_TypeID", Solo, "Notes", "", "PictureDirectory", "", "PictureFileName", "", "FK_CountryID", 0, "Website", "")
        Amazon = Add(rsMerchant, "Name", "Amazon")
        Dim hmv = Add(rsMerchant, "Name", "HMV")
        ' No album refers to Tower, so RedundantDataListsTheUnusedMerchant expects to find it.
        Add(rsMerchant, "Name", "Tower")
        ' CD has media type 1 and LP has media type 3; the media filters {1} and {3} in the tests
        ' depend on these values.
        Dim cd = Add(rsMedia, "Name", "CD", "Side", False, "Alpha", False, "FK_MediaTypeID", 1)
        Dim lp = Add(rsMedia, "Name", "LP", "Side", True, "Alpha", True, "FK_MediaTypeID", 3)
        Abbey = AddAlbum("Abbey Road", Beatles, cd, Amazon, "1969", 12.99, "05/03/2005", "cover.jpg", {"Come Together", "Something"})
        Blue = AddAlbum("Kind of Blue", Davis, lp, hmv, "1959", 20.0, "17/11/2007", "", {"So What"})
        ' Let It Be has no merchant (0), price -1 and no purchase date, so the Merchant Media
        ' Summary counts it under "No Merchant".
        AddAlbum("Let It Be", Beatles, lp, 0, "1970", -1, "", "", {"Let It Be"})
        Lennon = Add(rsComposer, "Name", "John Lennon", "Sortname", "Lennon, John", "DisplayName", "Lennon")
        Dim davisComposer = Add(rsComposer, "Name", "Miles Davis", "Sortname", "Davis, Miles", "DisplayName", "Davis")
        ' The literal song IDs assume the songs were numbered 1 to 4 in the order AddAlbum created
        ' them (Come Together, Something, So What, Let It Be), so Lennon gets 1 and 4 and Davis
        ' gets 3.
        For Each song In {1, 4}
            Add(rsSongComposer, "FK_SongID", song, "FK_ComposerID", Lennon, "FK_ComposerRoleID", 0, "FK_TrackID", 0, "Sequence", 1)
        Next
        Add(rsSongComposer, "FK_SongID", 3, "FK_ComposerID", davisComposer, "FK_ComposerRoleID", 0, "FK_TrackID", 0, "Sequence", 1)
        Dim format = Add(rsFormat, "Name", "Album")
        ' ArtistName is left empty; the artist is linked through rsWishlistArtist below, and
        ' WishlistShowsTheArtistsSortName expects "Beatles, The".
        Dim wish = Add(rsWishlist, "ArtistName", "", "AlbumName", "Revolver", "FK_FormatID", format, "ReleaseYear", "1966", "Notes", "", "Live", False, "Compilation", False, "FK_DiscographyID", 0)
        Add(rsWishlistArtist, "FK_ArtistID", Beatles, "FK_WishlistID", wish, "Sequence", 1, "FK_ArtistRoleID", 0)
        ' Each entry holds a name, a year, an artist ID and an album ID; Live at the BBC has album
        ' 0 and so is stored as Live.
        For Each d In {({"Abbey Road", "1969", Beatles, Abbey}), ({"Live at the BBC", "1994", Beatles, 0}), ({"Kind of Blue", "1959", Davis, Blue})}
            Dim id = Add(rsDiscography, "Name", d(0), "FK_FormatID", format, "Fk_AlbumID", d(3), "ReleaseYear", d(1), "Rating", 40, "Notes", "", "Live", d(3) = 0, "Compilation", False, "FK_DiscographyGroupID", 0)
            Add(rsDiscographyArtist, "FK_ArtistID", d(2), "FK_DiscographyID", id, "Sequence", 1, "FK_ArtistRoleID", 0)
        Next
    End Sub

    Private Function AddAlbum(name As String, artist As Integer, media As Integer, merchant As Integer, year As String, price As Double, bought As String, picture As String, tracks As String()) As Integer
        ' CurrentValue is twice the price, so Let It Be's -1 becomes -2; PictureDirectory is set
        ' only when a picture file is given, and the purchase dates are day first (17/11/2007).
        Dim id = Add(rsAlbum, "Name", name, "FK_CountryID", 0, "Fk_GenreID", 0, "FK_MediaID", media, "Fk_MerchantID", merchant, "FK_PackagingID", 0, "FK_RecordLabelID", 0,
                     "ReleaseYear", year, "RereleaseYear", "", "CatalogueNumber", "", "Barcode", "", "Notes", "", "PictureThumbnailDirectory", "", "PictureThumbnailFileName", "",
                     "PictureDirectory", If(picture = "", "", Dir), "PictureFileName", picture, "PurchasePrice", price, "PurchaseDate", bought, "Rating", 40, "CurrentValue", price * 2)
        Add(rsAlbumArtist, "FK_ArtistID", artist, "FK_AlbumID", id, "Sequence", 1, "FK_ArtistRoleID", 0)
        ' Each album gets exactly one disc, Disc 1, and all of its tracks go on it.
        Dim disc = Add(rsDisc, "Name", "Disc 1", "Sequence", 1, "FK_AlbumID", id, "BonusDisc", False, "PictureDirectory", "", "PictureFilename", "")
        For n = 1 To tracks.Length
            Dim song = Add(rsSong, "Name", tracks(n - 1), "Sortname", tracks(n - 1), "Instrumental", False, "Lyrics", "", "LyricSource", "", "Notes", "")
            ' TrackNo is the plain number ("1", not "01") and every track is 300 s long.
            Dim track = Add(rsTrack, "Name", tracks(n - 1), "FK_AlbumID", id, "FK_DiscID", disc, "FK_SongID", song, "TrackNo", CStr(n), "TrackSubNo", "", "Sequence", n, "Length", 300,
                            "Notes", "", "SortTrackNo", n, "MultiTrackSequence", 0, "MediaDirectory", "", "MediaFilename", "")
            Add(rsTrackArtist, "FK_TrackID", track, "FK_ArtistID", artist, "Sequence", 1, "FK_ArtistRoleID", 0)
        Next
        Return id
    End Function

End Class

''' <summary>Each report as the Reports menu runs it below frmReportParameters: ProduceXxx opens frmProgress,
''' whose worker thread runs CreateXxx; the report is read from the viewer window it opens.</summary>
Public Class ReportsTests
    Implements IClassFixture(Of ReportsCatalogue)
    Private ReadOnly C As ReportsCatalogue
    Private Message As String
    Private Headings As String()

    Public Sub New(catalogue As ReportsCatalogue)
        C = catalogue
    End Sub

    ''' <summary>The report the new viewer shows (Nothing if none opened); Message gets the caption of a message box.</summary>
    Private Function Run(name As String, produce As Action) As ReportDocument
        ' strReportSelected is set before produce runs, and Message is cleared so a caption left
        ' over from an earlier Run cannot be seen.
        strReportSelected = name : Message = ""
        ' Every 50 ms this closes any modal form except frmProgress, which produce shows itself,
        ' and records its caption; if several message boxes appear, Message keeps the last one.
        Dim closer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.Modal AndAlso TypeOf f IsNot frmProgress Then Message = f.Text : f.Close() : Exit For
                                    Next
                                End Sub
        produce()
        closer.Dispose()
        ' When the report had no data, no viewer opens and Run returns Nothing.
        Dim viewer = Application.OpenForms.OfType(Of frmReportViewer).FirstOrDefault
        If viewer Is Nothing Then Return Nothing
        ' Assigning to the function name sets the return value; Headings is still filled in before
        ' the viewer is closed.
        Run = viewer.crViewer.ReportSource
        ' Single requires the viewer to hold exactly one DataGridView, whose visible column
        ' headers become Headings.
        Headings = viewer.crViewer.Controls.OfType(Of DataGridView).Single.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray
        ' Closing the viewer ensures the next Run's FirstOrDefault can find only the viewer that
        ' Run opens.
        viewer.Close()
    End Function

    ''' <summary>A choice on frmReportParameters, saved in Report_Fields as SaveReportFieldsCheckBoxValues does.</summary>
    Private Shared Sub Choose(report As String, control As String, value As Boolean)
        ' The filter must match a row that already exists, because the value is written to the
        ' current record without adding a new one.
        rsReportFields.Filter = "Report = '" & report & "' and ControlName = '" & control & "'"
        rsReportFields.Fields("CheckBoxValue").Value = value
        rsReportFields.Update()
        ' A filter of 0 is adFilterNone, so the other users of rsReportFields see every row again.
        rsReportFields.Filter = 0
    End Sub

    Private Shared Function Col(rpt As ReportDocument, name As String) As String()
        ' Col returns the named column as strings, in row order, for exact array comparisons.
        Return rpt.Table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(name))).ToArray()
    End Function

    <Fact>
    Public Sub AlbumByArtistForOneArtistWithCovers()
        Dim rpt = Run("Album by Artist", Sub() ProduceAlbumByArtistReport({C.Beatles}, {-1}))
        Assert.IsType(Of crAlbumByArtistWithAlbumArt)(rpt)
        Assert.Equal({"Abbey Road", "Let It Be"}, Col(rpt, "Name"))
        Assert.Equal({"Beatles, The", "Beatles, The"}, Col(rpt, "FullArtistName"))
        ' The assertion expects a non-empty image in every row, including Let It Be, which has no
        ' cover file.
        Assert.True(rpt.Table.Rows.Cast(Of DataRow).All(Function(r) CType(r("Image"), Byte()).Length > 0))
    End Sub

    <Fact>
    Public Sub AlbumByArtistDetailedForOneAlbumByName()
        ' Both option buttons are stored as separate rows, so both are set to keep them
        ' consistent.
        Choose("Album by Artist Detailed", "optArtistName", True) : Choose("Album by Artist Detailed", "optArtistSortName", False)
        Choose("Album by Artist Detailed", "chkAlbumArt", False)
        Dim rpt As crArtistAlbumDetailedImage = Run("Album by Artist Detailed", Sub() ProduceAlbumByArtistDetailedReport({-1}, {-1}, C.Abbey))
        Assert.Equal({"Come Together", "Something"}, Col(rpt, "TrackName"))
        Assert.Equal({"The Beatles - Abbey Road", "The Beatles - Abbey Road"}, Col(rpt, "FullArtistAlbumName"))
        ' With chkAlbumArt off, the album image object is suppressed.
        Assert.True(rpt.GroupAlbumDetails.ReportObjects("imgAlbum").ObjectFormat.EnableSuppress)
        ' The rating of 40 is rendered as an image held in RatingImage.
        Assert.True(CType(rpt.Table.Rows(0)("RatingImage"), Byte()).Length > 0)
    End Sub

    <Fact>
    Public Sub AlbumByArtistDetailedBySortNameHeadsTheAlbumWithTheSortName()
        Choose("Album by Artist Detailed", "optArtistName", False) : Choose("Album by Artist Detailed", "optArtistSortName", True)
        Choose("Album by Artist Detailed", "chkAlbumArt", False)
        Dim rpt = Run("Album by Artist Detailed", Sub() ProduceAlbumByArtistDetailedReport({-1}, {-1}, C.Abbey))
        Assert.Equal({"Beatles, The - Abbey Road", "Beatles, The - Abbey Road"}, Col(rpt, "FullArtistAlbumName"))
    End Sub

    <Fact>
    Public Sub AlbumByArtistDetailedForOneAlbumOfOneMediaType()
        Choose("Album by Artist Detailed", "chkAlbumArt", False)
        ' Media type 1 is CD, so Abbey Road still passes the filter.
        Dim rpt = Run("Album by Artist Detailed", Sub() ProduceAlbumByArtistDetailedReport({-1}, {1}, C.Abbey))
        Assert.Equal({"Come Together", "Something"}, Col(rpt, "TrackName"))
    End Sub

    <Fact>
    Public Sub AlbumByArtistThumbnailForOneMediaType()
        ' Both LP albums, Kind of Blue and Let It Be, have media type 3.
        Dim rpt = Run("Album by Artist Thumbnail", Sub() ProduceAlbumByArtistThumbnailReport({-1}, {3}))
        Assert.Equal({"Kind of Blue", "Let It Be"}, Col(rpt, "Name"))
    End Sub

    <Fact>
    Public Sub AlbumCoverJewelCaseWithoutTrackDetails()
        Choose("Album Cover", "optCDJewelCase", True) : Choose("Album Cover", "optCDWallet", False) : Choose("Album Cover", "chkTrackDetails", False)
        Dim rpt As crAlbumCover = Run("Album Cover", Sub() ProduceAlbumCoverReport({C.Beatles}, {-1}))
        ' Without track details there is still one row per track, so Abbey Road's two tracks give
        ' two rows.
        Assert.Equal({"Abbey Road", "Abbey Road", "Let It Be"}, Col(rpt, "AlbumName"))
        Assert.True(rpt.AlbumDetails.SectionFormat.EnableSuppress)
        Assert.Equal(File.ReadAllBytes(C.Dir & "cover.jpg"), rpt.Table.Rows(0)("LargeImage"))
    End Sub

    <Fact>
    Public Sub AlbumValueForOneArtist()
        Dim rpt = Run("Album Value", Sub() ProduceAlbumValueReport({C.Davis}, {-1}))
        Assert.IsType(Of crAlbumValue)(rpt)
        Assert.Equal({"Kind of Blue"}, Col(rpt, "Name"))
        Assert.Equal("Davis, Miles", Col(rpt, "FullArtistName")(0))
    End Sub

    <Fact>
    Public Sub AlbumWithMissingArtworkMarksWhatIsMissing()
        Dim rpt = Run("Album with Missing Artwork", Sub() ProduceAlbumWithMissingArtwork({-1}))
        Assert.Equal({"Abbey Road", "Let It Be", "Kind of Blue"}, Col(rpt, "Name"))
        ' An "a" marks a missing image; only Abbey Road has a picture, and no album has a
        ' thumbnail.
        Assert.Equal({"", "a", "a"}, Col(rpt, "hasPicture"))
        Assert.Equal({"a", "a", "a"}, Col(rpt, "hasThumbnail"))
    End Sub

    <Fact>
    Public Sub ArtistMediaSummaryCountsTheTopMediaTypes()
        Dim rpt As crArtistMediaSummary = Run("Artist Media Summary", Sub() ProduceArtistMediaSummaryReport({-2}))
        Assert.Equal({"Beatles, The", "Davis, Miles"}, Col(rpt, "Artists"))
        ' The Beatles have two albums (Abbey Road and Let It Be) and Davis has one.
        Assert.Equal({"2", "1"}, Col(rpt, "Total"))
        ' The position of the media type columns comes from the text objects txtMediaType1 to
        ' txtMediaType8, so the Vinyl column is found by name; row 1 is Davis, whose LP counts as
        ' 1 there.
        Dim names = Enumerable.Range(1, 8).Select(Function(n) CType(rpt.MediaSummary.ReportObjects("txtMediaType" & n), TextObject).Text).ToList
        Assert.Equal("1", Col(rpt, "MediaType" & (names.IndexOf("Vinyl") + 1))(1))
    End Sub

    <Fact>
    Public Sub ArtistByArtistTypeForOneType()
        Dim rpt = Run("Artist by Artist Type", Sub() ProduceArtistByArtistTypeReport({C.Solo}))
        Assert.Equal({"Miles Davis"}, Col(rpt, "ArtistName"))
    End Sub

    <Fact>
    Public Sub DiscographyForOneArtistWithPageBreaks()
        Choose("Discography", "chkPageArtist", True)
        Dim rpt As crDiscography = Run("Discography", Sub() ProduceDiscographyReport({C.Beatles}))
        ' Live at the BBC is listed even though its album ID is 0.
        Assert.Equal({"Abbey Road", "Live at the BBC"}, Col(rpt, "Name"))
        Assert.Equal({"Beatles, The", "Beatles, The"}, Col(rpt, "Artists"))
        ' With chkPageArtist set, each artist's group footer starts a new page.
        Assert.True(rpt.GroupArtistDetailsFooter.SectionFormat.EnableNewPageAfter)
    End Sub

    <Fact>
    Public Sub MerchantMediaSummaryCountsAlbumsWithoutAMerchantToo()
        Dim rpt = Run("Merchant Media Summary", Sub() ProduceMerchantMediaSummaryReport({-2}))
        ' Let It Be appears as "No Merchant", and Tower, having no albums, does not appear.
        Assert.Equal({"Amazon", "HMV", "No Merchant"}, Col(rpt, "Merchant"))
        Assert.Equal({"1", "1", "1"}, Col(rpt, "Total"))
        ' The viewer heads the media type columns with the report's text objects and hides the unused ones.
        Assert.Contains("CD", Headings) : Assert.Contains("Vinyl", Headings) : Assert.DoesNotContain("MediaType3", Headings)
    End Sub

    <Fact>
    Public Sub PurchasesByMerchantWithoutCovers()
        Choose("Purchases by Merchant", "chkAlbumArt", False)
        Dim rpt = Run("Purchases by Merchant", Sub() ProducePurchasesByMerchantReport({C.Amazon}, {"-1"}))
        Assert.IsType(Of crPurchasesByMerchant)(rpt)
        Assert.Equal({"Abbey Road"}, Col(rpt, "Name"))
    End Sub

    ' An album whose current value was never entered (-1) still lists, with no value.
    <Fact>
    Public Sub PurchasesByMerchantWithoutCoversListsAnAlbumWithNoCurrentValue()
        ' CurrentValue is changed on the shared fixture, and the Finally block puts back the value
        ' read here so the other tests see the catalogue as built.
        rsAlbum.Filter = "Name = 'Abbey Road'"
        Dim value = rsAlbum.Fields("CurrentValue").Value
        rsAlbum.Fields("CurrentValue").Value = -1 : rsAlbum.Update()
        Try
            Choose("Purchases by Merchant", "chkAlbumArt", False)
            Dim rpt = Run("Purchases by Merchant", Sub() ProducePurchasesByMerchantReport({C.Amazon}, {"-1"}))
            Assert.IsType(Of crPurchasesByMerchant)(rpt)
            Assert.Equal({"Abbey Road"}, Col(rpt, "Name"))
        Finally
            rsAlbum.Filter = "Name = 'Abbey Road'" : rsAlbum.Fields("CurrentValue").Value = value : rsAlbum.Update() : rsAlbum.Filter = 0
        End Try
    End Sub

    <Fact>
    Public Sub PurchasesByYearForOneYear()
        ' start is taken before the run, so the write-time check shows the schema file was written
        ' by this run.
        Dim start = Now
        Dim rpt = Run("Purchases by Year", Sub() ProducePurchasesByYearReport({"2007"}))
        ' An empty Message means no message box appeared during the run.
        Assert.Equal("", Message)
        ' Its schema file goes to the temporary folder, not to "/", which an ordinary user can't write.
        Assert.True(File.GetLastWriteTime(Path.GetTempPath() & "dtAlbumWithLookUpData.xsd") >= start)
        Assert.IsType(Of crPurchasesByYearWithAlbumArt)(rpt)
        Assert.Equal({"Kind of Blue"}, Col(rpt, "Name"))
    End Sub

    <Fact>
    Public Sub SongByComposerForOneComposerBySortName()
        Choose("Song by Composer", "optComposerDisplayName", False) : Choose("Song by Composer", "optComposerSortName", True)
        Dim rpt = Run("Song by Composer", Sub() ProduceSongByComposerReport({C.Lennon}))
        ' These are Lennon's songs 1 and 4, headed by his sort name because optComposerSortName is
        ' chosen.
        Assert.Equal({"Come Together", "Let It Be"}, Col(rpt, "Name"))
        Assert.Equal({"Lennon, John", "Lennon, John"}, Col(rpt, "FullComposerDisplayName"))
    End Sub

    <Fact>
    Public Sub WishlistShowsTheArtistsSortName()
        Dim rpt = Run("Wishlist", Sub() ProduceWishlistReport())
        Assert.Equal({"Revolver"}, Col(rpt, "AlbumName"))
        Assert.Equal({"Beatles, The"}, Col(rpt, "ArtistName"))
    End Sub

    <Fact>
    Public Sub CatalogueStatisticsCountsTheCatalogue()
        ' frmReportParameters' SavePageSettings makes the report's row first; this report has no fallback to Default.
        AddReportPageSettingsRecord("Catalogue Statistics", True, True, True, True, True, True)
        Dim rpt As crStatistics = Run("Catalogue Statistics", Sub() ProduceStatisticsReport())
        ' First throws unless a "Total Albums" row exists; the catalogue holds three albums.
        Dim row = rpt.Table.Rows.Cast(Of DataRow).First(Function(r) CStr(r("Item_Col1")) = "Total Albums")
        Assert.Equal("3", CStr(row("ItemCount_Col1")))
        Assert.Equal("Catalogue Statistics", rpt.SummaryInfo.ReportTitle)
    End Sub

    <Fact>
    Public Sub RedundantDataListsTheUnusedMerchant()
        Dim rpt = Run("Redundant Data", Sub() ProduceRedundantDataReport())
        ' Each row's fields are joined with "|" so the merchant name can be found in whichever
        ' column holds it; First throws if no row contains Tower.
        Assert.Contains("Tower", rpt.Table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).First(Function(s) s.Contains("Tower")))
    End Sub

    <Fact>
    Public Sub NothingToReportGivesTheNoDataMessageAndNoViewer()
        ' No album was bought in 1999, so no viewer opens and the closer records the message box
        ' caption.
        Assert.Null(Run("Purchases by Year", Sub() ProducePurchasesByYearReport({"1999"})))
        Assert.Equal("No Report Data", Message)
    End Sub

    <Fact>
    Public Sub TheAllRowAndIdsBelowOneSelectEverything()
        ' Row 0 of a parameter grid is <All> (-1); the SQL builders skip IDs of 0 or less.
        Assert.Equal(3, Run("Album by Artist", Sub() ProduceAlbumByArtistReport({-1}, {-1})).Table.Rows.Count)
        ' Both -1 and 0 are skipped, so every artist type is included and both artists are listed.
        Assert.Equal(2, Run("Artist by Artist Type", Sub() ProduceArtistByArtistTypeReport({-1, 0})).Table.Rows.Count)
    End Sub

    <Fact>
    Public Sub PageSettingsOfTheReportOrElseDefault()
        ' No Wishlist page-settings row exists yet, so this run uses Default.
        Dim rpt As crWishlist = Run("Wishlist", Sub() ProduceWishlistReport())
        ' Default: header on the first page only (the report header), footer with everything.
        Assert.True(rpt.PageHeader.SectionFormat.EnableSuppress)
        Assert.False(rpt.ReportHeader.SectionFormat.EnableSuppress)
        ' Once this row exists, the same report uses it instead of Default, and the footer's date
        ' becomes suppressed while the page number stays.
        AddReportPageSettingsRecord("Wishlist", False, False, True, False, True, True)
        rpt = Run("Wishlist", Sub() ProduceWishlistReport())
        Assert.True(rpt.PageHeader.SectionFormat.EnableSuppress)
        Assert.True(rpt.ReportHeader.SectionFormat.EnableSuppress)
        Assert.True(rpt.PageFooter.ReportObjects("lblDate").ObjectFormat.EnableSuppress)
        Assert.False(rpt.PageFooter.ReportObjects("lblPageNo").ObjectFormat.EnableSuppress)
    End Sub
End Class
