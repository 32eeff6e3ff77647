' Turns a tree-node key into the current selection, then drives the main form's panels and
' commands from that selection. DecodeNode parses a "~"-separated key into SelectedNode fields and
' the blnArtist, blnAlbum, blnTrack and blnSong flags. DecodeNodeAndDisplayScreen calls
' DecodeNode, then, unless the same key is already shown, clears the view-loaded flags and calls
' MainScreenDisplay. MainScreenDisplay shows the panel for SelectedNode.Selected, enables toolbar
' and menu commands from the flags, and records PrevAlbumID and Key for the next comparison. Each
' report menu handler stores a report name in strReportSelected and opens frmReportParameters once
' CheckCrystalReportsInstalled returns True.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each "~"-separated segment of the key is one letter code followed by a value. For example,
    ''' "A12~B34~C2" sets ArtistID 12, AlbumID 34 and DiscID 2, and sets blnArtist and blnAlbum.
    ''' Selected ends as "C", because every recognised segment overwrites it and the last one wins.
    ''' When reloadAlbumArt is True, album and disc segments reload the art as they are read.
    ''' </summary>
    Private Sub DecodeNode(ByVal SelectedNodeKey As String, ByVal reloadAlbumArt As Boolean)
        Try
            Dim KeySplit() As String
            Dim intLoop As Short = 0

            ' The flags are cleared first so that they describe only this key; MainScreenDisplay
            ' later uses them to enable commands.
            blnArtist = False
            blnAlbum = False
            blnTrack = False
            blnSong = False

            KeySplit = Split(SelectedNodeKey, "~")
            ResetSelectedNodeVariables()

            ' An unrecognised or empty segment sets "No Selection", but any later recognised
            ' segment overwrites that again.
            For intLoop = 0 To UBound(KeySplit)

                Select Case Mid(KeySplit(intLoop), 1, 1)

                    Case "A"            'ARTIST"
                        ' CInt throws on a non-numeric value; the Catch then skips the rest of the
                        ' loop, and selectedScreenContents is not rebuilt.
                        SelectedNode.ArtistID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "A"
                        blnArtist = True

                    Case "I"            'Media Type
                        SelectedNode.MediaTypeID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "I"

                    Case "B"            'Album
                        SelectedNode.AlbumID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "B"
                        blnAlbum = True
                        If reloadAlbumArt = True Then
                            LoadAlbumDiscArt()
                        End If

                    Case "C"            'Album Disc
                        SelectedNode.DiscID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "C"
                        If reloadAlbumArt = True Then
                            LoadAlbumDiscArt()
                        End If

                    Case "D"            'Track
                        SelectedNode.TrackID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "D"
                        blnTrack = True
                        ' The shared track recordset is narrowed to this track only to read its
                        ' song link. A positive FK_SongID makes the song commands available even
                        ' though the selection is a track.
                        rsTrack.Filter = "id = " & SelectedNode.TrackID
                        Try
                            If rsTrack.Fields("FK_SongID").Value > 0 Then
                                blnSong = True
                            End If
                        Finally
                            ' Done in Finally so the filter is cleared even if reading the field
                            ' throws, leaving rsTrack unfiltered for other code.
                            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
                        End Try

                    Case "E"            'Song
                        SelectedNode.SongID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "E"
                        blnSong = True

                    Case "F"            'Picture
                        SelectedNode.MediaID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "F"

                    Case "G"            'Artist Type
                        SelectedNode.ArtistTypeID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "G"

                    Case "H"            'Composer
                        SelectedNode.ComposerID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "H"

                    Case "K"            'Rating
                        SelectedNode.Rating = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "K"

                    Case "J"            'Genre
                        SelectedNode.GenreID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "J"

                    Case "L"            'Merchant
                        SelectedNode.MerchantID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "L"

                    Case "M"            'Purchase Year
                        ' Purchase year, release year and the wishlist sort name are kept as text;
                        ' they are never converted with CInt.
                        SelectedNode.PurchaseYear = Mid(KeySplit(intLoop), 2)
                        SelectedNode.Selected = "M"

                    Case "N"            'Country of Origin
                        SelectedNode.CountryID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "N"

                    Case "O"            'Record Label
                        SelectedNode.RecordLabelID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "O"

                    Case "P"            'Packaging 
                        SelectedNode.PackagingID = CInt(Mid(KeySplit(intLoop), 2))
                        SelectedNode.Selected = "P"

                    Case "Q"            'Release Year
                        SelectedNode.ReleaseYear = Mid(KeySplit(intLoop), 2)
                        SelectedNode.Selected = "Q"

                    Case "R"            'Wishlist
                        SelectedNode.WishlistArtistSortName = Mid(KeySplit(intLoop), 2)
                        SelectedNode.Selected = "R"

                    Case Else
                        SelectedNode.Selected = "No Selection"
                End Select

            Next intLoop

            ' Built from the final Selected value, so it follows the last recognised segment of
            ' the key.
            selectedScreenContents = New clsDisplayContents(SelectedNode.Selected)

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' reloadAlbumArt is passed as False, so album art is handled by MainScreenDisplay: in full
    ''' when the album screen is repopulated, or through its LoadAlbumDiscArt branch otherwise.
    ''' </summary>
    Private Sub DecodeNodeAndDisplayScreen(ByVal SelectedNodeKey As String, ByVal screenUpdate As Boolean)
        Try
            DecodeNode(SelectedNodeKey, False)

            ' DecodeNode has already refreshed SelectedNode and the flags before this check. In
            ' the shown code, SelectedNode.Key is written only at the end of MainScreenDisplay, so
            ' reselecting the key last displayed skips the redraw unless screenUpdate forces it.
            If SelectedNode.Key = SelectedNodeKey And screenUpdate = False Then
                Exit Sub
            End If

            ' The view-loaded flags are cleared so the views load again for the new selection.
            blnViewDetailsLoaded = False
            blnViewSmallThumbnailLoaded = False
            blnViewMediumThumbnailLoaded = False
            blnViewLargeThumbnailLoaded = False

            MainScreenDisplay(SelectedNodeKey, screenUpdate)

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    Private Sub MainScreenDisplay(ByVal SelectedNodeKey As String, ByVal screenUpdate As Boolean)

        Try
            ' When blnMainScreenDisplay is False, nothing is shown, and PrevAlbumID and Key are
            ' not updated either.
            If blnMainScreenDisplay = True Then
                Select Case SelectedNode.Selected
                    Case "A"            'ARTIST"
                        PopulateArtistFields()              'Load Artist Screen
                        sptArtist.Visible = True
                        sptAlbum.Visible = False
                        sptTrack.Visible = False
                        pnlPictures.Visible = False
                        pnlWishlist.Visible = False

                    Case "B"            'Album
                        ' The album screen is rebuilt only when it is hidden, when the album
                        ' differs from the one shown last, or when screenUpdate forces it;
                        ' otherwise only the art reloads. For example, going from key "B34" to
                        ' "B34~C2" with the album panel visible gives AlbumID 34 = PrevAlbumID 34,
                        ' so only LoadAlbumDiscArt runs.
                        If sptAlbum.Visible = False Or SelectedNode.AlbumID <> SelectedNode.PrevAlbumID Or screenUpdate Then
                            PopulateAlbumFields()           'Load Album Screen
                            sptAlbum.Visible = True
                            sptArtist.Visible = False
                            sptTrack.Visible = False
                            pnlPictures.Visible = False
                            pnlWishlist.Visible = False
                        Else
                            LoadAlbumDiscArt()
                        End If

                    ' Track and song selections share the track panel; the two cases differ only
                    ' in which commands the flags enable below.
                    Case "D"            'Track  
                        PopulateTrackFields()
                        sptTrack.Visible = True
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlPictures.Visible = False
                        pnlWishlist.Visible = False

                    Case "E"            'Song
                        PopulateTrackFields()           'Song Screen
                        sptTrack.Visible = True         'Song Screen
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlPictures.Visible = False
                        pnlWishlist.Visible = False

                    ' A media-type selection reuses the artist screen.
                    Case "I"            'Media Type
                        PopulateArtistFields()
                        sptArtist.Visible = True
                        sptAlbum.Visible = False
                        sptTrack.Visible = False
                        pnlWishlist.Visible = False
                        pnlPictures.Visible = False

                    Case "C"            'Album Disc
                        ' Same rebuild rule as for an album, so moving between discs of one album
                        ' keeps the populated album screen.
                        If sptAlbum.Visible = False Or SelectedNode.AlbumID <> SelectedNode.PrevAlbumID Or screenUpdate Then
                            PopulateAlbumFields()           'Load Album Screen
                            sptAlbum.Visible = True
                            sptArtist.Visible = False
                            sptTrack.Visible = False
                            pnlPictures.Visible = False
                            pnlWishlist.Visible = False
                        Else
                            LoadAlbumDiscArt()
                        End If

                        Dim tbpAlbumDisc As New TabPage
                        ' The disc tab is found by comparing each tab page's Name with DiscID. If
                        ' no page matches, the current tab stays selected.
                        For Each tbpAlbumDisc In tabAlbumDiscs.TabPages
                            If tbpAlbumDisc.Name = SelectedNode.DiscID Then
                                tabAlbumDiscs.SelectedTab = tbpAlbumDisc
                                Exit For
                            End If
                        Next

                    ' Picture, artist-type and composer selections show the generic pictures panel
                    ' but leave pctMain.Image as it is.
                    Case "F"            'Picture
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "G"            'Artist Type
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "H"            'Composer
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    ' Rating and the cases after it clear pctMain.Image before the generic
                    ' pictures panel is positioned and shown.
                    Case "K"            'Rating
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "L"            'Merchant
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "M"            'Purchase Year
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "N"            'Country of Origin
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "O"            'Record Label
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "P"            'Packaging
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    Case "Q"            'Release Year
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True

                    ' The wishlist panel is filled before it is made visible.
                    Case "R"            'Wishlist
                        PopulateWishlistFields()
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlPictures.Visible = False
                        pnlWishlist.Visible = True

                    ' Reached when the last segment of the key had an unrecognised letter code.
                    Case "No Selection"
                        sptTrack.Visible = False
                        sptAlbum.Visible = False
                        sptArtist.Visible = False
                        pnlWishlist.Visible = False
                        pctMain.Image = Nothing
                        PositionGenericPictures()
                        pnlPictures.Visible = True
                End Select

                ' The flags come from DecodeNode, so commands follow every level in the key, not
                ' just the selected one. For example, "A1~B2~D5" enables the artist, album and
                ' track commands, and also the song commands when track 5 has a positive
                ' FK_SongID.
                tbrMain.Items("tbrMainbtnArtistMaintain").Enabled = blnArtist
                mnuArtistMaintainArtist.Enabled = blnArtist
                mnuArtistViewArtistPictures.Enabled = blnArtist

                tbrMain.Items("tbrMainbtnAlbumMaintain").Enabled = blnAlbum
                mnuAlbumMaintainAlbum.Enabled = blnAlbum
                mnuAlbumAlbumSummary.Enabled = blnAlbum
                mnuAlbumViewAlbumArt.Enabled = blnAlbum

                tbrMain.Items("tbrMainbtnTrackMaintain").Enabled = blnTrack
                mnuTrackMaintainTrack.Enabled = blnTrack

                tbrMain.Items("tbrMainbtnSongMaintain").Enabled = blnSong
                mnuSongMaintainSong.Enabled = blnSong
                mnuSongMaintainLyrics.Enabled = blnSong
                tbrMain.Items("tbrMainbtnLyricsMaintain").Enabled = blnSong

                ' Song deletion needs a song node itself. A track with a linked song sets blnSong
                ' but leaves Selected as "D", so delete stays disabled.
                If SelectedNode.Selected = "E" Then
                    mnuSongDeleteSong.Enabled = True
                    tbrMain.Items("tbrMainbtnSongDelete").Enabled = True
                Else
                    mnuSongDeleteSong.Enabled = False
                    tbrMain.Items("tbrMainbtnSongDelete").Enabled = False
                End If

                ' Album delete follows blnAlbum, so it is also enabled when a disc or track under
                ' an album is selected.
                mnuAlbumDeleteAlbum.Enabled = blnAlbum
                tbrMain.Items("tbrMainbtnAlbumDelete").Enabled = blnAlbum

                ' Recorded after the Select Case has compared against the old value; PrevAlbumID
                ' then feeds the next call's rebuild test, and Key feeds the skip test in
                ' DecodeNodeAndDisplayScreen.
                SelectedNode.PrevAlbumID = SelectedNode.AlbumID
                SelectedNode.Key = SelectedNodeKey

                'Reassign focus to the treeview
                'This is necessary when tree node changes are 
                'made by program rather than by the user switching
                'to the treeview.
                tvwMain.Focus()

            End If

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

