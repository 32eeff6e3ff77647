' Pages a grid of thumbnails inside a panel, with a centred row of numbered page labels between
' previous and next arrows. CalculateNumberOfPages sets the page count from the recordset and
' builds the page labels. ChangePage sets the arrows, fills the number labels and highlights the
' chosen one, then ChangePictures loads or blanks each thumbnail for that page.
' AddPictureBoxesToForm grows or shrinks the set of numbered picture boxes and labels to fit the
' grid. Every method finds its controls by name ("pctN", "lblNumberN", "pctPrevious", "pctNext")
' and shares the form-level page count, current page, pictures-per-page and picture count.
Imports ADODB
Imports Microsoft.Win32
Imports System.Reflection.Assembly
Imports AxWMPLib
Imports WMPLib
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource.ReportSourceBase
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class Level Declarations And Variables For Findform Controls"

#End Region
#Region "PositionPageNumberLabels"
    ''' <summary>
    ''' Centres the navigation row by treating each element as 20 pixels wide. With more than nine
    ''' pages, room is left for ten elements plus one; otherwise for the pages plus the two arrows.
    ''' For example, a 400-pixel panel with 5 pages puts the previous arrow at (400 - 7 * 20) / 2 =
    ''' 130.
    ''' </summary>
    Private Sub PositionPageNumberLabels(ByVal pnlThumbnail As Panel)
        Try


            Dim sIndex, sPPos As Int16
            Dim pct As New PictureBox
            Dim lbl As Label
            Dim pnext As New PictureBox

            sIndex = 0
            sPPos = 0


            pct = DirectCast(pnlThumbnail.Controls("pctPrevious"), PictureBox)
            pnext = DirectCast(pnlThumbnail.Controls("pctNext"), PictureBox)
            If intNumberOfPicturePages > 9 Then
                pct.Left = (pnlThumbnail.ClientSize.Width - 10 * 20 - 20) / 2
            Else
                pct.Left = (pnlThumbnail.ClientSize.Width - ((intNumberOfPicturePages + 2) * 20)) / 2
            End If
            ' The number labels are chained left to right after the previous arrow using each
            ' label's actual width, so the row stays contiguous even if a label is not 20 pixels
            ' wide.
            sPPos = pct.Left + pct.Width
            For sIndex = 1 To intNoPageNavButtonsAvailable
                lbl = DirectCast(pnlThumbnail.Controls("lblNumber" & CStr(sIndex)), Label)
                lbl.Left = sPPos
                sPPos = lbl.Left + lbl.Width
            Next
            ' The next arrow goes straight after the last number label, wherever the chain ended.
            pnext.Left = sPPos
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region "CalculateNumberOfPages"
    ''' <summary>
    ''' The page count is a ceiling division of the record count by the pictures per page. For
    ''' example, 25 pictures at 12 per page gives 25 \ 12 = 2 with remainder 1, so 3 pages.
    ''' </summary>
    Private Sub CalculateNumberOfPages(ByVal pnlThumbnail As Panel)
        Try


            Dim dblNumberOfPages As Double
            dblNumberOfPages = 0
            intNumberOfPictures = rsTemp.RecordCount
            ' Picture sequence numbers are zero-based, so the highest is one less than the count,
            ' or -1 when there are no records.
            intMaxPictureSequenceNumber = intNumberOfPictures - 1
            rsPicture.Filter = FilterGroupEnum.adFilterNone

            If intNumberOfPictures > 0 Then

                intNumberOfPicturePages = intNumberOfPictures \ IntNumberPicturesPerPage
                dblNumberOfPages = intNumberOfPictures Mod IntNumberPicturesPerPage

                If dblNumberOfPages > 0 Then
                    intNumberOfPicturePages += 1
                End If
            Else
                ' An empty result still counts as one page, so the navigation shows a single page
                ' instead of none.
                intNumberOfPicturePages = 1
            End If

            ' The labels must be added before they can be displayed, so these two calls keep this
            ' order.
            Call AddPageNavigationButtons(pnlThumbnail)
            Call DisplayPageNavigationButtons(pnlThumbnail)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region "pct_MouseClick"
    ''' <summary>
    ''' The box number comes from the name after its three-letter "pct" prefix, so "pct7" gives 7.
    ''' The box's Tag holds the album ID, and a box with an empty Tag ignores clicks.
    ''' </summary>
    Private Sub pct_MouseClick(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs)
        Try


            Dim intSelPictureNo As Integer
            Dim pt As Point

            Me.Cursor = Cursors.WaitCursor

            intSelPictureNumber = CInt(Mid(sender.name, 4))

            If Len(sender.tag) > 0 Then
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    intSelPictureNo = 0
                    intSelPictureNo = ((IntPictureCurrentPageNumber - 1) * IntNumberPicturesPerPage) + intSelPictureNumber - 1

                    ' A left click opens the album whose ID is held in the Tag.
                    Call DisplayPictureWithDetails(CInt(sender.tag), "Album", -1)
                Else
                    ' Any other button opens a context menu. Its menu type depends on which panel
                    ' holds the box: "Album" for the artist panel and "AlbumNoArtist" for the
                    ' track panel. The album ID is stored so the menu's actions know which album
                    ' to act on.
                    If sender.Parent.Name = pnlArtistThumbnail.Name Then
                        strSelectedContextMenuControl = "pctArtistAlbumThumbnails"
                        Call PopulateContextMenu(Me.Name, "pctArtistAlbumThumbnails", "Album", "", cmsControlCell)
                        intSelectedPictureAlbumID = CInt(sender.tag)
                        ' sender is late-bound, and Cursor.Position gives screen coordinates,
                        ' which is what ContextMenuStrip.Show(x, y) expects.
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    End If
                    If sender.Parent.Name = pnlTrackThumbnail.Name Then
                        strSelectedContextMenuControl = "pctArtistAlbumThumbnails"
                        Call PopulateContextMenu(Me.Name, "pctArtistAlbumThumbnails", "AlbumNoArtist", "", cmsControlCell)
                        intSelectedPictureAlbumID = CInt(sender.tag)
                        cmsControlCell.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                    End If
                End If
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region "AddPictureBoxesToForm"
    ''' <summary>
    ''' Compares the grid's capacity (wide times high) with the current pictures-per-page value. If
    ''' the grid is larger, it creates the missing numbered boxes and labels. If it is smaller, it
    ''' removes and disposes the surplus ones. For example, 12 per page and a 4 x 4 grid adds set 13
    ''' to 16. When the two are equal, the removal loop runs from n + 1 to n and does nothing. The
    ''' pictures-per-page value itself is not changed here.
    ''' </summary>
    Private Sub AddPictureBoxesToForm(ByVal pnlThumbnail As Panel)
        Try


            Dim intNumberOfControls As Int32
            Dim intIndex As Int16
            Dim pct As PictureBox
            Dim lblNumber As Label
            Dim lblCaption As Label
            Dim lblPageNumber As Label
            Dim lblReleaseYear As Label

            intNumberOfControls = 0
            intIndex = 0

            intNumberOfControls = intNumberPicturesWide * intNumberPicturesHigh
            If IntNumberPicturesPerPage < intNumberOfControls Then
                For intIndex = IntNumberPicturesPerPage + 1 To intNumberOfControls

                    pct = New PictureBox
                    lblCaption = New Label
                    lblReleaseYear = New Label

                    pct.Name = "pct" & CStr(intIndex)
                    Call FormatPictureBox(pct)

                    lblCaption.Name = "lblCaption" & CStr(intIndex)
                    lblCaption.AutoEllipsis = True
                    Call FormatLabel(lblCaption)

                    lblReleaseYear.Name = "lblReleaseYear" & CStr(intIndex)
                    lblReleaseYear.AutoEllipsis = True
                    Call FormatLabel(lblReleaseYear)

                    ' Only boxes created here get the click handler attached in this method.
                    AddHandler pct.MouseClick, AddressOf pct_MouseClick

                    pnlThumbnail.Controls.Add(pct)
                    pnlThumbnail.Controls.Add(lblCaption)
                    pnlThumbnail.Controls.Add(lblReleaseYear)
                Next
            Else    'remove controls
                For intIndex = intNumberOfControls + 1 To IntNumberPicturesPerPage
                    pct = New PictureBox
                    lblNumber = New Label
                    lblCaption = New Label

                    ' Looking up a control by key is not case-sensitive, so "Pct" finds the boxes
                    ' named "pct" above.
                    pct = DirectCast(pnlThumbnail.Controls("Pct" & CStr(intIndex)), PictureBox)
                    lblNumber = DirectCast(pnlThumbnail.Controls("lblCaption" & CStr(intIndex)), Label)
                    lblPageNumber = DirectCast(pnlThumbnail.Controls("lblReleaseYear" & CStr(intIndex)), Label)

                    pnlThumbnail.Controls.Remove(pct)
                    pnlThumbnail.Controls.Remove(lblNumber)
                    pnlThumbnail.Controls.Remove(lblPageNumber)
                    ' A control that is not found comes back as Nothing, so each Dispose is
                    ' guarded.
                    If pct IsNot Nothing Then pct.Dispose()
                    If lblNumber IsNot Nothing Then lblNumber.Dispose()
                    If lblPageNumber IsNot Nothing Then lblPageNumber.Dispose()
                Next

            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region "ChangePage"
    ''' <summary>
    ''' lblPage is the number label that was clicked, and its Text is the page requested. The
    ''' previous arrow is hidden on page 1 and the next arrow on the last page, so a single page
    ''' hides both.
    ''' </summary>
    Private Sub ChangePage(ByVal lblPage As Label, ByVal pnlThumbnail As Panel)
        Try


            Me.Cursor = Cursors.WaitCursor

            Dim intSelectedPageNumber As Integer
            intSelectedPageNumber = 0
            Dim pnext As New PictureBox
            Dim pct As New PictureBox
            Dim lbl1, lbl2, lbl3, lbl4, lbl5, lbl6, lbl7, lbl8, lbl9 As Label, intIndex As Int16

            pct = DirectCast(pnlThumbnail.Controls("pctPrevious"), PictureBox)
            pnext = DirectCast(pnlThumbnail.Controls("pctNext"), PictureBox)

            intSelectedPageNumber = CInt(lblPage.Text)
            If intSelectedPageNumber = 1 Then
                pct.Image = Nothing
                pct.Visible = False
            Else
                pct.Image = imgIcon.Images("ArrowLeft")
                pct.Visible = True
            End If

            If intSelectedPageNumber = intNumberOfPicturePages Then
                pnext.Image = Nothing
                pnext.Visible = False
            Else
                pnext.Image = imgIcon.Images("ArrowRight")
                pnext.Visible = True
            End If


            ' The old highlight is cleared before the new page label is coloured below.
            Call RemoveLabelHighlightColours(pnlThumbnail)

            ' With more than nine pages, the nine labels show a sliding window of page numbers,
            ' and lblPage is moved to whichever label now shows the selected page.
            If intNumberOfPicturePages > 9 Then
                lbl1 = New Label
                lbl2 = New Label
                lbl3 = New Label
                lbl4 = New Label
                lbl5 = New Label
                lbl6 = New Label
                lbl7 = New Label
                lbl8 = New Label
                lbl9 = New Label


                lbl1 = DirectCast(pnlThumbnail.Controls("lblNumber1"), Label)
                lbl2 = DirectCast(pnlThumbnail.Controls("lblNumber2"), Label)
                lbl3 = DirectCast(pnlThumbnail.Controls("lblNumber3"), Label)
                lbl4 = DirectCast(pnlThumbnail.Controls("lblNumber4"), Label)
                lbl5 = DirectCast(pnlThumbnail.Controls("lblNumber5"), Label)
                lbl6 = DirectCast(pnlThumbnail.Controls("lblNumber6"), Label)
                lbl7 = DirectCast(pnlThumbnail.Controls("lblNumber7"), Label)
                lbl8 = DirectCast(pnlThumbnail.Controls("lblNumber8"), Label)
                lbl9 = DirectCast(pnlThumbnail.Controls("lblNumber9"), Label)

                ' For a middle page, the selection is centred on label 5. For example, with 20
                ' pages, page 10 makes the labels read 6 to 14.
                If intSelectedPageNumber > 4 And intSelectedPageNumber < intNumberOfPicturePages - 3 Then

                    lbl9.Text = intSelectedPageNumber + 4
                    lbl8.Text = intSelectedPageNumber + 3
                    lbl7.Text = intSelectedPageNumber + 2
                    lbl6.Text = intSelectedPageNumber + 1
                    lbl5.Text = intSelectedPageNumber
                    lbl4.Text = intSelectedPageNumber - 1
                    lbl3.Text = intSelectedPageNumber - 2
                    lbl2.Text = intSelectedPageNumber - 3
                    lbl1.Text = intSelectedPageNumber - 4
                    lblPage = lbl5
                End If

                ' Pages 1 to 4 show labels 1 to 9, and the highlighted label is the one whose
                ' number equals the page.
                If intSelectedPageNumber < 5 Then
                    lbl1.Text = 1
                    lbl2.Text = 2
                    lbl3.Text = 3
                    lbl4.Text = 4
                    lbl5.Text = 5
                    lbl6.Text = 6
                    lbl7.Text = 7
                    lbl8.Text = 8
                    lbl9.Text = 9
                    lblPage = DirectCast(pnlThumbnail.Controls("lblNumber" & CStr(intSelectedPageNumber)), Label)
                End If

                ' Covers pages from total minus 3 up to the total, which the middle case excludes.
                ' The labels show the last nine pages, and the highlighted label is 9 - (total -
                ' page). For example, 20 pages with page 18 selected highlights label 7, which
                ' shows 18.
                If intSelectedPageNumber > intNumberOfPicturePages - 4 Then
                    lbl1.Text = intNumberOfPicturePages - 8
                    lbl2.Text = intNumberOfPicturePages - 7
                    lbl3.Text = intNumberOfPicturePages - 6
                    lbl4.Text = intNumberOfPicturePages - 5
                    lbl5.Text = intNumberOfPicturePages - 4
                    lbl6.Text = intNumberOfPicturePages - 3
                    lbl7.Text = intNumberOfPicturePages - 2
                    lbl8.Text = intNumberOfPicturePages - 1
                    lbl9.Text = intNumberOfPicturePages
                    lblPage = DirectCast(pnlThumbnail.Controls("lblNumber" & CStr(9 - (intNumberOfPicturePages - intSelectedPageNumber))), Label)
                End If

            Else
                ' With nine or fewer pages, the labels simply read 1 upward, and lblPage stays the
                ' clicked label.
                Dim lbl As Label
                For intIndex = 1 To intNoPageNavButtonsAvailable
                    lbl = New Label
                    lbl = DirectCast(pnlThumbnail.Controls("lblNumber" & CStr(intIndex)), Label)
                    lbl.Text = intIndex
                Next

            End If
            ' Only the last character of the label name is read, so this depends on label suffixes
            ' being single digits ("lblNumber5" gives 5).
            intPicturelblNumberSelected = CInt(Mid(lblPage.Name, Len(lblPage.Name)))
            lblPage.ForeColor = Color.Orange

            lblPage.Tag = "Selected"
            ' The current page must be stored before ChangePictures, which reads it to find the
            ' first picture.
            IntPictureCurrentPageNumber = intSelectedPageNumber

            Call ChangePictures(pnlThumbnail)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub
#End Region
#Region "ChangePictures"
    Private Sub ChangePictures(ByVal pnlThumbnail As Panel)
        Try


            Dim intIndex As Int16, intPictureIndex As Int32
            intPictureIndex = 0
            intIndex = 0
            Dim pct As New PictureBox

            ' The first zero-based picture index for the page is (page - 1) times pictures per
            ' page. For example, page 3 at 12 per page starts at 24, so boxes 1 to 12 map to
            ' indices 24 to 35.
            intPictureIndex = (IntPictureCurrentPageNumber * IntNumberPicturesPerPage) - IntNumberPicturesPerPage
            For intIndex = 1 To IntNumberPicturesPerPage

                ' Indices past the last picture are blanked. For example, with 25 pictures, page 3
                ' loads only index 24 into box 1 and resets boxes 2 to 12.
                If intPictureIndex < intNumberOfPictures Then
                    pct = DirectCast(pnlThumbnail.Controls("pct" & CStr(intIndex)), PictureBox)
                    Call LoadPicture(pct, intPictureIndex, pnlThumbnail)
                Else    'reset pictures on page to blank
                    pct = DirectCast(pnlThumbnail.Controls("pct" & CStr(intIndex)), PictureBox)
                    Call ResetPictureBox(pct, pnlThumbnail)

                End If
                intPictureIndex += 1
            Next

        Catch ex As Exception
            Call ErrorProcess(ex)

        End Try


    End Sub

#End Region

End Class
