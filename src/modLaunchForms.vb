' Opens the application's dialogs by first writing shared module-level state and then showing the
' form through OpenForm. That state includes mode strings such as "Add" or "Maintain",
' selected-entity objects such as clsSelectedAlbum, and import or catalogue context values.
' OpenForm blocks until the dialog closes, so each launcher follows the same order: set state,
' open the form, then read what the form left behind and reset it. Lookups against the shared
' ADODB recordsets set a Filter, read the current row and then clear the Filter, so other code
' that uses the same recordset sees every row again. Each launcher catches its own exceptions and
' passes them to ErrorProcess instead of letting them reach the caller.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Reflection
Imports QuataBex.modMain
#End Region

Module modLaunchForms

#Region "Declarations"

    ''' <summary>
    ''' Set to False just before frmDonate opens and read once it closes, so frmProductKey opens
    ''' only if something sets this to True while the donate form is showing.
    ''' </summary>
    Public isDonate As Boolean = False

#End Region

#Region "Form Launch Functions"

#Region "Open Form"

    ''' <summary>
    ''' Shows the form modally only if its handle has not been created yet; a form that already
    ''' exists is neither shown again nor disposed. After ShowDialog returns, the instance is
    ''' disposed, so any values set on it before the call last for this one showing only. Exceptions
    ''' other than the filtered ObjectDisposedException go to ErrorProcess.
    ''' </summary>
    Public Sub OpenForm(ByVal frm As Form)

        Try

            If frm.Created = False Then

                ' A form that closes itself in Load is disposed by Mono before its loop starts; .NET just returns.
                Try : frm.ShowDialog() : Catch ex As ObjectDisposedException When frm.IsDisposed : End Try
                ' ShowDialog does not dispose a form when it closes, so the form's resources are
                ' released here, both after a normal close and after the filtered exception.
                frm.Dispose()

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns as soon as the form is shown and never disposes it, so callers cannot read results
    ''' from it afterwards.
    ''' </summary>
    Public Sub OpenFormNonModal(ByVal frm As Form)

        Try
            frm.Show()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Artist"

    ''' <summary>
    ''' The mode and the cleared artist are in place before the form opens, so the form starts empty
    ''' in add mode instead of showing the last artist that was selected.
    ''' </summary>
    Public Sub AddArtist()

        Try

            strMaintainArtistMode = "Add"
            ResetArtistClass(clsSelectedArtist)

            OpenForm(frmMaintainArtist)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub MaintainArtist(ByVal ArtistID As Integer)

        Try

            'Maintain Artist Record
            ResetArtistClass(clsSelectedArtist)
            ' The reset runs before the ID is assigned, so the form receives a clean object
            ' holding only the ID of the record to load.
            strMaintainArtistMode = "Maintain"
            clsSelectedArtist.ID = ArtistID

            OpenForm(frmMaintainArtist)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

#End Region

