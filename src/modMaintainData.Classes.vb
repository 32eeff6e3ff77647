Option Strict Off
Option Explicit On

Imports ADODB

Partial Module modMaintainData

    ''' <summary>
    ''' The filter on ID selects at most one disc, and the fields are read from that record. The
    ''' class ID is taken from the argument, not from the record.
    ''' </summary>
    Public Sub PopulateDiscClass(ByRef clsPopulateDisc As clsDisc, ByVal DiscID As Integer)

        '   Summary:
        '     Populate a Disc class from a selected DiscID.


        Try

            'Filter recordset
            rsDisc.Filter = "ID = " & DiscID

            'Populate class with selected disc record
            clsPopulateDisc.ID = DiscID
            clsPopulateDisc.Name = rsDisc.Fields("Name").Value
            clsPopulateDisc.BonusDisc = rsDisc.Fields("BonusDisc").Value
            clsPopulateDisc.FK_AlbumID = rsDisc.Fields("FK_AlbumID").Value
            clsPopulateDisc.Sequence = rsDisc.Fields("Sequence").Value
            clsPopulateDisc.PictureDirectory = rsDisc.Fields("PictureDirectory").Value
            clsPopulateDisc.PictureFileName = rsDisc.Fields("PictureFilename").Value

            'Reset filter
            rsDisc.Filter = FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The class ID comes from SongID rather than from the filtered record.
    ''' </summary>
    Public Sub PopulateSongClass(ByRef clsPopulateSong As clsSong, ByVal SongID As Integer)

        '   Summary:
        '     Populate a Song class from a selected SongID.


        Try

            'Filter recordset
            rsSong.Filter = "id = " & SongID

            'Populate class with selected song record
            clsPopulateSong.ID = SongID
            clsPopulateSong.Instrumental = rsSong.Fields("Instrumental").Value
            clsPopulateSong.Lyrics = rsSong.Fields("Lyrics").Value
            clsPopulateSong.Name = rsSong.Fields("Name").Value
            clsPopulateSong.Notes = rsSong.Fields("Notes").Value
            clsPopulateSong.SortName = rsSong.Fields("Sortname").Value
            clsPopulateSong.LyricSource = rsSong.Fields("LyricSource").Value

            'Reset filter
            rsSong.Filter = FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The class ID comes from WishlistID rather than from the filtered record.
    ''' </summary>
    Public Sub PopulateWishlistClass(ByRef clsPopulateWishlist As clsWishlist, ByVal WishlistID As Integer)

        '   Summary:
        '     Populate a Wishlist class from a selected WishlistID.


        Try

            'Filter recordset
            rsWishlist.Filter = "id = " & WishlistID

            'Populate class with selected wishlist record
            clsPopulateWishlist.ID = WishlistID
            clsPopulateWishlist.AlbumName = rsWishlist.Fields("albumName").Value
            clsPopulateWishlist.ArtistName = rsWishlist.Fields("ArtistName").Value
            clsPopulateWishlist.ReleaseYear = rsWishlist.Fields("ReleaseYear").Value
            clsPopulateWishlist.Notes = rsWishlist.Fields("Notes").Value
            clsPopulateWishlist.Live = rsWishlist.Fields("Live").Value
            clsPopulateWishlist.Compilation = rsWishlist.Fields("Compilation").Value
            clsPopulateWishlist.FK_FormatID = rsWishlist.Fields("FK_FormatID").Value
            clsPopulateWishlist.FK_DiscographyID = rsWishlist.Fields("FK_DiscographyID").Value

            'Reset filter
            rsWishlist.Filter = FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetAlbumClass(ByRef clsResetAlbum As clsAlbum)

        '   Summary:
        '     Destroy current instance and create a new Album class


        Try

            ' ByRef is needed so the caller's variable receives the new instance; with ByVal only
            ' the local copy would be replaced.
            clsResetAlbum = New clsAlbum

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetArtistClass(ByRef clsResetArtist As clsArtist)

        '   Summary:
        '     Destroy current instance and create a new Artist class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetArtist = New clsArtist

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetDiscographyClass(ByRef clsResetDiscography As clsDiscography)

        '   Summary:
        '     Destroy current instance and create a new Discography class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetDiscography = New clsDiscography

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetDiscClass(ByRef clsResetDisc As clsDisc)

        '   Summary:
        '     Destroy current instance and create a new Disc class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetDisc = New clsDisc

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetMP3TagClass(ByRef clsResetMP3Tag As clsMP3Tag)

        '   Summary:
        '     Destroy current instance and create a new MP3 Tag class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetMP3Tag = New clsMP3Tag

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetWMATagClass(ByRef clsResetWMATag As clsWMAID3Tag)

        '   Summary:
        '     Destroy current instance and create a new WMA Tag class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetWMATag = New clsWMAID3Tag

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetSongClass(ByRef clsResetSong As clsSong)

        '   Summary:
        '     Destroy current instance and create a new Song class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetSong = New clsSong

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ResetWishlistClass(ByRef clsResetWishlist As clsWishlist)

        '   Summary:
        '     Destroy current instance and create a new Wishlist class


        Try

            ' ByRef lets the caller's variable receive the new instance.
            clsResetWishlist = New clsWishlist

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Function ValidateNumericInput(ByRef KeyChar As String, ByRef SpaceAllowed As Boolean) As String

        '   Summary:
        '     Check and make sure that only numeric characters are used

        '   Return:
        '     Cleansed string

        ValidateNumericInput = KeyChar

        ' The return value is already KeyChar, so every early exit below accepts the key
        ' unchanged.
        Try
            ' A space is accepted only when SpaceAllowed is True; otherwise it fails the digit
            ' check and is rejected.
            If SpaceAllowed Then
                If KeyChar = " " Then Exit Function
            End If

            ' Letting backspace through keeps editing keys working in a filtered
            ' text box.
            If KeyChar = ControlChars.Back Then Exit Function

            'Disallow all non-numeric characters
            If KeyChar < "0" Or KeyChar > "9" Then
                ' An empty string tells the caller to drop the key. KeyChar is expected to be a
                ' single character.
                ValidateNumericInput = ""
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    Public Function ValidateAlphabeticInput(ByRef KeyChar As String, ByRef SpaceAllowed As Boolean) As String

        '   Summary:
        '     Check and make sure that only alphabetic characters are used

        '   Return:
        '     Cleansed string

        ValidateAlphabeticInput = KeyChar

        Try

            If SpaceAllowed Then
                If KeyChar = " " Then Exit Function
            End If

            ' Backspace is accepted whatever SpaceAllowed is.
            If KeyChar = ControlChars.Back Then Exit Function

            'Disallow all non-alphabetic characters
            If KeyChar < "A" Or KeyChar > "Z" Then
                If KeyChar < "a" Or KeyChar > "z" Then
                    ValidateAlphabeticInput = ""
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only after the save path completes; a duplicate name or an exception returns
    ''' False. The updateDetails flags are only raised here, never cleared, so their state on entry
    ''' decides whether Update runs.
    ''' </summary>
    Public Function MaintainArtistRecord(ByRef clsSaveArtist As clsArtist) As Boolean

        '   Summary:
        '     Add a new Artist record or update an existing Artist record

        '   global variable used:
        '     strMaintainArtistMode -> Add or Update


        MaintainArtistRecord = False

        Try

            'Filter recordset on name to ensure that duplicates are not entered
            rsArtist.Filter = "Name = '" & Trim(FormatApostrophe(clsSaveArtist.Name)) & "' and ID <> " & clsSaveArtist.ID
            ' The filter excludes the artist's own ID, so an update that keeps its name is not
            ' counted as a duplicate. Both sides are trimmed, so a name differing only by outer
            ' spaces counts as a duplicate.
            If rsArtist.RecordCount > 0 Then
                MaintainArtistRecord = False
                ' The message shows the name as typed. FormatApostrophe is applied only in the
                ' filter text, so the stored name keeps its apostrophes.
                DisplayErrorMessageBox(strMaintainArtistMode & " Artist", "Save Artist", "Artist Name '" & clsSaveArtist.Name & "' already exists.", MsgBoxStyle.OkOnly)
                rsArtist.Filter = FilterGroupEnum.adFilterNone
                Exit Function
            End If

            ' Any mode other than "Add" is handled as an update of the record whose ID is in the
            ' class.
            If strMaintainArtistMode = "Add" Then
                'ADD RECORD
                rsArtist.AddNew()
                rsArtist.Fields("Name").Value = Trim(clsSaveArtist.Name)
                rsArtist.Fields("Sortname").Value = Trim(clsSaveArtist.Sortname)
                rsArtist.Fields("FK_TypeID").Value = clsSaveArtist.FK_TypeID
                rsArtist.Fields("FK_CountryID").Value = clsSaveArtist.FK_CountryID
                rsArtist.Fields("Notes").Value = Trim(clsSaveArtist.Notes)
                rsArtist.Fields("PictureDirectory").Value = Trim(clsSaveArtist.PictureDirectory)
                rsArtist.Fields("PictureFileName").Value = Trim(clsSaveArtist.PictureFileName)
                'Always set PictureDirectoriesCreated to False on addition
                rsArtist.Fields("PictureDirectoriesCreated").Value = False
                rsArtist.Fields("Website").Value = clsSaveArtist.Website

                ' An added record always counts as a major update, so the Update call below runs
                ' for every addition.
                artistMajorUpdate()

            Else
                'Filter recordset on ID
                rsArtist.Filter = "id = " & clsSaveArtist.ID

                'Check for change on Name
                If rsArtist.Fields("Name").Value = Trim(clsSaveArtist.Name) Then

                Else
                    'Set new value
                    rsArtist.Fields("Name").Value = Trim(clsSaveArtist.Name)

                    artistMajorUpdate()
                End If

                'Check for change on Sortname
                If rsArtist.Fields("Sortname").Value = Trim(clsSaveArtist.Sortname) Then
                Else
                    rsArtist.Fields("Sortname").Value = Trim(clsSaveArtist.Sortname)

                    artistMajorUpdate()
                End If

                'Check for change on Notes
                If rsArtist.Fields("Notes").Value = Trim(clsSaveArtist.Notes) Then
                Else
                    'Set new value
                    rsArtist.Fields("Notes").Value = Trim(clsSaveArtist.Notes)

                    artistMinorUpdate()
                End If

                'Check for change on Website
                If rsArtist.Fields("Website").Value = Trim(clsSaveArtist.Website) Then
                Else
                    'Set new value
                    rsArtist.Fields("Website").Value = Trim(clsSaveArtist.Website)

                    artistMinorUpdate()
                End If

                'Check for change on PictureDirectory
                If rsArtist.Fields("PictureDirectory").Value = Trim(clsSaveArtist.PictureDirectory) Then
                Else
                    'Set new value
                    rsArtist.Fields("PictureDirectory").Value = Trim(clsSaveArtist.PictureDirectory)

                    artistMinorUpdate()
                End If

                'Check for change on PictureFileName
                If rsArtist.Fields("PictureFileName").Value = Trim(clsSaveArtist.PictureFileName) Then
                Else
                    'Set new value
                    rsArtist.Fields("PictureFileName").Value = Trim(clsSaveArtist.PictureFileName)

                    artistMinorUpdate()
                End If

                'Check PictureDirectoriesCreated
                If rsArtist.Fields("PictureDirectoriesCreated").Value Then
                Else
                    'Set new value
                    rsArtist.Fields("PictureDirectoriesCreated").Value = False

                    artistMinorUpdate()
                End If

                'Check for change on FK_TypeID
                '   => Foreign keys
                If rsArtist.Fields("FK_TypeID").Value = clsSaveArtist.FK_TypeID Then
                Else
                    'Set new value
                    rsArtist.Fields("FK_TypeID").Value = clsSaveArtist.FK_TypeID

                    ' Foreign key changes raise their own flags rather than the major or minor
                    ' flag.
                    artistArtistTypeUpdate()
                End If

                'Check for change on FK_CountryID
                If rsArtist.Fields("FK_CountryID").Value = clsSaveArtist.FK_CountryID Then
                Else
                    'Set new value
                    rsArtist.Fields("FK_CountryID").Value = clsSaveArtist.FK_CountryID

                    artistCountryUpdate()
                End If
            End If


            'Save changes and clean up
            If updateDetails.ArtistMajorUpdate Or _
               updateDetails.ArtistMinorUpdate Or _
               updateDetails.ArtistArtistTypeUpdate Or _
               updateDetails.ArtistCountryUpdate Then
                ' When no field differs from the stored record, no flag is raised here and Update
                ' is skipped.
                rsArtist.Update()
            End If

            ' Both branches leave the saved record current, so its ID is read back into the class
            ' for the caller.
            clsSaveArtist.ID = rsArtist.Fields("ID").Value

            'Reset filter
            rsArtist.Filter = FilterGroupEnum.adFilterNone

            MaintainArtistRecord = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

End Module
