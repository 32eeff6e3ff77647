Imports ADODB

Partial Public Class frmMaintainAlbum
    Inherits System.Windows.Forms.Form

    Private Sub tvwDiscs_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwDiscs.NodeMouseClick
        Dim KeyId As String
        Dim tvw As TreeView
        Dim tvwHit As TreeViewHitTestInfo
        Dim pntMousePosition As Point

        Try
            'right click
            tvw = CType(sender, TreeView)
            ' The node under the mouse is selected first, so a right-click acts on that node
            ' rather than on the previous selection.
            tvwHit = tvw.HitTest(e.X, e.Y)
            tvwDiscs.SelectedNode = tvwHit.Node

            'decode the selected node
            KeyId = e.Node.Name
            ' DecodeNode must fill modMain.SelectedNode before the menu is built, because the
            ' object type and every menu action read it.
            Call DecodeNode(KeyId)

            'popup the right click menu
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                ' For a track node this gives "tvwMA~D". The suffix is the type of the deepest key
                ' segment.
                Dim strObjectType As String = "tvwMA~" & modMain.SelectedNode.Selected

                'populate context menu
                Call modPopulateControls.PopulateContextMenu(Me.Name, sender.name, strObjectType, "", Me.cmsTreeviewRightClick)

                Me.cmsTreeviewRightClick.Show(sender.Cursor.position.x, sender.Cursor.position.y)

            End If


        Catch ex As Exception
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally


        End Try

    End Sub

    Private Sub DecodeNode(ByVal SelectedNodeKey As String)
        Dim strSplitValues() As String
        Dim blnNodeIsAnAlbum As Boolean
        Dim blnNodeIsADisc As Boolean
        Dim blnNodeIsASingleTrack As Boolean
        Dim blnNodeIsAMultiTrack As Boolean
        Dim blnNodeIsASong As Boolean
        Dim blnNodeIsAJukebox As Boolean
        Dim blnNodeIsASmartPlaylist As Boolean
        Dim blnNodeIsAPlaylist As Boolean
        Dim intCounter As Int16

        Try
            'initialize
            blnNodeIsAnAlbum = False
            blnNodeIsADisc = False
            blnNodeIsASingleTrack = False
            blnNodeIsAMultiTrack = False
            blnNodeIsASong = False
            blnNodeIsAJukebox = False
            blnNodeIsASmartPlaylist = False
            blnNodeIsAPlaylist = False

            intCounter = 0

            'the selected node would be something like "B-6~C67" for B6 and C67, etc
            strSplitValues = Split(SelectedNodeKey, "~")

            'reset the global variable that maintains which node is selected
            Call modMaintainData.ResetSelectedNodeVariables()

            ' Each key segment extends its parent's key, so "B6~C67~D120" sets AlbumID 6, DiscID
            ' 67 and TrackID 120 and leaves Selected as "D". The deepest segment wins, and
            ' segments with other first letters are ignored.
            For intCounter = 0 To UBound(strSplitValues)
                Select Case Mid(strSplitValues(intCounter), 1, 1)
                    Case "B"  'album
                        ' A segment whose text after the letter is not numeric makes CInt throw.
                        ' The loop then stops, and IDs from earlier segments stay set.
                        modMain.SelectedNode.AlbumID = CInt(Mid(strSplitValues(intCounter), 2))
                        modMain.SelectedNode.Selected = "B"
                        blnNodeIsAnAlbum = True

                    Case "C" 'disc
                        modMain.SelectedNode.DiscID = CInt(Mid(strSplitValues(intCounter), 2))
                        modMain.SelectedNode.Selected = "C"
                        blnNodeIsADisc = True

                    Case "D" 'track
                        modMain.SelectedNode.TrackID = CInt(Mid(strSplitValues(intCounter), 2))
                        modMain.SelectedNode.Selected = "D"
                        blnNodeIsASingleTrack = True

                        'we now want to determine if this is a "song" or just a single track
                        rsTrack.Filter = "id = " & modMain.SelectedNode.TrackID
                        ' A FK_SongID above zero marks a track linked to a song. The filter is
                        ' cleared afterwards so other code sees every row of rsTrack.
                        If rsTrack.Fields("FK_SongID").Value > 0 Then
                            blnNodeIsASong = True
                        End If
                        rsTrack.Filter = FilterGroupEnum.adFilterNone


                End Select

            Next intCounter

        Catch ex As Exception
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try

    End Sub

    Private Sub AddTreeviewDisc(ByVal nodx As TreeNode)

        Dim strDiscKey As String

        Try
            strDiscKey = ""

            If IsDBNull(rsTreeviewAlbum.Fields("DiscID").Value) = False Then
                ' A disc node is added only when DiscID changes from the previous row, so rows
                ' must arrive grouped by disc. Otherwise the same disc appears more than once.
                If rsTreeviewAlbum.Fields("DiscID").Value <> intPrevDiscID Then

                    ' The key extends the parent key, for example "B6" becomes "B6~C67", which is
                    ' the format DecodeNode splits.
                    strDiscKey = nodx.Name & "~" & "C" & rsTreeviewAlbum.Fields("DiscID").Value
                    nodDisc = nodx.Nodes.Add(strDiscKey, rsTreeviewAlbum.Fields("DiscName").Value)

                    'populate the previous disc ID
                    intPrevDiscID = rsTreeviewAlbum.Fields("DiscID").Value
                End If
            End If


        Catch ex As Exception
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try
    End Sub

    Private Sub AddTreeviewTrack(ByVal nodx As Windows.Forms.TreeNode, ByVal strAlbumArtists As String)

        Dim strTrackKey As String
        Dim strTrackName As String
        Dim strDisplay_TrackArtist As String

        Try
            strTrackKey = ""
            strTrackName = ""
            strDisplay_TrackArtist = ""

            If IsDBNull(rsTreeviewAlbum.Fields("TrackID").Value) = False Then

                'assemble the track name
                If rsTreeviewAlbum.Fields("TrackNoSubNo").Value = "" Then
                    strTrackName = rsTreeviewAlbum.Fields("TrackName").Value
                Else
                    strTrackName = rsTreeviewAlbum.Fields("TrackNoSubNo").Value & " - " & rsTreeviewAlbum.Fields("TrackName").Value
                End If

                'decide if the assembled track artist needs to be displayed or not, this can be derived from the combination of both
                'the album artists and the track artists
                strDisplay_TrackArtist = modDisplay.getTrackArtistsToDisplay(strAlbumArtists, rsTreeviewAlbum.Fields("ArtistName").Value)

                strTrackKey = nodx.Name & "~" & "D" & rsTreeviewAlbum.Fields("TrackID").Value

                ' Track artists are appended in brackets only when the helper returns text, giving
                ' "3 - Title (Artist)".
                If Len(strDisplay_TrackArtist) > 0 Then strTrackName = strTrackName & " (" & Trim(strDisplay_TrackArtist) & ")"

                nodTrack = nodx.Nodes.Add(strTrackKey, strTrackName, "Track", "Track")

            End If


        Catch ex As Exception
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' This consumes every following row with the same trackSequence on the same disc and adds each
    ''' one under nodx. For example, rows with sequences 5, 5, 5 on disc 67 become one node with two
    ''' children added here.
    ''' </summary>
    Private Sub AddTreeviewMultiTrack(ByVal nodx As TreeNode)

        'now get any tracks that are sequenced after that for the same disc
        'this is so that it can create a "Track/multi track/song" node
        Dim blnEndOfMultiTrack As Boolean
        Dim intLastTrackNumber As Integer
        Dim strMultiTrackName As String
        Dim strTrackKey As String

        Try
            strMultiTrackName = ""
            strTrackKey = ""
            blnEndOfMultiTrack = False
            intLastTrackNumber = 0

            If IsDBNull(rsTreeviewAlbum.Fields("trackSequence").Value) Then
                blnEndOfMultiTrack = True
            Else
                intLastTrackNumber = rsTreeviewAlbum.Fields("trackSequence").Value
            End If
            ' This moves past the current row even when its trackSequence is null, so that row is
            ' consumed whichever way the check above went.
            rsTreeviewAlbum.MoveNext()

            'keep adding tracks to multitrack until we detect there are no more tracks in the same disc
            While (blnEndOfMultiTrack = False And rsTreeviewAlbum.EOF = False)

                If IsDBNull(rsTreeviewAlbum.Fields("trackSequence").Value) Then
                    blnEndOfMultiTrack = True
                Else
                    ' Disc membership is judged against intPrevDiscID, so AddTreeviewDisc must
                    ' have run for this disc first.
                    If rsTreeviewAlbum.Fields("trackSequence").Value = intLastTrackNumber And rsTreeviewAlbum.Fields("DiscID").Value = intPrevDiscID Then
                        If IsDBNull(rsTreeviewAlbum.Fields("TrackID").Value) = False Then

                            If Len(rsTreeviewAlbum.Fields("TrackSubNo").Value) > 0 Then
                                strMultiTrackName = rsTreeviewAlbum.Fields("TrackSubNo").Value & " - " & rsTreeviewAlbum.Fields("TrackName").Value
                            Else
                                strMultiTrackName = rsTreeviewAlbum.Fields("TrackName").Value
                            End If

                            strTrackKey = nodx.Name & "~" & "D" & rsTreeviewAlbum.Fields("TrackID").Value

                            nodMultiTrack = nodx.Nodes.Add(strTrackKey, strMultiTrackName, "Track", "Track")
                        End If

                        ' This advances only for a matching row, so a row with a null TrackID is
                        ' skipped. The first row that does not match is left current.
                        rsTreeviewAlbum.MoveNext()

                    Else
                        blnEndOfMultiTrack = True
                    End If

                End If
            End While

        Catch ex As Exception
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try

    End Sub

    Private Sub cmsTreeviewRightClick_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsTreeviewRightClick.ItemClicked

        Dim tmi As Object
        Dim clickedItem As String

        Try

            tmi = e.ClickedItem

            'determine if clicked on a menu option or level 1 parent
            If tmi.GetType.Name = "ToolStripMenuItem" Then
                'menu option
            Else
                'level 1 parent
                Exit Sub
            End If
            'close the context menu
            sender.close()

            'set the mouse pointer to an hour glass, prevent the user from clicking other areas while the database is being queried
            Me.Cursor = Cursors.WaitCursor

            clickedItem = e.ClickedItem.Name

            Select Case clickedItem
                Case Is = "MusicPlayFile"
                    ' Each play option passes just one nonzero ID. Its position in the argument
                    ' list decides what is played.
                    modMusic.PlayMusic(0, 0, 0, 0, modMain.SelectedNode.TrackID, True)
                Case Is = "MusicPlayAlbum"
                    modMusic.PlayMusic(0, 0, modMain.SelectedNode.AlbumID, 0, 0, True)
                Case Is = "MusicPlayDisc"
                    modMusic.PlayMusic(0, 0, 0, modMain.SelectedNode.DiscID, 0, True)
                Case Is = "MusicStop"
                    modMusic.StopMusic()

                Case Is = "MusicImportFile"
                    modMusic.ImportMusicFile(modMain.SelectedNode.TrackID)
                Case Is = "MusicImportAlbum"
                    modLaunchForms.ImportMusicForAlbum(modMain.SelectedNode.AlbumID)
                    modMain.clsSelectedAlbum.ID = modMain.SelectedNode.AlbumID
                Case Is = "MusicImportDisc"
                    modLaunchForms.ImportMusicForDisc(modMain.SelectedNode.DiscID)
                    modMain.clsSelectedAlbum.ID = modMain.SelectedNode.AlbumID

                Case Is = "LyricsImport"
                    If modNetwork.IsConnectedToInternet(True) = False Then
                        ' The cursor is reset here because exiting skips the reset at the end. The
                        ' tree is also not refreshed on this path.
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    rsTrack.Filter = "Id = " & modMain.SelectedNode.TrackID
                    ' Song and lyrics actions run only for tracks linked to a song. For other
                    ' tracks nothing opens, though the tree is still refreshed.
                    If rsTrack.Fields("FK_SongID").Value > 0 Then
                        modNetwork.GetLyricsArtistUnknown(rsTrack.Fields("Fk_SongID").Value, True, False, True)
                    End If
                    rsTrack.Filter = FilterGroupEnum.adFilterNone

                Case Is = "LyricsImportAlbum"
                    modMaintainData.PopulateAlbumClass(modMain.clsSelectedAlbum, modMain.SelectedNode.AlbumID)
                    modMain.strImportType = "Import Lyrics For Album"
                    modLaunchForms.OpenForm(frmImportStatus)
                    modMain.clsSelectedAlbum.ID = modMain.SelectedNode.AlbumID

                Case Is = "SongMaintain"
                    rsTrack.Filter = "Id = " & modMain.SelectedNode.TrackID
                    If rsTrack.Fields("FK_SongID").Value > 0 Then modLaunchForms.MaintainSong(rsTrack.Fields("Fk_SongID").Value, True)
                    rsTrack.Filter = FilterGroupEnum.adFilterNone

                Case Is = "TrackMaintain"
                    modLaunchForms.MaintainTrack(modMain.SelectedNode.TrackID)


                Case Is = "LyricsMaintain"
                    rsTrack.Filter = "Id = " & modMain.SelectedNode.TrackID
                    If rsTrack.Fields("FK_SongID").Value > 0 Then
                        modLaunchForms.MaintainSongLyrics(rsTrack.Fields("Fk_SongID").Value)
                    End If
                    rsTrack.Filter = FilterGroupEnum.adFilterNone
            End Select

            'now that there is a possibility of a new song/track, view the updated treeview
            Call PopulateTreeview()

            'set the mouse pointer back to the default
            Me.Cursor = Cursors.Default
            Exit Sub


        Catch ex As Exception
            'set the mouse pointer back to the default
            Me.Cursor = Cursors.Default
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try

    End Sub

    Private Sub cmspctThumbnailRightClick_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmspctThumbnailRightClick.ItemClicked

        Dim tmi As Object
        Dim clickedItem As String

        Try

            tmi = e.ClickedItem

            'determine if clicked on a menu option or level 1 parent
            If tmi.GetType.Name = "ToolStripMenuItem" Then
                'menu option
            Else
                'level 1 parent
                Exit Sub
            End If
            'close the context menu
            sender.close()

            'set the mouse pointer to an hour glass, prevent the user from clicking other areas while the database is being queried
            Me.Cursor = Cursors.WaitCursor

            clickedItem = e.ClickedItem.Name

            Select Case clickedItem

                Case "PictureDelete"
                    ' The tag and the album class fields are cleared before the save, so
                    ' MaintainAlbumRecord writes empty thumbnail columns.
                    pctAlbumthumbnail.Tag = ""
                    modMain.clsSelectedAlbum.PictureThumbnailDirectory = ""
                    modMain.clsSelectedAlbum.PictureThumbnailFileName = ""
                    pctAlbumthumbnail.SizeMode = PictureBoxSizeMode.CenterImage
                    pctAlbumthumbnail.Image = frmMain.imgPictureThumbnail.Images("NoImage")

                    'the above only changes the thumbnail picture
                    'the below updates the song/album thumbnail columns in their respective tables
                    modMaintainData.MaintainAlbumRecord(modMain.clsSelectedAlbum, modMain.clsSelectedAlbum.ID, True, Nothing, Nothing)

                    ' Focus returns to the name box with the caret placed at the end of the text.
                    txtName.Focus()
                    txtName.SelectionStart = Len(txtName.Text)

            End Select

            'set the mouse pointer back to the default
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            'set the mouse pointer back to the default
            Me.Cursor = Cursors.Default
            'call the error handling module
            modMain.ErrorProcess(ex)
        Finally

        End Try

    End Sub

End Class
