' Saves wishlist albums into ADODB recordsets shared across the module: rsWishlist holds the album
' rows and rsWishlistArtist holds their ordered artist rows. MaintainWishlistRecord either adds a
' row or updates only the fields that differ, calling a wishlist*Update helper for each kind of
' change, and issues rsWishlist.Update only when one of the updateDetails flags is set. It then
' optionally pushes the same edits to a linked discography album and rewrites the artist rows when
' they differ from the grid. AddDiscographyToWishlist copies a discography album and its artists
' into a new wishlist row. Both methods rely on AddWishlistArtist, and on the normal path they
' clear the recordset filters they set.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports JBToolstrip

Partial Module modMaintainData

    ''' <summary>
    ''' Saves one wishlist album; an ID of 0 means a new row. When UpdateMainDetailsOnly is False,
    ''' dgvArtists must be supplied and intArtistRole must hold one role per grid row in the same
    ''' order, because both are read by index. Any exception is passed to ErrorProcess, and a filter
    ''' set before the failure may be left in place.
    ''' </summary>
    Public Sub MaintainWishlistRecord(ByVal clsSaveWishlist As clsWishlist, ByVal UpdateMainDetailsOnly As Boolean, _
                          Optional ByVal intArtistRole() As Integer = Nothing, Optional ByVal dgvArtists As DataGridView = Nothing)

        Dim blnNewArtist, blnNewRole As Boolean
        Dim intArtistIdx As Int16
        Dim irow As DataGridViewRow

        Try

            intArtistIdx = 0
            blnNewRole = False
            blnNewArtist = False

            'determine whether the record is new or exists
            If clsSaveWishlist.ID = 0 Then
                'enter the record is it does not exist

                rsWishlist.AddNew()
                rsWishlist.Fields("ArtistName").Value = Trim(clsSaveWishlist.ArtistName)
                rsWishlist.Fields("AlbumName").Value = Trim(clsSaveWishlist.AlbumName)
                rsWishlist.Fields("FK_FormatID").Value = clsSaveWishlist.FK_FormatID
                rsWishlist.Fields("ReleaseYear").Value = clsSaveWishlist.ReleaseYear
                rsWishlist.Fields("Notes").Value = Trim(clsSaveWishlist.Notes)
                rsWishlist.Fields("Live").Value = clsSaveWishlist.Live
                rsWishlist.Fields("Compilation").Value = clsSaveWishlist.Compilation
                rsWishlist.Fields("FK_DiscographyID").Value = clsSaveWishlist.FK_DiscographyID
                wishlistMajorUpdate()
                wishlistMinorUpdate()
            Else
                'update existing record if changed

                rsWishlist.Filter = "ID = " & clsSaveWishlist.ID

                ' Each field is compared with the incoming value, trimmed for text fields, and
                ' written only when it differs. An artist name change is flagged through
                ' wishlistArtistUpdate, an album name change through wishlistMajorUpdate, and
                ' every other field through wishlistMinorUpdate.
                If rsWishlist.Fields("ArtistName").Value = Trim(clsSaveWishlist.ArtistName) Then

                Else
                    rsWishlist.Fields("ArtistName").Value = Trim(clsSaveWishlist.ArtistName)
                    wishlistArtistUpdate()
                End If

                If rsWishlist.Fields("AlbumName").Value = Trim(clsSaveWishlist.AlbumName) Then

                Else
                    rsWishlist.Fields("AlbumName").Value = Trim(clsSaveWishlist.AlbumName)
                    wishlistMajorUpdate()
                End If

                If rsWishlist.Fields("ReleaseYear").Value = clsSaveWishlist.ReleaseYear Then

                Else
                    rsWishlist.Fields("ReleaseYear").Value = clsSaveWishlist.ReleaseYear
                    wishlistMinorUpdate()
                End If

                If rsWishlist.Fields("FK_FormatID").Value = clsSaveWishlist.FK_FormatID Then

                Else
                    rsWishlist.Fields("FK_FormatID").Value = clsSaveWishlist.FK_FormatID
                    wishlistMinorUpdate()
                End If

                If rsWishlist.Fields("Notes").Value = Trim(clsSaveWishlist.Notes) Then

                Else
                    rsWishlist.Fields("Notes").Value = Trim(clsSaveWishlist.Notes)
                    wishlistMinorUpdate()
                End If

                If rsWishlist.Fields("Live").Value = clsSaveWishlist.Live Then

                Else
                    rsWishlist.Fields("Live").Value = clsSaveWishlist.Live
                    wishlistMinorUpdate()
                End If

                If rsWishlist.Fields("Compilation").Value = clsSaveWishlist.Compilation Then

                Else
                    rsWishlist.Fields("Compilation").Value = clsSaveWishlist.Compilation
                    wishlistMinorUpdate()
                End If

                If rsWishlist.Fields("FK_DiscographyID").Value = clsSaveWishlist.FK_DiscographyID Then

                Else
                    rsWishlist.Fields("FK_DiscographyID").Value = clsSaveWishlist.FK_DiscographyID
                    wishlistMinorUpdate()
                End If
            End If


            ' The update runs only if one of these four flags is set, so an edit that changed
            ' nothing writes nothing.
            If updateDetails.WishlistMajorUpdate Or updateDetails.WishlistMinorUpdate Or updateDetails.WishlistArtistRoleUpdate Or updateDetails.WishlistArtistUpdate Then
                rsWishlist.Update()
            End If
            ' ID is read after Update, so a new row's key is returned to the caller through
            ' clsSaveWishlist. The artist filter below also uses this ID.
            clsSaveWishlist.ID = rsWishlist.Fields("ID").Value

            rsWishlist.Filter = FilterGroupEnum.adFilterNone

            If UpdateMainDetailsOnly = False Then

                ' A linked discography album receives the same name, format, year, notes, live and
                ' compilation values. It is saved through MaintainDiscographyRecord with True and
                ' no artist grid or roles.
                If clsSaveWishlist.FK_DiscographyID > 0 Then
                    PopulateDiscographyClass(clsSelectedDiscography, clsSaveWishlist.FK_DiscographyID)
                    clsSelectedDiscography.Name = clsSaveWishlist.AlbumName
                    clsSelectedDiscography.Compilation = clsSaveWishlist.Compilation
                    clsSelectedDiscography.FK_FormatID = clsSaveWishlist.FK_FormatID
                    clsSelectedDiscography.Live = clsSaveWishlist.Live
                    clsSelectedDiscography.Notes = clsSaveWishlist.Notes
                    clsSelectedDiscography.ReleaseYear = clsSaveWishlist.ReleaseYear
                    MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
                    ResetDiscographyClass(clsSelectedDiscography)
                End If

                rsWishlistArtist.Filter = "FK_WishlistID = " & clsSaveWishlist.ID
                rsWishlistArtist.Sort = " Sequence"

                ' Artists are compared pair by pair only when the counts match: stored rows in
                ' Sequence order against grid rows in display order, and intArtistRole by the same
                ' index. For example, 3 grid rows against 2 stored rows sets both flags and forces
                ' a full rewrite.
                If dgvArtists.RowCount = rsWishlistArtist.RecordCount Then
                    intArtistIdx = 0

                    For Each irow In dgvArtists.Rows
                        If rsWishlistArtist.Fields("FK_ArtistId").Value = irow.Cells("Id").Value Then

                        Else
                            blnNewArtist = True
                        End If

                        If rsWishlistArtist.Fields("FK_ArtistRoleId").Value = intArtistRole(intArtistIdx) Then

                        Else
                            blnNewRole = True
                        End If

                        rsWishlistArtist.MoveNext()
                        intArtistIdx += 1
                    Next
                Else
                    blnNewArtist = True
                    blnNewRole = True
                End If

                If blnNewArtist Then
                    wishlistArtistUpdate()
                End If
                If blnNewRole Then
                    wishlistArtistRoleUpdate()
                End If

                If blnNewArtist Or blnNewRole Then

                    ' Only in "Maintain" mode are the existing artist rows deleted first. In any
                    ' other mode the grid rows are added alongside whatever is already stored.
                    ' Calling MoveNext after Delete steps past the deleted row.
                    If strMaintainWishlistAlbumMode = "Maintain" Then
                        'delete any existing artists

                        rsWishlistArtist.Filter = "FK_WishlistID = " & clsSaveWishlist.ID

                        Do While Not rsWishlistArtist.EOF
                            rsWishlistArtist.Delete()
                            rsWishlistArtist.MoveNext()
                        Loop

                        rsWishlistArtist.Filter = FilterGroupEnum.adFilterNone
                    End If

                    'Save artist details
                    For intArtistIdx = 0 To (dgvArtists.RowCount - 1)
                        ' Sequence is the 1-based grid position, so grid row 0 is saved with
                        ' Sequence 1, matching the Sequence sort used in the comparison above.
                        AddWishlistArtist(clsSaveWishlist.ID, dgvArtists.Rows(intArtistIdx).Cells("ID").Value, intArtistRole(intArtistIdx), intArtistIdx + 1)
                    Next

                    rsArtistRole.Filter = FilterGroupEnum.adFilterNone
                End If

                rsWishlistArtist.Filter = FilterGroupEnum.adFilterNone

            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a single artist link and commits it straight away with its own Update. Any failure goes
    ''' to ErrorProcess and is not reported to the caller.
    ''' </summary>
    Private Sub AddWishlistArtist(ByVal FK_WishlistID As Integer, ByVal FK_ArtistID As Integer, ByVal FK_ArtistRoleID As Integer, _
                                  ByVal Sequence As Integer)
        Try
            rsWishlistArtist.AddNew()
            rsWishlistArtist.Fields("FK_WishlistID").Value = FK_WishlistID
            rsWishlistArtist.Fields("FK_ArtistID").Value = FK_ArtistID
            rsWishlistArtist.Fields("FK_ArtistRoleID").Value = FK_ArtistRoleID
            rsWishlistArtist.Fields("Sequence").Value = Sequence
            rsWishlistArtist.Update()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a wishlist entry from the discography album with this ID, unless a wishlist row
    ''' already links to it.
    ''' </summary>
    Public Sub AddDiscographyToWishlist(ByVal DiscographyId As Integer)

        Dim clsSelectedDiscography As clsDiscography
        Dim intWishlistID As Integer

        Try

            clsSelectedDiscography = New clsDiscography
            intWishlistID = 0

            PopulateDiscographyClass(clsSelectedDiscography, DiscographyId)

            ' A wishlist row is linked to at most one discography album here. If the
            ' FK_DiscographyID filter finds any row, only a message is shown and nothing is added.
            rsWishlist.Filter = "FK_DiscographyID = " & clsSelectedDiscography.ID

            If rsWishlist.RecordCount > 0 Then
                DisplayMessagebox("Add Discography Album To Wishlist", "The discography album is already on the wishlist", MsgBoxStyle.OkOnly)
            Else
                rsWishlist.AddNew()
                rsWishlist.Fields("AlbumName").Value = clsSelectedDiscography.Name
                ' The artist name is left blank because the album's artists are copied into
                ' rsWishlistArtist below instead.
                rsWishlist.Fields("ArtistName").Value = ""
                rsWishlist.Fields("ReleaseYear").Value = clsSelectedDiscography.ReleaseYear
                rsWishlist.Fields("Notes").Value = clsSelectedDiscography.Notes
                rsWishlist.Fields("Live").Value = clsSelectedDiscography.Live
                rsWishlist.Fields("Compilation").Value = clsSelectedDiscography.Compilation
                rsWishlist.Fields("FK_FormatID").Value = clsSelectedDiscography.FK_FormatID
                rsWishlist.Fields("FK_DiscographyID").Value = clsSelectedDiscography.ID

                rsWishlist.Update()

                ' The new row's Id is read after Update so that each copied artist row can point
                ' at it.
                intWishlistID = rsWishlist.Fields("Id").Value

                rsWishlist.Filter = FilterGroupEnum.adFilterNone

                rsDiscographyArtist.Filter = "FK_DiscographyId = " & DiscographyId
                rsDiscographyArtist.Sort = "Sequence"
                ' Artists are copied in Sequence order and keep their original Sequence values and
                ' roles.
                While rsDiscographyArtist.EOF = False
                    AddWishlistArtist(intWishlistID, rsDiscographyArtist.Fields("Fk_ArtistId").Value, rsDiscographyArtist.Fields("Fk_ArtistRoleId").Value, rsDiscographyArtist.Fields("Sequence").Value)
                    rsDiscographyArtist.MoveNext()
                End While

                rsDiscographyArtist.Filter = FilterGroupEnum.adFilterNone

                ResetDiscographyClass(clsSelectedDiscography)

                wishlistMajorUpdate()
                wishlistMinorUpdate()
            End If

            ' Clears the filter on the duplicate path too, since the earlier clear runs only when
            ' a row was added.
            rsWishlist.Filter = FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


End Module
