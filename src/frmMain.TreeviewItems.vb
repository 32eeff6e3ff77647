' Builds the main tree view's nodes one recordset row at a time and handles drawing, selection and
' clicks on that tree. Each Add helper reads the current row of rsTreeview, or of the recordset
' passed in, and adds a child under the given node. The child's key is the parent key, "~", a type
' letter and the row's value, and the new node is kept in a form-level field so later calls can
' nest beneath it. Grouping depends on rows arriving in order: most helpers compare against
' form-level "previous" values and add a node only when the value changes. Errors in each routine
' go to ErrorProcess instead of propagating.
Imports ADODB
Imports System.IO
Imports AxWMPLib
Imports WMPLib
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds an album node only when AlbumID differs from intPrevAlbumID, so consecutive rows for
    ''' one album share a single node. Resetting intPrevDiscID lets AddTreeviewDisc start fresh
    ''' under the new album.
    ''' </summary>
    Private Sub AddTreeviewAlbum(ByVal nodx As TreeNode)
        Dim strKey As String

        Try
            strKey = ""

            If Not CBool(IsDBNull(rsTreeview.Fields("AlbumID").Value)) Then
                If rsTreeview.Fields("AlbumID").Value <> intPrevAlbumID Then
                    ' For a parent keyed "X" and AlbumID 5 the key is "X~B5", so the same album
                    ' under different parents still gets a distinct key.
                    strKey = nodx.Name & "~" & "B" & rsTreeview.Fields("AlbumID").Value
                    nodAlbum = nodx.Nodes.Add(strKey, rsTreeview.Fields("AlbumName").Value, rsTreeview.Fields("ImageKey").Value, rsTreeview.Fields("ImageKey").Value)
                    intPrevAlbumID = rsTreeview.Fields("AlbumID").Value
                    intPrevDiscID = 0

                    ' Outside type "SA", an album that has a disc gets a placeholder child, keyed
                    ' as the album key plus "~DUMMY NODE", so the node shows as expandable.
                    If selectedTreeviewContents.Type <> "SA" Then
                        If Not CBool(IsDBNull(rsTreeview.Fields("DiscID").Value)) Then
                            nodAlbum.Nodes.Add(nodAlbum.Name & "~DUMMY NODE", "DUMMY NODE")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a disc node only when DiscID changes. The remembered intPrevDiscID is also what
    ''' AddTreeviewMultiTrack compares later rows against.
    ''' </summary>
    Private Sub AddTreeviewDisc(ByVal nodx As TreeNode)
        Dim strKey As String

        Try
            strKey = ""

            If Not CBool(IsDBNull(rsTreeview.Fields("DiscID").Value)) Then
                If rsTreeview.Fields("DiscID").Value <> intPrevDiscID Then
                    strKey = nodx.Name & "~" & "C" & rsTreeview.Fields("DiscID").Value
                    nodDisc = nodx.Nodes.Add(strKey, rsTreeview.Fields("DiscName").Value, rsTreeview.Fields("ImageKey").Value, rsTreeview.Fields("ImageKey").Value)

                    intPrevDiscID = rsTreeview.Fields("DiscID").Value
                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a node for every row with a TrackID, with no duplicate check. With TrackNoSubNo "2" and
    ''' TrackName "Intro" the label is "2 - Intro", and with an empty TrackNoSubNo it is just
    ''' "Intro".
    ''' </summary>
    Private Sub AddTreeviewTrack(ByVal nodx As TreeNode)
        Dim strTrackName, strKey As String
        Try
            strTrackName = ""
            strKey = ""


            If Not CBool(IsDBNull(rsTreeview.Fields("TrackID").Value)) Then
                If rsTreeview.Fields("TrackNoSubNo").Value = "" Then
                    strTrackName = rsTreeview.Fields("TrackName").Value
                Else
                    strTrackName = rsTreeview.Fields("TrackNoSubNo").Value & " - " & rsTreeview.Fields("TrackName").Value
                End If

                strKey = nodx.Name & "~" & "D" & rsTreeview.Fields("TrackID").Value
                nodTrack = nodx.Nodes.Add(strKey, strTrackName, "Track", "Track")

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Collects the rows after the current one that share its trackSequence and disc. The current
    ''' row itself is not added: the method moves past it first, then adds each next row whose
    ''' trackSequence equals the first and whose DiscID equals intPrevDiscID. It stops on a null
    ''' sequence, a different sequence or disc, or end of recordset, and leaves the cursor on the
    ''' first row it did not consume.
    ''' </summary>
    Private Sub AddTreeviewMultiTrack(ByVal nodx As TreeNode)
        Dim strKey, strName As String
        Dim blnFinished As Boolean
        Dim intSeq As Integer

        Try
            strName = ""
            strKey = ""
            blnFinished = False
            intSeq = 0

            'Go through the Tree View file getting each Track for the Disc until either no
            'more Tracks or new Disc detected.

            If IsDBNull(rsTreeview.Fields("trackSequence").Value) Then
                blnFinished = True
            Else
                'Establish first sequence
                intSeq = rsTreeview.Fields("trackSequence").Value
            End If

            ' This move runs even when the first sequence was null, so one row is always passed
            ' over.
            rsTreeview.MoveNext()

            Do Until blnFinished Or rsTreeview.EOF
                'If got to here then rsTreeview is populated.
                If IsDBNull(rsTreeview.Fields("trackSequence").Value) Then
                    blnFinished = True
                Else
                    ' A matching row with a null TrackID adds no node but is still consumed by the
                    ' MoveNext below.
                    If rsTreeview.Fields("trackSequence").Value = intSeq And rsTreeview.Fields("DiscID").Value = intPrevDiscID Then
                        If Not CBool(IsDBNull(rsTreeview.Fields("TrackID").Value)) Then
                            ' Reads TrackSubNo here, while AddTreeviewTrack reads TrackNoSubNo.
                            If Len(rsTreeview.Fields("TrackSubNo").Value) > 0 Then
                                strName = rsTreeview.Fields("TrackSubNo").Value & " - " & rsTreeview.Fields("TrackName").Value
                            Else
                                strName = rsTreeview.Fields("TrackName").Value
                            End If

                            strKey = nodx.Name & "~" & "D" & rsTreeview.Fields("TrackID").Value
                            nodMultiTrack = nodx.Nodes.Add(strKey, strName, "Track", "Track")

                        End If
                        'Must have added a Track so get another Track to see if in same sequence.
                        rsTreeview.MoveNext()
                    Else
                        blnFinished = True
                    End If
                End If
            Loop
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Adds a song node when SongID changes. Zeroing both album and disc trackers means an album
    ''' repeated under a new song gets its own node there.
    ''' </summary>
    Private Sub AddTreeviewSong(ByVal nodx As TreeNode)
        Dim strKey As String

        Try
            strKey = ""

            If Not CBool(IsDBNull(rsTreeview.Fields("SongID").Value)) Then
                If rsTreeview.Fields("SongID").Value <> intPrevSongId Then
                    strKey = nodx.Name & "~" & "E" & rsTreeview.Fields("SongID").Value
                    nodSong = nodx.Nodes.Add(strKey, rsTreeview.Fields("SongSortName").Value, "Song", "Song")
                    intPrevSongId = rsTreeview.Fields("SongID").Value
                    intPrevAlbumID = 0
                    intPrevDiscID = 0

                End If
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Compares PurchaseYear with strPrevPurchaseYear as a string. On a change it resets the album
    ''' and disc trackers so those nodes restart under the new year.
    ''' </summary>
    Private Sub AddTreeviewPurchaseYear(ByVal nodx As TreeNode)
        Dim strKey As String
        Try
            strKey = ""

            If rsTreeview.Fields("PurchaseYear").Value <> strPrevPurchaseYear Then

                strKey = nodx.Name & "~" & "M" & rsTreeview.Fields("PurchaseYear").Value

                nodPurchaseYear = nodx.Nodes.Add(strKey, rsTreeview.Fields("PurchaseYear").Value, "Year", "Year")

                strPrevPurchaseYear = rsTreeview.Fields("PurchaseYear").Value
                intPrevAlbumID = 0
                intPrevDiscID = 0
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the passed recordset, not rsTreeview. The key uses the artist sort name text with
    ''' letter "R" rather than a numeric ID.
    ''' </summary>
    Private Sub AddTreeviewWishlistArtist(ByVal nodx As TreeNode, ByVal rs As Recordset)
        Dim strKey As String

        Try
            strKey = ""


            If rs.Fields("ArtistSortName").Value <> strPrevArtistSortName Then
                strKey = nodx.Name & "~" & "R" & rs.Fields("ArtistSortName").Value

                nodArtist = nodx.Nodes.Add(strKey, rs.Fields("ArtistSortName").Value, "Artist", "Artist")

                strPrevArtistSortName = rs.Fields("ArtistSortName").Value
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub tvwMain_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles tvwMain.DrawNode
        Try
            DrawTreeviewNode(sender, e)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only keyboard selection repopulates here, because mouse clicks repopulate in NodeMouseClick.
    ''' The Refresh repaints the tree before PopulateTreeview runs.
    ''' </summary>
    Private Sub tvwMain_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwMain.AfterSelect
        Try
            If e.Action = TreeViewAction.ByKeyboard Then
                tvwMain.Refresh()
                PopulateTreeview(False, False, False)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub tvwMain_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwMain.NodeMouseClick
        Dim nodx As TreeNode
        Dim strIndex, strPrompt As String
        Try

            ' Selecting the node under the pointer makes a right-click change the selection too,
            ' so the context menu is built for the clicked node.
            nodx = tvwMain.GetNodeAt(e.X, e.Y)
            tvwMain.SelectedNode = nodx
            PopulateTreeview(False, False, False)


            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The menu index joins the selected contents type and the selected item with "~".
                ' strSelectedContextMenuControl records which control opened the menu.
                strIndex = selectedTreeviewContents.Type & "~" & SelectedNode.Selected
                strPrompt = SelectedNode.Selected
                strSelectedContextMenuControl = sender.name
                PopulateContextMenu(Me.Name, sender.name, strIndex, strPrompt, cmsControlCell)

                ' The menu opens at the cursor position read from Cursor.Position.
                cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

End Class