#Region "Album"

    ''' <summary>
    ''' Optional arguments prefill a new album. ArtistID 0 lets the user pick the artist on the
    ''' form. A positive MediaId is used directly. Otherwise a positive MediaTypeID picks a default
    ''' media of that type. When both are left at their defaults, FK_MediaID keeps the value set by
    ''' the reset.
    ''' </summary>
    Public Sub AddAlbum(Optional ByVal ArtistID As Integer = 0, Optional ByVal MediaId As Integer = 0, Optional ByVal MediaTypeID As Integer = -1, Optional ByVal Rating As Integer = -1, Optional ByVal ReleaseYear As String = "", Optional ByVal Live As Boolean = False, Optional ByVal Compilation As Boolean = False, Optional ByVal Name As String = "")

        Try

            strMaintainAlbumMode = "Add"
            ResetAlbumClass(clsSelectedAlbum)

            If ArtistID = 0 Then
                blnMaintainAlbumSelectArtist = True
            Else
                blnMaintainAlbumSelectArtist = False
                clsSelectedArtist.ID = ArtistID
            End If

            If MediaId > 0 Then
                clsSelectedAlbum.FK_MediaID = MediaId
            Else
                If MediaTypeID > 0 Then

                    ' Example: MediaId 0 and MediaTypeID 3 give the filter "FK_MediaTypeID = 3".
                    ' The current row after filtering and sorting by Name becomes the default
                    ' media, and 0 is used when no row of that type exists.
                    rsMedia.Filter = "FK_MediaTypeID = " & MediaTypeID
                    rsMedia.Sort = "Name"

                    If rsMedia.RecordCount > 0 Then
                        clsSelectedAlbum.FK_MediaID = CInt(rsMedia.Fields("ID").Value)
                    Else
                        clsSelectedAlbum.FK_MediaID = 0
                    End If

                    ' Clearing the filter gives other users of rsMedia the full set of rows again.
                    rsMedia.Filter = ADODB.FilterGroupEnum.adFilterNone

                End If
            End If

            ' These values are copied even when left at their defaults, so the form receives
            ' Rating -1 and an empty ReleaseYear when the caller gave none.
            clsSelectedAlbum.Rating = Rating
            clsSelectedAlbum.ReleaseYear = ReleaseYear
            clsSelectedAlbum.Live = Live
            clsSelectedAlbum.Compilation = Compilation
            clsSelectedAlbum.Name = Name

            OpenForm(frmMaintainAlbum)

            If ArtistID <> 0 Then
                'If launching from Discography form, don't remove the artist 
                'as it is still being viewed in Discography
                ResetArtistClass(clsSelectedArtist)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The whole album record is loaded before the form opens. Unlike AlbumSummary, nothing is
    ''' reset afterwards, so clsSelectedAlbum keeps whatever the form left in it.
    ''' </summary>
    Public Sub MaintainAlbum(ByVal AlbumID As Integer)

        Try

            strMaintainAlbumMode = "Maintain"
            PopulateAlbumClass(clsSelectedAlbum, AlbumID)
            OpenForm(frmMaintainAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation using the album name read from rsAlbum. The full album is loaded only
    ''' on Yes, to supply the ID and name that DeleteData needs. The shared album object is reset
    ''' whichever answer is given.
    ''' </summary>
    Public Sub DeleteAlbum(ByVal AlbumId As Integer)

        Try
            Dim strMessagebox As String = ""

            clsSelectedAlbum.ID = AlbumId

            rsAlbum.Filter = "ID = " & AlbumId
            ' The filter on ID positions rsAlbum on that album's row just long enough to read its
            ' Name for the prompt.
            strMessagebox = DisplayMessagebox("Delete Album", "Are you sure you wish to delete" & ControlChars.NewLine & ControlChars.NewLine & rsAlbum.Fields("Name").Value, MsgBoxStyle.YesNo)
            rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone

            If strMessagebox = vbYes Then
                PopulateAlbumClass(clsSelectedAlbum, clsSelectedAlbum.ID)
                DeleteData(clsSelectedAlbum.ID, clsSelectedAlbum.Name, "Album")
            End If

            ResetAlbumClass(clsSelectedAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Load, show, reset: the summary only displays the album, and the reset afterwards means later
    ''' launches do not start with this album selected.
    ''' </summary>
    Public Sub AlbumSummary(ByVal AlbumID As Integer)

        Try

            PopulateAlbumClass(clsSelectedAlbum, AlbumID)
            OpenForm(frmAlbumSummary)
            ResetAlbumClass(clsSelectedAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' The album and disc come from SelectedNode. Only the album object is reset afterwards, so
    ''' clsSelectedDisc.ID keeps this disc's ID after the form closes.
    ''' </summary>
    Public Sub MaintainDisc()

        Try
            PopulateAlbumClass(clsSelectedAlbum, SelectedNode.AlbumID)
            clsSelectedDisc.ID = SelectedNode.DiscID
            OpenForm(frmMaintainDisc)
            ResetAlbumClass(clsSelectedAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Discography"

    ''' <summary>
    ''' blnSelectArtist is set on the form before it opens. True lets the user choose the artist;
    ''' False fixes the form to the artist whose ID is passed in.
    ''' </summary>
    Public Sub AddDiscography(Optional ByVal ArtistID As Integer = 0)

        Try

            strMaintainDiscographyAlbumMode = "Add"

            If ArtistID = 0 Then
                frmMaintainDiscographyAlbum.blnSelectArtist = True
            Else
                frmMaintainDiscographyAlbum.blnSelectArtist = False
                clsSelectedArtist.ID = ArtistID
            End If

            OpenForm(frmMaintainDiscographyAlbum)

            If ArtistID <> 0 Then
                'If launching from Artist form, don't remove the artist 
                'as it is still being viewed in Artist form

                ResetArtistClass(clsSelectedArtist)

            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only the ID is passed in; the form loads the rest of the record, and the shared object is
    ''' reset once it closes.
    ''' </summary>
    Public Sub MaintainDiscography(ByVal DiscographyID As Integer)

        Try
            strMaintainDiscographyAlbumMode = "Maintain"

            'set the Album
            clsSelectedDiscography.ID = DiscographyID

            OpenForm(frmMaintainDiscographyAlbum)
            ResetDiscographyClass(clsSelectedDiscography)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the discography entry, then opens frmSelectAlbum with an OK button and a filter
    ''' prefilled with AlbumName. Once it closes, the flag and the filter go back to their defaults
    ''' so later uses of the selector are unaffected. The result is read from clsSelectedAlbum.ID: a
    ''' positive ID links that album to the entry and saves it, and an ID of 0 or less saves
    ''' nothing.
    ''' </summary>
    Public Sub AssoicateAlbumToDiscography(ByVal DiscographyID As Integer, ByVal AlbumName As String)

        Try

            'Poulate variables
            PopulateDiscographyClass(clsSelectedDiscography, DiscographyID)

            'Populate Select Album form Name
            frmSelectAlbum.blnSelectAlbumOkButton = True
            strSelectAlbumInitialFilter = AlbumName

            'Open Select Album Form
            OpenForm(frmSelectAlbum)
            frmSelectAlbum.blnSelectAlbumOkButton = False
            strSelectAlbumInitialFilter = ""

            If clsSelectedAlbum.ID > 0 Then
                'Add Album to Discography table
                clsSelectedDiscography.FK_AlbumID = clsSelectedAlbum.ID
                MaintainDiscographyRecord(clsSelectedDiscography, True, Nothing, Nothing)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The name shown in the prompt and passed to DeleteData comes from the loaded discography
    ''' object. Both the album and discography objects are reset whatever the answer.
    ''' </summary>
    Public Sub DeleteDiscography(ByVal DiscographyId As Integer)

        Try

            Dim strMessagebox As String = ""

            clsSelectedDiscography.ID = DiscographyId
            PopulateDiscographyClass(clsSelectedDiscography, DiscographyId)

            strMessagebox = DisplayMessagebox("Delete Discography Album", "Are you sure you wish to delete" & ControlChars.NewLine & ControlChars.NewLine & clsSelectedDiscography.Name, MsgBoxStyle.YesNo)

            If strMessagebox = vbYes Then
                DeleteData(clsSelectedDiscography.ID, clsSelectedDiscography.Name, "Discography")
            End If

            ResetAlbumClass(clsSelectedAlbum)
            ResetDiscographyClass(clsSelectedDiscography)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Wishlist"

    ''' <summary>
    ''' Works like AddDiscography, but it also clears the shared wishlist object first so the form
    ''' opens empty.
    ''' </summary>
    Public Sub AddWishlist(Optional ByVal ArtistID As Integer = 0)

        Try

            strMaintainWishlistAlbumMode = "Add"
            ResetWishlistClass(clsSelectedWishlist)

            If ArtistID = 0 Then
                frmMaintainWishlistAlbum.blnSelectArtist = True
            Else
                frmMaintainWishlistAlbum.blnSelectArtist = False
                clsSelectedArtist.ID = ArtistID
            End If

            OpenForm(frmMaintainWishlistAlbum)

            If ArtistID <> 0 Then
                'If launching from Artist form, don't remove the artist 
                'as it is still being viewed in Artist form
                ResetArtistClass(clsSelectedArtist)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub MaintainWishlist(ByVal WishlistID As Integer)

        Try
            strMaintainWishlistAlbumMode = "Maintain"

            'set the Album
            clsSelectedWishlist.ID = WishlistID

            OpenForm(frmMaintainWishlistAlbum)
            ResetWishlistClass(clsSelectedWishlist)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' The wishlist entry is identified to the user and to DeleteData by its AlbumName instead of a
    ''' Name field.
    ''' </summary>
    Public Sub DeleteWishlist(ByVal WishlistID As Integer)

        Try

            Dim strMessagebox As String = ""

            clsSelectedWishlist.ID = WishlistID
            PopulateWishlistClass(clsSelectedWishlist, WishlistID)

            strMessagebox = DisplayMessagebox("Delete Wishlist Album", "Are you sure you wish to delete" & ControlChars.NewLine & ControlChars.NewLine & clsSelectedWishlist.AlbumName, MsgBoxStyle.YesNo)

            If strMessagebox = vbYes Then
                DeleteData(clsSelectedWishlist.ID, clsSelectedWishlist.AlbumName, "Wishlist")
            End If


            ResetWishlistClass(clsSelectedWishlist)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Wraps AddDiscographyToWishlist so that any failure goes to ErrorProcess instead of reaching
    ''' the caller.
    ''' </summary>
    Public Sub AddToWishlist(ByVal DiscographyID As Integer)

        Try

            AddDiscographyToWishlist(DiscographyID)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    Public Sub AddSong()

        Try

            strMaintainSongMode = "Add"
            ResetSongClass(clsSelectedSong)
            OpenForm(frmMaintainSong)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' SongID 0 returns without opening anything. Passing False for ResetVariables keeps
    ''' clsSelectedSong filled after the form closes, so the caller can read what the form left in
    ''' it.
    ''' </summary>
    Public Sub MaintainSong(ByVal SongID As Integer, ByVal ResetVariables As Boolean)

        Try

            'Maintain Song Record
            If SongID = 0 Then
                Exit Sub
            End If

            strMaintainSongMode = "Maintain"
            PopulateSongClass(clsSelectedSong, SongID)
            OpenForm(frmMaintainSong)

            If ResetVariables = True Then
                ResetSongClass(clsSelectedSong)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Only the song ID is set before the lyrics form opens. Afterwards, an ID of -1 or less counts
    ''' as a cancel; any other value saves the song through MaintainSongRecord and reports whether
    ''' it is instrumental. On an exception, the result object is returned with only the fields that
    ''' were set before the failure.
    ''' </summary>
    Public Function MaintainSongLyrics(ByVal SongID As Integer) As clsMaintainLyricsResult

        MaintainSongLyrics = New clsMaintainLyricsResult

        Try

            'Maintain Song Lyrics
            strMaintainSongLyricsMode = "Maintain Main Form"
            clsSelectedSong.ID = SongID
            OpenForm(frmMaintainSongLyrics)

            If clsSelectedSong.ID > -1 Then

                'Update Record
                MaintainSongRecord(False, False, Nothing, Nothing)
                MaintainSongLyrics.isCancelled = False
                MaintainSongLyrics.isInstrumental = clsSelectedSong.Instrumental

            Else
                MaintainSongLyrics.isCancelled = True
            End If

            ResetSongClass(clsSelectedSong)

        Catch ex As Exception
            ErrorProcess(ex)
            Return MaintainSongLyrics
        End Try


    End Function

    ''' <summary>
    ''' Unlike the album, discography and wishlist deletes, no confirmation is asked here. The name
    ''' passed to DeleteData is read from the rsSong row matching SongID.
    ''' </summary>
    Public Sub DeleteSong(ByVal SongID As Integer)

        Try

            'Delete  Song Record
            clsSelectedSong.ID = SongID
            rsSong.Filter = "ID = " & SongID
            DeleteData(clsSelectedSong.ID, CStr(rsSong.Fields("Name").Value), "Song")
            rsSong.Filter = ADODB.FilterGroupEnum.adFilterNone

            ResetSongClass(clsSelectedSong)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' The new track is attached to whatever album and disc are currently selected, so
    ''' clsSelectedAlbum and clsSelectedDisc must already be set, for example while the disc form is
    ''' open. Track ID 0 marks a new record. blnMaintainDiscSource is True only while
    ''' frmMaintainTrack is showing.
    ''' </summary>
    Public Sub AddTrack(ByVal TrackMainSong As Boolean)

        Try

            ResetTrackVariables()
            ResetSongClass(clsSelectedSong)

            SelectedTrack.FK_AlbumID = clsSelectedAlbum.ID
            SelectedTrack.FK_DiscID = clsSelectedDisc.ID
            SelectedTrack.ID = 0

            frmMaintainTrack.blnTrackMainSong = TrackMainSong
            blnMaintainDiscSource = True
            strMaintainTrackMode = "Add"

            OpenForm(frmMaintainTrack)
            blnMaintainDiscSource = False

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A track that is part of a multi-track entry is redirected to the main row it belongs to,
    ''' then loaded, and the song flag is set from whether it has a song.
    ''' </summary>
    Public Sub MaintainTrack(ByVal TrackID As Integer)

        Try

            ResetTrackVariables()
            ResetSongClass(clsSelectedSong)

            strMaintainTrackMode = "Maintain"

            'Set the TrackID
            rsTrack.Filter = "ID = " & TrackID

            If rsTrack.Fields("MultiTrackSequence").Value > 0 Then
                ' The right-hand string is built from the current row before the new filter
                ' replaces it. Example: track 42 with FK_DiscID 7, Sequence 5 and
                ' MultiTrackSequence 2 gives "FK_DiscID = 7 and Sequence = 5 and
                ' MultiTrackSequence = 0", and that main row's Id is used.
                rsTrack.Filter = "FK_DiscID = " & rsTrack.Fields("FK_DiscId").Value & " and Sequence = " & rsTrack.Fields("Sequence").Value & " and MultiTrackSequence = 0"
                SelectedTrack.ID = CInt(rsTrack.Fields("Id").Value)
            Else
                SelectedTrack.ID = TrackID
            End If

            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone


            PopulateTrackVariables(SelectedTrack.ID)

            ' A positive FK_SongID opens the form with the linked song and the main-song flag on;
            ' otherwise the form gets song ID 0 and the flag off.
            If SelectedTrack.FK_SongID > 0 Then
                clsSelectedSong.ID = SelectedTrack.FK_SongID
                frmMaintainTrack.blnTrackMainSong = True
            Else
                clsSelectedSong.ID = 0
                frmMaintainTrack.blnTrackMainSong = False
            End If

            strMaintainTrackMode = "Maintain"
            OpenForm(frmMaintainTrack)
            ResetTrackVariables()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes without confirmation, taking the name for DeleteData from the rsTrack row matching
    ''' TrackID.
    ''' </summary>
    Public Sub DeleteTrack(ByVal TrackID As Integer)

        Try

            SelectedTrack.ID = TrackID

            rsTrack.Filter = "ID = " & TrackID
            DeleteData(SelectedTrack.ID, CStr(rsTrack.Fields("Name").Value), "Track")
            rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone

            ResetTrackVariables()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


#Region "Lookup Data"

    ''' <summary>
    ''' The form to open is looked up in rsMenu by Tag = Entity, and its Detail column holds the
    ''' class name under the assembly's name. Example: assembly "QuataBex" and Detail "frmX"
    ''' give "QuataBex.frmX".
    ''' </summary>
    Public Sub AddLookupData(ByVal Entity As String)

        Try

            ' Generic lookup forms read their mode, entity type and selected item from these
            ' shared fields. Item ID 0 and an empty name mean a new item.
            strSelectGenericMode = "Add"
            strSelectGenericType = Entity

            intSelectedItemID = 0
            strSelectedItemName = ""

            'get formname
            Dim FormName As String
            Dim objForm As Object
            Dim frm As Form

            Dim strAssemblyName As String = Assembly.GetExecutingAssembly().GetName().Name

            ' Entity is passed through FormatApostrophe before it is put between quotes in the
            ' filter string.
            rsMenu.Filter = "Tag = '" & FormatApostrophe(Entity) & "'"
            FormName = strAssemblyName + "." + (rsMenu.Fields("Detail").Value)
            rsMenu.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Create an Instance of the form
            objForm = Activator.CreateInstance(Type.[GetType](FormName))

            'Launch Form
            frm = DirectCast(objForm, Form)
            ' CenterParent centres the dialog on its owner form when it opens.
            frm.StartPosition = FormStartPosition.CenterParent
            OpenForm(frm)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup and launch as AddLookupData, except that the selected item's ID and name are
    ''' passed to the form so it opens on that item.
    ''' </summary>
    Public Sub MaintainLookupData(ByVal Entity As String, ByVal SelectedID As Integer, ByVal SelectedName As String)

        Try

            strSelectGenericMode = "Maintain"
            strSelectGenericType = Entity

            intSelectedItemID = SelectedID
            strSelectedItemName = SelectedName

            'get formname
            Dim FormName As String
            Dim objForm As Object
            Dim frm As Form

            Dim strAssemblyName As String = Assembly.GetExecutingAssembly().GetName().Name

            rsMenu.Filter = "Tag = '" & FormatApostrophe(Entity) & "'"
            FormName = strAssemblyName + "." + (rsMenu.Fields("Detail").Value)
            rsMenu.Filter = ADODB.FilterGroupEnum.adFilterNone

            'Create an Instance of the form
            objForm = Activator.CreateInstance(Type.[GetType](FormName))

            'Launch Form
            frm = DirectCast(objForm, Form)
            frm.StartPosition = FormStartPosition.CenterParent
            OpenForm(frm)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

    Public Sub LaunchDonateForm()

        Try

            isDonate = False
            OpenForm(frmDonate)

            ' The next donate reminder is updated with today's date whichever choice the user made
            ' on frmDonate.
            updateNextDonateSetting(System.DateTime.Today)

            If isDonate = True Then
                frmProductKey.launchDonate = True
                OpenForm(frmProductKey)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' An AlbumID of 0 or less does nothing. Otherwise the picture form gets the album and the
    ''' album's first artist by Sequence, or artist ID 0 when the album has no artist rows.
    ''' </summary>
    Public Sub MorePicturesAlbum(ByVal AlbumID As Integer)

        Try

            If AlbumID > 0 Then

                'Set the Album
                clsSelectedAlbum.ID = AlbumID

                'Get the first artist
                rsAlbumArtist.Filter = "FK_AlbumID = " & AlbumID
                rsAlbumArtist.Sort = "Sequence"

                If rsAlbumArtist.RecordCount > 0 Then
                    clsSelectedArtist.ID = CInt(rsAlbumArtist.Fields("Fk_ArtistID").Value)
                Else
                    clsSelectedArtist.ID = 0
                End If

                rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

                'Set Mode
                strMaintainPictureMode = "Album"

                'Open Form
                OpenForm(frmMaintainPicture)

            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub MorePicturesArtist(ByVal ArtistID As Integer)

        Try

            ' An ArtistID of 0 or less returns without opening the picture form.
            If ArtistID > 0 Then

                'Set the Artist
                clsSelectedArtist.ID = ArtistID

                'Set Mode
                strMaintainPictureMode = "Artist"

                'Open Form
                OpenForm(frmMaintainPicture)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The caller's drive list is shared through arrCDDrives only while the form is open, then
    ''' replaced with an empty list so the module no longer holds it.
    ''' </summary>
    Public Sub SelectCDDrive(ByVal DriveList As ArrayList)
        Try
            arrCDDrives = DriveList

            OpenForm(frmSelectCDDrive)
            arrCDDrives = New ArrayList

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


#End Region

#Region "Import Music"

    Public Sub ImportMusic()

        Try

            ' Album and artist context are cleared, so the import form opens without either
            ' preselected.
            intImportMusicAlbumID = 0
            intImportMusicArtistID = 0
            OpenForm(frmImportMusic)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ImportMusicForAlbum(ByVal AlbumID As Integer)

        Try

            ' Exactly one context ID is set before the form opens. All three are cleared
            ' afterwards, so a later import does not inherit this album.
            intImportMusicAlbumID = AlbumID
            intImportMusicArtistID = 0
            OpenForm(frmImportMusic)
            intImportMusicArtistID = 0
            intImportMusicAlbumID = 0
            intImportMusicDiscID = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ImportMusicForDisc(ByVal DiscID As Integer)

        Try

            ' Disc context only; the album and artist IDs are zeroed so the form sees just the
            ' disc.
            intImportMusicDiscID = DiscID
            intImportMusicAlbumID = 0
            intImportMusicArtistID = 0
            OpenForm(frmImportMusic)
            intImportMusicArtistID = 0
            intImportMusicAlbumID = 0
            intImportMusicDiscID = 0


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ImportMusicForArtist(ByVal ArtistId As Integer)

        Try

            intImportMusicAlbumID = 0
            ' Artist context only; all three IDs are cleared after the form closes.
            intImportMusicArtistID = ArtistId
            OpenForm(frmImportMusic)
            intImportMusicArtistID = 0
            intImportMusicAlbumID = 0
            intImportMusicDiscID = 0

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Catalogue"

    Public Sub CatalogueItunes()

        Try

            ' frmSelectCatalogueAlbum reads the source from this mode string, which is cleared
            ' afterwards so later launches do not inherit it.
            strCatalogueAlbumMode = "iTunes Music Library"
            OpenForm(frmSelectCatalogueAlbum)
            strCatalogueAlbumMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub CatalogueMP3()

        Try

            strCatalogueAlbumMode = "MP3 / WMA"
            OpenForm(frmSelectCatalogueAlbum)
            strCatalogueAlbumMode = ""

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an exported XML file, saves its folder to reference data for next time,
    ''' then runs the import through frmProgress in "CatalogueAlbums" mode.
    ''' </summary>
    Public Sub CatalogueExportedAlbum()

        Try

            Dim arrFilelocation() As String
            Dim objFileDialogue As OpenFileDialog
            Dim strFilename As String = ""

            frmMain.Cursor = Cursors.Default

            'Open File Dialog box
            objFileDialogue = New OpenFileDialog
            objFileDialogue.Filter = "xml|*.xml"
            objFileDialogue.FileName = ""

            ' The saved folder is used as the starting folder only when its root exists, for
            ' example when the drive it was on is present.
            If IO.Directory.Exists(IO.Directory.GetDirectoryRoot(clsReferenceData.CatalogueExportedAlbumsDirectory)) Then
                objFileDialogue.InitialDirectory = GetExistingDirectory(clsReferenceData.CatalogueExportedAlbumsDirectory)
            Else
                objFileDialogue.InitialDirectory = 0
            End If

            If objFileDialogue.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The path is split on both backslash and the platform separator, so the last
                ' element is the file name on either kind of path.
                arrFilelocation = objFileDialogue.FileName.Split("\"c, IO.Path.DirectorySeparatorChar)
                strFilename = arrFilelocation(UBound(arrFilelocation))
                ' Example: "C:\Exports\a.xml" is 16 characters long and "a.xml" is 5, so the first
                ' 11 characters give "C:\Exports\". The trailing separator is kept, which is why
                ' the file name can be appended directly.
                clsReferenceData.CatalogueExportedAlbumsDirectory = Mid(objFileDialogue.FileName, 1, Len(objFileDialogue.FileName) - Len(strFilename))
                MaintainReferenceData("Catalogue", "ExportedAlbums", "Directory", clsReferenceData.CatalogueExportedAlbumsDirectory)
                frmMain.Cursor = Cursors.WaitCursor

                strCatalogueAlbumsFileLocation = clsReferenceData.CatalogueExportedAlbumsDirectory & strFilename
                strProgressMode = "CatalogueAlbums"
                ' The file location and progress mode must be set before the progress form opens,
                ' and both are cleared once it closes.
                OpenForm(frmProgress)
                strProgressMode = ""
                strCatalogueAlbumsFileLocation = ""

            End If


        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

#Region "Export"

    Public Sub ExportCatalogue()

        Try

            'Launch Export Catalogue box
            OpenForm(frmExportAlbum)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Public Sub ViewLogFile(ByVal LogFileDirectory As String, ByVal LogFileName As String)

        Try

            Dim frm As New frmViewLog
            frm.LogFileDirectory = LogFileDirectory
            frm.LogFileName = LogFileName
            ' Appending the current time to Name gives each viewer its own name. Because it opens
            ' non-modally, several logs can stay open at once.
            frm.Name &= Now
            OpenFormNonModal(frm)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

#End Region

End Module
