' Fills in the child nodes of the album tree when a grouping node or an album node is expanded.
' The grouping nodes are genre, merchant, record label, packaging, purchase or release year,
' composer and wish list. Most populate routines reset the form-level "previous ID" trackers,
' narrow the shared rsTreeview recordset with a filter string from
' DetermineTreeviewFilterNodeExpand, pass each matching row to an Add routine, and then clear the
' filter. The media-type and artist Add routines shown here create a child only when the current
' row's ID differs from the tracked previous one, so rows must arrive grouped by that ID for each
' group to get a single node. Exceptions are routed to ErrorProcess.
Option Explicit On

Imports dao
Imports VB = Microsoft.VisualBasic
Imports Shell32
Imports Microsoft.Win32


Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports ADODB


Imports System.Drawing.Printing
Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds an album-level pass over every rsTreeview row in the selected genre, but only when
    ''' SelectedNode.Selected is "J"; otherwise nothing is added and the filter is just cleared.
    ''' </summary>
    Private Sub PopulateGenreAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            ' Zeroing the previous-ID trackers makes the first row always look new to the Add
            ' routines, so state left by an earlier expansion cannot suppress the first child
            ' here.
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            If SelectedNode.Selected = "J" Then
                strFilter = DetermineTreeviewFilterNodeExpand("GenreID", SelectedNode.GenreID)
                ' DetermineTreeviewFilterNodeExpand returns an empty string only when it failed,
                ' so the fallback of no filter then lists every row instead of none.
                If Len(strFilter) > 0 Then
                    rsTreeview.Filter = strFilter
                Else
                    rsTreeview.Filter = FilterGroupEnum.adFilterNone
                End If

                ' Setting Filter moves the ADO cursor to the first matching row, so no MoveFirst
                ' is needed before the loop; a zero count skips the loop entirely.
                If rsTreeview.RecordCount > 0 Then
                    Do While Not rsTreeview.EOF
                        AddTreeviewAlbum(nodx)
                        rsTreeview.MoveNext()
                    Loop
                End If

            End If

            ' Clearing the filter leaves rsTreeview showing all rows for whichever routine uses it
            ' next.
            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub


    ''' <summary>
    ''' Follows the same pattern as the genre routine, keyed on MerchantID, with no extra selection
    ''' check.
    ''' </summary>
    Private Sub PopulateMerchantAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            strFilter = DetermineTreeviewFilterNodeExpand("MerchantID", SelectedNode.MerchantID)
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern, keyed on RecordLabelID.
    ''' </summary>
    Private Sub PopulateRecordLabelAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            strFilter = DetermineTreeviewFilterNodeExpand("RecordLabelID", SelectedNode.RecordLabelID)
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern, keyed on PackagingID.
    ''' </summary>
    Private Sub PopulatePackagingAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            strFilter = DetermineTreeviewFilterNodeExpand("PackagingID", SelectedNode.PackagingID)
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    Private Sub PopulatePurchaseYearAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            ' SelectedNode.PurchaseYear is converted with CInt; a value that cannot convert
            ' throws, ErrorProcess handles it, and no children are added.
            strFilter = DetermineTreeviewFilterNodeExpand("PurchaseYearID", CInt(SelectedNode.PurchaseYear))
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone

        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the purchase-year routine, keyed on ReleaseYearID.
    ''' </summary>
    Private Sub PopulateReleaseYearAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            strFilter = DetermineTreeviewFilterNodeExpand("ReleaseYearID", CInt(SelectedNode.ReleaseYear))
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewAlbum(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone

        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-level branch under a merchant. Each row first goes through the purchase-year
    ''' step, then its album is added under nodPurchaseYear, so albums nest beneath their year.
    ''' </summary>
    Private Sub PopulateMerchantYearAlbumTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            ' The year tracker is a string, reset to empty so the first row's year starts a new
            ' node; media type is not tracked at this level.
            strPrevPurchaseYear = ""
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0

            strFilter = DetermineTreeviewFilterNodeExpand("MerchantID", SelectedNode.MerchantID)
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewPurchaseYear(nodx)
                    AddTreeviewAlbum(nodPurchaseYear)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone

        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Adds tracks rather than albums for the selected composer; intPrevSongId is also reset
    ''' because track nodes are tracked by song.
    ''' </summary>
    Private Sub PopulateAdditionalComposerTrackTreeviewChildNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String

        Try
            i = 0

            strFilter = ""
            intPrevMediaTypeID = 0
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            intPrevSongId = 0

            strFilter = DetermineTreeviewFilterNodeExpand("ComposerID", SelectedNode.ComposerID)
            If Len(strFilter) > 0 Then
                rsTreeview.Filter = strFilter
            Else
                rsTreeview.Filter = FilterGroupEnum.adFilterNone
            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    AddTreeviewTrack(nodx)
                    rsTreeview.MoveNext()
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

    ''' <summary>
    ''' Walks rsWishlistDetails rather than rsTreeview and sets no filter of its own, so it calls
    ''' MoveFirst to start from the first row wherever the cursor was left.
    ''' </summary>
    Private Sub PopulateWishListArtistTreeview(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim i As Int16
        Dim strFilter As String


        Try
            i = 0
            strFilter = ""
            intPrevMediaTypeID = 0
            strPrevArtistSortName = ""
            intPrevArtistId = 0
            intPrevAlbumID = 0
            intPrevDiscID = 0
            intPrevSongId = 0

            If rsWishlistDetails.RecordCount > 0 Then
                rsWishlistDetails.MoveFirst()
                Do While Not rsWishlistDetails.EOF
                    ' The recordset is passed in so the artist step reads the wish-list row rather
                    ' than rsTreeview.
                    AddTreeviewWishlistArtist(nodx, rsWishlistDetails)
                    rsWishlistDetails.MoveNext()
                Loop
            End If

            rsWishlistDetails.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub


    ''' <summary>
    ''' Builds an ADO Filter string that limits strFilterFIeld to FilterID. It combines that
    ''' condition with the media-type entries in arrTreeviewMediaFilter and the music condition
    ''' chosen by strTreeviewMusicFilter.
    ''' </summary>
    Private Function DetermineTreeviewFilterNodeExpand(ByVal strFilterFIeld As String, ByVal FilterID As Integer) As String
        Dim strFilter As String
        Dim i As Int16
        Dim iMax As Int16
        Dim strMediaFilter As String
        Dim strMusicFilter As String

        DetermineTreeviewFilterNodeExpand = ""
        Try
            strFilter = ""
            strMusicFilter = ""
            i = 0
            ' Only "With Music" and "Without Music" add a condition. Both require
            ' MultiTrackSequence = 0, and "Without Music" also requires a SongID above zero.
            If Len(Trim(strTreeviewMusicFilter)) > 0 Then
                Select Case strTreeviewMusicFilter
                    Case "With Music"
                        strMusicFilter = "Music = True AND MultiTrackSequence = 0"
                    Case "Without Music"
                        strMusicFilter = "Music = False AND SongID > 0 AND MultiTrackSequence = 0"
                    Case Else
                        strMusicFilter = ""

                End Select
            End If
            ' Only element 0 decides whether media filters apply: if it is empty, the whole array
            ' is ignored even when later entries are filled. Inside the loop, empty entries are
            ' skipped.
            If Len(arrTreeviewMediaFilter(0)) > 0 Then

                For i = 0 To UBound(arrTreeviewMediaFilter)
                    If Len(arrTreeviewMediaFilter(i)) > 0 Then
                        ' Each media entry becomes its own parenthesised group joined by OR, with
                        ' the ID and music conditions repeated inside, because an ADO filter can
                        ' only OR together AND groups. For example, field GenreID, ID 5, entries A
                        ' and B and no music filter give "(GenreID = 5 AND A) OR (GenreID = 5 AND
                        ' B)".
                        If Len(strFilter) > 0 Then
                            If Len(strMusicFilter) > 0 Then
                                strFilter = strFilter + " OR (" + strFilterFIeld + " = " & FilterID & " AND " + arrTreeviewMediaFilter(i) + " AND " + strMusicFilter + ")"
                            Else
                                strFilter = strFilter + " OR (" + strFilterFIeld + " = " & FilterID & " AND " + arrTreeviewMediaFilter(i) + ")"

                            End If

                        Else
                            If Len(strMusicFilter) > 0 Then
                                strFilter = "(" + strFilterFIeld + " = " & FilterID & " AND " & arrTreeviewMediaFilter(i) & " AND " + strMusicFilter + ")"
                            Else
                                strFilter = "(" + strFilterFIeld + " = " & FilterID & " AND " & arrTreeviewMediaFilter(i) & ")"
                            End If

                        End If
                    End If
                Next

            Else
                ' Without media filters the result is a plain AND chain; for example, MerchantID 4
                ' with "With Music" gives "MerchantID = 4 AND Music = True AND MultiTrackSequence
                ' = 0".
                If Len(strMusicFilter) > 0 Then
                    strFilter = strFilterFIeld + " = " & FilterID & " AND " + strMusicFilter
                Else
                    strFilter = strFilterFIeld + " = " & FilterID

                End If
            End If

            ' Both branches always produce a non-empty string, so the empty default set at the top
            ' survives only when an exception is caught.
            DetermineTreeviewFilterNodeExpand = strFilter
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Function

    ''' <summary>
    ''' Fills an album node with its discs, tracks and multi-track entries. It filters rsTreeview to
    ''' the selected album and, when an artist is known, to that artist as well.
    ''' </summary>
    Private Sub ExpandTreeviewAlbumNodes(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim strFilter As String

        Try
            strFilter = ""
            ' Only the disc and song trackers are reset, because the filter fixes the album and
            ' artist levels.
            intPrevDiscID = 0
            intPrevSongId = 0

            ' A selection of type "SA" leaves the node unexpanded and the filter untouched.
            If selectedTreeviewContents.Type = "SA" Then
                Exit Sub
            End If

            ' The music condition matches the one built in DetermineTreeviewFilterNodeExpand;
            ' media-type filters are not applied at this level.
            If Len(Trim(strTreeviewMusicFilter)) > 0 Then
                Select Case strTreeviewMusicFilter
                    Case "With Music"
                        strFilter = "Music = True AND MultiTrackSequence = 0"
                    Case "Without Music"
                        strFilter = "Music = False AND SongID > 0 AND MultiTrackSequence = 0"
                    Case Else
                        strFilter = ""

                End Select
            End If

            ' An ArtistID of zero or less means no artist restriction. For example, AlbumID 7,
            ' ArtistID 3 and "With Music" give "AlbumId = 7 and ArtistID = 3 and Music = True AND
            ' MultiTrackSequence = 0".
            If SelectedNode.ArtistID > 0 Then
                If Len(strFilter) > 0 Then
                    rsTreeview.Filter = "AlbumId = " & SelectedNode.AlbumID & " and ArtistID = " & SelectedNode.ArtistID & " and " & strFilter
                Else
                    rsTreeview.Filter = "AlbumId = " & SelectedNode.AlbumID & " and ArtistID = " & SelectedNode.ArtistID
                End If

            ElseIf Len(strFilter) > 0 Then
                rsTreeview.Filter = "AlbumId = " & SelectedNode.AlbumID & " and " & strFilter
            Else
                rsTreeview.Filter = "AlbumId = " & SelectedNode.AlbumID

            End If

            If rsTreeview.RecordCount > 0 Then
                Do While Not rsTreeview.EOF
                    ' Each row passes through three levels in turn, and each level is given the
                    ' node field of the level above (nodDisc, then nodTrack). This nests tracks
                    ' under discs and multi-track entries under tracks.
                    AddTreeviewDisc(nodx)
                    AddTreeviewTrack(nodDisc)
                    AddTreeviewMultiTrack(nodTrack)
                Loop
            End If

            rsTreeview.Filter = FilterGroupEnum.adFilterNone
        Catch excp As Exception
            ErrorProcess(excp)
        End Try

    End Sub


    ''' <summary>
    ''' Adds a media-type node under nodx only when the row's MediaTypeID differs from
    ''' intPrevMediaTypeID, and keeps the new node in nodImageKey for the level below.
    ''' </summary>
    Private Sub AddTreeviewMediaType(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim strNodeKey As String

        Try
            strNodeKey = ""

            If rsTreeview.Fields("MediaTypeID").Value <> intPrevMediaTypeID Then
                ' Keys chain the parent's Name, so a parent named "P" and media type 3 give
                ' "P~I3", which keeps keys distinct across branches.
                strNodeKey = nodx.Name & "~" & "I" & rsTreeview.Fields("MediaTypeID").Value
                ' The ImageKey field supplies the node text as well as both the normal and the
                ' selected image keys.
                nodImageKey = nodx.Nodes.Add(strNodeKey, rsTreeview.Fields("ImageKey").Value, rsTreeview.Fields("ImageKey").Value, rsTreeview.Fields("ImageKey").Value)
                intPrevMediaTypeID = CInt(rsTreeview.Fields("MediaTypeId").Value)
                ' Clearing the album and disc trackers means the first album and disc under a new
                ' media type always get fresh nodes, even if their IDs match the last ones seen.
                intPrevAlbumID = 0
                intPrevDiscID = 0

            End If
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub


    ''' <summary>
    ''' Adds an artist node under nodx when the row's ArtistID changes, and keeps it in nodArtist
    ''' for the albums below.
    ''' </summary>
    Private Sub AddTreeviewArtist(ByVal nodx As System.Windows.Forms.TreeNode)
        Dim strNodeKey As String

        Try
            strNodeKey = ""
            If rsTreeview.Fields("ArtistID").Value <> intPrevArtistId Then
                ' The key is the parent Name plus "~A" and the ArtistID; the text is
                ' ArtistSortName, with the "Artist" image for both states.
                strNodeKey = nodx.Name & "~" & "A" & rsTreeview.Fields("ArtistID").Value
                nodArtist = nodx.Nodes.Add(strNodeKey, rsTreeview.Fields("ArtistSortName").Value, "Artist", "Artist")
                intPrevArtistId = CInt(rsTreeview.Fields("ArtistID").Value)
                ' Resetting the album and disc trackers forces new album and disc nodes under each
                ' new artist.
                intPrevAlbumID = 0
                intPrevDiscID = 0

            End If
        Catch excp As Exception
            ErrorProcess(excp)
        End Try
    End Sub

End Class
