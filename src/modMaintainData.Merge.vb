Imports ADODB

Partial Module modMaintainData

	''' <summary>
	''' Re-points every track and album artist link from one artist role to another, then deletes
	''' the old role if asked. Nothing happens unless both IDs are positive; a zero or negative ID
	''' skips both the re-pointing and the delete.
	''' </summary>
	Private Sub MergeArtistRole(ByVal ArtistRoleFromID As Integer, ByVal ArtistRoleFromName As String, ByVal ArtistRoleToID As Integer, ByVal ArtistRoleToName As String, ByVal DeleteMergedArtistRole As Boolean)
		Try
			'update album and track artist associations with 'merge from' role
			If ArtistRoleFromID > 0 And ArtistRoleToID > 0 Then
				' The ID is an Integer, so the filter is a plain numeric match, e.g.
				' ArtistRoleFromID 7 gives "FK_ArtistRoleID = 7". When no rows match, EOF is
				' already True and the loop body never runs.
				rsTrackArtist.Filter = "FK_ArtistRoleID = " & ArtistRoleFromID
				While rsTrackArtist.EOF = False
					rsTrackArtist.Fields("FK_ArtistRoleID").Value = ArtistRoleToID
					rsTrackArtist.Update()
					rsTrackArtist.MoveNext()
				End While

				rsAlbumArtist.Filter = "FK_ArtistRoleID = " & ArtistRoleFromID
				While rsAlbumArtist.EOF = False
					rsAlbumArtist.Fields("FK_ArtistRoleID").Value = ArtistRoleToID
					rsAlbumArtist.Update()
					albumArtistRoleUpdate()
					rsAlbumArtist.MoveNext()
				End While

				'delete merged from 'merge from' record
				If DeleteMergedArtistRole = True Then DeleteData(ArtistRoleFromID, ArtistRoleFromName, "Artist_Role")

				'reset filters
				rsTrackArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
				' Both recordsets were filtered above, so both are cleared to let later code see
				' all rows again.
				rsAlbumArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			' An exception ends the merge part-way: rows already passed through Update keep the
			' new ID, and the delete and filter resets after the failing step are not run.
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Moves every artist of one artist type to another. The delete runs only after the loop, once
	''' rsArtist holds no artist with the old type ID.
	''' </summary>
	Private Sub MergeArtistType(ByVal ArtistTypeFromID As Integer, ByVal ArtistTypeFromName As String, ByVal ArtistTypeToID As Integer, ByVal ArtistTypeToName As String, ByVal DeleteMergedArtistType As Boolean)
		Try
			If ArtistTypeFromID > 0 And ArtistTypeToID > 0 Then
				'update artist type for any other artists with this artist type
				rsArtist.Filter = "FK_TypeID = " & ArtistTypeFromID
				While rsArtist.EOF = False
					rsArtist.Fields("FK_TypeID").Value = ArtistTypeToID
					rsArtist.Update()
					artistArtistTypeUpdate()
					rsArtist.MoveNext()
				End While

				'delete merged from artist type
				If DeleteMergedArtistType = True Then DeleteData(ArtistTypeFromID, ArtistTypeFromName, "Artist_Type")

				'reset filter
				rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Moves song composer links from one composer to another, then deletes the old composer if
	''' asked. MergeComposerRole filters the same rsSongComposer recordset on another column, so
	''' each clears the filter when done.
	''' </summary>
	Private Sub MergeComposer(ByVal ComposerFromID As Integer, ByVal ComposerFromName As String, ByVal ComposerToID As Integer, ByVal ComposerToName As String, ByVal DeleteMergedComposer As Boolean)
		Try
			'update song composer associations with 'merge from' composer
			If ComposerFromID > 0 And ComposerToID > 0 Then
				rsSongComposer.Filter = "FK_ComposerID = " & ComposerFromID
				While rsSongComposer.EOF = False
					rsSongComposer.Fields("FK_ComposerID").Value = ComposerToID
					rsSongComposer.Update()
					songComposerUpdate()
					trackComposerUpdate()
					rsSongComposer.MoveNext()
				End While

				'delete merged from 'merge from' record
				If DeleteMergedComposer = True Then DeleteData(ComposerFromID, ComposerFromName, "Composer")

				'reset filters
				rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Moves song composer links from one composer role to another, then deletes the old role if
	''' asked. Both IDs must be positive.
	''' </summary>
	Private Sub MergeComposerRole(ByVal ComposerRoleFromID As Integer, ByVal ComposerRoleFromName As String, ByVal ComposerRoleToID As Integer, ByVal ComposerRoleToName As String, ByVal DeleteMergedComposerRole As Boolean)
		Try
			'update song composer associations with 'merge from' role
			If ComposerRoleFromID > 0 And ComposerRoleToID > 0 Then
				rsSongComposer.Filter = "FK_ComposerRoleID = " & ComposerRoleFromID
				While rsSongComposer.EOF = False
					rsSongComposer.Fields("FK_ComposerRoleID").Value = ComposerRoleToID
					rsSongComposer.Update()
					songComposerRoleUpdate()
					trackComposerRoleUpdate()
					rsSongComposer.MoveNext()
				End While

				'delete merged from 'merge from' record
				If DeleteMergedComposerRole = True Then DeleteData(ComposerRoleFromID, ComposerRoleFromName, "Composer_Role")

				'reset filters
				rsSongComposer.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' A country is referenced by both artists and albums, so both sets are moved before the old
	''' country may be deleted; moving only one would leave rows pointing at a deleted ID.
	''' </summary>
	Private Sub MergeCountry(ByVal CountryFromID As Integer, ByVal CountryFromName As String, ByVal CountryToID As Integer, ByVal CountryToName As String, ByVal DeleteMergedCountry As Boolean)
		Try
			If CountryFromID > 0 And CountryToID > 0 Then
				'update country for any other artists with this country
				rsArtist.Filter = "FK_CountryID = " & CountryFromID
				While rsArtist.EOF = False
					rsArtist.Fields("FK_CountryID").Value = CountryToID
					rsArtist.Update()
					artistCountryUpdate()
					rsArtist.MoveNext()
				End While

				'update country for any other albums with this compilation country
				rsAlbum.Filter = "FK_CountryID = " & CountryFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_CountryID").Value = CountryToID
					rsAlbum.Update()
					albumCountryUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from country
				If DeleteMergedCountry = True Then DeleteData(CountryFromID, CountryFromName, "Country")

				'reset filter
				rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
				' Artists and albums were both filtered above, so both filters are cleared.
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Moves discography entries from one discography group to another, then deletes the old group
	''' if asked. Both IDs must be positive.
	''' </summary>
	Private Sub MergeDiscographyGroup(ByVal groupFromID As Integer, ByVal groupFromName As String, ByVal groupToID As Integer, ByVal groupToName As String, ByVal deleteMergedGroup As Boolean)
		Try
			If groupFromID > 0 And groupToID > 0 Then
				'update discography entries that have the 'merge from' discography group
				rsDiscography.Filter = "FK_DiscographyGroupID = " & groupFromID
				While rsDiscography.EOF = False
					rsDiscography.Fields("FK_DiscographyGroupID").Value = groupToID
					rsDiscography.Update()
					discographyMinorUpdate()
					rsDiscography.MoveNext()
				End While

				'delete discography groupFrom group
				If deleteMergedGroup Then DeleteData(groupFromID, groupFromName, "Discography_Group")

				'reset filter
				rsDiscography.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' A format is referenced by both discography and wishlist entries, so both are moved before
	''' the optional delete.
	''' </summary>
	Private Sub MergeFormat(ByVal FormatFromID As Integer, ByVal FormatFromName As String, ByVal FormatToID As Integer, ByVal FormatToName As String, ByVal DeleteMergedFormat As Boolean)
		Try
			If FormatFromID > 0 And FormatToID > 0 Then
				'update discography entries that have the 'merge from' format
				rsDiscography.Filter = "FK_FormatID = " & FormatFromID
				While rsDiscography.EOF = False
					rsDiscography.Fields("FK_FormatID").Value = FormatToID
					rsDiscography.Update()
					discographyMinorUpdate()
					rsDiscography.MoveNext()
				End While

				'update wishlist entries that have the 'merge from' format
				rsWishlist.Filter = "FK_FormatID = " & FormatFromID
				While rsWishlist.EOF = False
					rsWishlist.Fields("FK_FormatID").Value = FormatToID
					rsWishlist.Update()
					wishlistMinorUpdate()
					rsWishlist.MoveNext()
				End While

				'delete merged from 'merge from' format
				If DeleteMergedFormat = True Then DeleteData(FormatFromID, FormatFromName, "Format")

				'reset filter
				rsDiscography.Filter = ADODB.FilterGroupEnum.adFilterNone
				' Discography and wishlist were both filtered above, so both filters are cleared.
				rsWishlist.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Albums are the only records re-pointed here; the old genre is deleted only when
	''' DeleteMergedGenre is True.
	''' </summary>
	Private Sub MergeGenre(ByVal GenreFromID As Integer, ByVal GenreFromName As String, ByVal GenreToID As Integer, ByVal GenreToName As String, ByVal DeleteMergedGenre As Boolean)
		Try
			If GenreFromID > 0 And GenreToID > 0 Then
				'update genre for any other albums with this genre
				rsAlbum.Filter = "FK_GenreID = " & GenreFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_GenreID").Value = GenreToID
					rsAlbum.Update()
					albumGenreUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from genre
				If DeleteMergedGenre = True Then DeleteData(GenreFromID, GenreFromName, "Genre")

				'reset filter
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Albums are the only records re-pointed here; the old media entry is deleted only when
	''' DeleteMergedMedia is True.
	''' </summary>
	Private Sub MergeMedia(ByVal MediaFromID As Integer, ByVal MediaFromName As String, ByVal MediaToID As Integer, ByVal MediaToName As String, ByVal DeleteMergedMedia As Boolean)
		Try
			If MediaFromID > 0 And MediaToID > 0 Then
				'update media for any other albums with this media
				rsAlbum.Filter = "FK_MediaID = " & MediaFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_MediaID").Value = MediaToID
					rsAlbum.Update()
					albumMediaUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from media
				If DeleteMergedMedia = True Then DeleteData(MediaFromID, MediaFromName, "Media")

				'reset filter
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Albums are the only records re-pointed here; the old merchant is deleted only when
	''' DeleteMergedMerchant is True.
	''' </summary>
	Private Sub MergeMerchant(ByVal MerchantFromID As Integer, ByVal MerchantFromName As String, ByVal MerchantToID As Integer, ByVal MerchantToName As String, ByVal DeleteMergedMerchant As Boolean)
		Try
			If MerchantFromID > 0 And MerchantToID > 0 Then
				'update merchant for any other albums with this merchant
				rsAlbum.Filter = "FK_MerchantID = " & MerchantFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_MerchantID").Value = MerchantToID
					rsAlbum.Update()
					albumMerchantUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from merchant
				If DeleteMergedMerchant = True Then DeleteData(MerchantFromID, MerchantFromName, "Merchant")

				'reset filter
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Albums are the only records re-pointed here; the old packaging is deleted only when
	''' DeleteMergedPackaging is True.
	''' </summary>
	Private Sub MergePackaging(ByVal PackagingFromID As Integer, ByVal PackagingFromName As String, ByVal PackagingToID As Integer, ByVal PackagingToName As String, ByVal DeleteMergedPackaging As Boolean)
		Try
			If PackagingFromID > 0 And PackagingToID > 0 Then
				'update packaging for any other albums with this packaging
				rsAlbum.Filter = "FK_PackagingID = " & PackagingFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_PackagingID").Value = PackagingToID
					rsAlbum.Update()
					albumPackagingUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from packaging
				If DeleteMergedPackaging = True Then DeleteData(PackagingFromID, PackagingFromName, "Packaging")

				'reset filter
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Albums are the only records re-pointed here; the old record label is deleted only when
	''' DeleteMergedRecordLabel is True.
	''' </summary>
	Private Sub MergeRecordLabel(ByVal RecordLabelFromID As Integer, ByVal RecordLabelFromName As String, ByVal RecordLabelToID As Integer, ByVal RecordLabelToName As String, ByVal DeleteMergedRecordLabel As Boolean)
		Try
			If RecordLabelFromID > 0 And RecordLabelToID > 0 Then
				'update record label for any other albums with this record label
				rsAlbum.Filter = "FK_RecordLabelID = " & RecordLabelFromID
				While rsAlbum.EOF = False
					rsAlbum.Fields("FK_RecordLabelID").Value = RecordLabelToID
					rsAlbum.Update()
					albumRecordLabelUpdate()
					rsAlbum.MoveNext()
				End While

				'delete merged from record label
				If DeleteMergedRecordLabel = True Then DeleteData(RecordLabelFromID, RecordLabelFromName, "Record_Label")

				'reset filter
				rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If
		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

	''' <summary>
	''' Moves every track from one song to another, then deletes the old song if asked. Tracks are
	''' the only records re-pointed, and both IDs must be positive.
	''' </summary>
	Private Sub MergeSong(ByVal SongFromID As Integer, ByVal SongFromName As String, ByVal SongToID As Integer, ByVal SongToName As String, ByVal DeleteMergedSong As Boolean)
		Try
			'update song for any other tracks with this song
			If SongFromID > 0 And SongToID > 0 Then
				rsTrack.Filter = "FK_SongID = " & SongFromID
				While rsTrack.EOF = False
					rsTrack.Fields("FK_SongID").Value = SongToID
					rsTrack.Update()
					trackMajorUpdate()
					rsTrack.MoveNext()
				End While

				'delete merged from song
				If DeleteMergedSong = True Then DeleteData(SongFromID, SongFromName, "Song")

				'reset filter
				rsTrack.Filter = ADODB.FilterGroupEnum.adFilterNone
			End If

		Catch ex As Exception
			ErrorProcess(ex)
		End Try
	End Sub

End Module
