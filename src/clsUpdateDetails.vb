''' <summary>
''' A set of change flags, one per kind of catalogue data, all False for a new instance. The class
''' never clears a flag itself, so a flag stays True until a caller sets it back. Reusing one
''' instance across refreshes carries earlier changes forward unless each flag is reset.
''' </summary>
Public Class clsUpdateDetails

    ''' <summary>
    ''' Major and minor flags for the same data are separate fields. Setting ArtistMajorUpdate does
    ''' not set ArtistMinorUpdate or any other flag, so a caller that needs both must set both.
    ''' </summary>
    Private blnArtistMajorUpdate As Boolean = False
    ''' <summary>
    ''' The getter returns blnArtistMajorUpdate and the setter stores into it, with no check and no
    ''' other effect. Every property below follows the same pattern over its own bln field, whose
    ''' name is the property name with a bln prefix.
    ''' </summary>
    Public Property ArtistMajorUpdate() As Boolean
        Get
            ' A read never changes state, so two reads with no write between them always return
            ' the same value, whatever order callers read flags in.
            Return blnArtistMajorUpdate
        End Get
        Set(value As Boolean)
            ' Stores the value without comparing it to the old one. Writing True to a flag that is
            ' already True leaves it True and raises no event, so other code learns of a change
            ' only by reading the flag.
            blnArtistMajorUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Artist and album country changes have their own flags, apart from the major flags and from
    ''' CountryMajorUpdate, so each has to be raised on its own.
    ''' </summary>
    Private blnArtistCountryUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnArtistCountryUpdate. A caller that sets this True and then reads
    ''' ArtistMajorUpdate still gets whatever that flag held before.
    ''' </summary>
    Public Property ArtistCountryUpdate() As Boolean
        Get
            Return blnArtistCountryUpdate
        End Get
        Set(value As Boolean)
            ' Writing False here is the only way this flag returns to False once it has been set.
            blnArtistCountryUpdate = value
        End Set
    End Property


    ''' <summary>
    ''' The album flags from here down to AlbumArtistUpdate each cover one album field. None of them
    ''' implies AlbumMajorUpdate, and setting AlbumMajorUpdate sets none of them.
    ''' </summary>
    Private blnAlbumMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnAlbumMajorUpdate. A refresh that checks this flag alone will not see a
    ''' change recorded in any of the per-field album flags.
    ''' </summary>
    Public Property AlbumMajorUpdate() As Boolean
        Get
            Return blnAlbumMajorUpdate
        End Get
        Set(value As Boolean)
            ' No locking guards these plain instance fields. If two threads share one instance,
            ' this class does not order a write on one thread against a read on the other.
            blnAlbumMajorUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' The explicit False initializer gives the same value Visual Basic already gives a Boolean
    ''' field, so a new instance starts with this flag cleared either way.
    ''' </summary>
    Private blnAlbumMediaUpdate As Boolean = False
    ''' <summary>
    ''' Kept apart from MediaMajorUpdate and MediaTypeMajorUpdate. Setting AlbumMediaUpdate True
    ''' leaves both of those reading False.
    ''' </summary>
    Public Property AlbumMediaUpdate() As Boolean
        Get
            Return blnAlbumMediaUpdate
        End Get
        Set(value As Boolean)
            blnAlbumMediaUpdate = value
        End Set
    End Property

    Private blnAlbumPurchaseDateUpdate As Boolean = False
    ''' <summary>
    ''' Purchase date and release year are separate fields. An edit that changes both album values
    ''' needs two writes, one to each property.
    ''' </summary>
    Public Property AlbumPurchaseDateUpdate() As Boolean
        Get
            Return blnAlbumPurchaseDateUpdate
        End Get
        Set(value As Boolean)
            ' Any Boolean is accepted, so both True and False are valid inputs and nothing is
            ' rejected.
            blnAlbumPurchaseDateUpdate = value
        End Set
    End Property

    Private blnAlbumReleaseYearUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnAlbumReleaseYearUpdate. A caller reading AlbumPurchaseDateUpdate afterwards
    ''' sees no effect from this write.
    ''' </summary>
    Public Property AlbumReleaseYearUpdate() As Boolean
        Get
            Return blnAlbumReleaseYearUpdate
        End Get
        Set(value As Boolean)
            blnAlbumReleaseYearUpdate = value
        End Set
    End Property

    Private blnAlbumCountryUpdate As Boolean = False
    Public Property AlbumCountryUpdate() As Boolean
        Get
            Return blnAlbumCountryUpdate
        End Get
        Set(value As Boolean)
            blnAlbumCountryUpdate = value
        End Set
    End Property

    Private blnAlbumMerchantUpdate As Boolean = False
    ''' <summary>
    ''' Trace: set AlbumMerchantUpdate = True on a new instance, then read MerchantMajorUpdate. The
    ''' result is False, because each setter writes only its own field.
    ''' </summary>
    Public Property AlbumMerchantUpdate() As Boolean
        Get
            Return blnAlbumMerchantUpdate
        End Get
        Set(value As Boolean)
            blnAlbumMerchantUpdate = value
        End Set
    End Property

    Private blnAlbumRecordLabelUpdate As Boolean = False
    ''' <summary>
    ''' Same pattern as AlbumMerchantUpdate. Setting this flag True leaves RecordLabelMajorUpdate
    ''' unchanged, and the reverse also holds.
    ''' </summary>
    Public Property AlbumRecordLabelUpdate() As Boolean
        Get
            Return blnAlbumRecordLabelUpdate
        End Get
        Set(value As Boolean)
            blnAlbumRecordLabelUpdate = value
        End Set
    End Property

    Private blnAlbumPackagingUpdate As Boolean = False
    ''' <summary>
    ''' Independent of PackagingMajorUpdate. Reading one flag tells a caller nothing about the
    ''' other.
    ''' </summary>
    Public Property AlbumPackagingUpdate() As Boolean
        Get
            Return blnAlbumPackagingUpdate
        End Get
        Set(value As Boolean)
            blnAlbumPackagingUpdate = value
        End Set
    End Property

    Private blnAlbumGenreUpdate As Boolean = False
    ''' <summary>
    ''' Independent of GenreMajorUpdate. After AlbumGenreUpdate = True on a fresh instance,
    ''' GenreMajorUpdate still returns False.
    ''' </summary>
    Public Property AlbumGenreUpdate() As Boolean
        Get
            Return blnAlbumGenreUpdate
        End Get
        Set(value As Boolean)
            blnAlbumGenreUpdate = value
        End Set
    End Property

    Private blnAlbumRatingUpdate As Boolean = False
    ''' <summary>
    ''' Unlike genre or packaging, rating has only this album-level flag and no major flag of its
    ''' own in this class.
    ''' </summary>
    Public Property AlbumRatingUpdate() As Boolean
        Get
            Return blnAlbumRatingUpdate
        End Get
        Set(value As Boolean)
            blnAlbumRatingUpdate = value
        End Set
    End Property

    Private blnAlbumArtistUpdate As Boolean = False
    ''' <summary>
    ''' A separate field from AlbumArtistRoleUpdate and ArtistMajorUpdate, so setting this True
    ''' leaves both of those as they were.
    ''' </summary>
    Public Property AlbumArtistUpdate() As Boolean
        Get
            Return blnAlbumArtistUpdate
        End Get
        Set(value As Boolean)
            blnAlbumArtistUpdate = value
        End Set
    End Property

    Private blnDiscMajorUpdate As Boolean = False
    ''' <summary>
    ''' Disc changes are split across this property and DiscMinorUpdate, which share no field.
    ''' Reading one after writing the other returns its earlier value.
    ''' </summary>
    Public Property DiscMajorUpdate() As Boolean
        Get
            Return blnDiscMajorUpdate
        End Get
        Set(value As Boolean)
            blnDiscMajorUpdate = value
        End Set
    End Property

    Private blnComposerMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnComposerMajorUpdate. The composer link flags for songs and tracks are not
    ''' derived from it.
    ''' </summary>
    Public Property ComposerMajorUpdate() As Boolean
        Get
            Return blnComposerMajorUpdate
        End Get
        Set(value As Boolean)
            blnComposerMajorUpdate = value
        End Set
    End Property

    Private blnMediaMajorUpdate As Boolean = False
    ''' <summary>
    ''' Separate from MediaTypeMajorUpdate and AlbumMediaUpdate. A caller that must mark all three
    ''' writes each property in turn.
    ''' </summary>
    Public Property MediaMajorUpdate() As Boolean
        Get
            Return blnMediaMajorUpdate
        End Get
        Set(value As Boolean)
            blnMediaMajorUpdate = value
        End Set
    End Property

    Private blnMediaTypeMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnMediaTypeMajorUpdate. MediaMajorUpdate keeps its own value.
    ''' </summary>
    Public Property MediaTypeMajorUpdate() As Boolean
        Get
            Return blnMediaTypeMajorUpdate
        End Get
        Set(value As Boolean)
            blnMediaTypeMajorUpdate = value
        End Set
    End Property

    Private blnSongMajorUpdate As Boolean = False
    ''' <summary>
    ''' Song changes are split between this flag and SongMinorUpdate, and neither setter writes the
    ''' other's field.
    ''' </summary>
    Public Property SongMajorUpdate() As Boolean
        Get
            Return blnSongMajorUpdate
        End Get
        Set(value As Boolean)
            blnSongMajorUpdate = value
        End Set
    End Property

    Private blnTrackMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnTrackMajorUpdate. The track composer flags stay as they were.
    ''' </summary>
    Public Property TrackMajorUpdate() As Boolean
        Get
            Return blnTrackMajorUpdate
        End Get
        Set(value As Boolean)
            blnTrackMajorUpdate = value
        End Set
    End Property

    Private blnArtistRoleMajorUpdate As Boolean = False
    ''' <summary>
    ''' Independent of ComposerRoleMajorUpdate and of the role link flags for albums, discographies
    ''' and wishlists.
    ''' </summary>
    Public Property ArtistRoleMajorUpdate() As Boolean
        Get
            Return blnArtistRoleMajorUpdate
        End Get
        Set(value As Boolean)
            blnArtistRoleMajorUpdate = value
        End Set
    End Property

    Private blnCountryMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnCountryMajorUpdate.
    ''' </summary>
    Public Property CountryMajorUpdate() As Boolean
        Get
            Return blnCountryMajorUpdate
        End Get
        Set(value As Boolean)
            blnCountryMajorUpdate = value
        End Set
    End Property

    Private blnComposerRoleMajorUpdate As Boolean = False
    ''' <summary>
    ''' Independent of ArtistRoleMajorUpdate and of the song and track composer role flags.
    ''' </summary>
    Public Property ComposerRoleMajorUpdate() As Boolean
        Get
            Return blnComposerRoleMajorUpdate
        End Get
        Set(value As Boolean)
            blnComposerRoleMajorUpdate = value
        End Set
    End Property

    Private blnDiscographyGroupMajorUpdate As Boolean = False
    ''' <summary>
    ''' DiscographyGroupMajorUpdate and DiscographyMajorUpdate are two distinct fields. Setting
    ''' either one True leaves the other False on a new instance.
    ''' </summary>
    Public Property DiscographyGroupMajorUpdate() As Boolean
        Get
            Return blnDiscographyGroupMajorUpdate
        End Get
        Set(value As Boolean)
            blnDiscographyGroupMajorUpdate = value
        End Set
    End Property

    Private blnFormatMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnFormatMajorUpdate.
    ''' </summary>
    Public Property FormatMajorUpdate() As Boolean
        Get
            Return blnFormatMajorUpdate
        End Get
        Set(value As Boolean)
            blnFormatMajorUpdate = value
        End Set
    End Property

    Private blnGenreMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnGenreMajorUpdate. AlbumGenreUpdate is not updated from it.
    ''' </summary>
    Public Property GenreMajorUpdate() As Boolean
        Get
            Return blnGenreMajorUpdate
        End Get
        Set(value As Boolean)
            blnGenreMajorUpdate = value
        End Set
    End Property

    Private blnMerchantMajorUpdate As Boolean = False
    Public Property MerchantMajorUpdate() As Boolean
        Get
            Return blnMerchantMajorUpdate
        End Get
        Set(value As Boolean)
            blnMerchantMajorUpdate = value
        End Set
    End Property

    Private blnPackagingMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnPackagingMajorUpdate.
    ''' </summary>
    Public Property PackagingMajorUpdate() As Boolean
        Get
            Return blnPackagingMajorUpdate
        End Get
        Set(value As Boolean)
            blnPackagingMajorUpdate = value
        End Set
    End Property

    Private blnRecordLabelMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnRecordLabelMajorUpdate.
    ''' </summary>
    Public Property RecordLabelMajorUpdate() As Boolean
        Get
            Return blnRecordLabelMajorUpdate
        End Get
        Set(value As Boolean)
            blnRecordLabelMajorUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Link flags such as SongComposerUpdate, DiscographyArtistUpdate and WishlistArtistRoleUpdate
    ''' are independent of the major flags of both kinds of data they join. Raising a link flag
    ''' raises neither of those.
    ''' </summary>
    Private blnSongComposerUpdate As Boolean = False
    Public Property SongComposerUpdate() As Boolean
        Get
            Return blnSongComposerUpdate
        End Get
        Set(value As Boolean)
            blnSongComposerUpdate = value
        End Set
    End Property

    Private blnArtistTypeMajorUpdate As Boolean = False
    ''' <summary>
    ''' ArtistTypeMajorUpdate, ArtistTypeMinorUpdate and ArtistArtistTypeUpdate are three separate
    ''' fields. Each needs its own write.
    ''' </summary>
    Public Property ArtistTypeMajorUpdate() As Boolean
        Get
            Return blnArtistTypeMajorUpdate
        End Get
        Set(value As Boolean)
            blnArtistTypeMajorUpdate = value
        End Set
    End Property

    Private blnDiscographyMajorUpdate As Boolean = False
    ''' <summary>
    ''' Independent of DiscographyGroupMajorUpdate and DiscographyMinorUpdate.
    ''' </summary>
    Public Property DiscographyMajorUpdate() As Boolean
        Get
            Return blnDiscographyMajorUpdate
        End Get
        Set(value As Boolean)
            blnDiscographyMajorUpdate = value
        End Set
    End Property

    Private blnDiscographyArtistUpdate As Boolean = False
    Public Property DiscographyArtistUpdate() As Boolean
        Get
            Return blnDiscographyArtistUpdate
        End Get
        Set(value As Boolean)
            blnDiscographyArtistUpdate = value
        End Set
    End Property

    Private blnDiscographyArtistRoleUpdate As Boolean = False
    ''' <summary>
    ''' DiscographyArtistUpdate and DiscographyArtistRoleUpdate are separate fields. A change
    ''' touching both the artist and the role link needs two writes.
    ''' </summary>
    Public Property DiscographyArtistRoleUpdate() As Boolean
        Get
            Return blnDiscographyArtistRoleUpdate
        End Get
        Set(value As Boolean)
            blnDiscographyArtistRoleUpdate = value
        End Set
    End Property

    Private blnWishlistArtistUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnWishlistArtistUpdate. WishlistMajorUpdate stays as it was.
    ''' </summary>
    Public Property WishlistArtistUpdate() As Boolean
        Get
            Return blnWishlistArtistUpdate
        End Get
        Set(value As Boolean)
            blnWishlistArtistUpdate = value
        End Set
    End Property

    Private blnWishlistArtistRoleUpdate As Boolean = False
    Public Property WishlistArtistRoleUpdate() As Boolean
        Get
            Return blnWishlistArtistRoleUpdate
        End Get
        Set(value As Boolean)
            blnWishlistArtistRoleUpdate = value
        End Set
    End Property

    Private blnWishlistMajorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnWishlistMajorUpdate. Neither wishlist link flag is set from it.
    ''' </summary>
    Public Property WishlistMajorUpdate() As Boolean
        Get
            Return blnWishlistMajorUpdate
        End Get
        Set(value As Boolean)
            blnWishlistMajorUpdate = value
        End Set
    End Property

    Private blnArtistArtistTypeUpdate As Boolean = False
    ''' <summary>
    ''' Set independently of both ArtistMajorUpdate and ArtistTypeMajorUpdate. Reading either one
    ''' after setting this still returns its own earlier value.
    ''' </summary>
    Public Property ArtistArtistTypeUpdate() As Boolean
        Get
            Return blnArtistArtistTypeUpdate
        End Get
        Set(value As Boolean)
            blnArtistArtistTypeUpdate = value
        End Set
    End Property

    Private blnAlbumArtistRoleUpdate As Boolean = False
    ''' <summary>
    ''' Separate from AlbumArtistUpdate and ArtistRoleMajorUpdate. After AlbumArtistRoleUpdate =
    ''' True on a new instance, both of those still return False.
    ''' </summary>
    Public Property AlbumArtistRoleUpdate() As Boolean
        Get
            Return blnAlbumArtistRoleUpdate
        End Get
        Set(value As Boolean)
            blnAlbumArtistRoleUpdate = value
        End Set
    End Property

    Private blnSongComposerRoleUpdate As Boolean = False
    ''' <summary>
    ''' SongComposerUpdate and SongComposerRoleUpdate are two fields. Setting one True leaves the
    ''' other at its earlier value.
    ''' </summary>
    Public Property SongComposerRoleUpdate() As Boolean
        Get
            Return blnSongComposerRoleUpdate
        End Get
        Set(value As Boolean)
            blnSongComposerRoleUpdate = value
        End Set
    End Property

    Private blnTrackComposerUpdate As Boolean = False
    ''' <summary>
    ''' Separate from SongComposerUpdate. A composer change recorded for songs does not mark the
    ''' track composer flag.
    ''' </summary>
    Public Property TrackComposerUpdate() As Boolean
        Get
            Return blnTrackComposerUpdate
        End Get
        Set(value As Boolean)
            blnTrackComposerUpdate = value
        End Set
    End Property


    Private blnTrackComposerRoleUpdate As Boolean = False
    ''' <summary>
    ''' Independent of TrackComposerUpdate and ComposerRoleMajorUpdate.
    ''' </summary>
    Public Property TrackComposerRoleUpdate() As Boolean
        Get
            Return blnTrackComposerRoleUpdate
        End Get
        Set(value As Boolean)
            blnTrackComposerRoleUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Minor flags exist only for artist, album, disc, media, media type, song, track, artist type,
    ''' discography and wishlist. Other kinds of data here have only a major flag.
    ''' </summary>
    Private blnArtistMinorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnArtistMinorUpdate.
    ''' </summary>
    Public Property ArtistMinorUpdate() As Boolean
        Get
            Return blnArtistMinorUpdate
        End Get
        Set(value As Boolean)
            blnArtistMinorUpdate = value
        End Set
    End Property

    Private blnAlbumMinorUpdate As Boolean = False
    Public Property AlbumMinorUpdate() As Boolean
        Get
            Return blnAlbumMinorUpdate
        End Get
        Set(value As Boolean)
            blnAlbumMinorUpdate = value
        End Set
    End Property

    Private blnDiscMinorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnDiscMinorUpdate. DiscMajorUpdate keeps its own value.
    ''' </summary>
    Public Property DiscMinorUpdate() As Boolean
        Get
            Return blnDiscMinorUpdate
        End Get
        Set(value As Boolean)
            blnDiscMinorUpdate = value
        End Set
    End Property

    Private blnMediaMinorUpdate As Boolean = False
    Public Property MediaMinorUpdate() As Boolean
        Get
            Return blnMediaMinorUpdate
        End Get
        Set(value As Boolean)
            blnMediaMinorUpdate = value
        End Set
    End Property

    Private blnMediaTypeMinorUpdate As Boolean = False
    Public Property MediaTypeMinorUpdate() As Boolean
        Get
            Return blnMediaTypeMinorUpdate
        End Get
        Set(value As Boolean)
            blnMediaTypeMinorUpdate = value
        End Set
    End Property

    Private blnSongMinorUpdate As Boolean = False
    Public Property SongMinorUpdate() As Boolean
        Get
            Return blnSongMinorUpdate
        End Get
        Set(value As Boolean)
            blnSongMinorUpdate = value
        End Set
    End Property

    Private blnTrackMinorUpdate As Boolean = False
    ''' <summary>
    ''' Touches only blnTrackMinorUpdate. TrackMajorUpdate keeps its own value.
    ''' </summary>
    Public Property TrackMinorUpdate() As Boolean
        Get
            Return blnTrackMinorUpdate
        End Get
        Set(value As Boolean)
            blnTrackMinorUpdate = value
        End Set
    End Property

    Private blnArtistTypeMinorUpdate As Boolean = False
    Public Property ArtistTypeMinorUpdate() As Boolean
        Get
            Return blnArtistTypeMinorUpdate
        End Get
        Set(value As Boolean)
            blnArtistTypeMinorUpdate = value
        End Set
    End Property

    Private blnDiscographyMinorUpdate As Boolean = False
    Public Property DiscographyMinorUpdate() As Boolean
        Get
            Return blnDiscographyMinorUpdate
        End Get
        Set(value As Boolean)
            blnDiscographyMinorUpdate = value
        End Set
    End Property


    Private blnWishlistMinorUpdate As Boolean = False
    ''' <summary>
    ''' The last of the minor flags. Like the others, it stays True until a caller writes False.
    ''' </summary>
    Public Property WishlistMinorUpdate() As Boolean
        Get
            Return blnWishlistMinorUpdate
        End Get
        Set(value As Boolean)
            blnWishlistMinorUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' The two filter flags are separate from all the data flags above. Setting them marks no
    ''' catalogue data as changed.
    ''' </summary>
    Private blnFilterMediaChange As Boolean = False
    ''' <summary>
    ''' Touches only blnFilterMediaChange. Reading MediaMajorUpdate after setting this returns
    ''' whatever that flag held before.
    ''' </summary>
    Public Property FilterMediaChange() As Boolean
        Get
            Return blnFilterMediaChange
        End Get
        Set(value As Boolean)
            blnFilterMediaChange = value
        End Set
    End Property

    Private blnFilterMusicChange As Boolean = False
    ''' <summary>
    ''' Touches only blnFilterMusicChange. FilterMediaChange is a separate field, so a change to
    ''' both filters needs two writes.
    ''' </summary>
    Public Property FilterMusicChange() As Boolean
        Get
            Return blnFilterMusicChange
        End Get
        Set(value As Boolean)
            ' Like every setter in the class, this stores the value without validation or
            ' notification, so callers must read the flag to act on it.
            blnFilterMusicChange = value
        End Set
    End Property

End Class
