Module modDataUpdate

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumArtistRoleUpdate()

        ' Each sub raises the same flag on all three update objects, so whichever object is
        ' consulted later sees the edit. Nothing here sets a flag back to False, and calling a sub
        ' again changes nothing.
        updateDetails.AlbumArtistRoleUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumArtistRoleUpdate = True
        updateSongDetails.AlbumArtistRoleUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumArtistUpdate()

        updateDetails.AlbumArtistUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumArtistUpdate = True
        updateSongDetails.AlbumArtistUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumCountryUpdate()

        updateDetails.AlbumCountryUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumCountryUpdate = True
        updateSongDetails.AlbumCountryUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumGenreUpdate()

        updateDetails.AlbumGenreUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumGenreUpdate = True
        updateSongDetails.AlbumGenreUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumMajorUpdate()

        updateDetails.AlbumMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumMajorUpdate = True
        updateSongDetails.AlbumMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumMediaUpdate()

        updateDetails.AlbumMediaUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumMediaUpdate = True
        updateSongDetails.AlbumMediaUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumMerchantUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.AlbumMerchantUpdate = True
        updateAlbumDetails.AlbumMerchantUpdate = True
        updateSongDetails.AlbumMerchantUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumMinorUpdate()

        updateDetails.AlbumMinorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumMinorUpdate = True
        updateSongDetails.AlbumMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumPackagingUpdate()

        updateDetails.AlbumPackagingUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumPackagingUpdate = True
        updateSongDetails.AlbumPackagingUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumPurchaseDateUpdate()

        updateDetails.AlbumPurchaseDateUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumPurchaseDateUpdate = True
        updateSongDetails.AlbumPurchaseDateUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumRatingUpdate()

        updateDetails.AlbumRatingUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumRatingUpdate = True
        updateSongDetails.AlbumRatingUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumRecordLabelUpdate()

        updateDetails.AlbumRecordLabelUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumRecordLabelUpdate = True
        updateSongDetails.AlbumRecordLabelUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub albumReleaseYearUpdate()

        updateDetails.AlbumReleaseYearUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.AlbumReleaseYearUpdate = True
        updateSongDetails.AlbumReleaseYearUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistArtistTypeUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.ArtistArtistTypeUpdate = True
        updateAlbumDetails.ArtistArtistTypeUpdate = True
        updateSongDetails.ArtistArtistTypeUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistCountryUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.ArtistCountryUpdate = True
        updateAlbumDetails.ArtistCountryUpdate = True
        updateSongDetails.ArtistCountryUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistMajorUpdate()

        updateDetails.ArtistMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.ArtistMajorUpdate = True
        updateSongDetails.ArtistMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.ArtistMinorUpdate = True
        updateAlbumDetails.ArtistMinorUpdate = True
        updateSongDetails.ArtistMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistRoleMajorUpdate()

        updateDetails.ArtistRoleMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.ArtistRoleMajorUpdate = True
        updateSongDetails.ArtistRoleMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistTypeMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.ArtistTypeMajorUpdate = True
        updateAlbumDetails.ArtistTypeMajorUpdate = True
        updateSongDetails.ArtistTypeMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub artistTypeMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.ArtistTypeMinorUpdate = True
        updateAlbumDetails.ArtistTypeMinorUpdate = True
        updateSongDetails.ArtistTypeMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub composerMajorUpdate()

        updateDetails.ComposerMajorUpdate = True
        updateAlbumDetails.ComposerMajorUpdate = True
        ' hasSongDataChanged reads this copy.
        updateSongDetails.ComposerMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub composerRoleMajorUpdate()

        updateDetails.ComposerRoleMajorUpdate = True
        updateAlbumDetails.ComposerRoleMajorUpdate = True
        ' hasSongDataChanged reads this copy.
        updateSongDetails.ComposerRoleMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub countryMajorUpdate()

        updateDetails.CountryMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.CountryMajorUpdate = True
        updateSongDetails.CountryMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub discographyArtistRoleUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.DiscographyArtistRoleUpdate = True
        updateAlbumDetails.DiscographyArtistRoleUpdate = True
        updateSongDetails.DiscographyArtistRoleUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub discographyArtistUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.DiscographyArtistUpdate = True
        updateAlbumDetails.DiscographyArtistUpdate = True
        updateSongDetails.DiscographyArtistUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub discographyGroupMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.DiscographyGroupMajorUpdate = True
        updateAlbumDetails.DiscographyGroupMajorUpdate = True
        updateSongDetails.DiscographyGroupMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub discographyMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.DiscographyMajorUpdate = True
        updateAlbumDetails.DiscographyMajorUpdate = True
        updateSongDetails.DiscographyMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub discographyMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.DiscographyMinorUpdate = True
        updateAlbumDetails.DiscographyMinorUpdate = True
        updateSongDetails.DiscographyMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub formatMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.FormatMajorUpdate = True
        updateAlbumDetails.FormatMajorUpdate = True
        updateSongDetails.FormatMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub genreMajorUpdate()

        updateDetails.GenreMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.GenreMajorUpdate = True
        updateSongDetails.GenreMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub mediaMajorUpdate()

        updateDetails.MediaMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.MediaMajorUpdate = True
        updateSongDetails.MediaMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub mediaMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.MediaMinorUpdate = True
        updateAlbumDetails.MediaMinorUpdate = True
        updateSongDetails.MediaMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub mediaTypeMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.MediaTypeMajorUpdate = True
        updateAlbumDetails.MediaTypeMajorUpdate = True
        updateSongDetails.MediaTypeMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub mediaTypeMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.MediaTypeMinorUpdate = True
        updateAlbumDetails.MediaTypeMinorUpdate = True
        updateSongDetails.MediaTypeMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub merchantMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.MerchantMajorUpdate = True
        updateAlbumDetails.MerchantMajorUpdate = True
        updateSongDetails.MerchantMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub packagingMajorUpdate()

        updateDetails.PackagingMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.PackagingMajorUpdate = True
        updateSongDetails.PackagingMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub recordLabelMajorUpdate()

        updateDetails.RecordLabelMajorUpdate = True
        ' hasAlbumDataChanged reads this copy.
        updateAlbumDetails.RecordLabelMajorUpdate = True
        updateSongDetails.RecordLabelMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub songComposerRoleUpdate()

        updateDetails.SongComposerRoleUpdate = True
        updateAlbumDetails.SongComposerRoleUpdate = True
        ' hasSongDataChanged reads this copy.
        updateSongDetails.SongComposerRoleUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub songComposerUpdate()

        updateDetails.SongComposerUpdate = True
        updateAlbumDetails.SongComposerUpdate = True
        ' hasSongDataChanged reads this copy.
        updateSongDetails.SongComposerUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub songMajorUpdate()

        updateDetails.SongMajorUpdate = True
        updateAlbumDetails.SongMajorUpdate = True
        ' hasSongDataChanged reads this copy.
        updateSongDetails.SongMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub songMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.SongMinorUpdate = True
        updateAlbumDetails.SongMinorUpdate = True
        updateSongDetails.SongMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub trackComposerRoleUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.TrackComposerRoleUpdate = True
        updateAlbumDetails.TrackComposerRoleUpdate = True
        updateSongDetails.TrackComposerRoleUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub trackComposerUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.TrackComposerUpdate = True
        updateAlbumDetails.TrackComposerUpdate = True
        updateSongDetails.TrackComposerUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub trackMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.TrackMajorUpdate = True
        updateAlbumDetails.TrackMajorUpdate = True
        updateSongDetails.TrackMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub trackMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.TrackMinorUpdate = True
        updateAlbumDetails.TrackMinorUpdate = True
        updateSongDetails.TrackMinorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub wishlistArtistRoleUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.WishlistArtistRoleUpdate = True
        updateAlbumDetails.WishlistArtistRoleUpdate = True
        updateSongDetails.WishlistArtistRoleUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub wishlistArtistUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.WishlistArtistUpdate = True
        updateAlbumDetails.WishlistArtistUpdate = True
        updateSongDetails.WishlistArtistUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub wishlistMajorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.WishlistMajorUpdate = True
        updateAlbumDetails.WishlistMajorUpdate = True
        updateSongDetails.WishlistMajorUpdate = True

    End Sub

    'sets data update to true so that on form close out data can be updated in the data files
    Public Sub wishlistMinorUpdate()

        ' Neither hasAlbumDataChanged nor hasSongDataChanged reads this flag.
        updateDetails.WishlistMinorUpdate = True
        updateAlbumDetails.WishlistMinorUpdate = True
        updateSongDetails.WishlistMinorUpdate = True

    End Sub

    'function checks if the album data has been updated so that it knows whether the data files need updating when the from closes
    Public Function hasAlbumDataChanged() As Boolean

        ' Only the flags listed here make this return True. A sub whose flag is not in this list
        ' raises it without affecting the result, so a new album flag has to be added here before
        ' it can cause the data files to be updated.
        If updateAlbumDetails.AlbumArtistRoleUpdate Or updateAlbumDetails.AlbumArtistUpdate Or updateAlbumDetails.AlbumCountryUpdate Or
            updateAlbumDetails.AlbumGenreUpdate Or updateAlbumDetails.AlbumMajorUpdate Or updateAlbumDetails.AlbumMediaUpdate Or
            updateAlbumDetails.AlbumMinorUpdate Or updateAlbumDetails.AlbumPackagingUpdate Or updateAlbumDetails.AlbumPurchaseDateUpdate Or
            updateAlbumDetails.AlbumRatingUpdate Or updateAlbumDetails.AlbumRecordLabelUpdate Or updateAlbumDetails.AlbumReleaseYearUpdate Or
            updateAlbumDetails.ArtistMajorUpdate Or updateAlbumDetails.CountryMajorUpdate Or updateAlbumDetails.GenreMajorUpdate Or
            updateAlbumDetails.MediaMajorUpdate Or updateAlbumDetails.PackagingMajorUpdate Or updateAlbumDetails.RecordLabelMajorUpdate Or
            updateAlbumDetails.ArtistRoleMajorUpdate Then

            Return True

        Else

            Return False

        End If

    End Function

    'function checks if the song data has been updated so that it knows whether the data files need updating when the from closes
    Public Function hasSongDataChanged() As Boolean

        ' Only song and composer flags count here. The track flags raised above do not make this
        ' return True.
        If updateSongDetails.SongMajorUpdate Or updateSongDetails.SongComposerUpdate Or updateSongDetails.SongComposerRoleUpdate Or
            updateSongDetails.ComposerMajorUpdate Or updateSongDetails.ComposerRoleMajorUpdate Then

            Return True

        Else

            Return False

        End If

    End Function

End Module
