Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'form level DisplayContents objects for treeview and screen

    'form level flags to track current mode


#Region " PUBLIC FUNCTION - determine if treeview requires updating "
    ''' <summary>
    ''' The first block applies to both tree and screen. The isScreenDisplay block adds role and
    ''' minor changes, which only alter what the main screen shows. Both sides of each And are
    ''' evaluated, so contents must not be Nothing. If anything throws, the function falls out after
    ''' ErrorProcess and returns False.
    ''' </summary>
    Private Function doesTreeviewNeedUpdating(ByVal contents As clsDisplayContents, ByVal isScreenDisplay As Boolean) As Boolean
        'determines of the treeview for the selected mode needs refreshing
        '   by examining the updateDetails object
        Try
            'if nta then screen will need to be refreshed
            'ALBUM TABLE
            If updateDetails.FilterMediaChange And contents.ContainsAlbum Then Return True
            If updateDetails.FilterMusicChange And contents.ContainsAlbum Then Return True
            'ARTIST TABLE - Name change updated anyway... no need /check/
            If updateDetails.AlbumArtistUpdate And contents.ContainsAlbum And contents.ContainsArtist Then Return True
            If updateDetails.AlbumCountryUpdate And contents.ContainsAlbum And contents.ContainsCountry Then Return True
            If updateDetails.AlbumGenreUpdate And contents.ContainsAlbum And contents.ContainsGenre Then Return True
            If updateDetails.AlbumMajorUpdate And contents.ContainsAlbum Then Return True
            If updateDetails.AlbumMediaUpdate And contents.ContainsAlbum And contents.ContainsMedia Then Return True
            If updateDetails.AlbumMediaUpdate And contents.ContainsAlbum And contents.ContainsMediaType Then Return True
            If updateDetails.AlbumMerchantUpdate And contents.ContainsAlbum And contents.ContainsMerchant Then Return True
            If updateDetails.AlbumPackagingUpdate And contents.ContainsAlbum And contents.ContainsPackaging Then Return True
            If updateDetails.AlbumPurchaseDateUpdate And contents.ContainsAlbum And contents.ContainsPurchaseYear Then Return True
            If updateDetails.AlbumRatingUpdate And contents.ContainsAlbum And contents.ContainsRating Then Return True
            If updateDetails.AlbumRecordLabelUpdate And contents.ContainsAlbum And contents.ContainsRecordLabel Then Return True
            If updateDetails.AlbumReleaseYearUpdate And contents.ContainsAlbum And contents.ContainsReleaseYear Then Return True
            If updateDetails.ArtistArtistTypeUpdate And contents.ContainsArtist And contents.ContainsArtistType Then Return True
            If updateDetails.ArtistCountryUpdate And contents.ContainsArtist And contents.ContainsCountry Then Return True
            If updateDetails.ArtistMajorUpdate And contents.ContainsArtist Then Return True
            If updateDetails.ArtistTypeMajorUpdate And contents.ContainsArtistType Then Return True
            ' need to check this is required - only when track is deleted
            If updateDetails.ComposerMajorUpdate And contents.ContainsComposer Then Return True
            If updateDetails.CountryMajorUpdate And contents.ContainsCountry Then Return True
            If updateDetails.DiscMajorUpdate And contents.ContainsDisc Then Return True
            If updateDetails.DiscographyArtistUpdate And contents.ContainsArtist And contents.ContainsDiscography Then Return True
            If updateDetails.DiscographyMajorUpdate And contents.ContainsDiscography Then Return True
            If updateDetails.GenreMajorUpdate And contents.ContainsGenre Then Return True
            If updateDetails.MediaMajorUpdate And contents.ContainsMedia Then Return True
            If updateDetails.MediaTypeMajorUpdate And contents.ContainsMediaType Then Return True
            If updateDetails.MerchantMajorUpdate And contents.ContainsMerchant Then Return True
            If updateDetails.PackagingMajorUpdate And contents.ContainsPackaging Then Return True
            If updateDetails.RecordLabelMajorUpdate And contents.ContainsRecordLabel Then Return True
            If updateDetails.SongComposerUpdate And contents.ContainsSong And contents.ContainsComposer Then Return True
            If updateDetails.SongMajorUpdate And contents.ContainsSong Then Return True
            If updateDetails.TrackMajorUpdate And contents.ContainsTrack Then Return True
            If updateDetails.WishlistArtistUpdate And contents.ContainsArtist And contents.ContainsWishlist Then Return True

            If isScreenDisplay Then
                If updateDetails.DiscographyGroupMajorUpdate And contents.ContainsDiscographyGroup Then Return True
                If updateDetails.FormatMajorUpdate And contents.ContainsFormat Then Return True
                If updateDetails.DiscographyArtistRoleUpdate And contents.ContainsDiscography And contents.ContainsArtistRole Then Return True
                If updateDetails.WishlistMajorUpdate And contents.ContainsWishlist Then Return True
                If updateDetails.WishlistArtistRoleUpdate And contents.ContainsWishlist And contents.ContainsArtistRole Then Return True
                If updateDetails.SongComposerRoleUpdate And contents.ContainsComposerRole And contents.ContainsSong Then Return True
                If updateDetails.TrackComposerRoleUpdate And contents.ContainsTrack And contents.ContainsComposerRole Then Return True
                If updateDetails.TrackComposerUpdate And contents.ContainsTrack And contents.ContainsComposer Then Return True
                If updateDetails.ArtistRoleMajorUpdate And contents.ContainsArtistRole Then Return True
                If updateDetails.ComposerRoleMajorUpdate And contents.ContainsComposerRole Then Return True
                If updateDetails.AlbumArtistRoleUpdate And contents.ContainsAlbum And contents.ContainsArtistRole Then Return True
                If updateDetails.ArtistMinorUpdate And contents.ContainsArtist Then Return True
                If updateDetails.AlbumMinorUpdate And contents.ContainsAlbum Then Return True
                If updateDetails.DiscMinorUpdate And contents.ContainsDisc Then Return True
                If updateDetails.MediaMinorUpdate And contents.ContainsMedia Then Return True
                If updateDetails.MediaTypeMinorUpdate And contents.ContainsMediaType Then Return True
                If updateDetails.SongMinorUpdate And contents.ContainsSong Then Return True
                If updateDetails.TrackMinorUpdate And contents.ContainsTrack Then Return True
                If updateDetails.ArtistTypeMinorUpdate And contents.ContainsArtistType Then Return True
                If updateDetails.DiscographyMinorUpdate And contents.ContainsDiscography Then Return True
                If updateDetails.WishlistMinorUpdate And contents.ContainsWishlist Then Return True
            End If
            Return False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function
