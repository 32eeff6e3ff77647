' Moves albums, and everything they reference, between catalogues through an XML file, using ADO
' recordsets. ExportAlbums writes the reference tables, artists and songs, then each chosen album
' with its artists, pictures, discs and tracks, all bracketed by two encoded version stamps,
' statistics and a creation marker. ImportAlbums first has ValidateXMLFile check those stamps. It
' then streams the file, gathering each element's attributes into per-entity staging recordsets
' and writing rows to the catalogue. Every old foreign key is mapped to the new ID recorded in a
' staged row's NewID field, so a referenced entity must appear earlier in the file than anything
' pointing at it, which the export order provides.
Option Explicit On

Imports ADODB

Module modImportExportCatalogue

    ''' <summary>
    ''' ImportAlbums and ExportAlbums both match this signature, so a caller can hold either one and
    ''' run it with the same file name, album list and progress form.
    ''' </summary>
    Delegate Function ImportExportAlbumHandler(ByVal xmlFileName As String, ByVal arrAlbumID As ArrayList, ByVal frmProgressActual As frmProgress)
    ''' <summary>
    ''' Element names used for each entity in the file. On import an element's name picks the
    ''' staging recordset its attributes go into, and on export the same names are written, so both
    ''' sides must keep these identical.
    ''' </summary>
    Private Const IMPORT_EXPORT_ALBUM As String = "Album"
    Private Const IMPORT_EXPORT_ALBUM_ARTIST As String = "AlbumArtist"
    Private Const IMPORT_EXPORT_DISC As String = "Disc"
    Private Const IMPORT_EXPORT_TRACK As String = "Track"
    Private Const IMPORT_EXPORT_TRACK_ARTIST As String = "TrackArtist"
    Private Const IMPORT_EXPORT_TRACK_SONG_COMPOSER As String = "TrackSongComposer"
    Private Const IMPORT_EXPORT_ARTIST As String = "Artist"
    Private Const IMPORT_EXPORT_ARTIST_ROLE As String = "ArtistRole"
    Private Const IMPORT_EXPORT_ARTIST_TYPE As String = "ArtistType"
    Private Const IMPORT_EXPORT_SONG As String = "Song"
    Private Const IMPORT_EXPORT_SONG_COMPOSER As String = "SongComposer"
    Private Const IMPORT_EXPORT_COMPOSER As String = "Composer"
    Private Const IMPORT_EXPORT_COMPOSER_ROLE As String = "ComposerRole"
    Private Const IMPORT_EXPORT_MEDIA_TYPE As String = "MediaType"
    Private Const IMPORT_EXPORT_MEDIA As String = "Media"
    Private Const IMPORT_EXPORT_COUNTRY As String = "Country"
    Private Const IMPORT_EXPORT_GENRE As String = "Genre"
    Private Const IMPORT_EXPORT_MERCHANT As String = "Merchant"
    Private Const IMPORT_EXPORT_PACKAGING As String = "Packaging"
    Private Const IMPORT_EXPORT_RECORD_LABEL As String = "RecordLabel"
    Private Const IMPORT_EXPORT_PICTURE As String = "Picture"
    ''' <summary>
    ''' The Key element carries the random offset in its ID attribute, and the Data element that
    ''' follows carries the encoded version under an attribute named FMT or ROOT.
    ''' </summary>
    Private Const IMPORT_EXPORT_VERSION_OFFSET As String = "Key"
    Private Const IMPORT_EXPORT_VERSION_DATA As String = "Data"
    ''' <summary>
    ''' FMT is written at the start of the file and ROOT at the end; ValidateXMLFile needs both to
    ''' decode to the running major and minor version.
    ''' </summary>
    Private Const IMPORT_EXPORT_VERSION_1 As String = "FMT"
    Private Const IMPORT_EXPORT_VERSION_2 As String = "ROOT"
    ''' <summary>
    ''' The mere presence of this element marks a file that was written through to the end; its
    ''' Completed attribute value is not checked on import.
    ''' </summary>
    Private Const IMPORT_EXPORT_ALBUM_CREATION_DATE As String = "Creation"
    ''' <summary>
    ''' The Statistics element's attributes give the song and album totals, which import reads to
    ''' set the progress totals for the Song and Album sections.
    ''' </summary>
    Private Const IMPORT_EXPORT_STATISTICS As String = "Statistics"
    Private Const IMPORT_EXPORT_NO_SONGS As String = "NoSongs"
    Private Const IMPORT_EXPORT_NO_ALBUMS As String = "NoAlbums"

    Private rsExportAlbumWork As New Recordset   'Staging table for album ids to be exported - will be flat file table
    ''' <summary>
    ''' Shared cursor for whichever Export_ query ExportData or WriteArtistToXMLFile is writing.
    ''' WriteDataToXMLFile and WriteSongToXMLFile read from it rather than taking a parameter, so
    ''' the query must be assigned before each call.
    ''' </summary>
    Private rsExport As New Recordset
    ''' <summary>
    ''' One staging recordset per imported entity, shaped like its catalogue table. Entity staging
    ''' rows last for the whole import and keep the exported ID beside NewID, the ID the row
    ''' received here, which GetNewID looks up to translate foreign keys. The link recordsets
    ''' (SongComposer, AlbumArtist, TrackArtist, TrackSongComposer) have no NewID and are emptied
    ''' after each parent is saved.
    ''' </summary>
    Private rsImportArtistRole As New Recordset
    Private rsImportArtistType As New Recordset
    Private rsImportComposerRole As New Recordset
    Private rsImportComposer As New Recordset
    Private rsImportCountry As New Recordset
    Private rsImportGenre As New Recordset
    Private rsImportMediaType As New Recordset
    Private rsImportMedia As New Recordset
    Private rsImportMerchant As New Recordset
    Private rsImportPackaging As New Recordset
    Private rsImportRecordLabel As New Recordset
    Private rsImportArtist As New Recordset
    Private rsImportSong As New Recordset
    Private rsImportSongComposer As New Recordset
    Private rsImportAlbum As New Recordset
    Private rsImportAlbumArtist As New Recordset
    Private rsImportDisc As New Recordset
    Private rsImportTrack As New Recordset
    Private rsImportTrackArtist As New Recordset
    Private rsImportTrackSongComposer As New Recordset
    Private rsImportPicture As New Recordset
    ''' <summary>
    ''' Catalogue IDs of artists that already existed by name; pictures belonging to these artists
    ''' are not inserted again.
    ''' </summary>
    Private ignoredArtistIds As List(Of String)

    ''' <summary>
    ''' Set from the Statistics element during validation, or counted during export; they feed the
    ''' progress totals and the exported Statistics element.
    ''' </summary>
    Private intNoSongs As Integer = 0
    Private intNoAlbums As Integer = 0

    ''' <summary>
    ''' Streams the file once, after validation. For each element the attributes fill one staging
    ''' row: the first attribute calls AddNew, and each attribute sets the field of the same name.
    ''' Reference entities, artists, pictures and discs are written to the catalogue when the last
    ''' attribute is read. Songs and tracks wait for their end tag, so their child link rows are
    ''' collected first. An album waits until an element other than AlbumArtist follows its
    ''' AlbumArtist rows. Rows written before a cancel or error stay in the catalogue.
    ''' </summary>
    Public Function ImportAlbums(ByVal xmlFileName As String, ByVal arrAlbumID As ArrayList, ByVal frmProgressActual As frmProgress)
        'imports Albums and associated entities from the specified external Xml file

        Dim rdImport As System.Xml.XmlTextReader = Nothing
        Try
            rdImport = New System.Xml.XmlTextReader(xmlFileName)
            ' With no resolver, the reader does not fetch external DTDs or entities referenced by
            ' the file.
            rdImport.XmlResolver = Nothing
            Dim fieldName As String = ""
            Dim blnNewRow As Boolean = False
            Dim liSequence As Integer = 0
            Dim blnArtistRoleHeading As Boolean = False
            Dim blnArtistTypeHeading As Boolean = False
            Dim blnComposerRoleHeading As Boolean = False
            Dim blnComposerHeading As Boolean = False
            Dim blnCountryHeading As Boolean = False
            Dim blnGenreHeading As Boolean = False
            Dim blnMediaTypeHeading As Boolean = False
            Dim blnMediaHeading As Boolean = False
            Dim blnMerchantHeading As Boolean = False
            Dim blnPackagingHeading As Boolean = False
            Dim blnRecordLabelHeading As Boolean = False
            Dim blnArtistHeading As Boolean = False
            Dim blnSongHeading As Boolean = False
            Dim blnAlbumHeading As Boolean = False
            Dim vs As String
            Dim vsName As String
            Dim vsType As Xml.XmlNodeType

            ' Lets the form repaint before the validation pass reads the whole file.
            My.Application.DoEvents()
            ' Cleared on each import, so artists matched in an earlier run do not suppress
            ' pictures in this one.
            ignoredArtistIds = New List(Of String)

            'Validate the import file
            If ValidateXMLFile(xmlFileName) = False Then
                ' For a rejected file, nothing is staged or saved, but the progress form is still
                ' moved past the work list; ValidateXMLFile has already reported the reason.
                frmProgressActual.moveToNextWorkListItem(0)
                Exit Function
            End If

            'Prepare for importing
            CreateImportRecordsets()

            ' blnProgressCancelled is checked before each node, so a cancel stops reading between
            ' nodes; the reader and recordset closing below still runs.
            While (rdImport.Read()) And blnProgressCancelled = False
                vsType = rdImport.NodeType
                Select Case vsType
                    Case Xml.XmlNodeType.Element
                        ' fieldName still holds the previous element's name here. When an
                        ' AlbumArtist row is followed by any other element, such as the album's
                        ' first Picture or Disc, the album and its artists are saved first, so
                        ' those children can map FK_AlbumID or SourceID to the new album ID.
                        If fieldName = IMPORT_EXPORT_ALBUM_ARTIST And rdImport.Name = IMPORT_EXPORT_ALBUM_ARTIST = False Then
                            SaveImportedAlbumAndAlbumArtist(frmProgressActual)
                            My.Application.DoEvents()
                        End If
                        ' From here fieldName is the element's name, while rdImport.Name becomes
                        ' each attribute's name as MoveToNextAttribute advances.
                        fieldName = rdImport.Name
                        If rdImport.HasAttributes Then
                            ' blnNewRow lets only the first attribute start a staging row.
                            ' liSequence counts attributes from 1, so the last one, where it
                            ' equals AttributeCount, triggers the save; for an element with three
                            ' attributes the save runs on the third.
                            blnNewRow = True
                            liSequence = 1
                            While rdImport.MoveToNextAttribute()
                                vs = fieldName

                                Select Case vs
                                    Case IMPORT_EXPORT_ARTIST_ROLE
                                        ' Heading flags make each section advance the progress
                                        ' work list once, on its first row. The sections are
                                        ' passed 1 to 14 in the order ExportData writes them to
                                        ' the file.
                                        If blnArtistRoleHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 1)
                                            blnArtistRoleHeading = True
                                        End If
                                        If blnNewRow Then rsImportArtistRole.AddNew()
                                        rsImportArtistRole.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            ' Reference rows are matched on Name. An existing row
                                            ' with the same name is reused and only its ID goes
                                            ' into NewID; otherwise a new row is inserted.
                                            SaveImportedData(rsImportArtistRole, rsArtistRole, "Name", "String", True, "")
                                            artistRoleMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_ARTIST_TYPE
                                        If blnArtistTypeHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 2)
                                            blnArtistTypeHeading = True
                                        End If
                                        If blnNewRow Then rsImportArtistType.AddNew()
                                        rsImportArtistType.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportArtistType, rsArtistType, "Name", "String", True, "")
                                            artistTypeMajorUpdate()
                                            artistTypeMinorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_COMPOSER_ROLE
                                        If blnComposerRoleHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 3)
                                            blnComposerRoleHeading = True
                                        End If
                                        If blnNewRow Then rsImportComposerRole.AddNew()
                                        rsImportComposerRole.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportComposerRole, rsComposerRole, "Name", "String", True, "")
                                            composerRoleMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_COMPOSER
                                        If blnComposerHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 4)
                                            blnComposerHeading = True
                                        End If
                                        If blnNewRow Then rsImportComposer.AddNew()
                                        rsImportComposer.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportComposer, rsComposer, "Name", "String", True, "")
                                            composerRoleMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_COUNTRY
                                        If blnCountryHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 5)
                                            blnCountryHeading = True
                                        End If
                                        If blnNewRow Then rsImportCountry.AddNew()
                                        rsImportCountry.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportCountry, rsCountry, "Name", "String", True, "")
                                            countryMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_GENRE
                                        If blnGenreHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 6)
                                            blnGenreHeading = True
                                        End If
                                        If blnNewRow Then rsImportGenre.AddNew()
                                        rsImportGenre.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportGenre, rsGenre, "Name", "String", True, "")
                                            genreMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_MEDIA_TYPE
                                        If blnMediaTypeHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 7)
                                            blnMediaTypeHeading = True
                                        End If
                                        If blnNewRow Then rsImportMediaType.AddNew()
                                        rsImportMediaType.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportMediaType, rsMediaType, "Name", "String", True, "")
                                            mediaTypeMajorUpdate()
                                            mediaTypeMinorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_MEDIA
                                        If blnMediaHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 8)
                                            blnMediaHeading = True
                                        End If
                                        If blnNewRow Then rsImportMedia.AddNew()
                                        rsImportMedia.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportMedia, rsMedia, "Name", "String", True, "")
                                            mediaMajorUpdate()
                                            mediaMinorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_MERCHANT
                                        If blnMerchantHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 9)
                                            blnMerchantHeading = True
                                        End If
                                        If blnNewRow Then rsImportMerchant.AddNew()
                                        rsImportMerchant.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportMerchant, rsMerchant, "Name", "String", True, "")
                                            merchantMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_PACKAGING
                                        If blnPackagingHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 10)
                                            blnPackagingHeading = True
                                        End If
                                        If blnNewRow Then rsImportPackaging.AddNew()
                                        rsImportPackaging.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportPackaging, rsPackaging, "Name", "String", True, "")
                                            packagingMajorUpdate()
                                            My.Application.DoEvents()
                                        End If
                                    Case IMPORT_EXPORT_RECORD_LABEL
                                        If blnRecordLabelHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 11)
                                            blnRecordLabelHeading = True
                                        End If
                                        If blnNewRow Then rsImportRecordLabel.AddNew()
                                        rsImportRecordLabel.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            SaveImportedData(rsImportRecordLabel, rsRecordLabel, "Name", "String", True, "")
                                            recordLabelMajorUpdate()
                                            My.Application.DoEvents()
                                        End If

                                    Case IMPORT_EXPORT_ARTIST
                                        If blnArtistHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(0, 12)
                                            blnArtistHeading = True
                                        End If

                                        If blnNewRow Then rsImportArtist.AddNew()
                                        rsImportArtist.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            ' Artists are matched on Name too. Because isArtist is
                                            ' set, an artist that already exists has its catalogue
                                            ' ID added to ignoredArtistIds, which later makes
                                            ' SaveImportedData skip that artist's pictures. The
                                            ' artist is saved at its last attribute, so it is in
                                            ' place before its Picture children are read.
                                            SaveImportedData(rsImportArtist, rsArtist, "Name", "String", True, "", True)
                                            'mark discs for major and minor updates
                                            updateDetails.DiscMajorUpdate = True 'this will cascade to the tracks
                                            updateDetails.DiscMinorUpdate = True 'this will cascade to the tracks
                                        End If
                                    Case IMPORT_EXPORT_SONG
                                        If blnSongHeading = False Then
                                            ' intNoSongs comes from the Statistics element read by
                                            ' ValidateXMLFile, so the song section's progress
                                            ' total is known before any song is read.
                                            frmProgressActual.moveToNextWorkListItem(intNoSongs, 13)
                                            blnSongHeading = True
                                        End If

                                        ' Song rows are not saved here. A song is written at its
                                        ' end tag, or just below if the element is self-closed,
                                        ' after its SongComposer children have been gathered.
                                        If blnNewRow Then rsImportSong.AddNew()
                                        rsImportSong.Fields(rdImport.Name).Value = rdImport.Value
                                        'Needs to come later in processing as songs must be imported after all other entities
                                    Case IMPORT_EXPORT_SONG_COMPOSER
                                        ' Composer link rows for the current song only;
                                        ' SaveImportedSongAndSongComposer consumes and deletes
                                        ' them.
                                        If blnNewRow Then rsImportSongComposer.AddNew()
                                        rsImportSongComposer.Fields(rdImport.Name).Value = rdImport.Value
                                    Case IMPORT_EXPORT_ALBUM
                                        If blnAlbumHeading = False Then
                                            frmProgressActual.moveToNextWorkListItem(intNoAlbums, 14)
                                            blnAlbumHeading = True
                                        End If

                                        ' Album rows stay in rsImportAlbum for the rest of the
                                        ' import, so discs, pictures and tracks can map old album
                                        ' IDs.
                                        If blnNewRow Then rsImportAlbum.AddNew()
                                        rsImportAlbum.Fields(rdImport.Name).Value = rdImport.Value
                                        'Needs to come later in processing as albums must be imported after all other entities
                                    Case IMPORT_EXPORT_ALBUM_ARTIST
                                        ' AlbumArtist rows accumulate until the element after them
                                        ' triggers the album save.
                                        If blnNewRow Then rsImportAlbumArtist.AddNew()
                                        rsImportAlbumArtist.Fields(rdImport.Name).Value = rdImport.Value
                                    Case IMPORT_EXPORT_PICTURE
                                        If blnNewRow Then rsImportPicture.AddNew()
                                        rsImportPicture.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            ' The picture's own SourceType becomes the type
                                            ' argument, so SaveImportedData maps SourceID through
                                            ' rsImportArtist or rsImportAlbum. Every attribute has
                                            ' been read when this runs, so SourceType is set
                                            ' whatever its position. A picture for an artist
                                            ' already in the catalogue is skipped.
                                            SaveImportedData(rsImportPicture, rsPicture, "", "", True, rsImportPicture.Fields("SourceType").Value)
                                            albumMajorUpdate()
                                            albumMinorUpdate()
                                        End If
                                    Case IMPORT_EXPORT_DISC
                                        If blnNewRow Then rsImportDisc.AddNew()
                                        rsImportDisc.Fields(rdImport.Name).Value = rdImport.Value
                                        If rdImport.AttributeCount = liSequence Then 'write recordset data
                                            'mark discs for major and minor updates
                                            SaveImportedData(rsImportDisc, rsDisc, "", "", True, "")
                                            updateDetails.DiscMajorUpdate = True 'this will cascade to the tracks
                                            updateDetails.DiscMinorUpdate = True 'this will cascade to the tracks
                                        End If
                                    Case IMPORT_EXPORT_TRACK
                                        ' Track attributes wait for the Track end tag, by which
                                        ' time its TrackSongComposer and TrackArtist children are
                                        ' also staged.
                                        If blnNewRow Then rsImportTrack.AddNew()
                                        rsImportTrack.Fields(rdImport.Name).Value = rdImport.Value
                                        'Needs to come later in processing as tracks are saved when the track element ends
                                    Case IMPORT_EXPORT_TRACK_ARTIST
                                        If blnNewRow Then rsImportTrackArtist.AddNew()
                                        rsImportTrackArtist.Fields(rdImport.Name).Value = rdImport.Value
                                    Case IMPORT_EXPORT_TRACK_SONG_COMPOSER
                                        If blnNewRow Then rsImportTrackSongComposer.AddNew()
                                        rsImportTrackSongComposer.Fields(rdImport.Name).Value = rdImport.Value
                                End Select

                                ' After the first attribute, later attributes only set fields on
                                ' the row already started.
                                blnNewRow = False
                                liSequence += 1
                            End While
                            ' A song with no composers is written self-closed and has no end tag.
                            rdImport.MoveToElement()
                            If fieldName = IMPORT_EXPORT_SONG And rdImport.IsEmptyElement Then SaveImportedSongAndSongComposer(frmProgressActual)
                        End If
                    Case Xml.XmlNodeType.Text
                    Case Xml.XmlNodeType.CDATA
                    Case Xml.XmlNodeType.EntityReference
                    Case Xml.XmlNodeType.Entity
                    Case Xml.XmlNodeType.ProcessingInstruction
                    Case Xml.XmlNodeType.Comment
                    Case Xml.XmlNodeType.Document
                    Case Xml.XmlNodeType.DocumentType
                    Case Xml.XmlNodeType.DocumentFragment
                    Case Xml.XmlNodeType.Notation
                    Case Xml.XmlNodeType.Whitespace

                    ' Only Song and Track end tags trigger saves; other end tags, and the node
                    ' types listed above, need no action.
                    Case Xml.XmlNodeType.EndElement
                        vsName = rdImport.Name
                        Select Case vsName
                            Case IMPORT_EXPORT_SONG
                                SaveImportedSongAndSongComposer(frmProgressActual)
                                My.Application.DoEvents()
                            Case IMPORT_EXPORT_TRACK
                                SaveImportedTrackAndTrackArtistAndTrackSongComposer()
                                My.Application.DoEvents()
                        End Select
                    Case Xml.XmlNodeType.EndEntity
                    Case Xml.XmlNodeType.XmlDeclaration

                End Select
            End While


            ' Normal end, also reached after a cancel: the reader and staging recordsets are
            ' closed and the progress list moves on.
            rdImport.Close()
            CloseImportRecordsets()
            frmProgressActual.moveToNextWorkListItem(0)
            ' Returns Nothing on every path, as the delegate declares no return type.
            Return Nothing
        Catch ex As Exception
            ' On any error, the reader and staging recordsets are closed before ErrorProcess
            ' reports it; catalogue rows already saved are kept.
            If rdImport IsNot Nothing Then rdImport.Close()
            CloseImportRecordsets()
            ErrorProcess(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file once before import. A Key element stores the offset, and the Data
    ''' element after it decodes its FMT or ROOT attribute with that offset. The offset is reset
    ''' after FMT, so the ROOT stamp needs its own Key. A failing stamp stops the scan at exit_loop.
    ''' Statistics sets intNoAlbums and intNoSongs for ImportAlbums, and any attribute on a Creation
    ''' element marks the file complete. The result is True only when both stamps matched and
    ''' Creation was seen; otherwise a message is shown and the result is False, also after an
    ''' exception.
    ''' </summary>
    Public Function ValidateXMLFile(ByVal FileName As String) As Boolean
        'validates that xml file was cataloged from the same version of software, and is complete
        Dim valid As Boolean = False
        Try
            Dim readVersion As New Xml.XmlTextReader(FileName)
            readVersion.XmlResolver = Nothing
            Dim fieldName As String = ""
            Dim strCurVersFieldName As String
            Dim strStatisticsFieldName As String
            Dim iExportVersionOffset As Integer = -1
            Dim blnAlbumCreation As Boolean = False
            Dim blnCurVersionData As Boolean = False
            Dim blnPreVersionData As Boolean = False
            While readVersion.Read()
                'confirm version Data and creation time is present
                Select Case readVersion.NodeType
                    Case Xml.XmlNodeType.Element
                        fieldName = readVersion.Name
                        If readVersion.HasAttributes Then
                            While readVersion.MoveToNextAttribute()
                                ' The Select is on the element name; inside it, readVersion.Name
                                ' is the attribute name.
                                Select Case fieldName
                                    Case IMPORT_EXPORT_VERSION_OFFSET
                                        ' The attribute text is assigned to an Integer by implicit
                                        ' conversion; a non-numeric value raises and ends
                                        ' validation through the catch, returning False.
                                        iExportVersionOffset = readVersion.Value
                                    Case IMPORT_EXPORT_VERSION_DATA
                                        strCurVersFieldName = readVersion.Name
                                        Select Case strCurVersFieldName
                                            Case IMPORT_EXPORT_VERSION_1
                                                ' Offsets 0 to 26 are accepted, the range
                                                ' ExportVersionData can produce from CInt(26 *
                                                ' Rnd()). Anything else fails the stamp, including
                                                ' the -1 left when no Key came first.
                                                If iExportVersionOffset > -1 And iExportVersionOffset < 27 Then
                                                    blnCurVersionData = DecryptAndCheckVersion(65, 26, iExportVersionOffset, readVersion.Value)
                                                Else
                                                    blnCurVersionData = False
                                                End If
                                                ' The reset forces the ROOT stamp to read a fresh
                                                ' offset from its own Key element rather than reuse
                                                ' the one written before FMT.
                                                iExportVersionOffset = -1
                                                If blnCurVersionData = False Then
                                                    'display wrong version number msg and get out
                                                    GoTo exit_loop
                                                End If
                                            Case IMPORT_EXPORT_VERSION_2
                                                If iExportVersionOffset > -1 And iExportVersionOffset < 27 Then
                                                    blnPreVersionData = DecryptAndCheckVersion(65, 26, iExportVersionOffset, readVersion.Value)
                                                Else
                                                    blnPreVersionData = False
                                                End If
                                                'display wrong version number msg and get out
                                                If blnPreVersionData = False Then GoTo exit_loop
                                        End Select
                                    Case IMPORT_EXPORT_STATISTICS
                                        strStatisticsFieldName = readVersion.Name
                                        Select Case strStatisticsFieldName
                                            Case IMPORT_EXPORT_NO_ALBUMS
                                                ' These counts set module fields that ImportAlbums
                                                ' passes to the progress form when the Album and
                                                ' Song sections start.
                                                intNoAlbums = readVersion.Value
                                            Case IMPORT_EXPORT_NO_SONGS
                                                intNoSongs = readVersion.Value
                                        End Select
                                    Case IMPORT_EXPORT_ALBUM_CREATION_DATE
                                        ' Only presence is recorded; ExportAlbums writes this
                                        ' element last, and only when the export was not
                                        ' cancelled.
                                        blnAlbumCreation = True
                                End Select
                            End While
                        End If
                    Case Else
                        'Do nothing
                End Select
            End While