#Region "Reports"
    ''' <summary>
    ''' Like every report handler below, this sets the report name only after the report check
    ''' passes, then opens the shared parameters form. The cursor goes back to Default on the normal
    ''' path.
    ''' </summary>
    Private Sub mnuReportsAlbumByArtist_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsAlbumByArtist.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album by Artist"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other report handlers, any exception here first shows a message box and then goes
    ''' to ErrorProcess.
    ''' </summary>
    Private Sub mnuReportsAlbumWithMissingArtwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportsAlbumWithMissingArtwork.Click
        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album with Missing Artwork"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            MsgBox("No Crystal Reports")
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, with a different report name placed in strReportSelected before OpenForm.
    ''' </summary>
    Private Sub mnuReportsAlbumByArtistDetailed_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsAlbumByArtistDetailed.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album by Artist Detailed"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the thumbnail variant of the album-by-artist report through the same check-then-open
    ''' sequence.
    ''' </summary>
    Private Sub AlbumByArtistThumbnailToolStripMenuItem_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsAlbumByArtistThumbnail.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album by Artist Thumbnail"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' The album cover report also goes through frmReportParameters.
    ''' </summary>
    Private Sub mnuReportsAlbumCover_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsAlbumCover.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album Cover"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' The album value report follows the same check-name-open order.
    ''' </summary>
    Private Sub mnuReportsAlbumValue_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsAlbumValue.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Album Value"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' The artist media summary uses the shared sequence.
    ''' </summary>
    Private Sub ArtistMediaSummaryToolStripMenuItem_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsArtistMediaSummary.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Artist Media Summary"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the artist-by-artist-type report name before the form opens.
    ''' </summary>
    Private Sub mnuReportsArtistByArtistType_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsArtistByArtistType.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Artist by Artist Type"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' Two menu items share this handler, so both open the discography report the same way.
    ''' </summary>
    Private Sub mnuReportDiscography_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles mnuReportDiscography.Click, _
            mnuMiscellaneousDiscographyDiscographyReport.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Discography"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' The merchant media summary follows the same pattern.
    ''' </summary>
    Private Sub mnuReportsMerchantMediaSummary_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsMerchantMediaSummary.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Merchant Media Summary"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub

    ''' <summary>
    ''' The purchases-by-merchant report is the last handler in the group and follows the same
    ''' sequence.
    ''' </summary>
    Private Sub mnuReportsPurchasesByMerchant_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles mnuReportsPurchasesByMerchant.Click

        Try
            Cursor = Cursors.WaitCursor

            If CheckCrystalReportsInstalled() = True Then
                strReportSelected = "Purchases by Merchant"
                OpenForm(frmReportParameters)
            End If
            Cursor = Cursors.Default

        Catch excError As Exception
            ErrorProcess(excError)
        End Try
    End Sub
#End Region


End Class
