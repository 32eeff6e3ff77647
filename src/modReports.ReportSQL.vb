' Builds the SQL text for each report from the IDs picked in filter arrays, and checks that the
' Crystal Reports runtime is installed before any report is shown. Each Format function starts
' from a fixed report view, joins the chosen IDs into an OR group, and links groups with a WHERE
' or AND word that changes once the first filter is added. An ORDER BY is always added last. The
' two media summary builders read up to 8 rows from MediaTypeAlbumSummary, or names from the
' shared rsMediaType recordset, to make one count column per media type. On any exception a
' builder reports through modMain.ErrorProcess and returns an empty string.
' CheckCrystalReportsInstalled reads the runtime version from the registry and can offer to start
' the install.
Partial Module modReports
#Region "Format Report SQL"
    ''' <summary>
    ''' Filters the album cover view by artist, media type and a single album. Example: artists
    ''' {3,0,7}, media {-1}, album 0 gives "...Report_AlbumCover WHERE (((AlbumID) In (SELECT
    ''' FK_AlbumID FROM AlbumArtist Where (FK_ArtistID = 3 or FK_ArtistID = 7)))) ORDER BY ...".
    ''' </summary>
    Private Function FormatAlbumCoverSQL(ByVal arrArtistID() As Integer, ByVal arrMediaTypeID() As Integer, ByVal intAlbumID As Integer) As String
        Try
            Dim strSQL As String
            Dim strArtistID As String
            Dim strMediaTypeID As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strArtistID = ""
            strMediaTypeID = ""
            ' strWhere holds the word that joins the next filter. The artist subquery uses the
            ' first " Where " inside itself, and later filters then join with " and ". If no
            ' artist is chosen, the media filter gets " Where " instead.
            strWhere = " Where "
            strAndOr = ""
            intCtr = 0
            strSQL = "SELECT * FROM Report_AlbumCover "
            ' An empty array has UBound -1, so the loop does not run. IDs of zero or less are
            ' skipped. The counter is a Short, so an index beyond its range throws and the Catch
            ' handles it.
            For intCtr = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(intCtr) > 0 Then
                    ' Trim strips the leading space of the first term, so later terms join as
                    ' "FK_ArtistID = 3 or FK_ArtistID = 7".
                    strArtistID = Trim(strArtistID) & strAndOr & " FK_ArtistID = " & arrArtistID(intCtr)
                    strAndOr = " or"
                End If
            Next intCtr
            If Len(strArtistID) > 0 Then
                ' The outer WHERE is literal text here because strWhere is used up by the subquery
                ' on AlbumArtist, which matches albums that have any of the chosen artists.
                strSQL = Trim(strSQL) & " WHERE (((AlbumID) In (SELECT FK_AlbumID FROM AlbumArtist " & strWhere & " (" & strArtistID & ")))) "
                strWhere = " and "
            End If

            strAndOr = ""
            ' With two or more elements, every value is added without a range check. A single
            ' element adds a filter unless it is -1. An empty array makes the (0) index throw, and
            ' the Catch returns "".
            If arrMediaTypeID.Length > 1 Then
                For intCtr = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeID = Trim(strMediaTypeID) & strAndOr & " MediaTypeID = " & arrMediaTypeID(intCtr)
                    strAndOr = " or"
                Next intCtr
            Else
                If arrMediaTypeID(0) <> -1 Then
                    strMediaTypeID = Trim(strMediaTypeID) & strAndOr & " MediaTypeID = " & arrMediaTypeID(0)
                End If
            End If
            If Len(strMediaTypeID) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMediaTypeID & ") "
                strWhere = " and "
            End If

            ' An album ID of zero or less adds no album filter. Otherwise it is joined with
            ' whatever strWhere holds by now.
            If intAlbumID > 0 Then
                strSQL = Trim(strSQL) & " " & strWhere & " AlbumID = " & intAlbumID
            End If

            ' Sorting by album and then by disc, track, multi-track and artist sequence keeps each
            ' album's rows together in reading order.
            strSQL = Trim(strSQL) & " ORDER BY AlbumID, DiscSequence, TrackSequence, MultiTrackSequence, ArtistSequence"

            FormatAlbumCoverSQL = strSQL
        Catch ex As Exception
            ' An empty string is the failure signal for callers. The error itself goes to
            ' ErrorProcess.
            FormatAlbumCoverSQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function


    ''' <summary>
    ''' Filters the artist-by-type view. Only IDs above zero count in either branch.
    ''' </summary>
    Private Function FormatArtistByArtistTypeSQL(ByVal arrArtistTypeID() As Integer) As String
        Try
            Dim strSQL As String
            Dim strArtistTypeID As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strArtistTypeID = ""
            strWhere = " Where "
            strAndOr = ""
            intCtr = 0

            strSQL = " SELECT * FROM Report_ArtistByArtistType "
            If arrArtistTypeID.Length > 1 Then
                For intCtr = LBound(arrArtistTypeID) To UBound(arrArtistTypeID)
                    If arrArtistTypeID(intCtr) > 0 Then
                        strArtistTypeID = Trim(strArtistTypeID) & strAndOr & " ArtistTypeID = " & arrArtistTypeID(intCtr)
                        strAndOr = " or "
                    End If
                Next intCtr
            Else
                If arrArtistTypeID(0) > 0 Then
                    ' intCtr is still 0 here, so this reads the array's only element.
                    strArtistTypeID = Trim(strArtistTypeID) & strAndOr & " ArtistTypeID = " & arrArtistTypeID(intCtr)
                End If
            End If

            ' This is the first and only filter, so strWhere is still " Where " when it is used.
            If Len(strArtistTypeID) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strArtistTypeID & ") "
                strWhere = " and "
            End If

            strSQL = Trim(strSQL) & " ORDER BY ArtistType, ArtistSortName, ArtistName, Country"
            FormatArtistByArtistTypeSQL = strSQL
        Catch ex As Exception
            FormatArtistByArtistTypeSQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a cross-tab of album counts per artist, with one Sum column per media type named
    ''' MediaType1, MediaType2 and so on, plus a Total column.
    ''' </summary>
    Private Function FormatArtistByMediaSummarySQL(ByVal arrMediaTypeID() As Integer) As String
        Try
            Dim strSQL As String
            Dim intCtr As Integer
            Dim intEndCtr As Integer

            strSQL = ""
            intCtr = 1
            intEndCtr = 0
            ' This summary query always runs and refills the shared rsTemp, even when the explicit
            ' ID branch below does not read it.
            strSQL = "SELECT TOP 8 * FROM MediaTypeAlbumSummary "
            rsTemp = modDataAccess.SelectGenericSQL(strSQL)
            strSQL = "SELECT Artist.SortName AS ArtistSortName, Artist.Name AS ArtistName "
            ' A first element of -2 uses the rows of the TOP 8 query in their returned order,
            ' numbering columns from 1. Any other value uses the IDs passed in.
            If arrMediaTypeID(0) = -2 Then
                Do While Not rsTemp.EOF
                    ' Single quotes in the name are doubled so the name stays one SQL string
                    ' literal inside IIf.
                    strSQL = strSQL & ",  Sum(IIf(MediaType.Name = '" & Replace(rsTemp.Fields("Name").Value & "", "'", "''") & "',1,0)) AS MediaType" & intCtr
                    rsTemp.MoveNext()
                    intCtr += 1
                Loop
            Else
                ' At most 8 columns are made. Example: 10 IDs give UBound 9, so intEndCtr is 7 and
                ' columns MediaType1 to MediaType8 are made. 3 IDs give columns MediaType1 to
                ' MediaType3.
                If UBound(arrMediaTypeID) < 8 Then
                    intEndCtr = UBound(arrMediaTypeID)
                Else
                    intEndCtr = 7
                End If
                For intCtr = 0 To intEndCtr
                    ' Filtering the shared rsMediaType recordset to one Id puts the matching row
                    ' under the cursor so its Name can be read. The filter is left set when the
                    ' loop ends.
                    rsMediaType.Filter = "Id = " & arrMediaTypeID(intCtr)
                    strSQL = strSQL & ",  Sum(IIf(MediaType.Name = '" & Replace(rsMediaType.Fields("Name").Value & "", "'", "''") & "',1,0)) AS MediaType" & intCtr + 1
                Next intCtr
            End If
            ' Total adds 1 for each joined row except those whose media type name is an empty
            ' string. Grouping by artist sort name and name gives one row per artist.
            strSQL = strSQL & " ,Sum(IIf(MediaType.Name='',0,1)) AS Total FROM (((AlbumArtist LEFT JOIN Album ON AlbumArtist.FK_AlbumID = Album.ID) " & _
                 " LEFT JOIN Artist ON AlbumArtist.FK_ArtistID = Artist.ID) LEFT JOIN Media ON Album.FK_MediaID = Media.ID) LEFT JOIN MediaType ON Media.FK_MediaTypeID = MediaType.ID " & _
                 "GROUP BY Artist.SortName, Artist.Name ORDER BY Artist.SortName"
            Return strSQL
        Catch ex As Exception
            FormatArtistByMediaSummarySQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function

    Private Function FormatDiscographySQL(ByVal arrArtistID() As Integer) As String
        Try
            Dim strSQL As String
            Dim strArtistID As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strArtistID = ""
            strWhere = " Where "
            strAndOr = ""
            intCtr = 0
            strSQL = "SELECT * FROM DiscographyWithLookupData "
            For intCtr = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(intCtr) > 0 Then
                    strArtistID = Trim(strArtistID) & strAndOr & " FK_ArtistID = " & arrArtistID(intCtr)
                    strAndOr = " or"
                End If
            Next intCtr
            If Len(strArtistID) > 0 Then
                strSQL = Trim(strSQL) & " WHERE (((ID) In (SELECT FK_DiscographyID FROM DiscographyArtist " & strWhere & " (" & strArtistID & ")))) "
                strWhere = " and "
            End If

            strSQL = Trim(strSQL) & "  ORDER BY Discography.ReleaseYear, Discography.Name, Discography.ID, ArtistSequence"
            FormatDiscographySQL = strSQL
        Catch ex As Exception
            FormatDiscographySQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the artist summary, but groups album counts by merchant.
    ''' </summary>
    Private Function FormatMerchantByMediaSummarySQL(ByVal arrMediaTypeID() As Integer) As String
        Try
            Dim strSQL As String
            Dim intCtr As Integer
            Dim intEndCtr As Integer

            strSQL = ""
            intCtr = 1
            intEndCtr = 0
            strSQL = "SELECT TOP 8 * FROM MediaTypeAlbumSummary "
            rsTemp = modDataAccess.SelectGenericSQL(strSQL)
            ' Rows without a merchant name are labelled 'No Merchant'.
            strSQL = "SELECT  IIf(Len(Merchant.Name)>0,Merchant.Name,'No Merchant') AS Merchant "
            If arrMediaTypeID(0) = -2 Then
                Do While Not rsTemp.EOF
                    strSQL = strSQL & ",  Sum(IIf(MediaType.Name = '" & Replace(rsTemp.Fields("Name").Value & "", "'", "''") & "',1,0)) AS MediaType" & intCtr
                    rsTemp.MoveNext()
                    intCtr += 1
                Loop
            Else
                If UBound(arrMediaTypeID) < 8 Then
                    intEndCtr = UBound(arrMediaTypeID)
                Else
                    intEndCtr = 7
                End If
                For intCtr = 0 To intEndCtr
                    rsMediaType.Filter = "Id = " & arrMediaTypeID(intCtr)
                    strSQL = strSQL & ",  Sum(IIf(MediaType.Name = '" & Replace(rsMediaType.Fields("Name").Value & "", "'", "''") & "',1,0)) AS MediaType" & intCtr + 1
                Next intCtr
            End If
            ' The RIGHT JOIN keeps albums that have no merchant. The ORDER BY sorts unnamed
            ' merchants as 'ZZZZZZZZZ', which puts them after the named ones.
            strSQL = strSQL & " ,Sum(IIf(MediaType.Name='',0,1)) AS Total " & _
                              "FROM ((Merchant RIGHT JOIN Album ON Merchant.Id=Album.Fk_MerchantID) LEFT JOIN Media ON Album.FK_MediaID=Media.ID) LEFT JOIN MediaType ON Media.FK_MediaTypeID=MediaType.ID " & _
                              "GROUP BY Merchant.Name ORDER BY  IIf(Len(Merchant.Name)>0,Merchant.Name,'ZZZZZZZZZ')"
            Return strSQL
        Catch ex As Exception
            FormatMerchantByMediaSummarySQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters the purchases view by merchant IDs and by purchase years, which are passed as
    ''' strings.
    ''' </summary>
    Private Function FormatPurchasesByMerchantSQL(ByVal arrMerchantID() As Integer, ByVal arrPurchaseYear() As String) As String
        Try
            Dim strSQL As String
            Dim strMerchantID As String
            Dim strPurchaseYear As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strMerchantID = ""
            strPurchaseYear = ""
            strWhere = " WHERE "
            strAndOr = ""
            intCtr = 0
            strSQL = " SELECT * FROM Report_PurchasesByMerchant "
            If arrMerchantID.Length > 1 Then
                For intCtr = LBound(arrMerchantID) To UBound(arrMerchantID)
                    If arrMerchantID(intCtr) > 0 Then
                        strMerchantID = Trim(strMerchantID) & strAndOr & " FK_MerchantID = " & arrMerchantID(intCtr)
                        strAndOr = " or "
                    End If
                Next intCtr
            Else
                If arrMerchantID(0) > 0 Then
                    ' intCtr is 0 at this point, so the single merchant ID is element 0.
                    strMerchantID = Trim(strMerchantID) & strAndOr & " FK_MerchantID = " & arrMerchantID(intCtr)
                End If
            End If
            If Len(strMerchantID) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMerchantID & ") "
                strWhere = " and "
            End If

            strAndOr = ""
            If arrPurchaseYear.Length > 1 Then
                For intCtr = LBound(arrPurchaseYear) To UBound(arrPurchaseYear)
                    ' The year string is compared with 0 through Visual Basic's implicit numeric
                    ' conversion. Years that pass are quoted, because PurchaseYear is matched as
                    ' text.
                    If arrPurchaseYear(intCtr) > 0 Then
                        strPurchaseYear = Trim(strPurchaseYear) & strAndOr & " PurchaseYear = '" & arrPurchaseYear(intCtr) & "'"
                        strAndOr = " or "
                    End If
                Next intCtr
            Else
                If arrPurchaseYear(0) > 0 Then
                    ' As with the merchant branch, intCtr is 0 here, so element 0 is used.
                    strPurchaseYear = Trim(strPurchaseYear) & strAndOr & " PurchaseYear = '" & arrPurchaseYear(intCtr) & "'"
                End If
            End If
            If Len(strPurchaseYear) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strPurchaseYear & ") "
                strWhere = " and "
            End If
            strSQL = Trim(strSQL) & " order by Merchant, PurchaseYear , Purchasemonth, Purchaseday, Name, ArtistSequence"
            FormatPurchasesByMerchantSQL = strSQL
        Catch ex As Exception
            FormatPurchasesByMerchantSQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters the same purchases view by year only, ordered by date.
    ''' </summary>
    Private Function FormatPurchasesByYearSQL(ByVal arrPurchaseYear() As String) As String
        Try
            Dim strSQL As String
            Dim strPurchaseYear As String
            Dim strAnd As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strPurchaseYear = ""
            strAnd = " and "
            strAndOr = ""
            intCtr = 0
            ' The starting condition keeps only rows with a non-empty year. It also means a WHERE
            ' already exists, so the year group is always joined with " and ".
            strSQL = " SELECT * FROM Report_PurchasesByMerchant where purchaseyear > ''"
            If arrPurchaseYear.Length > 1 Then
                For intCtr = LBound(arrPurchaseYear) To UBound(arrPurchaseYear)
                    If arrPurchaseYear(intCtr) > 0 Then
                        strPurchaseYear = Trim(strPurchaseYear) & strAndOr & " PurchaseYear = '" & arrPurchaseYear(intCtr) & "'"
                        strAndOr = " or "
                    End If
                Next intCtr
            Else
                If arrPurchaseYear(0) > 0 Then
                    strPurchaseYear = Trim(strPurchaseYear) & strAndOr & " PurchaseYear = '" & arrPurchaseYear(intCtr) & "'"
                End If
            End If

            If Len(strPurchaseYear) > 0 Then
                strSQL = Trim(strSQL) & strAnd & " (" & strPurchaseYear & ") "
                strAnd = " and "
            End If
            strSQL = Trim(strSQL) & " order by PurchaseYear , PurchaseMonth, Purchaseday, Name, ArtistSequence"
            FormatPurchasesByYearSQL = strSQL
        Catch ex As Exception
            FormatPurchasesByYearSQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function
    ''' <summary>
    ''' Filters songs by composer through a subquery on SongComposer, which matches songs that have
    ''' any of the chosen composers.
    ''' </summary>
    Private Function FormatSongByComposerSQL(ByVal arrComposerId() As Integer) As String
        Dim strSQL As String = ""
        ' The result is set to "" before the Try, so an exception yields an empty string even
        ' though the Catch does not assign it.
        FormatSongByComposerSQL = ""
        Try
            Dim strComposerId As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strComposerId = ""
            strWhere = " Where "
            strAndOr = ""
            intCtr = 0
            strSQL = "SELECT * FROM SongWithLookupData "
            For intCtr = LBound(arrComposerId) To UBound(arrComposerId)
                If arrComposerId(intCtr) > 0 Then
                    strComposerId = Trim(strComposerId) & strAndOr & " FK_ComposerID = " & arrComposerId(intCtr)
                    strAndOr = " or"
                End If
            Next intCtr
            If Len(strComposerId) > 0 Then
                ' strWhere begins with a space, so it separates the table name SongComposer from
                ' the WHERE keyword.
                strSQL = Trim(strSQL) & " WHERE (((ID) In (SELECT FK_SongID FROM SongComposer" & strWhere & " (" & strComposerId & ")))) "
                strWhere = " and "
            End If

            strSQL = Trim(strSQL) & "  ORDER BY ID, ComposerSequence, ComposerSortName, SortName"
            FormatSongByComposerSQL = strSQL
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed query with no filters. strSQL starts as "" so the Catch path still returns a
    ''' string.
    ''' </summary>
    Private Function FormatRedundantDataSQL() As String
        Dim strSQL As String = ""
        Try
            strSQL = " SELECT * FROM RedundantData ORDER BY Sequence, Name, SortName"
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
        Return strSQL
    End Function

    ''' <summary>
    ''' Returns a fixed, unfiltered wishlist query sorted by release year, album name and ID.
    ''' </summary>
    Private Function FormatWishlistSQL() As String
        Dim strSQL As String = ""
        Try
            strSQL = " SELECT * FROM WishlistWithLookupData ORDER BY Wishlist.ReleaseYear,Wishlist.AlbumName,Wishlist.ID, ArtistSequence"
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
        Return strSQL
    End Function
    ''' <summary>
    ''' Same artist and media filtering as the album cover builder, but the subquery matches the
    ''' view's ID column, and there is no single-album filter.
    ''' </summary>
    Private Function FormatCatalogueValueSQL(ByVal arrArtistID() As Integer, ByVal arrMediaTypeID() As Integer) As String
        Try
            Dim strSQL As String
            Dim strArtistID As String
            Dim strMediaTypeID As String
            Dim strWhere As String
            Dim strAndOr As String
            Dim intCtr As Short

            strSQL = ""
            strArtistID = ""
            strMediaTypeID = ""
            strWhere = " Where "
            strAndOr = ""
            intCtr = 0
            strSQL = "SELECT * FROM Report_CatalogueValue"
            For intCtr = LBound(arrArtistID) To UBound(arrArtistID)
                If arrArtistID(intCtr) > 0 Then
                    strArtistID = Trim(strArtistID) & strAndOr & " FK_ArtistID = " & arrArtistID(intCtr)
                    strAndOr = " or"
                End If
            Next intCtr
            If Len(strArtistID) > 0 Then
                ' After the artist subquery uses " Where ", the media group joins with " and ".
                strSQL = Trim(strSQL) & " WHERE (((ID) In (SELECT FK_AlbumID FROM AlbumArtist " & strWhere & " (" & strArtistID & ")))) "
                strWhere = " and "
            End If

            strAndOr = ""
            If arrMediaTypeID.Length > 1 Then
                For intCtr = LBound(arrMediaTypeID) To UBound(arrMediaTypeID)
                    strMediaTypeID = Trim(strMediaTypeID) & strAndOr & " MediaTypeID = " & arrMediaTypeID(intCtr)
                    strAndOr = " or"
                Next intCtr
            Else
                If arrMediaTypeID(0) <> -1 Then
                    strMediaTypeID = Trim(strMediaTypeID) & strAndOr & " MediaTypeID = " & arrMediaTypeID(0)
                End If
            End If
            ' The media group is the last filter, so strWhere is not advanced.
            If Len(strMediaTypeID) > 0 Then
                strSQL = Trim(strSQL) & strWhere & " (" & strMediaTypeID & ") "
            End If
            strSQL = Trim(strSQL) & "  ORDER BY Album.ReleaseYear, Album.RereleaseYear, Album.Name, ArtistSequence"
            FormatCatalogueValueSQL = strSQL
        Catch ex As Exception
            FormatCatalogueValueSQL = ""
            modMain.ErrorProcess(ex)
        End Try
    End Function


#End Region
    ''' <summary>
    ''' Shows an OK-only box saying the report has no data to display.
    ''' </summary>
    Private Sub DisplayNoReportDataMessgaeBox()
        Try
            modMain.DisplayMessagebox("No Report Data", "There is no data to be displayed on the report." & vbCrLf & "The report cannot be opened.", MsgBoxStyle.OkOnly)
        Catch ex As Exception
            modMain.ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a suitable runtime is found. If it is missing, the answer is False
    ''' even after the user chooses to install, so the report is not opened in this call.
    ''' </summary>
    Public Function CheckCrystalReportsInstalled() As Boolean
        Dim response As String
        If Not CheckCrystalReports() Then
            response = modMain.DisplayMessagebox("Install Crystal Reports", "Crystal Reports must be installed to view reports" & vbCrLf & _
                                                  "Download and install Crystal Reports?", MsgBoxStyle.YesNo)
            If response = vbYes Then
                ' The progress mode text is assigned before frmProgress is opened, so it is
                ' already set when the form loads.
                modMain.strProgressMode = "Install Crystal Reports"
                modLaunchForms.OpenForm(frmProgress)
            End If
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Takes the part of the version string before the first dot as the major version. Example:
    ''' "13.0.20" gives 13 and returns True, while "12.5" returns False.
    ''' </summary>
    Public Function CheckCrystalReports() As Boolean
        Try
            Dim strParts() As String
            strParts = Split(readCrystalReportsVersion, ".")
            If strParts.Length > 0 Then
                If CInt(strParts(0)) >= 13 Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            ' A non-numeric first part, including an empty one when no version was found, makes
            ' CInt throw, and the answer is False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the runtime version string, or "" when it cannot be read.
    ''' </summary>
    Private Function readCrystalReportsVersion() As String
        Try
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim strValue As String = ""

            ' The key is opened read-only. OpenSubKey returns Nothing if the key does not exist,
            ' and the GetValue call below then throws, which lands in the Catch.
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Crystal Reports", False)

            strValue = regKey.GetValue("CRRuntime32Version")
            ' The 32-bit runtime value is checked first. The 64-bit value is read only when the
            ' 32-bit one is missing.
            If strValue Is Nothing Then strValue = regKey.GetValue("CRRuntime64Version")
            regKey.Close()
            If strValue Is Nothing Then Return ""

            Return strValue
        Catch ex As Exception
            ' Any failure while reading the registry is reported as an empty version, never as an
            ' error shown to the user.
            Return ""
        End Try
    End Function

End Module