#End Region

#Region " PUBLIC FUNCTION - populate treeview "
    Public Sub PopulateTreeview(ByVal reloadAll As Boolean, ByVal refreshOnly As Boolean, ByVal forceScreenRefresh As Boolean)
        'if reload option is selected then the catalogue has been updated
        '   update despaly matrix for treeview and screen
        '   if the screen needs updating then screen is re-displayed
        Try
            Dim selectedNodeKey As String
            Dim lastNodeParts() As String
            Dim selectedParentIndex As Integer
            Dim selectedNode As TreeNode
            Dim refreshScreen As Boolean
            Dim RefreshTreeview As Boolean
            Dim fullFilterString As String
            Dim loopCount As Short
            Dim lastNodeKey As String

            Me.Cursor = Cursors.WaitCursor

            'initialise variables
            selectedNodeKey = ""
            selectedParentIndex = 0
            selectedNode = New TreeNode
            RefreshTreeview = False
            refreshScreen = False

            'determine if screen requires updating
            ' reset display matrix object if required 
            ' otherwise retain all objects containing messages
            If reloadAll Then refreshOnly = False

            'get treeview node currenty selected 
            If tvwMain.SelectedNode Is Nothing Then
                'select category top node
                RefreshTreeview = True
                ' With nothing selected there is no node to return to, so both tree and screen are
                ' rebuilt.
                refreshScreen = True
            ElseIf reloadAll = True Then
                'reload all nodes
                RefreshTreeview = True
                refreshScreen = True
            Else
                'selectedTreeviewContents indicates the top node to be opened in the treeview or
                '   whether the root node within that category needs changing
                'get full object for selected node
                'selectedScreenContents indicates the content on the main screen and whether it needs changing
                RefreshTreeview = doesTreeviewNeedUpdating(selectedTreeviewContents, False)

                ' Rebuilding the tree replaces the selected node, so the screen is always
                ' redisplayed with it. Only when the tree is untouched are the screen contents
                ' tested against the wider screen-only rules.
                If RefreshTreeview Or forceScreenRefresh Then
                    refreshScreen = True
                Else
                    refreshScreen = doesTreeviewNeedUpdating(selectedScreenContents, True)
                End If
                ' Keep the key before Nodes.Clear so the same node can be found again after the
                ' rebuild.
                selectedNodeKey = tvwMain.SelectedNode.Name
            End If

            'populate treeview if required
            If RefreshTreeview = True Or refreshOnly = True Then


                ' Stays False while nodes are rebuilt and re-selected, and is set back only after
                ' selection is done.
                blnMainScreenDisplay = False
                tvwMain.Visible = False

                ' BeginUpdate stops a repaint for every added node. It must stay paired with
                ' EndUpdate after the selection is restored.
                tvwMain.BeginUpdate()
                tvwMain.Nodes.Clear()

                ' Both discography flags are reset on every rebuild. Only the DA grouping sets
                ' them again.
                blnDiscographyTreeview = False
                blnDiscographyView = False

                ' The album page is put back at the front in case an earlier grouping removed it.
                If Not tabArtists.TabPages.Contains(tabArtistPageAlbum) Then
                    tabArtists.TabPages.Insert(0, tabArtistPageAlbum)
                End If

                ' The type code picks the query, ID field, name field, image key, whether that key
                ' is read from each row, the node key letter, and whether a dummy child is added.
                Select Case selectedTreeviewContents.Type
                    Case "AA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Artist_Album", "ArtistID", "ArtistSortName", imgTreeview, "Artist", False, "A", True, refreshOnly)
                    Case "AMA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Artist_Media_Album", "ArtistID", "ArtistSortName", imgTreeview, "Artist", False, "A", True, refreshOnly)
                    Case "AT"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Album_Track", "AlbumID", "AlbumName", imgTreeview, "ImageKey", True, "B", True, refreshOnly)
                    Case "CS"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Composer_Song", "ComposerID", "ComposerSortName", imgTreeview, "Composer", False, "H", True, refreshOnly)
                    Case "CSNL"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Composer_Song_NoLyrics", "ComposerID", "ComposerSortName", imgTreeview, "Composer", False, "H", True, refreshOnly)
                    Case "SA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Song_Album", "SongID", "SongSortName", imgTreeview, "Song", False, "E", True, refreshOnly)
                    Case "ATA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_ArtistType_Artist", "ArtistTypeID", "ArtistTypeName", imgTreeview, "ArtistType", False, "G", True, refreshOnly)
                    Case "MA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Media_Album", "MediaID", "MediaName", imgTreeview, "ImageKey", True, "F", True, refreshOnly)
                    Case "AS"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Artist_Song", "ArtistID", "ArtistSortName", imgTreeview, "Artist", False, "A", True, refreshOnly)
                    Case "ASNL"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Artist_Song_NoLyrics", "ArtistID", "ArtistSortName", imgTreeview, "Artist", False, "A", True, refreshOnly)
                    Case "GA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Genre_Album", "GenreID", "GenreName", imgTreeview, "Genre", False, "J", True, refreshOnly)
                    ' An empty name field makes the rating nodes textless, with the rating ID kept
                    ' in Tag.
                    Case "RA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Rating_Album", "RatingID", "", imgTreeview, "NoImage", False, "K", True, refreshOnly)
                    Case "MERA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Merchant_Album", "MerchantID", "MerchantName", imgTreeview, "Merchant", False, "L", True, refreshOnly)
                    Case "MERYA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Merchant_Year_Album", "MerchantID", "MerchantName", imgTreeview, "Merchant", False, "L", True, refreshOnly)
                    Case "PYA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_PurchaseYear_Album", "PurchaseYearID", "PurchaseYear", imgTreeview, "Year", False, "M", True, refreshOnly)
                    Case "CA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Country_Artist", "CountryID", "CountryName", imgTreeview, "Country", False, "N", True, refreshOnly)
                    Case "RLA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_RecordLabel_Album", "RecordLabelID", "RecordLabelName", imgTreeview, "NoImage", False, "O", True, refreshOnly)
                    Case "PA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Packaging_Album", "PackagingID", "PackagingName", imgTreeview, "Packaging", False, "P", True, refreshOnly)
                    Case "RYA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_ReleaseYear_Album", "ReleaseYearID", "ReleaseYear", imgTreeview, "Year", False, "Q", True, refreshOnly)
                    Case "ACT"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_AdditionalComposer_Track", "ComposerID", "ComposerSortName", imgTreeview, "Composer", False, "H", True, refreshOnly)
                    ' Discography artist nodes get no dummy child, so they show no expand sign
                    ' from this routine. The discography page is added at the end of the tabs.
                    Case "DA"
                        'Category text dependent on whether the call was from a manual recategorise
                        '   or just from the selection of an item in treeview
                        PopulateTreeviewRoot("Treeview_Discography_Artist", "ArtistID", "ArtistSortName", imgTreeview, "Artist", False, "A", False, refreshOnly)
                        blnDiscographyTreeview = True
                        blnDiscographyView = True
                        If Not tabArtists.TabPages.Contains(tabArtistPageDiscography) Then
                            tabArtists.TabPages.Add(tabArtistPageDiscography)
                        End If

                    ' The wishlist is built under a single "All" root instead of
                    ' PopulateTreeviewRoot. Its recordset is queried here even when refreshOnly is
                    ' set.
                    Case "WA"
                        '   - category nodes
                        fullFilterString = ""

                        selectedNode = tvwMain.Nodes.Add("R-1", "All", "NoImage", "NoImage")

                        SelectWishlistDetailsForArtist(rsWishlistDetails, "")
                        rsWishlistDetails.Sort = "ArtistSortName"

                        fullFilterString = DetermineTreeviewFilterString()
                        If Len(fullFilterString) > 0 Then
                            rsWishlistDetails.Filter = fullFilterString
                        Else
                            ' Clear any filter left from an earlier pass rather than leave it on
                            ' the recordset.
                            rsWishlistDetails.Filter = ADODB.FilterGroupEnum.adFilterNone
                        End If

                        ' Later refreshOnly passes work on rsTreeview, which now refers to the
                        ' wishlist recordset.
                        rsTreeview = rsWishlistDetails
                        PopulateWishListArtistTreeview(selectedNode)

                        ' Every wishlist level is opened at once.
                        tvwMain.ExpandAll()

                End Select

                'select correct node
                If tvwMain.Nodes.Count > 0 Then
                    If Len(selectedNodeKey) > 0 Then

                        Try
                            ' Find with True searches every level for an exact key. When nothing
                            ' matches it returns an empty array, so indexing (0) throws and
                            ' control drops into the ancestor search below.
                            tvwMain.SelectedNode = tvwMain.Nodes.Find(selectedNodeKey, True)(0)
                        Catch ex As Exception
                            ' select node
                            ' find parent node - opening each parent down to last level

                            loopCount = 0
                            lastNodeKey = ""

                            ' Node keys are "~"-joined path segments. When the full key is gone,
                            ' the key is rebuilt one segment at a time, e.g. "A12~B40~T3" tries
                            ' "A12", then "A12~B40", then the whole key. Each found level is
                            ' expanded before the next longer key is searched, and the loop stops
                            ' at the first level that no longer exists.
                            lastNodeParts = Split(selectedNodeKey, "~", , CompareMethod.Binary)

                            For loopCount = 0 To UBound(lastNodeParts)

                                If Len(lastNodeKey) > 0 Then
                                    lastNodeKey = lastNodeKey & "~" & lastNodeParts(loopCount)
                                Else
                                    lastNodeKey = lastNodeParts(loopCount)
                                End If

                                Try
                                    selectedNode = tvwMain.Nodes.Find(lastNodeKey, True)(0)
                                    selectedNode.Expand()
                                    selectedNodeKey = lastNodeKey
                                Catch
                                    Exit For
                                End Try

                            Next

                            ' If not even the first segment was found, selectedNode is still the
                            ' blank node from initialisation, whose text is empty, so the first
                            ' top-level node is chosen instead. In the WA grouping selectedNode
                            ' already holds the "All" node, so a miss lands there.
                            If Len(selectedNode.Text) = 0 Then 'root selected
                                tvwMain.SelectedNode = tvwMain.Nodes.Item(0)
                            Else
                                tvwMain.SelectedNode = selectedNode
                            End If


                        End Try
                    Else
                        tvwMain.SelectedNode = tvwMain.Nodes.Item(0)
                    End If
                    tvwMain.SelectedNode.EnsureVisible()
                    ' Take the key from the node actually selected, which may be an ancestor of
                    ' the saved one, so the screen shows what the tree shows.
                    selectedNodeKey = tvwMain.SelectedNode.Name
                Else
                    'category empty
                    selectedNodeKey = ""
                End If

                blnMainScreenDisplay = True
                If tvwMain.Nodes.Count > 0 Then tvwMain.SelectedNode.EnsureVisible()
                tvwMain.EndUpdate()
                tvwMain.Visible = True

            End If
            'update screen if necessary
            DecodeNodeAndDisplayScreen(selectedNodeKey, refreshScreen)

            ' Clearing the update flags stops the same edits from triggering another refresh. This
            ' is only reached when nothing above threw, so after an error the flags carry over to
            ' the next call.
            updateDetails = New clsUpdateDetails

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            tvwMain.EndUpdate()
            tvwMain.Visible = True
            Me.Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Adds only the top level of the grouping, applying the current filter and driving the
    ''' progress bar while rows are read.
    ''' </summary>
    Private Sub PopulateTreeviewRoot(ByVal QueryName As String, ByVal AttributeID As String, ByVal AttributeName As String, ByVal ImageList As ImageList,
                                     ByVal AttributeImageKey As String, ByVal AttirbuteImageKeyFromDatabase As Boolean,
                                     ByVal TreeviewNodeType As String, ByVal AddDummyNode As Boolean, ByVal refreshOnly As Boolean)
        Try
            Dim NewNode As New TreeNode
            Dim currAttributeNodeKey As String
            Dim currAttributeID As Integer
            Dim recordCount As Integer
            Dim filterString As String

            currAttributeNodeKey = ""
            currAttributeID = 0
            recordCount = 0
            filterString = ""

            If clsReferenceData.TreeviewShowIcons Then
                tvwMain.ImageList = ImageList
            Else
                tvwMain.ImageList = Nothing
            End If

            ' With refreshOnly the existing rsTreeview is kept and only its filter is re-applied
            ' below. rsTreeview must therefore already be loaded, and reloadAll clears refreshOnly
            ' so that a catalogue reload always re-queries.
            If Not refreshOnly Then
                rsTreeview = New ADODB.Recordset
                SelectAllRecords(rsTreeview, QueryName)
            End If

            filterString = DetermineTreeviewFilterString()

            ' An empty filter string resets the filter, so an earlier filter is not left on a
            ' reused recordset.
            If Len(filterString) > 0 Then
                rsTreeview.Filter = filterString
            Else
                rsTreeview.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            ' With no matching rows nothing is added and the filter box stays visible. The caller
            ' then sees an empty tree and passes an empty key to the screen.
            If rsTreeview.RecordCount > 0 Then

                tbrTreeviewtxtFilter.Visible = False
                tbrTreeviewbtnGo.Visible = False
                tbrTreeviewbtnShowAll.Visible = False
                tbrTreeviewLblLoading.Visible = True
                tbrTreeviewProgressBar.Visible = True
                ' RecordCount must be a real count here. A cursor that reports -1 skips this whole
                ' block. The value is raised once per row, so it ends exactly at Maximum.
                tbrTreeviewProgressBar.Maximum = rsTreeview.RecordCount
                tbrTreeviewProgressBar.Value = 0
                ' Repaint now so the loading label and progress bar appear before the loop runs.
                ' The tree itself is held by BeginUpdate.
                Me.Refresh()

                ' One top-level node is added per run of equal AttributeID values. The query must
                ' return rows with the same ID next to each other, or a second node with the same
                ' key would be added. currAttributeID starts at 0, so a first row whose ID is 0
                ' gets no node.
                Do Until rsTreeview.EOF
                    ' set to new attribute ID
                    If rsTreeview.Fields(AttributeID).Value <> currAttributeID Then
                        'set key detail for attribute node
                        currAttributeNodeKey = TreeviewNodeType & rsTreeview.Fields(AttributeID).Value

                        If Len(AttributeName) > 0 Then
                            'use the attribute name to add the new node
                            If AttirbuteImageKeyFromDatabase Then
                                ' Image key taken from a field of each row rather than a fixed
                                ' key.
                                NewNode = tvwMain.Nodes.Add(currAttributeNodeKey, rsTreeview.Fields(AttributeName).Value, rsTreeview.Fields(AttributeImageKey).Value, rsTreeview.Fields(AttributeImageKey).Value)

                            Else
                                NewNode = tvwMain.Nodes.Add(currAttributeNodeKey, rsTreeview.Fields(AttributeName).Value, AttributeImageKey, AttributeImageKey)
                            End If
                        Else
                            'no attribute name so just add with no text but with the attribute id as the tag
                            ' (dummy nodes are still added cos these are only to indicate a plus sign before the relevent 
                            ' information is added.
                            NewNode = tvwMain.Nodes.Add(currAttributeNodeKey, "", AttributeImageKey, AttributeImageKey)
                            ' The ID is the only way to tell these textless nodes apart apart from
                            ' their key.
                            NewNode.Tag = rsTreeview.Fields(AttributeID).Value
                        End If
                        'add dummy for attribute node to be expanded normally
                        If AddDummyNode Then NewNode.Nodes.Add(currAttributeNodeKey & "~DUMMY NODE", "DUMMY NODE")

                        ' Updated after the node is added so that following rows with the same ID
                        ' are skipped.
                        currAttributeID = rsTreeview.Fields(AttributeID).Value
                    End If

                    rsTreeview.MoveNext()

                    recordCount = recordCount + 1
                    tbrTreeviewProgressBar.Value = recordCount

                Loop

                ' Restore the filter controls that were hidden while loading.
                tbrTreeviewProgressBar.Visible = False
                tbrTreeviewLblLoading.Visible = False
                tbrTreeviewtxtFilter.Visible = True
                tbrTreeviewbtnGo.Visible = True
                tbrTreeviewbtnShowAll.Visible = True
                Me.Refresh()

            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
