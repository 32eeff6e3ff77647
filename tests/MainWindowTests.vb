Imports System.Windows.Forms

Friend Module MainWindowForm
    Friend ReadOnly Property Main As frmMain
        Get
            ' Reading the VB default instance after it was set to Nothing creates a new frmMain.
            Return QuataBex.My.MyProject.Forms.frmMain
        End Get
    End Property
End Module

' Main window jobs, run on a catalogue made in a temp folder and shown in Main.
Public Class MainWindowCatalogue
    Implements IDisposable
    ''' <summary>
    ''' A separate temp folder is used for this fixture, whose catalogue is shared by all tests in
    ''' the class.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mainwin" & Guid.NewGuid.ToString("N")) & "/"

    Public Sub New()
        ' A fresh main window: an earlier test's window holds that test's player and playlist.
        QuataBex.My.MyProject.Forms.frmMain = Nothing
        QuataBex.My.MySettings.Default.DonatePopupLastShown = Now
        ' The directory settings are made before modMain.Main, which creates the catalogue there.
        InitialDirectoryControl()
        strDataBaseDirectory = Folder
        strDatabaseName = "cat.mdb"
        modMain.Main(True, True)
        rsMedia.AddNew()
        ' A single CD medium is used for every album below.
        rsMedia.Fields("Name").Value = "CD" : rsMedia.Fields("FK_MediaTypeID").Value = 1
        rsMedia.Update()
        ' Each artist gets an album named after them, with the artist linked in role 1.
        For Each a In {"Beatles, The", "Dylan, Bob"}
            rsArtist.AddNew()
            rsArtist.Fields("Name").Value = a : rsArtist.Fields("SortName").Value = a
            For Each f In {"FK_TypeID", "FK_CountryID"} : rsArtist.Fields(f).Value = 0 : Next
            For Each f In {"Notes", "PictureDirectory", "PictureFileName", "Website"} : rsArtist.Fields(f).Value = "" : Next
            rsArtist.Update()
            ' The ID is read after Update, once the new row has its key, and is used for the album
            ' link.
            Dim artistId As Integer = rsArtist.Fields("ID").Value
            rsAlbum.AddNew()
            ' The media key comes from rsMedia's current row, the CD added above.
            rsAlbum.Fields("Name").Value = a & " Album" : rsAlbum.Fields("ReleaseYear").Value = "1969" : rsAlbum.Fields("Rating").Value = -1 : rsAlbum.Fields("FK_MediaID").Value = rsMedia.Fields("ID").Value
            For Each f In {"FK_CountryID", "Fk_GenreID", "Fk_MerchantID", "FK_PackagingID", "FK_RecordLabelID", "PurchasePrice", "CurrentValue"} : rsAlbum.Fields(f).Value = 0 : Next
            For Each f In {"RereleaseYear", "CatalogueNumber", "Barcode", "Notes", "PictureThumbnailDirectory", "PictureThumbnailFileName", "PictureDirectory", "PictureFileName", "PurchaseDate"} : rsAlbum.Fields(f).Value = "" : Next
            rsAlbum.Update()
            rsAlbumArtist.AddNew()
            rsAlbumArtist.Fields("FK_ArtistID").Value = artistId : rsAlbumArtist.Fields("FK_AlbumID").Value = rsAlbum.Fields("ID").Value
            rsAlbumArtist.Fields("Sequence").Value = 0 : rsAlbumArtist.Fields("FK_ArtistRoleID").Value = 1
            rsAlbumArtist.Update()
        Next
        ' The recordsets are reopened so the window reads the rows added directly.
        CloseAllRecordSet() : populateRS()
        LoadReferenceData(True)
        LoadColourScheme()
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
    End Sub
End Class

Public Class MainWindowTests
    Implements IClassFixture(Of MainWindowCatalogue)
    Private ReadOnly cat As MainWindowCatalogue

    Public Sub New(c As MainWindowCatalogue)
        cat = c
    End Sub

    Private Function TreeTexts() As String()
        Return Main.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    Private Function ViewItem(name As String) As ToolStripMenuItem
        ' Searches only the second-level view items, not the top-level menus themselves.
        Return Main.mnuTreeview.DropDownItems.Cast(Of ToolStripItem).OfType(Of ToolStripMenuItem).SelectMany(Function(p) p.DropDownItems.OfType(Of ToolStripMenuItem)).First(Function(i) i.Name = name)
    End Function

    <Fact>
    Public Sub EveryTreeviewViewFillsTheTree()
        For Each parent In Main.mnuTreeview.DropDownItems.OfType(Of ToolStripMenuItem)()
            For Each view In parent.DropDownItems.OfType(Of ToolStripMenuItem)()
                view.PerformClick()
                ' Checked shows that the view ran, and the message names any view that failed.
                Assert.True(view.Checked, view.Name)
            Next
        Next
        ViewItem("mnuTreeviewAlbumAlbumTrack").PerformClick()
        Assert.Equal({"Beatles, The Album", "Dylan, Bob Album"}, TreeTexts())
        ViewItem("mnuTreeviewArtistArtistAlbum").PerformClick()
        Assert.Equal({"Beatles, The", "Dylan, Bob"}, TreeTexts())
    End Sub

    <Fact>
    Public Sub LetterFilterKeepsTheArtistsOfThatLetterOnly()
        ViewItem("mnuTreeviewArtistArtistAlbum").PerformClick()
        ' D keeps only Dylan, Bob, and a second click on D clears the filter.
        Main.tbrTreeviewAlphabeticFilterbtnFilterD.PerformClick()
        Assert.Equal({"Dylan, Bob"}, TreeTexts())
        Main.tbrTreeviewAlphabeticFilterbtnFilterD.PerformClick()
        Main.tbrTreeviewAlphabeticFilterbtnFilterQ.PerformClick()
        ' No artist starts with Q, so the tree is empty.
        Assert.Empty(TreeTexts())
        Main.tbrTreeviewAlphabeticFilterbtnFilterQ.PerformClick()
        Assert.Equal(2, TreeTexts().Length)
    End Sub

    <Fact>
    Public Sub HidingTheLetterBarIsRememberedInTheCatalogue()
        ' Each click toggles the letter bar, saving "False" and then "True" in the reference row.
        Main.tbrTreeviewbtnChangeFilterAlphaStatus.PerformClick()
        rsReference.Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarAlphabeticFilter'"
        Assert.Equal("False", CStr(rsReference.Fields("Details").Value))
        Main.tbrTreeviewbtnChangeFilterAlphaStatus.PerformClick()
        ' The filter is set again so the row is read back after the second click.
        rsReference.Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = 'ToolbarAlphabeticFilter'"
        Assert.Equal("True", CStr(rsReference.Fields("Details").Value))
        rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone
    End Sub

    <Fact>
    Public Sub OpenLogShowsTheFileAndSavesItBack()
        ' The log is written with a CRLF line ending so that the first line is read back as "first
        ' line".
        File.WriteAllText(cat.Folder & "log.txt", "first line" & vbCrLf)
        Dim frm As New frmViewLog With {.LogFileDirectory = cat.Folder, .LogFileName = "log.txt"}
        frm.Show()
        Assert.Equal("first line", frm.rtbLyrics.Lines(0))
        Assert.IsAssignableFrom(Of JBGroupBox)(frm.fraMaintainSongLyrics)
        frm.rtbLyrics.AppendText("second line")
        ' Saving writes the text box back to the same file.
        frm.btnSave.PerformClick()
        Assert.Contains("second line", File.ReadAllText(cat.Folder & "log.txt"))
    End Sub

    <Fact>
    Public Sub GridsGetAFontWhenTheirStyleIsReset()
        Dim dgv As New DataGridView With {.Font = New Drawing.Font("Arial", 9)}
        modDataGrid.GenericFormatDatagrid(dgv, "dgvAlbumDetails")
        ' Formatting must give the default cell style the grid's own Font object, not a copy.
        Assert.Same(dgv.Font, dgv.DefaultCellStyle.Font)
    End Sub

End Class
