''' <summary>
''' Holds the tag details of one MP3 file. Fields start as empty strings or 0 rather than Nothing,
''' and nothing here reads or writes the file itself.
''' </summary>
Public Class clsMP3Tag
    ''' <summary>
    ''' TrackID starts at 0 and its setter accepts any Integer, negatives included, so this class
    ''' alone cannot tell an ID of 0 from one that was never set.
    ''' </summary>
    Private intTrackID As Integer = 0
    ''' <summary>
    ''' Every String field starts as "" so a fresh instance returns empty text, not Nothing. The
    ''' setters store whatever they are given, so assigning Nothing makes that getter return Nothing
    ''' from then on.
    ''' </summary>
    Private strName As String = ""
    ''' <summary>
    ''' SongName is kept apart from Name. No member here copies or compares one to the other, so
    ''' setting one leaves the other unchanged.
    ''' </summary>
    Private strSongName As String = ""
    Private strArtist As String = ""
    Private strComposer As String = ""
    Private strAlbum As String = ""
    ''' <summary>
    ''' Genre holds text, not the ID3v1 number. GetMP3Genre returns a name but never writes it here,
    ''' so a caller that wants the name stored must pass the result to the Genre setter itself.
    ''' </summary>
    Private strGenre As String = ""
    ''' <summary>
    ''' Length and TotalTime are free text. No time format is parsed or enforced in this class.
    ''' </summary>
    Private strLength As String = ""
    Private strTotalTime As String = ""
    ''' <summary>
    ''' TrackNo is free text, so "7" and "07" are both stored as given and compare as different
    ''' strings.
    ''' </summary>
    Private strTrackNo As String = ""
    ''' <summary>
    ''' SortTrackNo is an Integer kept beside the text TrackNo. As text, "10" orders before "2"; as
    ''' an Integer, 10 orders after 2. Nothing here fills one from the other, so the caller has to
    ''' keep them in step.
    ''' </summary>
    Private intSortTrackNo As Integer = 0
    ''' <summary>
    ''' NoTracks is text too, with no check against TrackNo, so nothing here stops TrackNo from
    ''' exceeding it or either one from holding non-digits.
    ''' </summary>
    Private strNoTracks As String = ""
    ''' <summary>
    ''' MediaDirectory and MediaFileName are stored apart and never joined in this class, so putting
    ''' a path separator between them when a full path is built is left to the caller.
    ''' </summary>
    Private strMediaDirectory As String = ""
    Private strMediaFileName As String = ""
    ''' <summary>
    ''' Year defaults to "" rather than a number, so an unset year reads as an empty string, not 0.
    ''' </summary>
    Private strYear As String = ""
    ''' <summary>
    ''' SortMediaDirectory is a separate string from MediaDirectory and is not derived from it here.
    ''' </summary>
    Private strSortMediaDirectory As String = ""

    ''' <summary>
    ''' Each property below passes straight through to its backing field, with no validation,
    ''' trimming or change notification, so a getter returns exactly what its setter last stored.
    ''' </summary>
    Public Property TrackID() As Integer
        Get
            Return intTrackID
        End Get
        Set(ByVal Value As Integer)
            intTrackID = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            strName = Value
        End Set
    End Property
    Public Property SongName() As String
        Get
            Return strSongName
        End Get
        Set(ByVal Value As String)
            strSongName = Value
        End Set
    End Property
    ''' <summary>
    ''' Artist and Composer are separate fields and neither is filled from the other, so a tag given
    ''' only an artist still reads Composer as "".
    ''' </summary>
    Public Property Artist() As String
        Get
            Return strArtist
        End Get
        Set(ByVal Value As String)
            strArtist = Value
        End Set
    End Property
    Public Property Composer() As String
        Get
            Return strComposer
        End Get
        Set(ByVal Value As String)
            strComposer = Value
        End Set
    End Property
    ''' <summary>
    ''' Album is not compared or normalised here, so "Live" and "live " are kept as two distinct
    ''' values.
    ''' </summary>
    Public Property Album() As String
        Get
            Return strAlbum
        End Get
        Set(ByVal Value As String)
            strAlbum = Value
        End Set
    End Property
    Public Property Genre() As String
        Get
            Return strGenre
        End Get
        Set(ByVal Value As String)
            strGenre = Value
        End Set
    End Property
    ''' <summary>
    ''' Length and TotalTime sit side by side with no link, so setting one does not update the
    ''' other.
    ''' </summary>
    Public Property Length() As String
        Get
            Return strLength
        End Get
        Set(ByVal Value As String)
            strLength = Value
        End Set
    End Property
    Public Property TotalTime() As String
        Get
            Return strTotalTime
        End Get
        Set(ByVal Value As String)
            strTotalTime = Value
        End Set
    End Property
    Public Property TrackNo() As String
        Get
            Return strTrackNo
        End Get
        Set(ByVal Value As String)
            strTrackNo = Value
        End Set
    End Property

    ''' <summary>
    ''' SortTrackNo defaults to 0, so in Integer ordering a tag whose sort number was never set
    ''' comes before track 1, since 0 &lt; 1.
    ''' </summary>
    Public Property SortTrackNo() As Integer
        Get
            Return intSortTrackNo
        End Get
        Set(ByVal Value As Integer)
            intSortTrackNo = Value
        End Set
    End Property

    Public Property NoTracks() As String
        Get
            Return strNoTracks
        End Get
        Set(ByVal Value As String)
            strNoTracks = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting MediaDirectory leaves SortMediaDirectory as it was, so after a change the two can
    ''' disagree until the caller sets both.
    ''' </summary>
    Public Property MediaDirectory() As String
        Get
            Return strMediaDirectory
        End Get
        Set(ByVal Value As String)
            strMediaDirectory = Value
        End Set
    End Property

    ''' <summary>
    ''' When SortMediaDirectory was never set it reads "", and as text an empty string orders before
    ''' any non-empty directory string.
    ''' </summary>
    Public Property SortMediaDirectory() As String
        Get
            Return strSortMediaDirectory
        End Get
        Set(ByVal Value As String)
            strSortMediaDirectory = Value
        End Set
    End Property
    ''' <summary>
    ''' MediaFileName is returned unchanged. No extension or path check is made, so a name that
    ''' includes a directory part is stored as given.
    ''' </summary>
    Public Property MediaFileName() As String
        Get
            Return strMediaFileName
        End Get
        Set(ByVal Value As String)
            strMediaFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Year has no format check, so "99" and "1999" are both accepted and returned as they were
    ''' set.
    ''' </summary>
    Public Property Year() As String
        Get
            Return strYear
        End Get
        Set(ByVal Value As String)
            strYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the name for an ID3v1 genre number. It reads no field of the instance, so the result
    ''' depends only on GenreNo. Cases cover most of 0 to 147, and a number with no Case, such as
    ''' 123 or 200, gives an empty string.
    ''' </summary>
    Public Function GetMP3Genre(ByVal GenreNo As Integer) As String
        ' Inside this Try the string assignments are plain literals, so in the code shown only the
        ' Math.Abs call can raise the exception that the Catch handles.
        Try
            ' strReturnGenre starts as "" and the Select has no Case Else, so a number with no
            ' matching Case leaves it unchanged. It is declared inside the Try, so the Catch
            ' cannot use it and returns its own literal instead.
            Dim strReturnGenre As String = ""
            ' Math.Abs makes the sign irrelevant, so -17 and 17 both give "Rock". Integer.MinValue
            ' has no positive counterpart, so Abs throws OverflowException there, and the Catch
            ' turns that into an empty string.
            Select Case Math.Abs(GenreNo)
                ' Cases are ordered by name, not by number. Select Case runs the first matching
                ' Case, so a number entered twice would never reach its second name; each number
                ' must appear only once.
                Case 34
                    strReturnGenre = "Acid"
                Case 74
                    strReturnGenre = "Acid Jazz"
                Case 73
                    strReturnGenre = "Acid Punk"
                Case 99
                    strReturnGenre = "Acoustic"
                ' Names are returned verbatim, spaces and punctuation included, so text compared
                ' against a result must match forms such as "Alt.Rock" or "Euro - House" character
                ' for character.
                Case 40
                    strReturnGenre = "Alt.Rock"
                Case 20
                    strReturnGenre = "Alternative"
                Case 26
                    strReturnGenre = "Ambient"
                Case 145
                    strReturnGenre = "Anime"
                Case 90
                    strReturnGenre = "Avant Garde"
                Case 116
                    strReturnGenre = "Ballad"
                Case 41
                    strReturnGenre = "Bass"
                Case 135
                    strReturnGenre = "Beat"
                Case 85
                    strReturnGenre = "Bebob"
                Case 96
                    strReturnGenre = "Big Band"
                Case 138
                    strReturnGenre = "Black Metal"
                Case 89
                    strReturnGenre = "Blue Grass"
                ' 0 is a real genre here: GetMP3Genre(0) returns "Blues". A caller that uses 0 to
                ' mean no genre therefore gets that name, not an empty string.
                Case 0
                    strReturnGenre = "Blues"
                Case 107
                    strReturnGenre = "Booty Bass"
                Case 132
                    strReturnGenre = "Brit Pop"
                Case 65
                    strReturnGenre = "Cabaret"
                Case 88
                    strReturnGenre = "Celtic"
                Case 104
                    strReturnGenre = "Chamber Music"
                Case 102
                    strReturnGenre = "Chanson"
                Case 97
                    strReturnGenre = "Chorus"
                Case 136
                    strReturnGenre = "Christian Gangsta Rap"
                Case 61
                    strReturnGenre = "Christian Rap"
                Case 141
                    strReturnGenre = "Christian Rock"
                Case 1
                    strReturnGenre = "Classic Rock"
                Case 32
                    strReturnGenre = "Classical"
                Case 112
                    strReturnGenre = "Club"
                Case 128
                    strReturnGenre = "Club - House"
                Case 57
                    strReturnGenre = "Comedy"
                Case 140
                    strReturnGenre = "Contemporary Christian"
                Case 2
                    strReturnGenre = "Country"
                Case 139
                    strReturnGenre = "Crossover"
                Case 58
                    strReturnGenre = "Cult"
                Case 3
                    strReturnGenre = "Dance"
                Case 125
                    strReturnGenre = "Dance Hall"
                Case 50
                    strReturnGenre = "Darkwave"
                Case 22
                    strReturnGenre = "Death Metal"
                Case 4
                    strReturnGenre = "Disco"
                Case 55
                    strReturnGenre = "Dream"
                Case 127
                    strReturnGenre = "Drum & Bass"
                Case 122
                    strReturnGenre = "Drum Solo"
                Case 120
                    strReturnGenre = "Duet"
                Case 98
                    strReturnGenre = "Easy Listening"
                Case 52
                    strReturnGenre = "Electronic"
                Case 48
                    strReturnGenre = "Ethnic"
                Case 54
                    strReturnGenre = "Eurodance"
                Case 124
                    strReturnGenre = "Euro - House"
                Case 25
                    strReturnGenre = "Euro - Techno"
                Case 84
                    strReturnGenre = "Fast Fusion"
                Case 80
                    strReturnGenre = "Folk"
                Case 81
                    strReturnGenre = "Folk / Rock"
                Case 115
                    strReturnGenre = "Folklore"
                Case 119
                    strReturnGenre = "Freestyle"
                Case 5
                    strReturnGenre = "Funk"
                Case 30
                    strReturnGenre = "Fusion"
                Case 36
                    strReturnGenre = "Game"
                Case 59
                    strReturnGenre = "Gangsta Rap"
                Case 126
                    strReturnGenre = "Goa"
                Case 38
                    strReturnGenre = "Gospel"
                Case 49
                    strReturnGenre = "Gothic"
                Case 91
                    strReturnGenre = "Gothic Rock"
                Case 6
                    strReturnGenre = "Grunge"
                Case 79
                    strReturnGenre = "Hard Rock"
                Case 129
                    strReturnGenre = "Hardcore"
                Case 137
                    strReturnGenre = "Heavy Metal"
                Case 7
                    strReturnGenre = "Hip Hop"
                Case 35
                    strReturnGenre = "House"
                Case 100
                    strReturnGenre = "Humour"
                Case 131
                    strReturnGenre = "Indie"
                Case 19
                    strReturnGenre = "Industrial"
                Case 33
                    strReturnGenre = "Instrumental"
                Case 46
                    strReturnGenre = "Instrumental Pop"
                Case 47
                    strReturnGenre = "Instrumental Rock"
                Case 8
                    strReturnGenre = "Jazz"
                Case 29
                    strReturnGenre = "Jazz - Funk"
                Case 146
                    strReturnGenre = "JPop"
                Case 63
                    strReturnGenre = "Jungle"
                Case 86
                    strReturnGenre = "Latin"
                Case 71
                    strReturnGenre = "Lo - fi"
                Case 45
                    strReturnGenre = "Meditative"
                Case 142
                    strReturnGenre = "Merengue"
                Case 9
                    strReturnGenre = "Metal"
                Case 77
                    strReturnGenre = "Musical"
                Case 82
                    strReturnGenre = "National Folk"
                Case 64
                    strReturnGenre = "Native American"
                Case 133
                    strReturnGenre = "Negerpunk"
                Case 10
                    strReturnGenre = "New Age"
                Case 66
                    strReturnGenre = "New Wave"
                Case 39
                    strReturnGenre = "Noise"
                Case 11
                    strReturnGenre = "Oldies"
                Case 103
                    strReturnGenre = "Opera"
                Case 12
                    strReturnGenre = "Other"
                Case 75
                    strReturnGenre = "Polka"
                Case 134
                    strReturnGenre = "Polsk Punk"
                Case 13
                    strReturnGenre = "Pop"
                Case 62
                    strReturnGenre = "Pop / Funk"
                Case 53
                    strReturnGenre = "Pop / Folk"
                Case 109
                    strReturnGenre = "Pr0n Groove"
                Case 117
                    strReturnGenre = "Power Ballad"
                Case 23
                    strReturnGenre = "Pranks"
                Case 108
                    strReturnGenre = "Primus"
                Case 92
                    strReturnGenre = "Progressive Rock"
                Case 67
                    strReturnGenre = "Psychedelic"
                Case 93
                    strReturnGenre = "Psychedelic Rock"
                Case 43
                    strReturnGenre = "Punk"
                Case 121
                    strReturnGenre = "Punk Rock"
                Case 14
                    strReturnGenre = "R&B"
                Case 15
                    strReturnGenre = "Rap"
                Case 68
                    strReturnGenre = "Rave"
                Case 16
                    strReturnGenre = "Reggae"
                Case 76
                    strReturnGenre = "Retro"
                Case 87
                    strReturnGenre = "Revival"
                Case 118
                    strReturnGenre = "Rhythmic Soul"
                Case 17
                    strReturnGenre = "Rock"
                Case 78
                    strReturnGenre = "Rock 'n'Roll"
                Case 143
                    strReturnGenre = "Salsa"
                Case 114
                    strReturnGenre = "Samba"
                Case 110
                    strReturnGenre = "Satire"
                Case 69
                    strReturnGenre = "Showtunes"
                Case 21
                    strReturnGenre = "Ska"
                Case 111
                    strReturnGenre = "Slow Jam"
                Case 95
                    strReturnGenre = "Slow Rock"
                Case 105
                    strReturnGenre = "Sonata"
                Case 42
                    strReturnGenre = "Soul"
                Case 37
                    strReturnGenre = "Sound Clip"
                Case 24
                    strReturnGenre = "Soundtrack"
                Case 56
                    strReturnGenre = "Southern Rock"
                Case 44
                    strReturnGenre = "Space"
                Case 101
                    strReturnGenre = "Speech"
                Case 83
                    strReturnGenre = "Swing"
                Case 94
                    strReturnGenre = "Symphonic Rock"
                Case 106
                    strReturnGenre = "Symphony"
                Case 147
                    strReturnGenre = "Synth Pop"
                Case 113
                    strReturnGenre = "Tango"
                Case 18
                    strReturnGenre = "Techno"
                Case 51
                    strReturnGenre = "Techno - Industrial"
                Case 130
                    strReturnGenre = "Terror"
                Case 144
                    strReturnGenre = "Thrash Metal"
                Case 60
                    strReturnGenre = "Top 40"
                Case 70
                    strReturnGenre = "Trailer"
                Case 31
                    strReturnGenre = "Trance"
                Case 72
                    strReturnGenre = "Tribal"
                Case 27
                    strReturnGenre = "Trip Hop"
                ' Vocal is the last Case in the list. Numbers above the highest listed one, 147,
                ' such as 148 or 255, match nothing and return the initial "".
                Case 28
                    strReturnGenre = "Vocal"
            End Select
            ' An empty result means either an unlisted number or a caught error, and the caller
            ' cannot tell which.
            Return strReturnGenre
        Catch ex As Exception
            ' After ErrorProcess the method returns an empty string, the same value an unlisted
            ' number gives.
            ErrorProcess(ex)
            ' ErrorProcess is called before this return, so if it throws in turn, that exception
            ' leaves the method and no empty string is returned.
            Return ""
        End Try
    End Function
End Class
