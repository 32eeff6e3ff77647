Option Explicit On

''' <summary>
''' Shows the rsViewPicture records one at a time. On first load the window is sized once so the
''' largest picture fits; the previous and next buttons then only change which record is shown.
''' </summary>
Public Class frmViewPicture


#Region "Declarations"
    Private blnShowCaption As Boolean = False
    Private blnShowNotes As Boolean = False
    Private intMaxPictureIndex As Integer = 0
    Private blnFirstTimeIn As Boolean = False
    ''' <summary>
    ''' Zero-based position of the shown record within rsViewPicture. It is public so the caller can
    ''' choose the starting picture before the form loads. It stays between 0 and intMaxPictureIndex
    ''' because the button for a step past either end is hidden.
    ''' </summary>
    Public intCurrentPictureNumber As Integer = 0
#End Region

    Private Sub frmViewPicture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Kept hidden while every picture is loaded and the window resized; Visible is set
            ' back to True once sizing is done.
            Visible = False
            Cursor = Cursors.WaitCursor
            Icon = frmMain.Icon
            Text = "View Pictures"

            ' Format enabled, disabled, background color of all controls
            FormatForm(Me)

            ' Record count minus 1 bec zero based. (first one is 0 not 1)
            intMaxPictureIndex = rsViewPicture.RecordCount - 1

            ' Only while this is True does LoadPicture measure all pictures and size the window,
            ' so previous and next keep the size worked out here.
            blnFirstTimeIn = True

            'Load current picture
            LoadPicture()

            ' Set tooltip text
            SetToolTipText()

            blnFirstTimeIn = False
            Visible = True
            Cursor = Cursors.Default
            CenterToParent()

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub SizeAndPositionControls()

        ' Set size of caption and notes
        Try
            lblCaption.Height = 21
            lblCaption.Width = ClientSize.Width - 7 - 7
            rtbNotes.Width = ClientSize.Width - 7 - 7
            rtbNotes.Height = 50

            ' Position Caption and notes label
            lblCaption.Left = 7
            rtbNotes.Left = 7
            ' The notes box is 50 high and sits 7 above the close button, with the 21-high caption
            ' directly above it. These are the 21 + 50 reserved in the client height when the
            ' window is sized.
            rtbNotes.Top = (btnClose.Top - 50) - 7
            lblCaption.Top = rtbNotes.Top - 21

            If blnShowNotes = True Then
                rtbNotes.Visible = True
            Else
                rtbNotes.Visible = False
            End If

            If blnShowCaption = True Then
                lblCaption.Visible = True
            Else
                lblCaption.Visible = False
            End If

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub SizeAndPositionButton()
        ' Position close button
        Try

            btnClose.Width = 57
            btnClose.Height = 24
            btnClose.Top = ClientSize.Height - 7 - btnClose.Height
            ' Centres the button under the picture. With a picture 400 wide at Left 7: 7 + (400 -
            ' 57) / 2 = 178.5, which converts to 178.
            btnClose.Left = pctViewPicture.Left + (pctViewPicture.Width - btnClose.Width) / 2

            ' Set prev next button
            btnPreviousPicture.Width = 24
            btnPreviousPicture.Height = 24
            btnPreviousPicture.Left = btnClose.Left - 7 - btnPreviousPicture.Width
            btnPreviousPicture.Top = btnClose.Top

            btnNextPicture.Width = 24
            btnNextPicture.Height = 24
            btnNextPicture.Left = btnClose.Left + btnClose.Width + 7
            btnNextPicture.Top = btnClose.Top

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub SetToolTipText()

        ' Set tooltip for close button
        Try
            ttp.SetToolTip(btnClose, "Close")
            ttp.SetToolTip(rtbNotes, "Notes")

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub LoadPicture()

        Dim intPictureHeight As Integer = 0
        Dim intPictureWidth As Integer = 0
        Dim blnResizeForAll As Boolean = False
        Dim intTempFormClientHeight As Integer = 0
        Dim intTempFormClientWidth As Integer = 0
        Dim intThisPictureHeight As Integer = 0
        Dim intThisPictureWidth As Integer = 0

        Try

            rsViewPicture.MoveFirst()

            ' Check with popup window's client area
            '------------------------------------------------------------------------------- 
            ' If image height + others that take vert space + borders + Close btn + notes is
            ' more than working area of screen = the window client height then container height is
            ' working area - Others > if more than the container height then set sizemode to zoom!
            ' either case the existing image height will be overridden when setting container height
            ' If image width is > working area of screen = window client width then
            ' reduce the container width is  = working area - Others < This
            ' reductin in width will mean the hight shld be reduced by ratio (< width/image width)!
            '------------------------------------------------------------------------------- 

            '-----------------------------------------------------
            ' $$ Get, max height and max width of all picture
            ' $$ And see if it needs resize or not!
            '-----------------------------------------------------

            If blnFirstTimeIn = True Then

                ' Loop thru all picture to get the max width and height
                While rsViewPicture.EOF = False
                    ' Each picture is loaded into the picture box only to read its size. The
                    ' current picture is loaded again after the loop.
                    modPicture.LoadPicture(rsViewPicture.Fields("PictureDirectory").Value, rsViewPicture.Fields("PictureFileName").Value, Me.pctViewPicture, rsViewPicture.Fields("SourceType").Value, "False", True, True, False)

                    ' Width and height maxima are kept separately, so they may come from different
                    ' pictures.
                    intThisPictureHeight = pctViewPicture.Image.Size.Height
                    intThisPictureWidth = pctViewPicture.Image.Size.Width

                    ' Adjust width if picture width > work area width
                    If pctViewPicture.Image.Size.Width > SystemInformation.WorkingArea.Width Then
                        pctViewPicture.SizeMode = PictureBoxSizeMode.Zoom
                        ' Leaves a 7 margin and one border on each side. With a working area 1280
                        ' wide and BorderSize 4, the box is 1280 - 14 - 8 = 1258 wide, and the
                        ' height is scaled by 1258 / intPictureWidth.
                        pctViewPicture.Width = SystemInformation.WorkingArea.Width - 7 - 7 - (2 * BorderSize)


                        ' Keep height to same ratio
                        intThisPictureHeight = intThisPictureHeight * (pctViewPicture.Width / intThisPictureWidth)
                        intThisPictureWidth = pctViewPicture.Width 'there is statement to set to width + 14 later!
                    End If

                    ' Adjust height if picture height + others + borders is > work area height
                    If intThisPictureHeight + 24 + 28 + SystemInformation.CaptionHeight + (2 * BorderSize) + 21 + 50 > SystemInformation.WorkingArea.Height Then


                        ' Zoom keeps the picture's aspect ratio inside the reduced box. The height
                        ' subtracted uses the same fixed allowances as the test above.
                        pctViewPicture.SizeMode = PictureBoxSizeMode.Zoom
                        pctViewPicture.Height = SystemInformation.WorkingArea.Height - 24 - 28 - SystemInformation.CaptionHeight - (2 * BorderSize) - 21 - 50

                        'Reduce width by ratio as well
                        intThisPictureWidth = intThisPictureWidth * (pctViewPicture.Height / intThisPictureHeight)
                        intThisPictureHeight = pctViewPicture.Height
                    End If

                    If intThisPictureHeight > intPictureHeight Then
                        intPictureHeight = intThisPictureHeight
                    End If

                    If intThisPictureWidth > intPictureWidth Then
                        intPictureWidth = intThisPictureWidth
                    End If

                    rsViewPicture.MoveNext()
                End While

                pctViewPicture.Width = intPictureWidth
                pctViewPicture.Height = intPictureHeight

                pctViewPicture.Top = 7
                pctViewPicture.Left = 7

                ' Example: for a 400 x 300 picture and a 24-high button, the client area is
                ' 7+300+7+24+21+50+7 = 416 high and 7+400+7 = 414 wide.
                intTempFormClientHeight = 7 + pctViewPicture.Height + 7 + btnClose.Height + 21 + 50 + 7
                intTempFormClientWidth = 7 + pctViewPicture.Width + 7
                ClientSize = New Size(intTempFormClientWidth, intTempFormClientHeight)


                ' If the window is widened, the picture is centred. With MinimumSize 220 and a
                ' picture 100 wide: Left = (220 - 100) / 2 = 60.
                If ClientSize.Width < MinimumSize.Width Then
                    ClientSize = New Size(MinimumSize.Width, ClientSize.Height)
                    pctViewPicture.Left = (ClientSize.Width - pctViewPicture.Width) / 2
                End If

                If ClientSize.Height < MinimumSize.Height Then
                    ClientSize = New Size(ClientSize.Width, MinimumSize.Height)
                    ' Centres the picture vertically in the space above the caption and notes.
                    pctViewPicture.Top = (ClientSize.Height - 7 - btnClose.Height - 21 - 50 - pctViewPicture.Height) / 2
                End If

            End If

            ' Picture open at postion of current pic when press prev and next!
            If rsViewPicture.RecordCount > 0 Then
                rsViewPicture.MoveFirst()
                ' Move counts from the first record, so index 0 stays on the first picture.
                rsViewPicture.Move(intCurrentPictureNumber, 0)
            End If

            'Caption------------------------------------------------------------
            If Len(Trim(rsViewPicture.Fields("Caption").Value)) > 0 Then
                lblCaption.Text = rsViewPicture.Fields("Caption").Value
                blnShowCaption = True
            Else
                blnShowCaption = False
            End If

            ' Notes-------------------------------------------------------------
            If Len(Trim(rsViewPicture.Fields("Notes").Value)) > 0 Then
                blnShowNotes = True
                Try
                    ' Setting Rtf to text that is not RTF throws, so plain-text notes fall through
                    ' to the Catch and are shown as text in fntNormalSize.
                    rtbNotes.Rtf = rsViewPicture.Fields("Notes").Value

                Catch
                    rtbNotes.Rtf = ""
                    rtbNotes.Font = fntNormalSize
                    rtbNotes.Text = rsViewPicture.Fields("Notes").Value

                End Try
            Else
                blnShowNotes = False
            End If

            ' Load current picture
            modPicture.LoadPicture(rsViewPicture.Fields("PictureDirectory").Value, rsViewPicture.Fields("PictureFileName").Value, Me.pctViewPicture, rsViewPicture.Fields("SourceType").Value, "False", True, True, False)
            ' Under Mono a 24-bit picture (a JPEG) that fills the box is not painted; a 32-bit copy of it is.
            If pctViewPicture.Image IsNot Nothing Then pctViewPicture.Image = New Bitmap(pctViewPicture.Image)

            ' Disable Next button if last image. Disable Prev if 1st image.
            EnablePrevNextButtons()

            ' SizeAndPositionControls places the notes from btnClose.Top, so the buttons must be
            ' placed first.
            SizeAndPositionButton()

            SizeAndPositionControls()

            CenterToParent()

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub pctViewPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctViewPicture.Click

        Try
            Cursor = Cursors.WaitCursor
            ' Clicking the picture closes the form the same way as the close button, closing
            ' rsViewPicture first.
            rsViewPicture.Close()
            Close()
            Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try


    End Sub

    Private Sub rtbNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtbNotes.LinkClicked

        Try
            ' The link text is passed to the shell, which opens it with its default handler.
            Process.Start("xdg-open", e.LinkText)

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub EnablePrevNextButtons()

        Try

            ' With a single picture, intMaxPictureIndex is 0, so both buttons are hidden.
            If intCurrentPictureNumber > 0 Then
                btnPreviousPicture.Visible = True
            Else
                btnPreviousPicture.Visible = False
            End If

            If intCurrentPictureNumber < intMaxPictureIndex Then
                btnNextPicture.Visible = True
            Else
                btnNextPicture.Visible = False
            End If

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            Cursor = Cursors.WaitCursor
            rsViewPicture.Close()
            Close()
            Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnNextPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPicture.Click
        Try
            Cursor = Cursors.WaitCursor

            intCurrentPictureNumber = intCurrentPictureNumber + 1

            LoadPicture()
            Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

    Private Sub btnPreviousPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousPicture.Click
        Try
            Cursor = Cursors.WaitCursor

            intCurrentPictureNumber = intCurrentPictureNumber - 1

            LoadPicture()
            Cursor = Cursors.Default

        Catch exError As Exception
            ErrorProcess(exError)
        End Try

    End Sub

End Class