exit_loop:
            readVersion.Close()
            ' Three outcomes. Both stamps plus Creation give True. Matching stamps without
            ' Creation mean an unfinished file. Any other combination, including a missing ROOT
            ' stamp, is reported as a version mismatch. Both messages tell the user no albums were
            ' imported.
            If blnCurVersionData And blnPreVersionData And blnAlbumCreation Then
                'continue
                valid = True
            ElseIf blnCurVersionData And blnPreVersionData Then
                DisplayMessagebox("Cannot Catalogue Exported Albums", "The selected xml file is incomplete" & vbCrLf & "No albums were imported", MsgBoxStyle.OkOnly)
                valid = False
            Else
                DisplayMessagebox("Cannot Catalogue Exported Albums", "The version of " & My.Application.Info.Title & " the albums were exported from" & vbCrLf & "does not match this version of " & My.Application.Info.Title & vbCrLf & "No albums were imported", MsgBoxStyle.OkOnly)
                valid = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        ' valid stays False if an exception was raised before it was set.
        Return valid
    End Function

    ''' <summary>
    ''' Builds every staging recordset through CreateRecordset, given the matching catalogue
    ''' recordset, and appends NewID for entities whose IDs other rows reference, then opens it.
    ''' NewID must be appended before Open, because ADO does not allow appending fields to an open
    ''' recordset. Link recordsets get no NewID, matching the HasNewIDField False passed when they
    ''' are saved.
    ''' </summary>
    Private Sub CreateImportRecordsets()
        'creates all the recordsets needed to import all the data from an external Catalogue to this instance of the Catalogue

        Try
            'Create all Recordsets needed
            CreateRecordset(rsArtistRole, rsImportArtistRole)
            rsImportArtistRole.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportArtistRole.Open()
            CreateRecordset(rsArtistType, rsImportArtistType)
            rsImportArtistType.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportArtistType.Open()
            CreateRecordset(rsComposerRole, rsImportComposerRole)
            rsImportComposerRole.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportComposerRole.Open()
            CreateRecordset(rsComposer, rsImportComposer)
            rsImportComposer.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportComposer.Open()
            CreateRecordset(rsCountry, rsImportCountry)
            rsImportCountry.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportCountry.Open()
            CreateRecordset(rsGenre, rsImportGenre)
            rsImportGenre.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportGenre.Open()
            CreateRecordset(rsMediaType, rsImportMediaType)
            rsImportMediaType.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportMediaType.Open()
            CreateRecordset(rsMedia, rsImportMedia)
            rsImportMedia.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportMedia.Open()
            CreateRecordset(rsMerchant, rsImportMerchant)
            rsImportMerchant.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportMerchant.Open()
            CreateRecordset(rsPackaging, rsImportPackaging)
            rsImportPackaging.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportPackaging.Open()
            CreateRecordset(rsPicture, rsImportPicture)
            rsImportPicture.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportPicture.Open()
            CreateRecordset(rsRecordLabel, rsImportRecordLabel)
            rsImportRecordLabel.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportRecordLabel.Open()
            CreateRecordset(rsArtist, rsImportArtist)
            rsImportArtist.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportArtist.Open()
            CreateRecordset(rsSong, rsImportSong)
            rsImportSong.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportSong.Open()
            CreateRecordset(rsSongComposer, rsImportSongComposer)
            rsImportSongComposer.Open()
            CreateRecordset(rsAlbum, rsImportAlbum)
            rsImportAlbum.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportAlbum.Open()
            CreateRecordset(rsAlbumArtist, rsImportAlbumArtist)
            rsImportAlbumArtist.Open()
            CreateRecordset(rsDisc, rsImportDisc)
            rsImportDisc.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportDisc.Open()
            CreateRecordset(rsTrack, rsImportTrack)
            rsImportTrack.Fields.Append("NewID", DataTypeEnum.adInteger, 4)
            rsImportTrack.Open()
            CreateRecordset(rsTrackArtist, rsImportTrackArtist)
            rsImportTrackArtist.Open()
            ' Track song composers take the SongComposer shape and are later saved into
            ' rsSongComposer.
            CreateRecordset(rsSongComposer, rsImportTrackSongComposer)
            rsImportTrackSongComposer.Open()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called on both the normal and the error path of ImportAlbums.
    ''' </summary>
    Private Sub CloseImportRecordsets()
        'closes all import Recordsets

        Try
            'Close all Recordsets needed
            CloseRecordSet(rsImportArtistRole)
            CloseRecordSet(rsImportArtistType)
            CloseRecordSet(rsImportComposerRole)
            CloseRecordSet(rsImportComposer)
            CloseRecordSet(rsImportCountry)
            CloseRecordSet(rsImportGenre)
            CloseRecordSet(rsImportMediaType)
            CloseRecordSet(rsImportMedia)
            CloseRecordSet(rsImportMerchant)
            CloseRecordSet(rsImportPackaging)
            CloseRecordSet(rsImportPicture)
            CloseRecordSet(rsImportRecordLabel)
            CloseRecordSet(rsImportArtist)
            CloseRecordSet(rsImportSong)
            CloseRecordSet(rsImportSongComposer)
            CloseRecordSet(rsImportAlbum)
            CloseRecordSet(rsImportAlbumArtist)
            CloseRecordSet(rsImportDisc)
            CloseRecordSet(rsImportTrack)
            CloseRecordSet(rsImportTrackArtist)
            CloseRecordSet(rsImportTrackSongComposer)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current staging row into the catalogue recordset, or reuses an existing match.
    ''' With a FilterField and a FilterFieldType of String or Integer, rsData is filtered to rows
    ''' whose field equals the staged value, and any match means no insert; an empty FilterFieldType
    ''' always inserts. FK_ fields and SourceID are translated with GetNewID, ID and NewID are
    ''' skipped, and other fields are copied by name. With HasNewIDField set, the staged row's NewID
    ''' receives the ID of rsData's current row, either the inserted row or the first match.
    ''' </summary>
    Private Function SaveImportedData(ByRef rsImport As Recordset, _
                                      ByRef rsData As Recordset, _
                                      ByVal FilterField As String, _
                                      ByVal FilterFieldType As String, _
                                      ByVal HasNewIDField As Boolean, _
                                      ByVal type As String, _
                                      Optional ByVal isArtist As Boolean = False) As Boolean

        'save Imported Data for Base tables and Picture table

        Dim SaveSuccessful As Boolean = False
        Try
            'Read for unique data in respective field
            Dim rsField As Field
            Dim isIgnoredArtist As Boolean = False
            ' The filter type only shapes the literal: String quotes the value and Integer does
            ' not. Any other type, like an empty FilterField, clears the filter so every row is
            ' visible.
            Select Case FilterFieldType
                Case "String"
                    If Len(FilterField) > 0 Then
                        rsData.Filter = FilterField & " = '" & FormatApostrophe(rsImport.Fields(FilterField).Value) & "'"
                    Else
                        rsData.Filter = FilterGroupEnum.adFilterNone
                    End If
                Case "Integer"
                    If Len(FilterField) > 0 Then
                        rsData.Filter = FilterField & " = " & FormatApostrophe(rsImport.Fields(FilterField).Value)
                    Else
                        rsData.Filter = FilterGroupEnum.adFilterNone
                    End If
                Case Else
                    rsData.Filter = FilterGroupEnum.adFilterNone

            End Select
            ' Only pictures reach this check with type Artist, because artist rows are saved with
            ' an empty type. Example: artist 5 in the file matches catalogue artist 12 by name, so
            ' 12 is recorded and NewID becomes 12. A picture with SourceID 5 then maps to 12, is
            ' found in the list, and is not inserted.
            If type = IMPORT_EXPORT_ARTIST Then
                If ignoredArtistIds.Count > 0 Then
                    If ignoredArtistIds.Contains(CStr(GetNewID("SourceID", rsImport.Fields("SourceID").Value, type))) Then
                        isIgnoredArtist = True
                    End If
                End If
            End If

            ' And binds tighter than Or, so this reads as (a match exists and a filter type was
            ' given) or the picture belongs to an ignored artist. With no filter type, RecordCount
            ' counts all rows, so the filter-type test is what keeps unfiltered saves inserting.
            If rsData.RecordCount > 0 And Len(Trim(FilterFieldType)) > 0 Or isIgnoredArtist Then
                If isArtist Then
                    ' isArtist is True only for Artist rows, so the list receives the ID of the
                    ' matched catalogue artist.
                    ignoredArtistIds.Add(rsData.Fields("ID").Value)
                End If
            Else 'insert new record except for songcomposer and trackartist add new records regardless
                rsData.AddNew()
                For Each rsField In rsImport.Fields
                    ' Mid(..., 1, 3) tests the first three characters, so any field starting with
                    ' FK_, in any case, is treated as a foreign key.
                    If Mid(UCase(rsField.Name), 1, 3) = "FK_" Or UCase(rsField.Name) = "SOURCEID" Then
                        rsData.Fields(rsField.Name).Value = GetNewID(rsField.Name, rsField.Value, type)
                    Else
                        Select Case UCase(rsField.Name)
                            ' ID is skipped so the catalogue assigns its own; the old ID remains
                            ' only in the staging row. NEWID is skipped because it exists only in
                            ' staging.
                            Case "ID"
                            Case "NEWID"
                            Case Else
                                rsData.Fields(rsField.Name).Value = rsField.Value
                        End Select
                    End If
                Next
                ' After Update, the inserted row is current, which is what the NewID assignment
                ' below reads.
                rsData.Update()
                SaveSuccessful = True
            End If


            If HasNewIDField Then
                ' For a match this stores the existing catalogue ID, so later foreign keys point
                ' at the reused row.
                rsImport.Fields("NewID").Value = rsData.Fields("ID").Value
            End If

            ' The filter is cleared so other code using this shared catalogue recordset sees every
            ' row.
            rsData.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        ' False also covers a reused match and any error reported through ErrorProcess.
        Return SaveSuccessful

    End Function

    ''' <summary>
    ''' Translates an exported ID into the ID it received in this catalogue. The field name selects
    ''' the staging recordset holding that entity, which is filtered to the old ID so its NewID can
    ''' be read; SourceID instead picks artists or albums by type. FieldValue is compared
    ''' numerically, and 0 or less returns 0, so empty links stay empty. Fields not listed come back
    ''' unchanged, and SourceID with any other type returns 0. Example: FK_GenreID "7" finds staged
    ''' genre row 7 with NewID 31, so 31 is returned.
    ''' </summary>
    Private Function GetNewID(ByVal FieldName As String, ByVal FieldValue As String, ByVal type As String) As Integer
        'returns new Id value for Foreign Key fields

        Dim NewID As Integer = 0
        Try
            'set filter to look up ID for require external ID
            If FieldValue > 0 Then
                Select Case UCase(FieldName)
                    Case "FK_ARTISTTYPEID"
                        ' If no staging row has that ID, the filtered recordset is at EOF and
                        ' reading NewID raises; ErrorProcess reports it and 0 is returned.
                        rsImportArtistType.Filter = "ID = " & FieldValue
                        NewID = rsImportArtistType.Fields("NewID").Value
                        rsImportArtistType.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_COUNTRYID"
                        rsImportCountry.Filter = "ID = " & FieldValue
                        NewID = rsImportCountry.Fields("NewID").Value
                        rsImportCountry.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_MEDIATYPEID"
                        rsImportMediaType.Filter = "ID = " & FieldValue
                        NewID = rsImportMediaType.Fields("NewID").Value
                        rsImportMediaType.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_MEDIAID"
                        rsImportMedia.Filter = "ID = " & FieldValue
                        NewID = rsImportMedia.Fields("NewID").Value
                        rsImportMedia.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_GENREID"
                        rsImportGenre.Filter = "ID = " & FieldValue
                        NewID = rsImportGenre.Fields("NewID").Value
                        rsImportGenre.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_MERCHANTID"
                        rsImportMerchant.Filter = "ID = " & FieldValue
                        NewID = rsImportMerchant.Fields("NewID").Value
                        rsImportMerchant.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_PACKAGINGID"
                        rsImportPackaging.Filter = "ID = " & FieldValue
                        NewID = rsImportPackaging.Fields("NewID").Value
                        rsImportPackaging.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_SOURCEID"
                        rsImportPicture.Filter = "ID = " & FieldValue
                        NewID = rsImportPicture.Fields("NewID").Value
                        rsImportPicture.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_RECORDLABELID"
                        rsImportRecordLabel.Filter = "ID = " & FieldValue
                        NewID = rsImportRecordLabel.Fields("NewID").Value
                        rsImportRecordLabel.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_COMPOSERID"
                        rsImportComposer.Filter = "ID = " & FieldValue
                        NewID = rsImportComposer.Fields("NewID").Value
                        rsImportComposer.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_SONGID"
                        rsImportSong.Filter = "ID = " & FieldValue
                        NewID = rsImportSong.Fields("NewID").Value
                        rsImportSong.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_COMPOSERROLEID"
                        rsImportComposerRole.Filter = "ID = " & FieldValue
                        NewID = rsImportComposerRole.Fields("NewID").Value
                        rsImportComposerRole.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_ARTISTROLEID"
                        rsImportArtistRole.Filter = "ID = " & FieldValue
                        NewID = rsImportArtistRole.Fields("NewID").Value
                        rsImportArtistRole.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_ALBUMID"
                        rsImportAlbum.Filter = "ID = " & FieldValue
                        NewID = rsImportAlbum.Fields("NewID").Value
                        rsImportAlbum.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_DISCID"
                        rsImportDisc.Filter = "ID = " & FieldValue
                        NewID = rsImportDisc.Fields("NewID").Value
                        rsImportDisc.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_TRACKID"
                        rsImportTrack.Filter = "ID = " & FieldValue
                        NewID = rsImportTrack.Fields("NewID").Value
                        rsImportTrack.Filter = FilterGroupEnum.adFilterNone
                    Case "FK_ARTISTID"
                        rsImportArtist.Filter = "ID = " & FieldValue
                        NewID = rsImportArtist.Fields("NewID").Value
                        rsImportArtist.Filter = FilterGroupEnum.adFilterNone
                    ' SourceID is not an FK_ name, so its owner comes from the type argument,
                    ' which for pictures is their SourceType.
                    Case "SOURCEID"
                        Select Case type
                            Case IMPORT_EXPORT_ARTIST
                                rsImportArtist.Filter = "ID = " & FieldValue
                                NewID = rsImportArtist.Fields("NewID").Value
                                rsImportArtist.Filter = FilterGroupEnum.adFilterNone
                            Case IMPORT_EXPORT_ALBUM
                                rsImportAlbum.Filter = "ID = " & FieldValue
                                NewID = rsImportAlbum.Fields("NewID").Value
                                rsImportAlbum.Filter = FilterGroupEnum.adFilterNone
                        End Select
                    Case Else
                        NewID = FieldValue
                End Select

            Else
                NewID = 0
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        Return NewID
    End Function

    ''' <summary>
    ''' Called when a Song element ends, or straight away when it was self-closed. The song's
    ''' composer links are translated to catalogue composer IDs and passed to ValidateSong, with the
    ''' trimmed name set on clsSelectedSong. If ValidateSong returns True, the song is inserted and
    ''' each composer link is saved with FK_SongID mapped to it. Otherwise nothing is inserted and
    ''' NewID is taken from clsSelectedSong.ID, so tracks referencing this song link there. Either
    ''' way the link rows are emptied before the next song.
    ''' </summary>
    Private Sub SaveImportedSongAndSongComposer(ByVal frmProgressActual As frmProgress)
        'Saves data from the imported Song and SongComposer tables and cascades update details
        Try
            Dim maintainSuccessful As Boolean = False
            Dim liSequence As Integer = 0
            ' Shows the staged song's name on the progress form before the song is checked.
            frmProgressActual.updateProgress("Cataloguing Song... " & rsImportSong.Fields("Name").Value)
            If rsImportSongComposer.RecordCount > 0 Then rsImportSongComposer.MoveFirst()
            ' Sized to the link count; with no composers RecordCount is 0 and the array is empty.
            Dim originalComposerIDs(rsImportSongComposer.RecordCount - 1) As Integer
            While Not rsImportSongComposer.EOF
                ' An empty type is enough here, because FK_ComposerID is resolved by field name.
                originalComposerIDs(liSequence) = GetNewID("FK_ComposerID", rsImportSongComposer.Fields("FK_ComposerID").Value, "")
                liSequence += 1
                rsImportSongComposer.MoveNext()
            End While
            clsSelectedSong.Name = Trim(rsImportSong.Fields("Name").Value)
            If ValidateSong(originalComposerIDs, False, True) Then
                maintainSuccessful = True
            Else
                maintainSuccessful = False
            End If

            If maintainSuccessful Then
                ' The song must be saved before its links, so GetNewID can resolve their FK_SongID
                ' from this row's NewID.
                SaveImportedData(rsImportSong, rsSong, "", "", True, "")
                If rsImportSongComposer.RecordCount > 0 Then rsImportSongComposer.MoveFirst()
                While Not rsImportSongComposer.EOF
                    SaveImportedData(rsImportSongComposer, rsSongComposer, "", "", False, "")
                    ' Each link row is deleted once saved; the loop below then removes any rows
                    ' left when ValidateSong returned False.
                    rsImportSongComposer.Delete()
                    rsImportSongComposer.MoveNext()
                End While
            Else
                rsImportSong.Fields("NewID").Value = clsSelectedSong.ID
            End If
            If rsImportSongComposer.RecordCount > 0 Then rsImportSongComposer.MoveFirst()
            While Not rsImportSongComposer.EOF
                rsImportSongComposer.Delete()
                rsImportSongComposer.MoveNext()
            End While

            ' clsSelectedSong is shared, so it is reset before the next song fills it.
            ResetSongClass(clsSelectedSong)

            rsSong.Filter = FilterGroupEnum.adFilterNone
            songComposerRoleUpdate()
            songComposerUpdate()
            songMajorUpdate()
            songMinorUpdate()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the staged album without name matching, so an imported album always becomes a new
    ''' row. Its AlbumArtist links are then saved with FK_AlbumID mapped to that row and deleted
    ''' from staging, leaving the next album's artist set empty.
    ''' </summary>
    Private Sub SaveImportedAlbumAndAlbumArtist(ByVal frmProgressActual As frmProgress)
        'Saves data from the imported Album and AlbumArtist tables and cascades update details
        Try
            frmProgressActual.updateProgress("Cataloguing Album... " & rsImportAlbum.Fields("Name").Value)
            SaveImportedData(rsImportAlbum, rsAlbum, "", "", True, "")
            Dim Album As New clsAlbum
            ' NewId was just set by SaveImportedData above, so the album object is populated from
            ' the row inserted here.
            PopulateAlbumClass(Album, rsImportAlbum.Fields("NewId").Value)
            ResetAlbumClass(Album)

            If rsImportAlbumArtist.RecordCount > 0 Then rsImportAlbumArtist.MoveFirst()
            While Not rsImportAlbumArtist.EOF
                SaveImportedData(rsImportAlbumArtist, rsAlbumArtist, "", "", False, "")
                rsImportAlbumArtist.Delete()
                rsImportAlbumArtist.MoveNext()
            End While
            albumMajorUpdate()
            albumMinorUpdate()
            albumMerchantUpdate()
            albumArtistRoleUpdate()
            albumArtistUpdate()
            albumCountryUpdate()
            albumGenreUpdate()
            albumPackagingUpdate()
            albumPurchaseDateUpdate()
            albumRatingUpdate()
            albumRecordLabelUpdate()
            albumReleaseYearUpdate()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called at each Track end tag. The track is inserted with its foreign keys mapped. Its
    ''' TrackArtist and TrackSongComposer rows are then saved, resolving FK_TrackID through the
    ''' track's NewID, and removed from staging, so each track starts with empty link sets.
    ''' </summary>
    Private Sub SaveImportedTrackAndTrackArtistAndTrackSongComposer()
        'Saves data from the imported Track, TrackArtist and TrackSongComposer tables and cascades update details

        Try
            SaveImportedData(rsImportTrack, rsTrack, "", "", True, "")
            If rsImportTrackArtist.RecordCount > 0 Then rsImportTrackArtist.MoveFirst()
            While Not rsImportTrackArtist.EOF
                SaveImportedData(rsImportTrackArtist, rsTrackArtist, "", "", False, "")
                rsImportTrackArtist.Delete()
                rsImportTrackArtist.MoveNext()
            End While
            If rsImportTrackSongComposer.RecordCount > 0 Then rsImportTrackSongComposer.MoveFirst()
            While Not rsImportTrackSongComposer.EOF
                ' Track composers go into the same SongComposer table as song composers.
                SaveImportedData(rsImportTrackSongComposer, rsSongComposer, "", "", False, "")
                rsImportTrackSongComposer.Delete()
                rsImportTrackSongComposer.MoveNext()
            End While
            trackComposerRoleUpdate()
            trackComposerUpdate()
            trackMajorUpdate()
            trackMinorUpdate()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one QuataBex root in this order: FMT stamp, base tables, artists, songs, then each
    ''' album with its artists, pictures, discs and tracks, and finally the ROOT stamp, Statistics
    ''' and Creation. Import depends on this order.
    ''' </summary>
    Public Function ExportAlbums(ByVal xmlFileName As String, ByVal arrAlbumID As ArrayList, ByVal frmProgressActual As frmProgress)
        'exports Albums and associated entities to a external Xml file

        Dim Album As Integer = 0
        ' The writer is declared outside Try so the catch can close it and release the file.
        Dim xmlWriter As Xml.XmlWriter = Nothing
        Try
            Dim xmlSettings As New Xml.XmlWriterSettings
            ' NewLineOnAttributes puts each attribute on its own line; the import loop ignores the
            ' whitespace nodes this indentation adds.
            xmlSettings.Indent = True
            xmlSettings.ConformanceLevel = Xml.ConformanceLevel.Auto
            xmlSettings.OmitXmlDeclaration = False
            xmlSettings.NewLineOnAttributes = True
            ' Output goes to clsReferenceData.ExportFileLocation.
            xmlWriter = Xml.XmlWriter.Create(clsReferenceData.ExportFileLocation, xmlSettings)

            'Write Product Constant Data
            xmlWriter.WriteStartElement("QuataBex")
            ' The FMT stamp comes first, so ValidateXMLFile meets it before any data.
            ExportVersionData(xmlWriter, IMPORT_EXPORT_VERSION_1)

            'Copy Selected AlbumIDs into Work Table
            SelectAllRecords(rsExportAlbumWork, "ExportAlbumWork")
            ' The work table is emptied with SQL and refilled with one row per chosen album before
            ' ExportData runs its Export_ queries. It is emptied again once the albums are
            ' written.
            strSQl = "DELETE * FROM ExportAlbumWork"
            SelectGenericSQL(strSQl)
            For Album = 0 To arrAlbumID.Count - 1
                rsExportAlbumWork.AddNew()
                rsExportAlbumWork.Fields("AlbumID").Value = arrAlbumID(Album)
                rsExportAlbumWork.Update()
            Next

            'Write Base tables
            ExportData(xmlWriter, frmProgressActual)
            ' On cancel, the album section is skipped and the ROOT stamp, Statistics and Creation
            ' are not written. The root element is still closed, so the file stays well-formed
            ' XML, but ValidateXMLFile refuses it.
            If blnProgressCancelled = False Then
                'Write Album Heading Data
                intNoAlbums = arrAlbumID.Count
                ' Moves the progress list to the album section, with the album count as its total.
                frmProgressActual.moveToNextWorkListItem(intNoAlbums)

                'Write Album and related entities
                For Album = 0 To arrAlbumID.Count - 1
                    ' Each ID is written on its own; an ID of 0 would make WriteAlbumToXMLFile
                    ' write every album.
                    WriteAlbumToXMLFile(xmlWriter, arrAlbumID(Album), frmProgressActual)
                Next

                'Delete Work Table entries
                strSQl = "DELETE * FROM ExportAlbumWork"
                SelectGenericSQL(strSQl)
            End If

            'Write Version and statistics data
            If blnProgressCancelled = False Then
                ExportVersionData(xmlWriter, IMPORT_EXPORT_VERSION_2)
                ExportStatistics(xmlWriter)
                ExportCreationTime(xmlWriter)
            End If

            ' Closes the root element opened at the start.
            xmlWriter.WriteEndElement()
            xmlWriter.Close()

            frmProgressActual.moveToNextWorkListItem(0)
            Return Nothing
        Catch ex As Exception
            ' On error the writer is still closed, releasing the file before ErrorProcess reports
            ' the exception.
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
            ErrorProcess(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Draws a fresh offset for each stamp and writes a Key element holding it in ID, then a Data
    ''' element holding the version encoded with that offset under the given attribute name.
    ''' ValidateXMLFile reads the pair in that order.
    ''' </summary>
    Private Sub ExportVersionData(ByRef writer As System.Xml.XmlWriter, ByVal VersionKeyName As String)
        'writes the version header detail
        Try
            Dim intOffset As Integer = 0
            Dim IDEnc As String = ""

            Randomize()
            ' CInt rounds, so the values range from 0 to 26, the same range ValidateXMLFile
            ' accepts.
            intOffset = CInt(26 * Rnd())
            IDEnc = EncryptVersion(65, 26, intOffset)
            writer.WriteStartElement(IMPORT_EXPORT_VERSION_OFFSET)
            writer.WriteAttributeString("ID", intOffset)
            writer.WriteEndElement()
            writer.WriteStartElement(IMPORT_EXPORT_VERSION_DATA)
            writer.WriteAttributeString(VersionKeyName, IDEnc)
            writer.WriteEndElement()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both totals are set during this export: intNoSongs from the Export_Song count and
    ''' intNoAlbums from the number of selected albums.
    ''' </summary>
    Private Sub ExportStatistics(ByRef writer As System.Xml.XmlWriter)
        'writes the statistics header detail
        Try
            writer.WriteStartElement(IMPORT_EXPORT_STATISTICS)
            writer.WriteAttributeString(IMPORT_EXPORT_NO_SONGS, intNoSongs)
            writer.WriteAttributeString(IMPORT_EXPORT_NO_ALBUMS, intNoAlbums)
            writer.WriteEndElement()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    Private Sub ExportCreationTime(ByRef writer As System.Xml.XmlWriter)
        'writes the album creation header detail
        Try
            writer.WriteStartElement(IMPORT_EXPORT_ALBUM_CREATION_DATE)
            ' GmtTime is written as text; only the element's presence matters to ValidateXMLFile.
            writer.WriteAttributeString("Completed", My.Computer.Clock.GmtTime)
            writer.WriteEndElement()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each reference table from its Export_ query, in the fixed order that ImportAlbums'
    ''' progress sections follow, advancing the progress list and checking for a cancel after each.
    ''' Artists with their pictures come next, then songs, so everything albums refer to is in the
    ''' file before any album.
    ''' </summary>
    Private Sub ExportData(ByRef writer As System.Xml.XmlWriter, ByVal frmProgressActual As frmProgress)
        'Exports Base Table settings
        Try
            strSQl = "SELECT * FROM Export_ArtistRole"
            rsExport = SelectGenericSQL(strSQl)
            ' The XML element name also serves as the table name for memo lookups.
            WriteDataToXMLFile(writer, IMPORT_EXPORT_ARTIST_ROLE, IMPORT_EXPORT_ARTIST_ROLE)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_ArtistType"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_ARTIST_TYPE, IMPORT_EXPORT_ARTIST_TYPE)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_ComposerRole"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_COMPOSER_ROLE, IMPORT_EXPORT_COMPOSER_ROLE)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Composer"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_COMPOSER, IMPORT_EXPORT_COMPOSER)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Country"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_COUNTRY, IMPORT_EXPORT_COUNTRY)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Genre"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_GENRE, IMPORT_EXPORT_GENRE)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_MediaType"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_MEDIA_TYPE, IMPORT_EXPORT_MEDIA_TYPE)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Media"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_MEDIA, IMPORT_EXPORT_MEDIA)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Merchant"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_MERCHANT, IMPORT_EXPORT_MERCHANT)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_Packaging"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_PACKAGING, IMPORT_EXPORT_PACKAGING)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            strSQl = "SELECT * FROM Export_RecordLabel"
            rsExport = SelectGenericSQL(strSQl)
            WriteDataToXMLFile(writer, IMPORT_EXPORT_RECORD_LABEL, IMPORT_EXPORT_RECORD_LABEL)
            frmProgressActual.moveToNextWorkListItem(0)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            WriteArtistToXMLFile(writer, frmProgressActual)
            My.Application.DoEvents()
            If blnProgressCancelled Then Exit Sub
            'Songs are both a base table and an associated entity - so saved last
            strSQl = "SELECT * FROM Export_Song"
            rsExport = SelectGenericSQL(strSQl)
            ' intNoSongs is recorded here both for the progress total and for the Statistics
            ' element written at the end.
            intNoSongs = rsExport.RecordCount
            frmProgressActual.moveToNextWorkListItem(intNoSongs)
            WriteSongToXMLFile(writer, frmProgressActual)

            rsExport.Close()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one element for each remaining row of rsExport, with each field as an attribute of
    ''' the same name; ImportAlbums maps these back to staging fields by name. Null values become
    ''' empty strings. The loop runs until EOF and leaves rsExport there.
    ''' </summary>
    Private Sub WriteDataToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal EntityXMlName As String, ByVal EntityTableName As String)
        'general routine for writing Base Table data

        Dim EntityID As Integer
        Try
            Do While Not rsExport.EOF
                EntityID = rsExport.Fields("ID").Value
                writer.WriteStartElement(EntityXMlName)
                For Each rsField As Field In rsExport.Fields
                    ' A memo field's text is read by a separate query
                    ' instead of from the field.
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        ' EntityTableName is the table queried for the memo text, keyed by the
                        ' row's ID.
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(EntityTableName, rsField.Name, EntityID))
                    Else
                        If IsDBNull(rsField.Value) Then
                            writer.WriteAttributeString(rsField.Name, "")
                        Else
                            writer.WriteAttributeString(rsField.Name, rsField.Value)
                        End If
                    End If
                Next
                writer.WriteEndElement()
                rsExport.MoveNext()
            Loop
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs a single-row query for one field and returns its text; an empty string comes back if
    ''' the query or the read fails. It replaces the shared rsTemp, so callers must not be iterating
    ''' rsTemp when they call it.
    ''' </summary>
    Private Function GetMemoFieldData(ByVal TableName As String, ByVal FieldName As String, ByVal ID As Integer) As String
        'retrieves memo text from database
        Dim strText As String = ""
        Try
            strSQl = "SELECT " & FieldName & " FROM " & TableName & _
                     " WHERE ID = " & ID
            rsTemp = SelectGenericSQL(strSQl)
            strText = rsTemp.Fields(FieldName).Value
            rsTemp.Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strText

    End Function

    ''' <summary>
    ''' Writes each Export_Song row as a Song element, with its SongComposer rows nested in Sequence
    ''' order. A song with no composers yields a self-closed element, which ImportAlbums saves at
    ''' once since no end tag follows. Stops early on cancel.
    ''' </summary>
    Private Sub WriteSongToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal frmProgressActual As frmProgress)
        'Write Song and Song Composer to Catalogue

        Dim SongID As Integer
        Try
            'Song is the parent
            Do While Not (rsExport.EOF Or blnProgressCancelled)
                SongID = rsExport.Fields("ID").Value
                frmProgressActual.updateProgress("Exporting Song... " & rsExport.Fields("Name").Value)
                My.Application.DoEvents()
                writer.WriteStartElement(IMPORT_EXPORT_SONG)
                For Each rsField As Field In rsExport.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_SONG, rsField.Name, SongID))
                    Else
                        If IsDBNull(rsField.Value) Then
                            writer.WriteAttributeString(rsField.Name, "")
                        Else
                            writer.WriteAttributeString(rsField.Name, rsField.Value)
                        End If
                    End If
                Next
                'Write all child SongComposers
                strSQl = "Select * FROM SongComposer WHERE FK_SongID = " & rsExport.Fields("ID").Value & " ORDER BY Sequence"
                ' rsTemp is loaded only after the memo reads above, because GetMemoFieldData
                ' reuses it.
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    writer.WriteStartElement(IMPORT_EXPORT_SONG_COMPOSER)
                    For Each rsField As Field In rsTemp.Fields
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    Next
                    writer.WriteEndElement()
                    rsTemp.MoveNext()
                Loop
                writer.WriteEndElement()
                rsExport.MoveNext()
            Loop

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' A positive AlbumID filters the album recordset to that album; otherwise every album is
    ''' written in ID order. Each Album element holds, in order, its AlbumArtist rows, its Picture
    ''' rows, and its Disc rows with their tracks. ImportAlbums saves the album when the first child
    ''' that is not an AlbumArtist begins, so this order must stay.
    ''' </summary>
    Private Sub WriteAlbumToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal AlbumID As Integer, ByVal frmProgressActual As frmProgress)
        'Writes a specific Album and all associated entities to a Xml file

        Try
            If AlbumID > 0 Then
                rsAlbum.Filter = "Id = " & AlbumID
            Else
                rsAlbum.Filter = FilterGroupEnum.adFilterNone
                rsAlbum.Sort = "ID"
            End If


            'Write Album data
            Do While Not (rsAlbum.EOF Or blnProgressCancelled)

                frmProgressActual.updateProgress("Exporting Album... " & rsAlbum.Fields("Name").Value)
                My.Application.DoEvents()
                writer.WriteStartElement(IMPORT_EXPORT_ALBUM)
                'Export all fields in the Album recordset
                For Each rsField As Field In rsAlbum.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_ALBUM, rsField.Name, AlbumID))
                    Else
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    End If
                Next
                'Write AlbumArtists for current album
                strSQl = "Select * FROM AlbumArtist WHERE FK_AlbumID = " & rsAlbum.Fields("ID").Value & " ORDER BY Sequence"
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    writer.WriteStartElement(IMPORT_EXPORT_ALBUM_ARTIST)
                    For Each rsField As Field In rsTemp.Fields
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    Next
                    writer.WriteEndElement()
                    rsTemp.MoveNext()
                Loop

                'Write Pictures for current album
                WritePicturesToXMLFile(writer, rsAlbum.Fields("ID").Value, IMPORT_EXPORT_ALBUM)

                'Write Album Discs for current album
                WriteAlbumDiscsToXMLFile(writer, rsAlbum.Fields("ID").Value)

                writer.WriteEndElement()
                rsAlbum.MoveNext()
            Loop

            ' Clears the filter on the shared album recordset.
            rsAlbum.Filter = FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads Export_Artist into rsExport and writes each artist with its pictures nested inside.
    ''' Artists come before songs and albums, so their NewID is known when track and album artist
    ''' links are imported. rsExport is then set to Nothing, and ExportData loads the song query
    ''' into it next.
    ''' </summary>
    Private Sub WriteArtistToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal frmProgressActual As frmProgress)
        'Write Artists to Catalogue

        Dim ArtistID As Integer
        Try
            'Temporarily reuse rsExport recordset
            strSQl = "SELECT * FROM Export_Artist"
            rsExport = SelectGenericSQL(strSQl)
            Do While Not (rsExport.EOF Or blnProgressCancelled)
                ArtistID = rsExport.Fields("ID").Value
                frmProgressActual.updateProgress("Exporting Artist... " & rsExport.Fields("Name").Value)
                My.Application.DoEvents()
                writer.WriteStartElement(IMPORT_EXPORT_ARTIST)
                'Export all fields in the Artist recordset
                For Each rsField As Field In rsExport.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_ARTIST, rsField.Name, ArtistID))
                    Else
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    End If
                Next

                'Write Artist Pictures
                WritePicturesToXMLFile(writer, rsExport.Fields("ID").Value, IMPORT_EXPORT_ARTIST)

                writer.WriteEndElement()
                rsExport.MoveNext()
            Loop
            rsExport = Nothing
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filters the shared picture recordset to one owner by SourceID and SourceType, sorted by
    ''' Sequence, and writes each row as a Picture element inside the owner's element. The
    ''' SourceType written here becomes the type ImportAlbums uses to map SourceID back to an artist
    ''' or album.
    ''' </summary>
    Private Sub WritePicturesToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal SourceID As Integer, ByVal sourceType As String)
        'Write a pictures for the specified album or artist to the Xml file

        Dim PictureID As Integer = 0
        Try
            rsPicture.Filter = "SourceID= " & SourceID & " AND SourceType = '" & sourceType & "'"
            rsPicture.Sort = "Sequence"
            Do While Not rsPicture.EOF
                PictureID = rsPicture.Fields("ID").Value
                writer.WriteStartElement(IMPORT_EXPORT_PICTURE)
                'Export all fields in the Picture recordset
                For Each rsField As Field In rsPicture.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_PICTURE, rsField.Name, PictureID))
                    Else
                        writer.WriteAttributeString(rsField.Name, rsField.Value)

                    End If
                Next
                writer.WriteEndElement()
                rsPicture.MoveNext()
            Loop
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filters discs by album and sorts them by Sequence. Each Disc element contains its Track
    ''' elements, so import saves the disc at its last attribute and can then map the tracks'
    ''' FK_DiscID.
    ''' </summary>
    Private Sub WriteAlbumDiscsToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal AlbumID As Integer)
        'Writes all Discs for a specific album to a Xml file

        Dim DiscID As Integer
        Try
            DiscID = 0
            rsDisc.Filter = "FK_AlbumID = " & AlbumID
            rsDisc.Sort = "Sequence"
            Do While Not rsDisc.EOF
                DiscID = rsDisc.Fields("ID").Value
                writer.WriteStartElement(IMPORT_EXPORT_DISC)
                'Export all fields in the Disc recordset
                For Each rsField As Field In rsDisc.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_DISC, rsField.Name, DiscID))
                    Else
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    End If
                Next
                'Write Tracks for current disc
                WriteDiscTracksToXMLFile(writer, rsDisc.Fields("ID").Value)
                writer.WriteEndElement()
                rsDisc.MoveNext()
            Loop
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each Track element contains its TrackSongComposer rows and then its TrackArtist rows, each
    ''' in Sequence order. rsTemp is reloaded for the second query only after the first is fully
    ''' written.
    ''' </summary>
    Private Sub WriteDiscTracksToXMLFile(ByRef writer As System.Xml.XmlWriter, ByVal DiscID As Integer)
        'Writes all Tracks for a specific disc to a Xml file

        Dim TrackId As Integer
        Try
            TrackId = 0
            rsTrack.Filter = "FK_DiscID = " & DiscID
            rsTrack.Sort = "Sequence"
            Do While Not rsTrack.EOF
                TrackId = rsTrack.Fields("ID").Value
                writer.WriteStartElement(IMPORT_EXPORT_TRACK)
                'Export all fields in the track recordset
                For Each rsField As Field In rsTrack.Fields
                    If rsField.Type = DataTypeEnum.adLongVarWChar Then
                        writer.WriteAttributeString(rsField.Name, GetMemoFieldData(IMPORT_EXPORT_TRACK, rsField.Name, TrackId))
                    Else
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    End If
                Next
                'Write Song Composers for current track
                strSQl = "Select * FROM SongComposer WHERE FK_TrackID = " & rsTrack.Fields("ID").Value & " ORDER BY Sequence"
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    writer.WriteStartElement(IMPORT_EXPORT_TRACK_SONG_COMPOSER)
                    For Each rsField As Field In rsTemp.Fields
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    Next
                    writer.WriteEndElement()
                    rsTemp.MoveNext()
                Loop
                'Write Track Artists for current track
                strSQl = "Select * FROM TrackArtist WHERE FK_TrackID = " & rsTrack.Fields("ID").Value & " ORDER BY Sequence"
                rsTemp = SelectGenericSQL(strSQl)
                Do While Not rsTemp.EOF
                    writer.WriteStartElement(IMPORT_EXPORT_TRACK_ARTIST)
                    For Each rsField As Field In rsTemp.Fields
                        writer.WriteAttributeString(rsField.Name, rsField.Value)
                    Next
                    writer.WriteEndElement()
                    rsTemp.MoveNext()
                Loop

                writer.WriteEndElement()
                rsTrack.MoveNext()
            Loop
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the version string from every field of rsVersion, joining the encoded fields with
    ''' "~". Each character of a field is passed to EncryptDigit as a digit, so the fields are
    ''' expected to hold decimal digits. Example: fields "3" and "12" with offset 25 become code 67,
    ''' then "~", then codes 65 and 66.
    ''' </summary>
    Private Function EncryptVersion(ByVal AsciiStartNo As Int16, ByVal NoAsciiChars As Int16, ByVal offset As Int16) As String

        Dim strEncryptedVersion As String = ""
        Try
            Dim Version As String = ""
            Dim EncryptedVersion As String = ""
            For Each rsField As Field In rsVersion.Fields
                Version = rsField.Value
                If Len(EncryptedVersion) > 0 Then
                    EncryptedVersion = EncryptedVersion & "~"
                End If
                Do While Len(Trim(Version)) > 0
                    EncryptedVersion = EncryptedVersion & EncryptDigit(Mid(Version, 1, 1), AsciiStartNo, NoAsciiChars, offset)
                    Version = Mid(Version, 2)
                Loop
            Next
            strEncryptedVersion = EncryptedVersion
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return strEncryptedVersion

    End Function

    ''' <summary>
    ''' Reverses EncryptVersion: it splits on "~", decodes each character with DecryptDigit and
    ''' builds each group in base 10. Groups 0 to 3 are major, minor, build and revision, but only
    ''' major and minor are compared with the running application, so a file from another build of
    ''' the same minor version passes. Returns False on error.
    ''' </summary>
    Private Function DecryptAndCheckVersion(ByVal AsciiStartNo As Int16, ByVal NoAsciiChars As Int16, ByVal Offset As Int16, ByVal EncryptedValue As String) As Boolean

        DecryptAndCheckVersion = False
        Try

            Dim DecryptedVersion As Int32 = 0
            Dim IntArrTemp() As String
            Dim i As Int16
            Dim DecodedMajorVersion, DecodedMinorVersion, DecodedBuild, DecodedRevision As Int32
            'Decrypt Internal Version No
            DecryptedVersion = 0
            i = 0
            DecodedMajorVersion = 0
            DecodedMinorVersion = 0
            DecodedBuild = 0
            DecodedRevision = 0
            IntArrTemp = Split(EncryptedValue, "~", -1, CompareMethod.Binary)
            For i = 0 To UBound(IntArrTemp)
                While Len(Trim(IntArrTemp(i))) > 0
                    ' Running total in base 10: digits 1 then 2 give (0 * 10 + 1) * 10 + 2 = 12.
                    DecryptedVersion = (DecryptedVersion * 10) + DecryptDigit(Mid(IntArrTemp(i), 1, 1), AsciiStartNo, NoAsciiChars, Offset)
                    IntArrTemp(i) = Mid(IntArrTemp(i), 2)
                End While

                Select Case i
                    Case 0
                        DecodedMajorVersion = DecryptedVersion
                    Case 1
                        DecodedMinorVersion = DecryptedVersion
                    Case 2
                        DecodedBuild = DecryptedVersion
                    Case 3
                        DecodedRevision = DecryptedVersion
                End Select
                ' Reset so the next group starts from 0.
                DecryptedVersion = 0
            Next

            If My.Application.Info.Version.Major = DecodedMajorVersion And My.Application.Info.Version.Minor = DecodedMinorVersion Then
                DecryptAndCheckVersion = True
            Else
                DecryptAndCheckVersion = False
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

    ''' <summary>
    ''' Shifts the digit by the offset within AsciiStartNo to AsciiStartNo + NoAsciiCharsUsed - 1,
    ''' wrapping once past the top. With start 65, count 26, offset 25 and digit 3: 65 + 3 + 25 =
    ''' 93, which is at least 91, so 93 - 26 = 67. One subtraction suffices, because digit plus
    ''' offset stays below twice the count for digits 0 to 9 and offsets 0 to 26.
    ''' </summary>
    Private Function EncryptDigit(ByVal Digit As Integer, ByVal AsciiStartNo As Int16, ByVal NoAsciiCharsUsed As Int16, ByVal Offset As Int16) As Char
        'returns encrypted version of input digit
        Dim chrEnc As Char = Nothing
        Try
            Dim intOffsetDigitAsciiCode As Integer = AsciiStartNo + Digit + Offset
            If intOffsetDigitAsciiCode >= AsciiStartNo + NoAsciiCharsUsed Then
                intOffsetDigitAsciiCode -= NoAsciiCharsUsed
            End If
            chrEnc = Chr(intOffsetDigitAsciiCode)
            Debug.Print(chrEnc)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        Return chrEnc
    End Function

    ''' <summary>
    ''' Inverse of EncryptDigit: subtracts the offset and start, then adds the count back once if
    ''' the result is negative. Tracing code 67 with offset 25: 67 - 25 - 65 = -23, plus 26 gives 3.
    ''' </summary>
    Private Function DecryptDigit(ByVal chr As Char, ByVal AsciiStartNo As Int16, ByVal NoAsciiCharsUsed As Int16, ByVal Offset As Int16) As Int32
        'returns digit for input encrypted character
        Dim intDecD As Integer = -1
        Try
            intDecD = Asc(chr) - Offset - AsciiStartNo
            If intDecD < 0 Then
                intDecD += NoAsciiCharsUsed
            End If

            Debug.Print(intDecD)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
        Return intDecD
    End Function


End Module
