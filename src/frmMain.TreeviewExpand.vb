' Turns the main treeview's filter settings into ADO Recordset filter strings and fills tree nodes
' lazily when the user expands them. tvwMain_BeforeExpand decodes the expanding node into the
' shared SelectedNode and selectedTreeviewContents state. On first expansion it replaces the
' placeholder child with real children, picking a Populate routine by view type. Each Populate
' routine filters the shared rsTreeview recordset to the expanded node's ID, walks the matching
' rows into child nodes through the AddTreeview helpers, and then clears the filter so the
' recordset is whole again for the next caller.
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the filter by crossing every entry of arrTreeviewFilter with every media entry, each
    ''' already ANDed with the music clause, and joining the groups with OR. For example, filters A1
    ''' and A2, media M1 and "With Music" give "(A1 AND M1 AND Music = True AND MultiTrackSequence =
    ''' 0) OR (A2 AND M1 AND Music = True AND MultiTrackSequence = 0)". The result is always an OR
    ''' of parenthesised AND groups, the shape an ADO Filter accepts. It returns "" when nothing is
    ''' set or an exception is raised.
    ''' </summary>
    Private Function DetermineTreeviewFilterString() As String
        DetermineTreeviewFilterString = ""
        Try

            Dim strMusicFilterArtist As String = ""
            Dim strTreeviewFilter As String = ""
            Dim arrTempFilter As New ArrayList
            Dim intArtistLoop, intMediaLoop As Integer
            intArtistLoop = 0
            intMediaLoop = 0

            ' Only the two exact strings add a music clause; blank or any other value leaves
            ' strMusicFilterArtist empty, so music status is not filtered.
            If Len(Trim(strTreeviewMusicFilter)) > 0 Then
                Select Case strTreeviewMusicFilter
                    Case "With Music"
                        strMusicFilterArtist = "Music = True AND MultiTrackSequence = 0"
                    Case "Without Music"
                        strMusicFilterArtist = "Music = False AND SongID > 0 AND MultiTrackSequence = 0"
                    Case Else
                        strMusicFilterArtist = ""
                End Select
            End If

            ' The whole media list is used or skipped based on its first element alone; if element
            ' 0 is empty, later entries are ignored and only the music clause, if any, goes into
            ' arrTempFilter.
            If Len(arrTreeviewMediaFilter(0)) > 0 Then
                For intArtistLoop = 0 To UBound(arrTreeviewMediaFilter)
                    If Len(arrTreeviewMediaFilter(intArtistLoop)) > 0 Then
                        If Len(strMusicFilterArtist) > 0 Then
                            ' Each non-empty media entry becomes one AND group carrying the music
                            ' clause, so the later OR join applies that clause inside every group.
                            arrTempFilter.Add(arrTreeviewMediaFilter(intArtistLoop) & " AND " & strMusicFilterArtist)
                        Else
                            arrTempFilter.Add(arrTreeviewMediaFilter(intArtistLoop))
                        End If
                    End If
                Next
            Else
                ' With no media filter, arrTempFilter holds at most the music clause, or stays
                ' empty when there is none.
                If Len(strMusicFilterArtist) > 0 Then arrTempFilter.Add(strMusicFilterArtist)
            End If

            ' With both lists set, the result has arrTreeviewFilter.Count × arrTempFilter.Count
            ' groups; an empty arrTempFilter falls back to one group per entry of
            ' arrTreeviewFilter.
            If arrTreeviewFilter.Count > 0 Then
                For intArtistLoop = 0 To arrTreeviewFilter.Count - 1
                    If arrTempFilter.Count > 0 Then
                        For intMediaLoop = 0 To arrTempFilter.Count - 1
                            If Len(strTreeviewFilter) > 0 Then
                                ' The length test decides only whether an " OR " joiner is needed;
                                ' the first group is written without one.
                                strTreeviewFilter = strTreeviewFilter & " OR (" & arrTreeviewFilter.Item(intArtistLoop) & " AND " & arrTempFilter(intMediaLoop) & ")"
                            Else
                                strTreeviewFilter = "(" & arrTreeviewFilter.Item(intArtistLoop) & " AND " & arrTempFilter(intMediaLoop) & ")"
                            End If
                        Next
                    Else
                        If Len(strTreeviewFilter) > 0 Then
                            strTreeviewFilter = strTreeviewFilter & " OR (" & arrTreeviewFilter.Item(intArtistLoop) & ")"
                        Else
                            strTreeviewFilter = "(" & arrTreeviewFilter.Item(intArtistLoop) & ")"
                        End If
                    End If
                Next
            Else
                ' With no entries in arrTreeviewFilter, each arrTempFilter entry becomes its own
                ' group; if both lists are empty the loop runs zero times and the result stays "".
                For intArtistLoop = 0 To arrTempFilter.Count - 1
                    If Len(strTreeviewFilter) > 0 Then
                        strTreeviewFilter = strTreeviewFilter & " OR (" & arrTempFilter(intArtistLoop) & ")"
                    Else
                        strTreeviewFilter = "(" & arrTempFilter(intArtistLoop) & ")"
                    End If
                Next
            End If
            ' Assigned only after the whole string is built, so a failure partway through returns
            ' "" rather than a partial expression.
            DetermineTreeviewFilterString = strTreeviewFilter
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Children are loaded lazily: a node that has never been expanded holds a single "DUMMY NODE"
    ''' child, and the first expansion swaps it for real data. Later expansions find real children
    ''' and only re-run the selection and redisplay steps.
    ''' </summary>
    Private Sub tvwMain_BeforeExpand(ByVal sender As System.Object, ByVal e As TreeViewCancelEventArgs) Handles tvwMain.BeforeExpand
        Try
            Dim blnRedisplayDetails As Boolean
            Dim nod As TreeNode = e.Node
            ' Get node that we want to expand
            blnRedisplayDetails = True
            Dim strSelectedNodeKey As String = ""
            Cursor = Cursors.WaitCursor
            ' The key is captured before DecodeNode runs, because DecodeNode can rewrite
            ' SelectedNode, and the comparison near the end needs the original value.
            strSelectedNodeKey = nod.Name 'expanding node becomes selected
            DecodeNode(nod.Name, True)
            If e.Node.Name = SelectedNode.Key Then 'could get selected node changed in decode if data is bad
                blnRedisplayDetails = False
            End If
            ' During an expand-all pass, selection is left alone, so expanding many nodes does not
            ' move the selection or fire a details redisplay for each one.
            If Not blnTreeviewExpandAll Then
                tvwMain.SelectedNode = e.Node
            End If
            If nod.FirstNode.Text = "DUMMY NODE" Then
                ' The placeholder's key is the parent's name plus "~DUMMY NODE", so removing it by
                ' that key reaches it without searching the child list.
                nod.Nodes(nod.Name & "~" & "DUMMY NODE").Remove() 'Remove the dummy node
                ' A "B" selection expands into album nodes whatever the view type; every other
                ' selection is dispatched on selectedTreeviewContents.Type as set by DecodeNode.
                If SelectedNode.Selected = "B" Then
                    ExpandTreeviewAlbumNodes(nod)
                Else
                    Select Case selectedTreeviewContents.Type
                        Case "AMA"
                            PopulateArtistMediaAlbumTreeviewChildNodes(nod)
                        Case "AA"
                            PopulateArtistAlbumTreeviewChildNodes(nod)
                        Case "MA"
                            PopulateMediaAlbumTreeviewChildNodes(nod)
                        Case "SA"
                            PopulateSongAlbumTreeviewChildNodes(nod)
                        Case "ATA"
                            PopulateArtistTypeArtistTreeviewChildNodes(nod)
                        Case "CS"
                            PopulateComposerSongTreeviewChildNodes(nod)
                        Case "CSNL"
                            ' The lyrics and no-lyrics variants call routines that build the same
                            ' ComposerID or ArtistID filter, so any difference between them lies
                            ' in the rows already in rsTreeview.
                            PopulateComposerSongNoLyricsTreeviewChildNodes(nod)
                        Case "AS"
                            PopulateArtistSongTreeviewChildNodes(nod)
                        Case "ASNL"
                            PopulateArtistSongNoLyricsTreeviewChildNodes(nod)
                        Case "RA"
                            PopulateRatingAlbumTreeviewChildNodes(nod)
                        Case "GA"
                            PopulateGenreAlbumTreeviewChildNodes(nod)
                        Case "MERA"
                            PopulateMerchantAlbumTreeviewChildNodes(nod)
                        Case "MERYA"
                            PopulateMerchantYearAlbumTreeviewChildNodes(nod)
                        Case "PYA"
                            PopulatePurchaseYearAlbumTreeviewChildNodes(nod)
                        Case "CA"
                            PopulateCountryArtistTreeviewChildNodes(nod)
                        Case "RLA"
                            PopulateRecordLabelAlbumTreeviewChildNodes(nod)
                        Case "PA"
                            PopulatePackagingAlbumTreeviewChildNodes(nod)
                        Case "RYA"
                            PopulateReleaseYearAlbumTreeviewChildNodes(nod)
                        Case "ACT"
                            PopulateAdditionalComposerTrackTreeviewChildNodes(nod)
                        ' An unrecognised type removes the placeholder and adds nothing, leaving
                        ' the node with no children.
                        Case Else

                    End Select
                End If
            End If
            ' The cursor is reset and the tree repainted before the early exit below, so both
            ' happen on every successful path.
            Cursor = Cursors.Default
            Me.tvwMain.Refresh()
            ' When the decoded selection still matches the node being expanded, nothing changed,
            ' so the cached views are kept and no redisplay happens.
            If SelectedNode.Key = strSelectedNodeKey Then Exit Sub
            'tell the next screen that its data has not been loaded
            blnViewDetailsLoaded = False
            ' Clearing these flags makes the details and thumbnail views reload their data the
            ' next time they are shown for the new selection.
            blnViewSmallThumbnailLoaded = False
            blnViewMediumThumbnailLoaded = False
            blnViewLargeThumbnailLoaded = False
            ' Redisplay needs both conditions: the decode changed the selection, and this is not
            ' an expand-all pass.
            If blnRedisplayDetails And Not blnTreeviewExpandAll Then MainScreenDisplay(nod.Name, True)
        Catch ex As Exception
            ' Restored here too, so an exception does not leave the wait cursor showing.
            Cursor = Cursors.Default
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-level branch: for each matching row a media-type node is added under nodx, and
    ''' the album is added under nodImageKey instead of nodx.
    ''' </summary>
    Private Sub PopulateArtistMediaAlbumTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            ' Zeroes the shared "previous ID" values before the walk, so values left by an earlier
            ' population do not carry over into this node's rows.
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            ' The expanded node's ArtistID, taken from the freshly decoded SelectedNode, narrows
            ' rsTreeview to that artist's rows.
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ArtistID", SelectedNode.ArtistID)
            ' An empty filter string becomes adFilterNone, meaning every row in rsTreeview is
            ' walked rather than none.
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            ' With no matching rows the loop is skipped and the node stays empty, because the
            ' placeholder has already been removed.
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewMediaType(nodx)
                    AddTreeviewAlbum(nodImageKey)
                    rsTreeview.MoveNext()
                Loop
            End If
            ' Clearing the filter restores the full recordset for the next Populate call or any
            ' other reader of rsTreeview.
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds album nodes directly under the expanded node, one AddTreeviewAlbum call per row
    ''' matching the artist.
    ''' </summary>
    Private Sub PopulateArtistAlbumTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ArtistID", SelectedNode.ArtistID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-level album fill as the artist version, but the rows are filtered on MediaID.
    ''' </summary>
    Private Sub PopulateMediaAlbumTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("MediaID", SelectedNode.MediaID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the albums whose rows match the selected SongID, each added directly under the
    ''' expanded node.
    ''' </summary>
    Private Sub PopulateSongAlbumTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("SongID", SelectedNode.SongID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Two levels: an artist node per row under nodx, and the row's album under nodArtist rather
    ''' than under nodx.
    ''' </summary>
    Private Sub PopulateArtistTypeArtistTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            ' The column name is passed with this capitalisation as written; the filter string is
            ' built from it.
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ArtistTYpeID", SelectedNode.ArtistTypeID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewArtist(nodx)
                    AddTreeviewAlbum(nodArtist)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same artist/album nesting as the artist-type view, with rows narrowed by CountryID.
    ''' </summary>
    Private Sub PopulateCountryArtistTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("CountryID", SelectedNode.CountryID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewArtist(nodx)
                    AddTreeviewAlbum(nodArtist)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds song nodes rather than album nodes, one AddTreeviewSong call per row matching the
    ''' composer.
    ''' </summary>
    Private Sub PopulateComposerSongTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            ' Song views also zero intPrevSongId, a value the album-based routines leave
            ' untouched.
            intPrevSongId = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ComposerID", SelectedNode.ComposerID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewSong(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the no-lyrics composer view by the same steps as
    ''' PopulateComposerSongTreeviewChildNodes: a ComposerID filter and one song per row.
    ''' </summary>
    Private Sub PopulateComposerSongNoLyricsTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            intPrevSongId = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ComposerID", SelectedNode.ComposerID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewSong(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds song nodes under the expanded node for every row matching the selected artist.
    ''' </summary>
    Private Sub PopulateArtistSongTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            intPrevSongId = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ArtistID", SelectedNode.ArtistID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewSong(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the no-lyrics artist view by the same steps as PopulateArtistSongTreeviewChildNodes.
    ''' </summary>
    Private Sub PopulateArtistSongNoLyricsTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            intPrevSongId = 0
            strSQLFilter = DetermineTreeviewFilterNodeExpand("ArtistID", SelectedNode.ArtistID)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewSong(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds album nodes directly under the expanded node for rows matching the selected rating.
    ''' </summary>
    Private Sub PopulateRatingAlbumTreeviewChildNodes(ByVal nodx As TreeNode)
        Dim x As Int16
        Dim strSQLFilter As String = ""
        Try
            x = 0
            strSQLFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            ' The RatingID column is matched against SelectedNode.Rating, not a property named
            ' RatingID.
            strSQLFilter = DetermineTreeviewFilterNodeExpand("RatingID", SelectedNode.Rating)
            If Len(strSQLFilter) > 0 Then rsTreeview.Filter = strSQLFilter Else rsTreeview.Filter = FilterGroupEnum.adFilterNone
            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF()
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
