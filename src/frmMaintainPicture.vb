' Manages the pictures attached to the selected artist or album, as chosen by
' strMaintainPictureMode, and shows them in a grid of picture boxes split into pages. The grid
' size comes from two combo boxes whose range and last choice are stored in reference data.
' AddPictureBoxesToForm creates or removes the numbered pct and lblCaption controls, and
' SizeAndPositionPictureBoxes lays them out and records the per-page count. CalculateNumberOfPages
' is the common refresh path: it counts the source's rsPicture rows, then
' DisplayPageNavigationButtons shows up to nine page labels and ChangePage loads the current page
' through ChangePictures. Pictures are addressed by a 0-based Sequence that add, insert and delete
' keep contiguous, so a box's picture is found from the page number and the box number.
Option Explicit On

Imports System.IO

Public Class frmMaintainPicture
    ''' <summary>
    ''' Set for the whole of the Load handler. While it is set, Resize and the combo-box change
    ''' handler do nothing, and DisplayPageNavigationButtons always falls back to page 1.
    ''' </summary>
    Dim blnInitialLoad As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared only at the end of Load, so Resize does no layout work until the
    ''' form has finished loading, even before blnInitialLoad is first raised.
    ''' </summary>
    Dim blnWindowsInitialLoad As Boolean = True
    ''' <summary>
    ''' Number of pages for the current source; it is at least 1 once CalculateNumberOfPages has
    ''' run.
    ''' </summary>
    Dim intNumberOfPages As Integer = 0
    ''' <summary>
    ''' Pictures per page (wide × high), set by SizeAndPositionPictureBoxes. AddPictureBoxesToForm
    ''' reads it as the number of pct/lblCaption pairs already on the frame, so it must still hold
    ''' the old count when that method runs. It starts at 0 so the first call creates every box.
    ''' </summary>
    Dim IntNumberPerPage As Integer = 0
    ''' <summary>
    ''' 1-based page now shown; ChangePage sets it from the text of the chosen page label.
    ''' </summary>
    Dim IntCurrentPageNumber As Integer = 0
    ''' <summary>
    ''' Filtered rsPicture row count for the current source and mode, set in CalculateNumberOfPages;
    ''' ChangePictures compares sequences against it.
    ''' </summary>
    Dim intNumberOfPictures As Integer = 0
    ''' <summary>
    ''' Digit (1 to 9) at the end of the highlighted page label's name. Next and previous step from
    ''' this label to its neighbour rather than from the page number.
    ''' </summary>
    Dim intLblNumberSelected As Integer = 0
    ''' <summary>
    ''' ID of the selected album or artist, chosen by mode in CalculateNumberOfPages and used in
    ''' every rsPicture filter on this form.
    ''' </summary>
    Dim intSourceID As Integer = 0
    ''' <summary>
    ''' Number N of the last clicked box "pctN", counted from 1 across the rows; combined with the
    ''' current page to find the picture's sequence.
    ''' </summary>
    Dim intSelPictureNumber As Integer = 0
    Dim intMaxSequenceNumber As Integer = 0
    Dim blnlblNumber1Avaliable As Boolean = False
    Dim blnlblNumber2Avaliable As Boolean = False
    Dim blnlblNumber3Avaliable As Boolean = False
    Dim blnlblNumber4Avaliable As Boolean = False
    Dim blnlblNumber5Avaliable As Boolean = False
    Dim blnlblNumber6Avaliable As Boolean = False
    Dim blnlblNumber7Avaliable As Boolean = False
    Dim blnlblNumber8Avaliable As Boolean = False
    Dim blnlblNumber9Avaliable As Boolean = False


    ''' <summary>
    ''' The order of steps matters. The combo boxes must be filled before their selections are read,
    ''' and the boxes must exist before they are laid out. SizeAndPositionPictureBoxes must also set
    ''' IntNumberPerPage before CalculateNumberOfPages divides by it.
    ''' </summary>
    Private Sub frmMaintainPicture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Suppresses the Resize and SelectedIndexChanged work triggered below by setting the
            ' size and the combo selections, and makes the first page refresh start at page 1.
            blnInitialLoad = True
            Me.Cursor = Cursors.WaitCursor
            'Set the form icon
            Me.Icon = frmMain.Icon
            'Set minimum size of form to stop resizing problems
            Me.MinimumSize = New Size(600, 600)
            'Format the form
            FormatForm(Me)
            'Format the context menu strip
            FormatContextMenuStrip(cmsMaintainPicture)
            'Set the sie of the form 
            Me.Height = 700
            ' Changing Height and Width raises Resize, which does nothing yet because both load
            ' flags are set.
            Me.Width = 520
            'Add the picture numbers to the combo box
            AddPictureNumbersToComboBox()
            'Load some images
            pctPrevious.Image = frmMain.imgIcon.Images("ArrowLeft")
            pctNext.Image = frmMain.imgIcon.Images("ArrowRight")
            'Add the pictureboxes to the form
            AddPictureBoxesToForm(cmbNoOfPicturesWide.SelectedItem.ToString, CmbNoOfPicturesHigh.SelectedItem.ToString)
            'Position all the controls on the form
            SizeAndPositionControls()
            'Position all the picture boxes on the form
            SizeAndPositionPictureBoxes(cmbNoOfPicturesWide.SelectedItem.ToString, CmbNoOfPicturesHigh.SelectedItem.ToString)
            'Set the form caption
            SetFormCaption()
            'Set the tool tips
            SetToolTipText()
            'Calculate the number of pages in there will be
            CalculateNumberOfPages()
            'Centre the form
            CenterToParent()
            'Set the cursor
            Me.Cursor = Cursors.Default
            'Finally, make the form visible
            Me.Visible = True
            ' Cleared only after the first page has been shown, so later resizes and grid-size
            ' changes redo the layout.
            blnInitialLoad = False
            blnWindowsInitialLoad = False
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the fixed controls from the client size with 7-pixel margins. The frame fills the
    ''' space between the menu and the Exit button. The two grid-size combo boxes, with the "x"
    ''' label between them, are right-aligned on the frame's top row, and the page strip controls
    ''' get a uniform 20 by 15 size on the same row. Horizontal placement of the page strip is left
    ''' to PositionPageNumberLabels.
    ''' </summary>
    Private Sub SizeAndPositionControls()
        Try
            fraMaintainPicture.Width = ClientSize.Width - 14
            fraMaintainPicture.Left = 7
            fraMaintainPicture.Top = mnuMaintainPicture.Height + 3
            ' Leaves room below the frame for the 24-pixel Exit button plus a 7-pixel gap above
            ' and below it.
            fraMaintainPicture.Height = ClientSize.Height - mnuMaintainPicture.Height - 24 - 7 - 7

            CmbNoOfPicturesHigh.Width = 46
            CmbNoOfPicturesHigh.Top = 15
            ' Placed 7 pixels in from the frame's right edge; lblX and the width combo are then
            ' chained leftwards from it.
            CmbNoOfPicturesHigh.Left = fraMaintainPicture.Width - 7 - CmbNoOfPicturesHigh.Width

            lblX.Width = 15
            lblX.Height = CmbNoOfPicturesHigh.Height
            lblX.TextAlign = ContentAlignment.MiddleCenter
            lblX.Left = CmbNoOfPicturesHigh.Left - lblX.Width
            lblX.Top = 15

            cmbNoOfPicturesWide.Width = 46
            cmbNoOfPicturesWide.Top = 15
            cmbNoOfPicturesWide.Left = lblX.Left - cmbNoOfPicturesWide.Width

            ' Each page-number cell is 20 pixels wide, and PositionPageNumberLabels assumes this
            ' width when centring the strip.
            lblNumber1.Width = 20
            lblNumber2.Width = 20
            lblNumber3.Width = 20
            lblNumber4.Width = 20
            lblNumber5.Width = 20
            lblNumber6.Width = 20
            lblNumber7.Width = 20
            lblNumber8.Width = 20
            lblNumber9.Width = 20

            pctNext.Width = 20
            pctPrevious.Width = 20

            lblNumber1.Height = 15
            lblNumber2.Height = 15
            lblNumber3.Height = 15
            lblNumber4.Height = 15
            lblNumber5.Height = 15
            lblNumber6.Height = 15
            lblNumber7.Height = 15
            lblNumber8.Height = 15
            lblNumber9.Height = 15

            pctNext.Height = 15
            pctPrevious.Height = 15

            lblNumber1.TextAlign = ContentAlignment.MiddleCenter
            lblNumber2.TextAlign = ContentAlignment.MiddleCenter
            lblNumber3.TextAlign = ContentAlignment.MiddleCenter
            lblNumber4.TextAlign = ContentAlignment.MiddleCenter
            lblNumber5.TextAlign = ContentAlignment.MiddleCenter
            lblNumber6.TextAlign = ContentAlignment.MiddleCenter
            lblNumber7.TextAlign = ContentAlignment.MiddleCenter
            lblNumber8.TextAlign = ContentAlignment.MiddleCenter
            lblNumber9.TextAlign = ContentAlignment.MiddleCenter

            pctPrevious.Top = 15
            lblNumber1.Top = 15
            lblNumber2.Top = 15
            lblNumber3.Top = 15
            lblNumber4.Top = 15
            lblNumber5.Top = 15
            lblNumber6.Top = 15
            lblNumber7.Top = 15
            lblNumber8.Top = 15
            lblNumber9.Top = 15
            pctNext.Top = 15

            btnExit.Width = 57
            btnExit.Height = 24
            ' The "/" gives a Double, which is rounded when stored in the Integer Left. For
            ' example, a client width of 584 gives (584 - 57) / 2 = 263.5, stored as 264.
            btnExit.Left = (ClientSize.Width - btnExit.Width) / 2
            btnExit.Top = ClientSize.Height - 7 - btnExit.Height
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the caption from the artist name and, in Album mode, the album name, giving for
    ''' example "Album Art - Artist - Album". With no artist selected (ID 0 or less), the artist
    ''' part is left out. Each lookup filters a shared recordset and clears the filter afterwards,
    ''' so other code sees all rows again.
    ''' </summary>
    Private Sub SetFormCaption()
        Try
            Dim strName As String = ""
            If clsSelectedArtist.ID > 0 Then
                rsArtist.Filter = "Id = " & clsSelectedArtist.ID
                strName = rsArtist.Fields("Name").Value
                rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone
            End If

            Select Case strMaintainPictureMode
                Case "Artist"
                    'Set the form caption
                    If Len(strName) > 0 Then Me.Text = "Artist Pictures - " & strName Else Me.Text = "Artist Pictures"
                Case "Album"
                    ' The trailing " - " lets the album name be appended directly. Without an
                    ' artist name, the caption becomes "Album Art - " followed by the album name.
                    If Len(strName) > 0 Then Me.Text = "Album Art - " & strName & " - " Else Me.Text = "Album Art - "
                    rsAlbum.Filter = "Id = " & clsSelectedAlbum.ID
                    Me.Text = Me.Text & rsAlbum.Fields("Name").Value
                    rsAlbum.Filter = ADODB.FilterGroupEnum.adFilterNone
            End Select

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sizes every picture box and caption on the frame to fit a grid of the given shape, then
    ''' places pct1..pctN row by row with each caption directly beneath its box. Callers pass the
    ''' combo selections as strings, which are converted to Integer on the way in. It also records
    ''' IntNumberPerPage, so it must run after AddPictureBoxesToForm has brought the control count
    ''' into line.
    ''' </summary>
    Private Sub SizeAndPositionPictureBoxes(ByVal NumberOfPicturesWide As Integer, ByVal NumberOfPicturesHigh As Integer)
        Try
            Dim i As Integer
            Dim intTop As Integer
            Dim LeftRow As Short
            Dim IntColumn As Short
            Dim PreviousPictureBox As New PictureBox
            Dim RightPictureBox As New PictureBox
            Dim LblCaption As New Label
            Dim intPictureHeight As Integer
            Dim intPictureWidth As Integer

            intPictureWidth = 0
            intPictureHeight = 0
            intTop = 0
            LeftRow = 0
            IntColumn = 0

            ' Stored for paging; for example, 3 wide by 2 high gives 6 per page.
            IntNumberPerPage = NumberOfPicturesWide * NumberOfPicturesHigh
            ' The frame width is shared out after one 7-pixel gap left of each column and one at
            ' the right. For example, a frame width of 493 and 3 wide gives (493 - 4*7) / 3 = 155.
            intPictureWidth = (fraMaintainPicture.Width - ((NumberOfPicturesWide + 1) * 7)) / NumberOfPicturesWide
            ' Takes off the combo row, (high + 1) 7-pixel gaps and one 21-pixel caption strip per
            ' row before dividing. For example, a frame height of 600, combo top 15, combo height
            ' 21 and 2 high give (600 - 15 - 21 - 21 - 42) / 2 = 250.5, stored as 250.
            intPictureHeight = (fraMaintainPicture.Height - CmbNoOfPicturesHigh.Top - CmbNoOfPicturesHigh.Height - ((NumberOfPicturesHigh + 1) * 7) - (NumberOfPicturesHigh * 21)) / NumberOfPicturesHigh

            'Set the width and height on all the picture boxes
            For Each ctl As Object In fraMaintainPicture.Controls
                ' Boxes tagged "Navigation" keep their own size. Only labels whose names start
                ' with "lblCaption" are resized, so the page-number labels are left untouched.
                Select Case ctl.GetType().Name
                    Case "PictureBox"
                        If ctl.tag <> "Navigation" Then
                            ctl.Width = intPictureWidth
                            ctl.Height = intPictureHeight
                        End If
                    Case "Label"
                        If Mid(ctl.name, 1, 10) = "lblCaption" Then
                            ctl.Width = intPictureWidth
                            ctl.Height = 21
                            ctl.TextAlign = ContentAlignment.MiddleCenter
                        End If
                    Case Else

                End Select
            Next ctl

            'Set the top and left positions on the picture boxes
            intTop = cmbNoOfPicturesWide.Top + cmbNoOfPicturesWide.Height + 7
            ' i walks 1..wide*high in row-major order, matching the pctN and lblCaptionN names
            ' created by AddPictureBoxesToForm.
            i = 1

            For LeftRow = 0 To NumberOfPicturesHigh - 1
                ' IntColumn runs over the absolute box indices of this row. Only its first value
                ' is tested, to tell the row's first box from the rest.
                For IntColumn = NumberOfPicturesWide * LeftRow To NumberOfPicturesWide * LeftRow + NumberOfPicturesWide - 1
                    ' The first box in a row starts at the left margin at the current row top. The
                    ' next row top is then pushed down by the box height, the 21-pixel caption and
                    ' a 7-pixel gap.
                    If IntColumn = NumberOfPicturesWide * LeftRow Then
                        RightPictureBox = fraMaintainPicture.Controls("pct" & i)
                        RightPictureBox.Left = 7
                        RightPictureBox.Top = intTop
                        intTop = RightPictureBox.Top + RightPictureBox.Height + 21 + 7
                    Else
                        'If the top row then just move right
                        RightPictureBox = fraMaintainPicture.Controls("pct" & i)
                        ' Later boxes in the row sit one 7-pixel gap to the right of the previous
                        ' box and share its top.
                        RightPictureBox.Left = PreviousPictureBox.Left + PreviousPictureBox.Width + 7
                        RightPictureBox.Top = PreviousPictureBox.Top
                    End If
                    MaintainPictureBoxSizeMode(RightPictureBox)

                    LblCaption = fraMaintainPicture.Controls("lblCaption" & i)
                    LblCaption.Left = RightPictureBox.Left
                    ' The caption sits flush under its picture, filling the 21 pixels reserved per
                    ' row.
                    LblCaption.Top = RightPictureBox.Top + RightPictureBox.Height
                    'Record the previous peicturebox
                    PreviousPictureBox = RightPictureBox
                    i = i + 1
                Next
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Redoes the frame and grid layout for the new client size. This happens only after loading
    ''' has finished, because Load sets the form size before the combo boxes have a selection to
    ''' read.
    ''' </summary>
    Private Sub frmMaintainPicture_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If blnInitialLoad = False And blnWindowsInitialLoad = False Then
                'Position all the controls
                SizeAndPositionControls()
                'Positiojn all the picture boxes
                SizeAndPositionPictureBoxes(cmbNoOfPicturesWide.SelectedItem.ToString, CmbNoOfPicturesHigh.SelectedItem.ToString)
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub SetToolTipText()
        Try
            ttp.SetToolTip(CmbNoOfPicturesHigh, "Number of pictures to be displayed vertically")
            ttp.SetToolTip(cmbNoOfPicturesWide, "Number of pictures to be displayed horizontally")
            ttp.SetToolTip(pctNext, "Next page")
            ttp.SetToolTip(pctPrevious, "Previous page")
            ttp.SetToolTip(btnExit, "Exit")
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a chosen file as the next picture of the current source. The full path is split at the
    ''' directory separator: the last piece is the file name, and the rest, trailing separator
    ''' included, is the directory. For example, Pics\Band\a.jpg gives "Pics\Band\" and "a.jpg".
    ''' Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub mnuFileAddPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileAddPicture.Click
        Try
            Dim strFolderList() As String
            Dim intSequence As Integer
            Dim strtext As String = ""
            Dim strPictureDirectory As String
            Dim strPictureFileName As String

            strPictureDirectory = ""
            strPictureFileName = ""
            intSequence = 0

            SetInitialDialogDirectory()
            If dlgOpenPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFolderList = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)
                strtext = strFolderList(UBound(strFolderList))
                strPictureDirectory = Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strtext))
                strPictureFileName = strtext

                'Get the picture title
                SelectedPicture.Caption = ""
                ' Caption and notes are cleared first, then the details form is opened in Add
                ' mode. Whatever it leaves in SelectedPicture is stored with the new record.
                SelectedPicture.Notes = ""
                strMaintainPictureCaptionMode = "Add"
                OpenForm(frmMaintainPictureDetails)

                intSequence = CalulateNextAvaliablePictureSequence(intSourceID, strMaintainPictureMode)
                MaintainPictureRecord(0, intSourceID, strMaintainPictureMode, strPictureDirectory, strPictureFileName, SelectedPicture.Caption, SelectedPicture.Notes, intSequence, False)
                ' A sequence of 0 means this is the source's first picture, so it is made the
                ' default picture straight away.
                If intSequence = 0 Then
                    SetPictureDefault(intSequence)
                End If
                ' Recounts the pictures and refreshes the page strip and the current page, so the
                ' new picture appears.
                CalculateNumberOfPages()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the open dialog: sets the filter, clears the last file name and picks a starting
    ''' folder. It starts in the base image directory plus the artist's sort name, with illegal file
    ''' characters replaced, going on into the Artist or Album sub-directory from reference data
    ''' when that exists. If the artist folder is missing, the dialog starts in the base image
    ''' directory.
    ''' </summary>
    Private Sub SetInitialDialogDirectory()
        Try
            Dim strArtistSortName As String = ""
            dlgOpenPicture.Filter = "jpeg|*.jpg|All Picture Files|*.jpg;*.bmp;*.cur;*.ico;*.gif;*.jpg"
            dlgOpenPicture.FileName = ""

            ' The artist's sort name is read in both modes, since the album sub-directory is also
            ' appended to the artist's folder.
            rsArtist.Filter = "Id = " & clsSelectedArtist.ID
            strArtistSortName = ReplaceIllegalFileCharacters(rsArtist.Fields("Sortname").Value)
            rsArtist.Filter = ADODB.FilterGroupEnum.adFilterNone

            If Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName) = True Then
                dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName
                Select Case strMaintainPictureMode
                    Case "Artist"
                        If Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.ArtistSubDirectory) Then
                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.ArtistSubDirectory
                        End If
                    Case "Album"
                        If Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty) = True Then
                            dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName & clsReferenceData.AlbumArtSubDirecoty
                        End If
                End Select
            Else
                If Directory.Exists(clsReferenceData.ImageDirectory & strArtistSortName) = True Then
                    dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory & strArtistSortName
                Else
                    dlgOpenPicture.InitialDirectory = clsReferenceData.ImageDirectory
                End If
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Centres the strip made of the previous arrow, the visible page labels and the next arrow,
    ''' each 20 pixels wide. It then chains the labels left to right and puts the next arrow after
    ''' the last visible one. It relies on DisplayPageNavigationButtons making labels visible as an
    ''' unbroken run from lblNumber1.
    ''' </summary>
    Private Sub PositionPageNumberLabels()
        Try
            ' Above nine pages the strip is always nine labels plus two arrows: 11 × 20 = 220
            ' pixels.
            If intNumberOfPages > 9 Then
                pctPrevious.Left = ((fraMaintainPicture.Width) - 220) / 2
            Else
                ' For example, 3 pages in a 493-pixel frame give (493 - 5*20) / 2 = 196.5, stored
                ' as 196.
                pctPrevious.Left = ((fraMaintainPicture.Width) - ((intNumberOfPages + 2) * 20)) / 2
            End If
            If lblNumber1.Visible = True Then lblNumber1.Left = pctPrevious.Left + pctPrevious.Width Else pctNext.Left = pctPrevious.Left + pctPrevious.Width
            ' In each single-line If, the colon-separated Exit Sub belongs to the Else branch. The
            ' chain therefore stops at the first hidden label, after placing the next arrow.
            If lblNumber2.Visible = True Then lblNumber2.Left = lblNumber1.Left + lblNumber1.Width Else pctNext.Left = lblNumber1.Left + lblNumber1.Width : Exit Sub
            If lblNumber3.Visible = True Then lblNumber3.Left = lblNumber2.Left + lblNumber2.Width Else pctNext.Left = lblNumber2.Left + lblNumber2.Width : Exit Sub
            If lblNumber4.Visible = True Then lblNumber4.Left = lblNumber3.Left + lblNumber3.Width Else pctNext.Left = lblNumber3.Left + lblNumber3.Width : Exit Sub
            If lblNumber5.Visible = True Then lblNumber5.Left = lblNumber4.Left + lblNumber4.Width Else pctNext.Left = lblNumber4.Left + lblNumber4.Width : Exit Sub
            If lblNumber6.Visible = True Then lblNumber6.Left = lblNumber5.Left + lblNumber5.Width Else pctNext.Left = lblNumber5.Left + lblNumber5.Width : Exit Sub
            If lblNumber7.Visible = True Then lblNumber7.Left = lblNumber6.Left + lblNumber6.Width Else pctNext.Left = lblNumber6.Left + lblNumber6.Width : Exit Sub
            If lblNumber8.Visible = True Then lblNumber8.Left = lblNumber7.Left + lblNumber7.Width Else pctNext.Left = lblNumber7.Left + lblNumber7.Width : Exit Sub
            ' With all nine labels visible, both the ninth label and the next arrow are placed.
            If lblNumber9.Visible = True Then lblNumber9.Left = lblNumber8.Left + lblNumber8.Width : pctNext.Left = lblNumber9.Left + lblNumber9.Width Else pctNext.Left = lblNumber8.Left + lblNumber8.Width : Exit Sub
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows one label per page up to nine, numbered 1..n, positions the strip, and then re-selects
    ''' a page through ChangePage.
    ''' </summary>
    Private Sub DisplayPageNavigationButtons()
        Try
            lblNumber1.Visible = False
            lblNumber2.Visible = False
            lblNumber3.Visible = False
            lblNumber4.Visible = False
            lblNumber5.Visible = False
            lblNumber6.Visible = False
            lblNumber7.Visible = False
            lblNumber8.Visible = False
            lblNumber9.Visible = False

            ' Labels are shown in order, so with 4 pages lblNumber1..lblNumber4 are visible and
            ' read 1..4.
            If intNumberOfPages > 0 Then lblNumber1.Visible = True : lblNumber1.Text = 1
            If intNumberOfPages > 1 Then lblNumber2.Visible = True : lblNumber2.Text = 2
            If intNumberOfPages > 2 Then lblNumber3.Visible = True : lblNumber3.Text = 3
            If intNumberOfPages > 3 Then lblNumber4.Visible = True : lblNumber4.Text = 4
            If intNumberOfPages > 4 Then lblNumber5.Visible = True : lblNumber5.Text = 5
            If intNumberOfPages > 5 Then lblNumber6.Visible = True : lblNumber6.Text = 6
            If intNumberOfPages > 6 Then lblNumber7.Visible = True : lblNumber7.Text = 7
            If intNumberOfPages > 7 Then lblNumber8.Visible = True : lblNumber8.Text = 8
            If intNumberOfPages > 8 Then lblNumber9.Visible = True : lblNumber9.Text = 9

            PositionPageNumberLabels()

            ' Keeps the current page after a refresh while that page still exists. During Load, or
            ' when the page count has dropped below it (for example after deleting the only
            ' picture on the last page), it falls back to page 1.
            If IntCurrentPageNumber <= intNumberOfPages And blnInitialLoad = False Then
                Dim lbl As New Label
                ' Page numbers beyond nine have no label of their own. lblNumber9 is given the
                ' page number, and ChangePage then renumbers the strip around it.
                If IntCurrentPageNumber > 9 Then lblNumber9.Text = IntCurrentPageNumber : lbl = lblNumber9 Else lbl = fraMaintainPicture.Controls("lblNumber" & IntCurrentPageNumber)
                ChangePage(lbl)
            Else
                ' Zeroed before the fallback; ChangePage then sets it to 1 from the label text.
                IntCurrentPageNumber = 0
                ChangePage(lblNumber1)
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns every page label to the normal text colour and clears its Tag, removing the
    ''' "Selected" marker that the hover handlers check.
    ''' </summary>
    Private Sub RemoveLabelHighlightColours()
        Try
            lblNumber1.ForeColor = clrText : lblNumber1.Tag = ""
            lblNumber2.ForeColor = clrText : lblNumber2.Tag = ""
            lblNumber3.ForeColor = clrText : lblNumber3.Tag = ""
            lblNumber4.ForeColor = clrText : lblNumber4.Tag = ""
            lblNumber5.ForeColor = clrText : lblNumber5.Tag = ""
            lblNumber6.ForeColor = clrText : lblNumber6.Tag = ""
            lblNumber7.ForeColor = clrText : lblNumber7.Tag = ""
            lblNumber8.ForeColor = clrText : lblNumber8.Tag = ""
            lblNumber9.ForeColor = clrText : lblNumber9.Tag = ""
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Highlights page labels and arrows in red on hover. This is skipped for the control tagged
    ''' "Selected", so the current page keeps its orange colour.
    ''' </summary>
    Private Sub lblNumber_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNumber9.MouseEnter, lblNumber8.MouseEnter, lblNumber7.MouseEnter, lblNumber6.MouseEnter, lblNumber5.MouseEnter, lblNumber4.MouseEnter, lblNumber3.MouseEnter, lblNumber2.MouseEnter, lblNumber1.MouseEnter, pctPrevious.MouseEnter, pctNext.MouseEnter
        Try
            If sender.Tag <> "Selected" Then
                sender.ForeColor = Color.Red
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Restores the normal colour on leave, again leaving the selected label orange.
    ''' </summary>
    Private Sub lblNumber_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNumber9.MouseLeave, lblNumber8.MouseLeave, lblNumber7.MouseLeave, lblNumber6.MouseLeave, lblNumber5.MouseLeave, lblNumber4.MouseLeave, lblNumber3.MouseLeave, lblNumber2.MouseLeave, lblNumber1.MouseLeave, pctNext.MouseLeave, pctPrevious.MouseLeave
        Try
            If sender.tag <> "Selected" Then
                sender.ForeColor = clrText
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' A page label click goes straight to ChangePage, which reads the page number from the label's
    ''' text.
    ''' </summary>
    Private Sub lblNumber_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNumber9.MouseClick, lblNumber8.MouseClick, lblNumber7.MouseClick, lblNumber6.MouseClick, lblNumber5.MouseClick, lblNumber4.MouseClick, lblNumber3.MouseClick, lblNumber2.MouseClick, lblNumber1.MouseClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ChangePage(sender)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the label right of the highlighted one; with more than nine pages, ChangePage
    ''' re-centres the strip. For example, with 20 pages and page 10 on lblNumber5, lblNumber6 reads
    ''' 11, and page 11 is then shown on lblNumber5.
    ''' </summary>
    Private Sub pctNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctNext.Click
        Try
            If IntCurrentPageNumber >= intNumberOfPages Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Dim lblNumber As New Label
            lblNumber = fraMaintainPicture.Controls("lblNumber" & (intLblNumberSelected + 1))
            ChangePage(lblNumber)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the next arrow: takes the label left of the highlighted one, and does nothing on
    ''' page 1.
    ''' </summary>
    Private Sub pctPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctPrevious.Click
        Try
            If IntCurrentPageNumber <= 1 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Dim lblNumber As New Label
            lblNumber = fraMaintainPicture.Controls("lblNumber" & (intLblNumberSelected - 1))
            ChangePage(lblNumber)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both grid-size combo boxes from reference data and restores the last chosen sizes.
    ''' Items are added from the maximum down to 1, so index 0 holds the maximum and a saved value v
    ''' sits at index max - v. For example, a maximum of 5 and a saved 3 give index 2, which holds
    ''' 3.
    ''' </summary>
    Private Sub AddPictureNumbersToComboBox()
        Try
            Dim i As Short
            Dim intWide As Integer
            Dim intHigh As Integer

            i = 0
            intWide = 0
            intHigh = 0

            'Clear the combobox
            cmbNoOfPicturesWide.Items.Clear()
            CmbNoOfPicturesHigh.Items.Clear()

            'Get the last choosen number of pictures from Reference Data Table
            rsReference.Filter = "Type = 'Picture' and Code = 'MaxNumberPictures' and SubCode = 'Wide'"
            intWide = rsReference.Fields("Details").Value
            'Now add the items to the combo box
            For i = intWide To 1 Step -1
                cmbNoOfPicturesWide.Items.Add(i)
            Next

            rsReference.Filter = "Type = 'Picture' and Code = 'MaxNumberPictures' and SubCode = 'High'"
            intHigh = rsReference.Fields("Details").Value
            'Now add the items to the combo box
            For i = intHigh To 1 Step -1
                CmbNoOfPicturesHigh.Items.Add(i)
            Next

            'Select the value that wes selected tha last time welearnt created/altered
            rsReference.Filter = "Type = 'Picture' and Code = 'SelectedNumberPictures' and SubCode = 'Wide'"
            ' Setting SelectedIndex raises SelectedIndexChanged, which does nothing here because
            ' blnInitialLoad is set during Load.
            cmbNoOfPicturesWide.SelectedIndex = (intWide - CInt(rsReference.Fields("Details").Value))

            rsReference.Filter = "Type = 'Picture' and Code = 'SelectedNumberPictures' and SubCode = 'High'"
            CmbNoOfPicturesHigh.SelectedIndex = (intHigh - CInt(rsReference.Fields("Details").Value))

            ' Clears the filter so later users of rsReference see all rows.
            rsReference.Filter = ADODB.FilterGroupEnum.adFilterNone
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Brings the number of pctN/lblCaptionN pairs on the frame to wide × high, using
    ''' IntNumberPerPage as the number currently present. Growing from 4 to 6 creates pct5, pct6 and
    ''' their captions; shrinking from 6 to 4 removes and disposes pairs 5 and 6. Equal counts do
    ''' nothing. Sizes and positions are left to SizeAndPositionPictureBoxes.
    ''' </summary>
    Private Sub AddPictureBoxesToForm(ByVal NewNumberOfPicturesWide As Integer, ByVal NewNumberOfPicturesHigh As Integer)
        Try
            Dim i As Short
            Dim intNumberOfPicturesSelected As Integer
            Dim lblCaption As Label
            Dim pct As PictureBox
            Dim lblCaptionOld As Label
            Dim pctOld As PictureBox

            intNumberOfPicturesSelected = 0
            i = 0
            intNumberOfPicturesSelected = NewNumberOfPicturesWide * NewNumberOfPicturesHigh

            If IntNumberPerPage < intNumberOfPicturesSelected Then
                For i = IntNumberPerPage + 1 To intNumberOfPicturesSelected
                    pct = New PictureBox
                    lblCaption = New Label
                    pct.Name = "pct" & i
                    FormatPictureBox(pct)
                    lblCaption.Name = "lblCaption" & i
                    ' Long captions are cut short with an ellipsis in the fixed-width caption
                    ' strip.
                    lblCaption.AutoEllipsis = True
                    FormatLabel(lblCaption)
                    ' Each new box is wired to pct_MouseClick, which identifies the box by the
                    ' number in its name.
                    AddHandler pct.MouseClick, AddressOf pct_MouseClick
                    fraMaintainPicture.Controls.Add(pct)
                    fraMaintainPicture.Controls.Add(lblCaption)
                Next i
            Else
                For i = intNumberOfPicturesSelected + 1 To IntNumberPerPage
                    ' The control collection's string lookup ignores case, so "Pct" finds the
                    ' boxes named "pct".
                    pctOld = fraMaintainPicture.Controls("Pct" & i)
                    lblCaptionOld = fraMaintainPicture.Controls("lblCaption" & i)
                    fraMaintainPicture.Controls.Remove(pctOld)
                    fraMaintainPicture.Controls.Remove(lblCaptionOld)
                    ' Disposed after removal, because a control taken out of the collection is no
                    ' longer disposed along with the form.
                    pctOld.Dispose()
                    lblCaptionOld.Dispose()
                Next i
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles clicks on any grid box. The box number comes from the name after "pct" (for example,
    ''' "pct12" gives 12) and is stored before the checks, so the context-menu commands know which
    ''' box was chosen. Boxes with an empty Tag ignore the click. Any button other than left opens
    ''' the picture context menu at the mouse position.
    ''' </summary>
    Private Sub pct_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            intSelPictureNumber = Mid(sender.name, 4)
            If (Len(sender.tag)) > 0 Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    Dim intSeq As Integer = 0
                    ' For example, page 2 of a 6-box grid, box 4, gives (2 - 1) × 6 + 4 - 1 = 9.
                    intSeq = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1
                    DisplayPictureWithDetails(intSourceID, strMaintainPictureMode, intSeq)
                Else
                    'set the form and conext menu strip name then populate it and show it
                    PopulateContextMenu(Me.Name, "pct", "Picture", "", cmsMaintainPicture)
                    ' Cursor.Position is in screen coordinates, which is what
                    ' ContextMenuStrip.Show(x, y) expects.
                    cmsMaintainPicture.Show(sender.Cursor.position.x, sender.Cursor.position.y)
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' When either grid dimension changes, both current choices are saved to reference data, then
    ''' the boxes are added or removed, laid out again and the pages recounted.
    ''' AddPictureBoxesToForm must run before SizeAndPositionPictureBoxes, because it reads the old
    ''' per-page count that the layout then overwrites.
    ''' </summary>
    Private Sub cmbNoOfPictures_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNoOfPicturesWide.SelectedIndexChanged, CmbNoOfPicturesHigh.SelectedIndexChanged
        Try
            'Dont do anything if this is the initial loading of the form
            If blnInitialLoad = False Then
                MaintainReferenceData("Picture", "SelectedNumberPictures", "Wide", cmbNoOfPicturesWide.SelectedItem.ToString)
                MaintainReferenceData("Picture", "SelectedNumberPictures", "High", CmbNoOfPicturesHigh.SelectedItem.ToString)
                AddPictureBoxesToForm(cmbNoOfPicturesWide.SelectedItem.ToString, CmbNoOfPicturesHigh.SelectedItem.ToString)
                SizeAndPositionPictureBoxes(cmbNoOfPicturesWide.SelectedItem.ToString, CmbNoOfPicturesHigh.SelectedItem.ToString)
                CalculateNumberOfPages()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The owner-drawn combo items are painted by the shared DrawComboBoxItems.
    ''' </summary>
    Private Sub cmbNoOfPictures_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles CmbNoOfPicturesHigh.DrawItem, cmbNoOfPicturesWide.DrawItem
        Try
            DrawComboBoxItems(sender, e)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Central refresh after any change: picks the source ID by mode, counts that source's rows in
    ''' rsPicture, works out the number of pages, and redraws the page strip and the current page.
    ''' </summary>
    Private Sub CalculateNumberOfPages()
        Try
            Dim db As Double
            db = 0
            Select Case strMaintainPictureMode
                Case "Album"
                    intSourceID = clsSelectedAlbum.ID
                Case "Artist"
                    intSourceID = clsSelectedArtist.ID
            End Select
            rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "'"
            intNumberOfPictures = rsPicture.RecordCount
            intMaxSequenceNumber = intNumberOfPictures - 1
            rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

            If intNumberOfPictures > 0 Then
                ' Rounds up: 14 pictures at 6 per page gives 14 \ 6 = 2 with a remainder of 2, so
                ' 3 pages.
                intNumberOfPages = intNumberOfPictures \ IntNumberPerPage
                db = intNumberOfPictures Mod IntNumberPerPage
                If db > 0 Then intNumberOfPages = intNumberOfPages + 1
            Else
                ' With no pictures there is still one empty page, so lblNumber1 and page 1 exist
                ' after every refresh.
                intNumberOfPages = 1
            End If

            ' Ends in ChangePage, which reloads the pictures on the chosen page.
            DisplayPageNavigationButtons()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the page written on lblPage current. It hides the previous arrow on page 1 and the
    ''' next arrow on the last page, clears the old highlight, renumbers the nine labels, highlights
    ''' the label now showing the page, records the page and loads its pictures. With nine or fewer
    ''' pages the labels read 1..9 and the passed label stays selected.
    ''' </summary>
    Private Sub ChangePage(ByVal lblPage As Label)
        Try
            Dim intPage As Integer = 0
            ' The page number comes from the label text, converted implicitly to Integer.
            intPage = lblPage.Text

            If intPage = 1 Then
                pctPrevious.Image = Nothing
            Else
                pctPrevious.Image = frmMain.imgIcon.Images("ArrowLeft")
            End If

            If intPage = intNumberOfPages Then
                pctNext.Image = Nothing
            Else
                pctNext.Image = frmMain.imgIcon.Images("ArrowRight")
            End If

            RemoveLabelHighlightColours()

            ' Above nine pages the strip is a window of nine page numbers. Pages 1 to 3 show 1..9,
            ' pages 5 up to pages - 4 are centred on lblNumber5, and the last four pages show the
            ' final nine. Page 4 matches none of these cases, so the strip keeps its numbers and
            ' the passed label stays selected.
            If intNumberOfPages > 9 Then
                If intPage > 4 And intPage < (intNumberOfPages - 3) Then
                    lblNumber9.Text = intPage + 4
                    lblNumber8.Text = intPage + 3
                    lblNumber7.Text = intPage + 2
                    lblNumber6.Text = intPage + 1
                    lblNumber5.Text = intPage
                    lblNumber4.Text = intPage - 1
                    lblNumber3.Text = intPage - 2
                    lblNumber2.Text = intPage - 3
                    lblNumber1.Text = intPage - 4
                    ' For example, with 20 pages, page 12 makes the labels read 8..16, and
                    ' lblNumber5 holds 12.
                    lblPage = lblNumber5
                End If
                If intPage < 4 Then
                    lblNumber1.Text = 1
                    lblNumber2.Text = 2
                    lblNumber3.Text = 3
                    lblNumber4.Text = 4
                    lblNumber5.Text = 5
                    lblNumber6.Text = 6
                    lblNumber7.Text = 7
                    lblNumber8.Text = 8
                    lblNumber9.Text = 9
                    ' Pages 1 to 3 sit on the label of the same number.
                    lblPage = fraMaintainPicture.Controls("lblNumber" & intPage)
                End If
                If intPage > intNumberOfPages - 4 Then
                    lblNumber1.Text = intNumberOfPages - 8
                    lblNumber2.Text = intNumberOfPages - 7
                    lblNumber3.Text = intNumberOfPages - 6
                    lblNumber4.Text = intNumberOfPages - 5
                    lblNumber5.Text = intNumberOfPages - 4
                    lblNumber6.Text = intNumberOfPages - 3
                    lblNumber7.Text = intNumberOfPages - 2
                    lblNumber8.Text = intNumberOfPages - 1
                    lblNumber9.Text = intNumberOfPages
                    ' Picks the label that now holds the page. For example, with 20 pages, page 18
                    ' makes the labels read 12..20, and 9 - (20 - 18) = 7 selects lblNumber7.
                    lblPage = fraMaintainPicture.Controls("lblNumber" & (9 - (intNumberOfPages - intPage)))
                End If
            Else
                lblNumber1.Text = 1
                lblNumber2.Text = 2
                lblNumber3.Text = 3
                lblNumber4.Text = 4
                lblNumber5.Text = 5
                lblNumber6.Text = 6
                lblNumber7.Text = 7
                lblNumber8.Text = 8
                lblNumber9.Text = 9
            End If

            ' The last character of the label name, 1 to 9, since the labels are
            ' lblNumber1..lblNumber9; the next and previous arrows work from it.
            intLblNumberSelected = Mid(lblPage.Name, Len(lblPage.Name))

            lblPage.ForeColor = Color.Orange
            ' The Tag marker stops the hover handlers from recolouring the current page label.
            lblPage.Tag = "Selected"
            'Record the new page number
            IntCurrentPageNumber = intPage
            ChangePictures()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid for the current page. Box k shows sequence (page - 1) × per-page + k - 1
    ''' while that sequence is below the picture count, and the remaining boxes are reset. For
    ''' example, with 14 pictures, 6 per page and page 3, boxes 1 and 2 show sequences 12 and 13,
    ''' and boxes 3 to 6 are emptied.
    ''' </summary>
    Private Sub ChangePictures()
        Try
            Dim intSeq As Integer = 0
            Dim intPicureLoop As Short = 0
            Dim pct As New PictureBox

            ' Equal to (page - 1) × per-page: the 0-based sequence of the first picture on the
            ' page.
            intSeq = (IntCurrentPageNumber * IntNumberPerPage) - IntNumberPerPage
            For intPicureLoop = 1 To IntNumberPerPage
                If intSeq < intNumberOfPictures Then
                    pct = fraMaintainPicture.Controls("pct" & intPicureLoop)
                    LoadPicture(pct, intSeq)
                Else
                    'Delete Thye picture as it is not neccesary to show it
                    pct = fraMaintainPicture.Controls("pct" & intPicureLoop)
                    ResetPictureBox(pct, fraMaintainPicture)
                End If
                intSeq = intSeq + 1
            Next

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one picture into a box by its sequence. rsPicture is reloaded through SelectAllRecords
    ''' and filtered to this source, mode and sequence, and the stored directory and file name are
    ''' handed to modPicture.LoadPicture. The box's tooltip shows the stored caption followed by the
    ''' enlarge hint, or the hint alone when there is no caption.
    ''' </summary>
    Private Sub LoadPicture(ByVal pct As PictureBox, ByVal Sequence As Integer)
        Try
            Dim LblCaption As New Label
            SelectAllRecords(rsPicture, "Picture")
            rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and Sequence = " & Sequence
            modPicture.LoadPicture(rsPicture.Fields("PictureDirectory").Value, rsPicture.Fields("PictureFileName").Value, pct, strMaintainPictureMode, False, True, False, False)

            'Now load the picture caption
            LblCaption = fraMaintainPicture.Controls("lblCaption" & Mid(pct.Name, 4))
            If Len(rsPicture.Fields("Caption").Value) > 0 Then
                LblCaption.Text = rsPicture.Fields("Caption").Value
                ttp.SetToolTip(pct, rsPicture.Fields("Caption").Value & ", Click to enlarge")

            Else
                LblCaption.Text = ""
                ttp.SetToolTip(pct, "Click to enlarge")
            End If
            ' The filter is cleared so other users of rsPicture see every row.
            rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared SelectedPicture caption and notes before closing, so the next user of
    ''' SelectedPicture starts empty.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            SelectedPicture.Notes = ""
            SelectedPicture.Caption = ""
            Me.Close()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches the picture context-menu commands by item name. Only ToolStripMenuItem clicks are
    ''' acted on; other item types return at once. The menu is closed before the command runs, so it
    ''' does not stay open while the file and details dialogs are shown. Every command works on the
    ''' box whose number pct_MouseClick stored in intSelPictureNumber.
    ''' </summary>
    Private Sub cmsMaintainPicture_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsMaintainPicture.ItemClicked
        Try
            Dim cmt2 As Object
            Dim intSeq As Integer
            cmt2 = e.ClickedItem
            If cmt2.GetType().Name = "ToolStripMenuItem" Then
            Else
                Exit Sub
            End If

            sender.close()

            Me.Cursor = Cursors.WaitCursor
            Select Case e.ClickedItem.Name
                Case "PictureInsertBefore"
                    InsertPictureBefore()
                Case "PictureInsertAfter"
                    InsertPictureAfter()
                Case "PictureDelete"
                    DeletePicture()
                Case "PictureDetailsMaintain"
                    MaintainPictureDetails()
                Case "PictureDefault"
                    intSeq = 0
                    ' Uses the same sequence formula as pct_MouseClick: (page - 1) × per-page +
                    ' box - 1.
                    intSeq = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1
                    SetPictureDefault(intSeq)
            End Select
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a chosen file at the clicked picture's sequence. After the file and details dialogs,
    ''' every picture of this source at that sequence or later is moved up one, and the new record
    ''' takes the freed sequence. For example, with sequences 0 to 6, inserting before 4 turns the
    ''' old 4 to 6 into 5 to 7, and the new picture becomes 4. The shift must come first, or the new
    ''' record would be moved too.
    ''' </summary>
    Private Sub InsertPictureBefore()
        Try
            Dim strFolderList() As String
            Dim intSequence As Integer
            Dim strtext As String = ""
            Dim strPictureDirectory As String
            Dim strPictureFileName As String

            strPictureDirectory = ""
            strPictureFileName = ""
            intSequence = 0

            ' Worked out before the dialogs, from the page and box current when the menu was used.
            intSequence = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1

            SetInitialDialogDirectory()
            If dlgOpenPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFolderList = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)
                strtext = strFolderList(UBound(strFolderList))
                strPictureDirectory = Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strtext))
                strPictureFileName = strtext

                'Get the picture title
                SelectedPicture.Caption = ""
                SelectedPicture.Notes = ""
                strMaintainPictureCaptionMode = "Add"
                OpenForm(frmMaintainPictureDetails)

                ' The filter includes the clicked sequence itself (>=), because the new picture
                ' goes in front of it.
                rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence >= " & intSequence

                While Not rsPicture.EOF
                    rsPicture.Fields("Sequence").Value = rsPicture.Fields("Sequence").Value + 1
                    rsPicture.Update()
                    rsPicture.MoveNext()
                End While
                rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

                MaintainPictureRecord(0, intSourceID, strMaintainPictureMode, strPictureDirectory, strPictureFileName, SelectedPicture.Caption, SelectedPicture.Notes, intSequence, False)
                CalculateNumberOfPages()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works like InsertPictureBefore, but only the sequences after the clicked one are moved up,
    ''' and the new picture goes at the clicked sequence + 1. For example, clicking 4 of 0 to 6
    ''' turns the old 5 and 6 into 6 and 7, and the new picture becomes 5.
    ''' </summary>
    Private Sub InsertPictureAfter()
        Try
            Dim strFolderList() As String
            Dim intSequence As Integer
            Dim strtext As String = ""
            Dim strPictureDirectory As String
            Dim strPictureFileName As String
            strPictureDirectory = ""
            strPictureFileName = ""
            intSequence = 0

            intSequence = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1

            SetInitialDialogDirectory()
            If dlgOpenPicture.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFolderList = Split(dlgOpenPicture.FileName, IO.Path.DirectorySeparatorChar)
                strtext = strFolderList(UBound(strFolderList))
                strPictureDirectory = Mid(dlgOpenPicture.FileName, 1, Len(dlgOpenPicture.FileName) - Len(strtext))
                strPictureFileName = strtext

                'Get the picture title
                SelectedPicture.Caption = ""
                SelectedPicture.Notes = ""
                strMaintainPictureCaptionMode = "Add"
                OpenForm(frmMaintainPictureDetails)

                ' Strictly greater, so the clicked picture keeps its sequence.
                rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence > " & intSequence
                While Not rsPicture.EOF
                    rsPicture.Fields("Sequence").Value = rsPicture.Fields("Sequence").Value + 1
                    rsPicture.Update()
                    rsPicture.MoveNext()
                End While
                rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone

                intSequence = intSequence + 1
                MaintainPictureRecord(0, intSourceID, strMaintainPictureMode, strPictureDirectory, strPictureFileName, SelectedPicture.Caption, SelectedPicture.Notes, intSequence, False)
                CalculateNumberOfPages()
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the clicked picture's row and moves every later picture of the source down one. This
    ''' keeps the sequences a gap-free run from 0, which the count-based paging relies on. For
    ''' example, deleting 2 of 0 to 5 turns 3 to 5 into 2 to 4. If the deleted picture was the
    ''' default, the picture now at sequence 0 becomes the default.
    ''' </summary>
    Private Sub DeletePicture()
        Try
            Dim intSequence As Integer
            Dim blnDefault As Boolean

            intSequence = 0
            blnDefault = False

            intSequence = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1

            rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence = " & intSequence
            ' The Default flag has to be read before the row is deleted.
            If rsPicture.Fields("Default").Value = True Then
                blnDefault = True
            Else
                blnDefault = False
            End If

            If rsPicture.RecordCount > 0 Then rsPicture.Delete(ADODB.AffectEnum.adAffectCurrent)

            rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence > " & intSequence
            While Not rsPicture.EOF
                rsPicture.Fields("Sequence").Value = rsPicture.Fields("Sequence").Value - 1
                rsPicture.Update()
                rsPicture.MoveNext()
            End While
            rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone
            ' When no picture is left, SetPictureDefault finds no row at sequence 0 and blanks the
            ' owner's picture fields.
            If blnDefault = True Then SetPictureDefault(0)
            CalculateNumberOfPages()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Edits the clicked picture's caption and notes. The current values are placed in
    ''' SelectedPicture, the details form is opened in Maintain mode, and whatever SelectedPicture
    ''' holds when it returns is written back to the record. Recalculating the pages afterwards
    ''' reloads the grid, so the new caption shows.
    ''' </summary>
    Private Sub MaintainPictureDetails()
        Try
            Dim intSeq As Integer

            intSeq = 0

            intSeq = ((IntCurrentPageNumber - 1) * IntNumberPerPage) + intSelPictureNumber - 1

            rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence = " & intSeq
            ' Nothing is edited when no row has that sequence.
            If rsPicture.RecordCount > 0 Then
                SelectedPicture.Caption = rsPicture.Fields("Caption").Value
                SelectedPicture.Notes = rsPicture.Fields("Notes").Value
                strMaintainPictureCaptionMode = "Maintain"
                OpenForm(frmMaintainPictureDetails)
                rsPicture.Fields("Caption").Value = SelectedPicture.Caption
                rsPicture.Fields("Notes").Value = SelectedPicture.Notes
                rsPicture.Update()

            End If
            rsPicture.Filter = ADODB.FilterGroupEnum.adFilterNone
            CalculateNumberOfPages()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the picture at the given sequence the default for the current source. The old default
    ''' is cleared, the row is flagged, and its file is copied onto the artist or album record and
    ''' saved. If no row has that sequence, the owner's picture fields are blanked instead. In
    ''' either case blnDefaultPictureChanged is set for code outside this form.
    ''' </summary>
    Private Sub SetPictureDefault(ByVal Sequence As Integer)
        Try
            RemovePictureDeafult(intSourceID, strMaintainPictureMode)
            Select Case strMaintainPictureMode
                Case "Artist"
                    rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence = " & Sequence
                    ' PopulateArtistClass is called with the source ID before the picture fields
                    ' are set, and MaintainArtistRecord then saves the object.
                    PopulateArtistClass(clsSelectedArtist, intSourceID)

                    If rsPicture.RecordCount > 0 Then
                        rsPicture.Fields("Default").Value = True
                        rsPicture.Update()

                        clsSelectedArtist.PictureDirectory = rsPicture.Fields("PictureDirectory").Value
                        clsSelectedArtist.PictureFileName = rsPicture.Fields("PictureFileName").Value
                        MaintainArtistRecord(clsSelectedArtist)
                    Else
                        clsSelectedArtist.PictureDirectory = ""
                        clsSelectedArtist.PictureFileName = ""
                        MaintainArtistRecord(clsSelectedArtist)
                    End If
                    blnDefaultPictureChanged = True

                Case "Album"
                    rsPicture.Filter = "SourceID = " & intSourceID & " and SourceType = '" & strMaintainPictureMode & "' and sequence = " & Sequence
                    PopulateAlbumClass(clsSelectedAlbum, intSourceID)

                    If rsPicture.RecordCount > 0 Then
                        rsPicture.Fields("Default").Value = True
                        rsPicture.Update()

                        clsSelectedAlbum.PictureDirectory = rsPicture.Fields("PictureDirectory").Value
                        clsSelectedAlbum.PictureFileName = rsPicture.Fields("PictureFileName").Value
                        Dim strThumbNailFileName As String
                        ' For albums a thumbnail is recorded too, but only when the file named by
                        ' ThumbnailFileName exists in the picture's own directory; otherwise the
                        ' thumbnail fields are blanked.
                        strThumbNailFileName = ThumbnailFileName(clsSelectedAlbum.PictureFileName)
                        ' The stored directory keeps its trailing separator from the add handlers,
                        ' so the two trimmed parts are joined directly.
                        If File.Exists(Trim(clsSelectedAlbum.PictureDirectory) & Trim(strThumbNailFileName)) = True Then
                            clsSelectedAlbum.PictureThumbnailDirectory = clsSelectedAlbum.PictureDirectory
                            clsSelectedAlbum.PictureThumbnailFileName = strThumbNailFileName
                        Else
                            clsSelectedAlbum.PictureThumbnailDirectory = ""
                            clsSelectedAlbum.PictureThumbnailFileName = ""
                        End If
                        MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, True, Nothing, Nothing)
                    Else
                        clsSelectedAlbum.PictureDirectory = ""
                        clsSelectedAlbum.PictureFileName = ""
                        clsSelectedAlbum.PictureThumbnailDirectory = ""
                        clsSelectedAlbum.PictureThumbnailFileName = ""
                        MaintainAlbumRecord(clsSelectedAlbum, clsSelectedAlbum.ID, True, Nothing, Nothing)
                    End If
                    blnDefaultPictureChanged = True
            End Select
        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Sub

End Class
