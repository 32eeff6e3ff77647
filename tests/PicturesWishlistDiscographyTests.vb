Imports System.Reflection
Imports System.Windows.Forms

' Pictures (artist pictures among them), the wishlist and the discography,
' on the main window's test catalogue, read back in the main window.
Public Class PicturesWishlistDiscographyTests
    Implements IClassFixture(Of MainWindowCatalogue)
    ''' <summary>
    ''' The class fixture is made once for these tests, so they all share its catalogue and folder,
    ''' and each test sees what earlier ones saved.
    ''' </summary>
    Private ReadOnly cat As MainWindowCatalogue

    Public Sub New(c As MainWindowCatalogue)
        cat = c
    End Sub

    ''' <summary>
    ''' Counts the records that match a filter on a shared recordset, then clears the filter so
    ''' other code sees every row.
    ''' </summary>
    Private Shared Function Count(rs As ADODB.Recordset, filter As String) As Integer
        rs.Filter = filter
        Count = rs.RecordCount
        rs.Filter = ADODB.FilterGroupEnum.adFilterNone
    End Function

    ''' <summary>
    ''' Reads a field of the first record that matches, then clears the filter.
    ''' </summary>
    Private Shared Function Field(rs As ADODB.Recordset, filter As String, name As String) As Object
        rs.Filter = filter
        Field = rs.Fields(name).Value
        rs.Filter = ADODB.FilterGroupEnum.adFilterNone
    End Function

    Private Shared Function ArtistID(sortName As String) As Integer
        ' The sort name goes through FormatApostrophe before it is quoted in the filter.
        Return Field(rsArtist, "SortName = '" & FormatApostrophe(sortName) & "'", "ID")
    End Function

    Private Shared Function AlbumID(name As String) As Integer
        Return Field(rsAlbum, "Name = '" & name & "'", "ID")
    End Function

    ' A picture file as the file dialog gives it: a native folder and the file's name.
    Private Function Picture(name As String) As String
        ' Writes a 40 by 30 JPEG into the fixture's folder. Only the file name is returned because
        ' the folder is passed to the save separately.
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(cat.Folder & name, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return name
    End Function

    ' What File > Add Picture saves after the file dialog and the caption form.
    Private Sub AddPictures(sourceID As Integer, mode As String, names As String())
        For Each n In names
            ' The next sequence is worked out before each save, so the names take consecutive
            ' sequences in order. On an artist with no pictures yet, three names get 0, 1 and 2.
            MaintainPictureRecord(0, sourceID, mode, cat.Folder, Picture(n & ".jpg"), n, "", CalulateNextAvaliablePictureSequence(sourceID, mode), False)
        Next
    End Sub

    ' Runs act on the modal form T once it shows, then closes it; the caller's ShowDialog returns.
    Private Shared Sub OnDialog(Of T As Form)(act As Action(Of T), failure As List(Of Exception))
        ' The timer ticks on the UI thread, and the dialog's modal loop keeps it running while
        ' ShowDialog is blocked. OnDialog must therefore be called before the call that opens the
        ' dialog.
        Dim tmr As New Timer With {.Interval = 20}
        AddHandler tmr.Tick, Sub()
                                 Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                 ' Ticks do nothing until the form exists and is visible.
                                 If f Is Nothing OrElse Not f.Visible Then Return
                                 ' Stopping first means act runs only once, even if it takes
                                 ' longer than a tick.
                                 tmr.Stop()
                                 Try
                                     act(f)
                                 Catch ex As Exception
                                     ' Exceptions are collected instead of thrown, because a throw
                                     ' inside the modal loop would not reach the test. Each test
                                     ' asserts the list is empty.
                                     failure.Add(ex)
                                 End Try
                                 ' Closing the form lets the caller's ShowDialog return.
                                 f.Close()
                             End Sub
        tmr.Start()
    End Sub

    ' Right-clicks the n-th picture of frmMaintainPicture and picks an item of its context menu.
    Private Shared Sub PictureMenu(frm As frmMaintainPicture, n As Integer, item As String)
        Dim pct = frm.fraMaintainPicture.Controls("pct" & n)
        ' The protected OnMouseClick is invoked with a right-button click at (5, 5) on that
        ' picture, so the form's right-click handling runs before a menu item is picked.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pct, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
        ' As a mouse click on the item does (Mono's PerformClick does not raise the strip's ItemClicked).
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.cmsMaintainPicture, {New ToolStripItemClickedEventArgs(frm.cmsMaintainPicture.Items(item))})
    End Sub

    ' The artist grid of the wishlist and discography forms with one artist in it.
    Private Shared Function ArtistGrid(id As Integer) As DataGridView
        ArtistGrid = New DataGridView
        GenericFormatDatagrid(ArtistGrid, "dgvArtists")
        ' One row holding the artist ID and an empty second cell.
        ArtistGrid.Rows.Add(id, "")
    End Function

    ' A click on the artist's node in the main window's tree, twice: after earlier saves in the run
    ' the first click rebuilds the tree and the artist is shown only on the next.
    Private Shared Sub SelectArtistNode(sortName As String)
        For i = 1 To 2
            ' Single throws unless exactly one top-level node has this text.
            Main.tvwMain.SelectedNode = Main.tvwMain.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = sortName)
            Main.PopulateTreeview(False, False, False)
        Next
    End Sub

    <Fact>
    Public Sub ArtistPicturesShowWithCaptionsAndTheChosenDefaultBecomesTheArtistsPicture()
        Dim id = ArtistID("Dylan, Bob")
        AddPictures(id, "Artist", {"front", "live", "studio"})
        Dim failure As New List(Of Exception), tag As Object = Nothing, caption As String = ""
        OnDialog(Of frmMaintainPicture)(Sub(f)
                                            ' Picture controls are numbered from 1 in sequence
                                            ' order: pct2 is the second file, live, and its Tag
                                            ' holds the full path.
                                            tag = f.fraMaintainPicture.Controls("pct2").Tag
                                            caption = f.fraMaintainPicture.Controls("lblCaption3").Text
                                            ' Making the third picture the default is expected to
                                            ' mark its row at Sequence 2 and copy its file name to
                                            ' the artist.
                                            PictureMenu(f, 3, "PictureDefault")
                                        End Sub, failure)
        ' Opens the picture form modally; the handler set above acts on it.
        MorePicturesArtist(id)
        Assert.Empty(failure)
        Assert.Equal(cat.Folder & "live.jpg", tag)
        Assert.Equal("studio", caption)
        Assert.Equal(2, Field(rsPicture, "SourceType = 'Artist' and Default = true and SourceID = " & id, "Sequence"))
        ' The artist's picture, which the main window shows for the artist.
        Assert.Equal("studio.jpg", Field(rsArtist, "ID = " & id, "PictureFileName"))
    End Sub

    <Fact>
    Public Sub DeletingTheDefaultAlbumPictureClosesTheGapAndTheFirstBecomesTheDefault()
        Dim album = AlbumID("Beatles, The Album")
        AddPictures(album, "Album", {"cover", "inlay", "back"})
        ' The second album picture, inlay, becomes the default directly in the recordset and is
        ' saved with Update.
        rsPicture.Filter = "SourceType = 'Album' and Sequence = 1 and SourceID = " & album
        rsPicture.Fields("Default").Value = True
        rsPicture.Update()
        rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone
        Dim failure As New List(Of Exception)
        ' Deletes pct2, the default picture.
        OnDialog(Of frmMaintainPicture)(Sub(f) PictureMenu(f, 2, "PictureDelete"), failure)
        MorePicturesAlbum(album)
        Assert.Empty(failure)
        Assert.Equal(2, Count(rsPicture, "SourceType = 'Album' and SourceID = " & album))
        ' The gap is closed: back moves from sequence 2 to sequence 1.
        Assert.Equal("back.jpg", Field(rsPicture, "SourceType = 'Album' and Sequence = 1 and SourceID = " & album, "PictureFileName"))
        ' With the default gone, the first picture, sequence 0, becomes the default and supplies
        ' the album's picture file.
        Assert.Equal(0, Field(rsPicture, "SourceType = 'Album' and Default = true and SourceID = " & album, "Sequence"))
        Assert.Equal("cover.jpg", Field(rsAlbum, "ID = " & album, "PictureFileName"))
    End Sub

    <Fact>
    Public Sub ViewPicturesOpensAtTheDefaultWithItsCaptionAndNotesAndStepsOn()
        Dim id = ArtistID("Beatles, The")
        AddPictures(id, "Artist", {"early", "late"})
        ' The first picture is saved again with the caption Early and a note.
        MaintainPictureRecord(Field(rsPicture, "SourceType = 'Artist' and Sequence = 0 and SourceID = " & id, "ID"), id, "Artist", cat.Folder, "early.jpg", "Early", "Hamburg", 0, True)
        Dim failure As New List(Of Exception), seen As New List(Of String)
        OnDialog(Of frmViewPicture)(Sub(f)
                                        seen.AddRange({f.lblCaption.Text, f.rtbNotes.Text, f.btnPreviousPicture.Visible.ToString})
                                        f.btnNextPicture.PerformClick()
                                        seen.AddRange({f.lblCaption.Text, f.btnNextPicture.Visible.ToString, f.pctViewPicture.Tag})
                                    End Sub, failure)
        ' Opened with -1 rather than a sequence, the form is expected to start on the picture that
        ' was just made the default.
        DisplayPictureWithDetails(id, "Artist", -1)
        Assert.Empty(failure)
        ' First view: Early, its note, and Previous hidden. After Next: the caption late, Next
        ' hidden as the last picture, and late's full path.
        Assert.Equal({"Early", "Hamburg", "False", "late", "False", cat.Folder & "late.jpg"}, seen)
    End Sub

    <Fact>
    Public Sub WishlistAlbumIsAddedRenamedShownInTheWishlistViewAndDeleted()
        Dim grid = ArtistGrid(ArtistID("Beatles, The"))
        strMaintainWishlistAlbumMode = "Add"
        ResetWishlistClass(clsSelectedWishlist)
        clsSelectedWishlist.AlbumName = "Let It Be" : clsSelectedWishlist.ReleaseYear = "1970"
        ' The artist comes from the grid, with role 0 for its single row.
        MaintainWishlistRecord(clsSelectedWishlist, False, {0}, grid)
        Dim id = clsSelectedWishlist.ID
        strMaintainWishlistAlbumMode = "Maintain"
        PopulateWishlistClass(clsSelectedWishlist, id)
        clsSelectedWishlist.AlbumName = "Let It Be... Naked"
        MaintainWishlistRecord(clsSelectedWishlist, False, {0}, grid)
        ' A rename in Maintain mode must not add a second artist row.
        Assert.Equal(1, Count(rsWishlistArtist, "FK_WishlistID = " & id))
        ' The menu click switches the main window to the wishlist; the grid and the first tree
        ' node's children are read from there.
        Main.mnuMiscellaneousWishlistViewWishlist.PerformClick()
        Assert.Contains("Let It Be... Naked", Main.dgvWishlist.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("AlbumName").Value)))
        Assert.Contains("Beatles, The", Main.tvwMain.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' The delete is expected to remove the wishlist artist rows as well as the entry.
        DeleteData(id, "Let It Be... Naked", "Wishlist")
        Assert.Equal(0, Count(rsWishlist, "ID = " & id))
        Assert.Equal(0, Count(rsWishlistArtist, "FK_WishlistID = " & id))
    End Sub

    <Fact>
    Public Sub DiscographyAlbumIsAddedAssociatedShownInTheDiscographyViewAndDeleted()
        Dim artist = ArtistID("Dylan, Bob"), album = AlbumID("Dylan, Bob Album")
        strMaintainDiscographyAlbumMode = "Add"
        For Each n In {"Blonde on Blonde", "Desire"}
            ResetDiscographyClass(clsSelectedDiscography)
            clsSelectedDiscography.Name = n
            MaintainDiscographyRecord(clsSelectedDiscography, False, {0}, ArtistGrid(artist))
        Next
        ' The loop leaves the last saved entry, Desire, in the class, so this is its ID.
        Dim desire = clsSelectedDiscography.ID
        ' Associate Album: what AssoicateAlbumToDiscography saves once an album is picked.
        PopulateDiscographyClass(clsSelectedDiscography, desire)
        clsSelectedDiscography.FK_AlbumID = album
        ' The save with True and no artist data is the one the association makes.
        MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
        Main.mnuMiscellaneousDiscographyViewDiscography.PerformClick()
        SelectArtistNode("Dylan, Bob")
        ' Rows are collected from every grid on the discography panel and sorted by name, so the
        ' assert does not depend on grid order.
        Dim rows = Main.pnlDiscography.Controls.OfType(Of DataGridView).SelectMany(Function(g) g.Rows.Cast(Of DataGridViewRow)).ToList()
        Assert.Equal({"Blonde on Blonde", "Desire"}, rows.Select(Function(r) CStr(r.Cells("Name").Value)).OrderBy(Function(s) s))
        Assert.Equal(album, CInt(rows.Single(Function(r) r.Cells("Name").Value = "Desire").Cells("FK_AlbumID").Value))
        DeleteData(desire, "Desire", "Discography")
        Assert.Equal(0, Count(rsDiscography, "ID = " & desire))
        Assert.Equal(0, Count(rsDiscographyArtist, "FK_DiscographyID = " & desire))
    End Sub

    <Fact>
    Public Sub AssociatingRatesAnUnratedAlbumButNeverOverwritesARating()
        Dim album = AlbumID("Beatles, The Album")
        strMaintainDiscographyAlbumMode = "Add"
        ' Two entries link the same album, rated 4 first and 2 second.
        For Each rating In {4, 2}
            ResetDiscographyClass(clsSelectedDiscography)
            clsSelectedDiscography.Name = "Rated " & rating : clsSelectedDiscography.Rating = rating
            clsSelectedDiscography.FK_AlbumID = album
            MaintainDiscographyRecord(clsSelectedDiscography, False, {0}, ArtistGrid(ArtistID("Beatles, The")))
        Next
        ' The first link rates the album; the second must leave that 4 in place.
        Assert.Equal(4, Field(rsAlbum, "ID = " & album, "Rating"))
    End Sub

    <Fact>
    Public Sub ADiscographyAlbumOnTheWishlistFollowsItsRenameAndIsListedOnce()
        Dim artist = ArtistID("Beatles, The")
        strMaintainDiscographyAlbumMode = "Add"
        ResetDiscographyClass(clsSelectedDiscography)
        clsSelectedDiscography.Name = "Rubber Soul"
        MaintainDiscographyRecord(clsSelectedDiscography, False, {0}, ArtistGrid(artist))
        Dim disc = clsSelectedDiscography.ID
        ' The wishlist entry is expected to copy the discography entry's artist.
        AddToWishlist(disc)
        Dim wish As Integer = Field(rsWishlist, "FK_DiscographyID = " & disc, "ID")
        Assert.Equal(artist, Field(rsWishlistArtist, "FK_WishlistID = " & wish, "FK_ArtistID"))
        PopulateDiscographyClass(clsSelectedDiscography, disc)
        clsSelectedDiscography.Name = "Rubber Soul (Remastered)"
        MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
        Assert.Equal("Rubber Soul (Remastered)", Field(rsWishlist, "ID = " & wish, "AlbumName"))
        ' After the rename the wishlist entry carries the new name, and the entry still appears
        ' only once.
        Assert.Equal(1, Count(rsWishlist, "FK_DiscographyID = " & disc))
    End Sub

    ' Remove the first of two artists on the album and discography forms, then Save: the artist left keeps its own role.
    <Fact>
    Public Sub RemovingTheFirstArtistOfAnAlbumKeepsTheRoleOfTheNext()
        ' Two new roles are given to the first and second artists, so a wrong role after the
        ' removal can be told apart.
        Dim featuring = Add(rsArtistRole, "Name", "Featuring", "AlternateName", "featuring")
        Dim withRole = Add(rsArtistRole, "Name", "With", "AlternateName", "with")
        Dim dylan = ArtistID("Dylan, Bob")
        strMaintainAlbumMode = "Add"
        ResetAlbumClass(clsSelectedAlbum)
        clsSelectedAlbum.Name = "Two Roles" : clsSelectedAlbum.FK_MediaID = Field(rsMedia, "Name = 'CD'", "ID")
        MaintainAlbumRecord(clsSelectedAlbum, 0, False, {featuring, withRole}, {ArtistID("Beatles, The"), dylan})
        Dim album = clsSelectedAlbum.ID
        Dim grid = ArtistGrid(ArtistID("Beatles, The"))
        grid.Rows.Add(dylan, "")
        strMaintainDiscographyAlbumMode = "Add"
        ResetDiscographyClass(clsSelectedDiscography)
        clsSelectedDiscography.Name = "Two Roles"
        MaintainDiscographyRecord(clsSelectedDiscography, False, {featuring, withRole}, grid)
        Dim disc = clsSelectedDiscography.ID
        Dim failure As New List(Of Exception)
        ' Puts the current cell on the first row's Name cell, removes that artist and saves the
        ' form.
        Dim removeFirst = Sub(dgv As DataGridView, remove As Button, save As Button)
                              dgv.CurrentCell = dgv.Rows(0).Cells("Name")
                              remove.PerformClick()
                              save.PerformClick()
                          End Sub
        ' Each OnDialog is set up just before the call that opens its form modally.
        OnDialog(Of frmMaintainAlbum)(Sub(f) removeFirst(f.dgvArtists, f.btnArtistRemove, f.btnSave), failure)
        MaintainAlbum(album)
        OnDialog(Of frmMaintainDiscographyAlbum)(Sub(f) removeFirst(f.dgvArtists, f.btnArtistRemove, f.btnSave), failure)
        MaintainDiscography(disc)
        Assert.Empty(failure)
        Assert.Equal(1, Count(rsAlbumArtist, "FK_AlbumID = " & album))
        ' The artist left keeps the With role and does not take Featuring from the removed artist.
        Assert.Equal(withRole, Field(rsAlbumArtist, "FK_AlbumID = " & album & " and FK_ArtistID = " & dylan, "FK_ArtistRoleID"))
        Assert.Equal(1, Count(rsDiscographyArtist, "FK_DiscographyID = " & disc))
        Assert.Equal(withRole, Field(rsDiscographyArtist, "FK_DiscographyID = " & disc & " and FK_ArtistID = " & dylan, "FK_ArtistRoleID"))
        ' The two rows are removed so the fixture's catalogue is left as it was.
        DeleteData(disc, "Two Roles", "Discography")
        DeleteData(album, "Two Roles", "Album")
    End Sub

    ' Save + on the artist form, then a second artist without a website.
    <Fact>
    Public Sub SaveAndAddStartsTheNextArtistWithoutTheWebsiteOfTheLast()
        ' In a one-line If, the statements after Then that are joined by colons all belong to the
        ' If, so the mode is set only when a type has to be added.
        If rsArtistType.RecordCount = 0 Then strSelectGenericMode = "Add" : MaintainArtistTypeRecord(0, "Band", True, 1)
        Dim failure As New List(Of Exception)
        OnDialog(Of frmMaintainArtist)(Sub(f)
                                           f.txtName.Text = "Website Artist"
                                           f.rtbWebsite.Text = "www.example.org"
                                           ' Save + saves the first artist and leaves the form
                                           ' open for the next one.
                                           f.btnSaveAdd.PerformClick()
                                           f.txtName.Text = "No Website Artist"
                                           f.btnSave.PerformClick()
                                       End Sub, failure)
        modLaunchForms.AddArtist()
        Assert.Empty(failure)
        Assert.Contains("www.example.org", CStr(Field(rsArtist, "Name = 'Website Artist'", "Website")))
        ' The second artist's website is expected to be empty and not carried over from the first.
        Assert.Equal("", Field(rsArtist, "Name = 'No Website Artist'", "Website"))
    End Sub

    <Fact>
    Public Sub CancellingAnAlbumAddedFromTheWishlistKeepsTheWishlistEntry()
        strMaintainWishlistAlbumMode = "Add"
        ResetWishlistClass(clsSelectedWishlist)
        clsSelectedWishlist.AlbumName = "Help!" : clsSelectedWishlist.ReleaseYear = "1965"
        MaintainWishlistRecord(clsSelectedWishlist, False, {0}, ArtistGrid(ArtistID("Beatles, The")))
        Dim id = clsSelectedWishlist.ID
        Main.mnuMiscellaneousWishlistViewWishlist.PerformClick()
        ' DoEvents lets the grid lay out its rows before a cell's screen rectangle is read.
        Application.DoEvents()
        ' Right-clicks the entry's row and picks Add Album; the album form is closed unsaved.
        Dim row = Main.dgvWishlist.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("AlbumName").Value) = "Help!")
        Dim cell = Main.dgvWishlist.GetCellDisplayRectangle(row.Cells("AlbumName").ColumnIndex, row.Index, False)
        ' A right-click two pixels inside the entry's cell, through the protected OnMouseClick.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.dgvWishlist, {New MouseEventArgs(MouseButtons.Right, 1, cell.X + 2, cell.Y + 2, 0)})
        Dim failure As New List(Of Exception)
        ' The album form is expected to open with the wishlist name filled in. It is then closed
        ' without saving.
        OnDialog(Of frmMaintainAlbum)(Sub(f) Assert.Equal("Help!", f.txtName.Text), failure)
        ' Picking AlbumAdd opens the album form modally; the handler above closes it.
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.cmsControlCell, {New ToolStripItemClickedEventArgs(Main.cmsControlCell.Items("AlbumAdd"))})
        Assert.Empty(failure)
        ' Cancelling must leave the wishlist entry in place.
        Assert.Equal(1, Count(rsWishlist, "ID = " & id))
        DeleteData(id, "Help!", "Wishlist")
        ' Cleanup ends with a click on the mnuTreeviewArtistArtistAlbum item, moving the shared
        ' main window off the wishlist view this test opened.
        CType(Main.mnuTreeview.DropDownItems("mnuTreeviewArtist"), ToolStripMenuItem).DropDownItems("mnuTreeviewArtistArtistAlbum").PerformClick()
    End Sub

    <Fact>
    Public Sub RemovingTheFirstArtistOfAWishlistAlbumKeepsTheOtherArtistsRole()
        strSelectGenericType = "Artist_Role" : strSelectGenericMode = "Add"
        Assert.True(MaintainSingleFieldData("Artist_Role", 0, "duet with"))
        Dim role As Integer = Field(rsArtistRole, "Name = 'duet with'", "ID")
        Dim grid = ArtistGrid(ArtistID("Beatles, The"))
        grid.Rows.Add(ArtistID("Dylan, Bob"), "")
        strMaintainWishlistAlbumMode = "Add"
        ResetWishlistClass(clsSelectedWishlist)
        clsSelectedWishlist.AlbumName = "Together"
        ' The first artist gets role 0 and the second the new role.
        MaintainWishlistRecord(clsSelectedWishlist, False, {0, role}, grid)
        Dim id = clsSelectedWishlist.ID
        ' The wishlist form in Maintain mode: the first artist is removed and the album saved.
        strMaintainWishlistAlbumMode = "Maintain"
        ' The form is given no ID and opens on the entry left in clsSelectedWishlist, in Maintain
        ' mode.
        Dim f As New frmMaintainWishlistAlbum
        f.Show()
        f.dgvArtists.CurrentCell = f.dgvArtists.Rows(0).Cells(1)
        f.btnArtistRemove.PerformClick()
        f.btnSave.PerformClick()
        Assert.Equal(ArtistID("Dylan, Bob"), CInt(Field(rsWishlistArtist, "FK_WishlistID = " & id, "FK_ArtistID")))
        ' The artist left keeps its own role.
        Assert.Equal(role, CInt(Field(rsWishlistArtist, "FK_WishlistID = " & id, "FK_ArtistRoleID")))
    End Sub

    <Fact>
    Public Sub APictureWiderThanTheScreenIsViewedInAWindowThatFitsIt()
        ' The sequence is taken before the save, and the view is then opened on that same
        ' sequence.
        Dim album = AlbumID("Dylan, Bob Album"), seq = CalulateNextAvaliablePictureSequence(album, "Album")
        ' The picture is 2600 pixels wide, wider than the working area.
        Using b As New Drawing.Bitmap(2600, 1000)
            b.Save(cat.Folder & "panorama.jpg", Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        MaintainPictureRecord(0, album, "Album", cat.Folder, "panorama.jpg", "", "", seq, False)
        Dim failure As New List(Of Exception), width = 0
        OnDialog(Of frmViewPicture)(Sub(f) width = f.Width, failure)
        DisplayPictureWithDetails(album, "Album", seq)
        Assert.Empty(failure)
        ' The viewing window must be at least 1 pixel wide and no wider than the working area.
        Assert.InRange(width, 1, SystemInformation.WorkingArea.Width)
    End Sub

End Class
