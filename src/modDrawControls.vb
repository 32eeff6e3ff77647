' Custom painting for WinForms controls: combo box items with or without an image, tree view
' nodes, and square or rounded borders chosen by a control's Tag. The two item painters use
' HighlightImageComboBoxItem to turn the DrawItemState flags into a highlight decision. They then
' fill the item bounds and draw the text with the shared colours clrHighlight and clrText. The
' tree node painter draws text nodes as text, and draws nodes with empty text as an image from
' frmMain.imgDefaultRatingImages, keyed by the node's Tag. pct_Paint routes Paint events to
' DrawBorder or DrawRoundedBorder, and both draw with a pen in clrControlBorder.
Imports System.ComponentModel.CategoryAttribute

Module modDrawControls

#Region "Enum Declarations"

#End Region
#Region "Constant Declarations"

#End Region
#Region "Variable Declarations"
    Private PreviousNode As String
    Private PreviousNodeExpanded As Boolean
#End Region
#Region "Classes, Structures etc."

#End Region

#Region "Procedures"
    Public Sub DrawImageComboBoxItems(imgTemp As ImageList, sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        '
        'Draws items in an Imagecombobox (custom control)
        '
        Try

            ' An index of -1 means there is no item to paint, for example an empty edit area, so
            ' nothing is drawn.
            If e.Index < 0 Then Exit Sub

            ' sender is late-bound, so Items and Font are resolved at run time, and each item must
            ' be a ListComboboxItem.
            Dim item As clsGenericClasses.ListComboboxItem = sender.Items(e.Index)
            Dim g As Graphics = e.Graphics
            Dim brHighlightBack As New SolidBrush(clrHighlight)
            Dim brHighlightFront As New SolidBrush(Color.White)
            Dim brNormal As New SolidBrush(clrText)
            Dim Highlight As Boolean = HighlightImageComboBoxItem(e.State)

            'Draw item etc...
            Dim img = imgTemp.Images(item.strImageKey)

            ' Highlighted items get a clrHighlight background and the others a white one; the text
            ' brush is clrText in both cases.
            If Highlight = True Then
                g.FillRectangle(brHighlightBack, e.Bounds)
                If img Is Nothing = True Then
                    ' The text is centred vertically, e.g. bounds 20 high and a 14-high font give
                    ' Top + 3.
                    g.DrawString(item.strItemData, sender.Font, brNormal, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - e.Font.Height) / 2)
                Else
                    ' The image is placed at x = 5 and centred with integer division, e.g. height
                    ' 20 and a 16-high image give Top + 2. The text then starts at Left + 16 + 5.
                    g.DrawImage(img, 5, e.Bounds.Top + ((e.Bounds.Height - img.Height) \ 2), img.Width, img.Height)
                    g.DrawString(item.strItemData, sender.Font, brNormal, e.Bounds.Left + img.Width + 5, e.Bounds.Top + (e.Bounds.Height - e.Font.Height) / 2)
                End If
            Else
                g.FillRectangle(brHighlightFront, e.Bounds)
                If img Is Nothing = True Then
                    g.DrawString(item.strItemData, sender.Font, brNormal, e.Bounds.Left + 2, e.Bounds.Top + (e.Bounds.Height - e.Font.Height) / 2)
                Else
                    g.DrawImage(img, 5, e.Bounds.Top + ((e.Bounds.Height - img.Height) \ 2))
                    g.DrawString(item.strItemData, sender.Font, brNormal, e.Bounds.Left + img.Width + 5, e.Bounds.Top + (e.Bounds.Height - e.Font.Height) / 2)
                End If
            End If

            ' New brushes are made on every draw call, so they are released here once painting is
            ' done.
            brHighlightBack.Dispose()
            brHighlightFront.Dispose()
            brNormal.Dispose()
            brHighlightBack = Nothing
            brHighlightFront = Nothing
            brNormal = Nothing

        Catch ex As System.Exception

        End Try
    End Sub

    Public Sub DrawComboBoxItems(sender As Object, e As System.Windows.Forms.DrawItemEventArgs)
        '
        'Draws text items in a combobox
        '
        Try

            If e.Index < 0 Then Exit Sub

            ' ToString is used, so the items may be of any type.
            Dim strItem As String = sender.items(e.Index).ToString
            Dim g As Graphics = e.Graphics
            Dim brHighlightBack As New SolidBrush(clrHighlight)
            Dim brHighlightFront As New SolidBrush(Color.White)
            Dim brNormal As New SolidBrush(clrText)
            Dim Highlight As Boolean = HighlightImageComboBoxItem(e.State)

            If Highlight = True Then
                g.FillRectangle(brHighlightBack, e.Bounds)
                ' Unlike the image version, the text here sits at the top of the bounds and is not
                ' centred.
                g.DrawString(strItem, sender.Font, brNormal, e.Bounds.Left + 2, e.Bounds.Top)
            Else
                g.FillRectangle(brHighlightFront, e.Bounds)
                g.DrawString(strItem, sender.Font, brNormal, e.Bounds.Left + 2, e.Bounds.Top)
            End If

            brHighlightBack.Dispose()
            brHighlightFront.Dispose()
            brNormal.Dispose()
            brHighlightBack = Nothing
            brHighlightFront = Nothing
            brNormal = Nothing

        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' State is a flags value, so each And isolates one flag and CBool treats any non-zero result
    ''' as True. For example, Selected Or Focus gives True, while None gives False.
    ''' </summary>
    Private Function HighlightImageComboBoxItem(ByVal State As DrawItemState) As Boolean
        '
        'Determines if a item on a dropdown list should be highlighted
        '
        If (CBool(State And DrawItemState.Focus)) Or (CBool(State And DrawItemState.Selected)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub DrawTreeviewNode(sender As Object, e As System.Windows.Forms.DrawTreeNodeEventArgs)
        '
        'Draws treeview nodes (custom)
        '
        Dim rectNode As Rectangle
        Dim fnt As Font

        Try
            ' The Using block disposes all three brushes, including the background brush built
            ' from the tree's own BackColor.
            Using brOff As New SolidBrush(clrHighlight), _
                  brText As New SolidBrush(clrText), _
                  brBack As New SolidBrush(CType(sender.Backcolor(), Color))

            ' A node without its own font falls back to the tree's font.
            fnt = e.Node.NodeFont
            If fnt Is Nothing Then fnt = CType(sender, TreeView).Font
            ' Bounds with Left -1 and zero height have no area to paint, so the node is skipped.
            If e.Bounds.Left = -1 And e.Bounds.Height = 0 Then Exit Sub

            If (e.State And TreeNodeStates.Selected) <> 0 Then
                'Draw selected nodes highlighted
                rectNode = New Rectangle(e.Node.Bounds.Left, e.Node.Bounds.Top, CInt(sender.width() - e.Node.Bounds.Left), e.Node.Bounds.Height)

                ' Nodes with text are drawn as text. Nodes with empty text are image nodes whose
                ' Tag string is the key into the rating image list.
                If Len(e.Node.Text) > 0 Then
                    'Tree
                    e.Graphics.FillRectangle(brOff, rectNode)
                    e.Graphics.DrawString(e.Node.Text, fnt, brText, e.Bounds.Left + 2, e.Bounds.Top)
                Else
                    e.Graphics.FillRectangle(brOff, rectNode)

                    ' The image offset depends on whether icons are shown: 28 pixels left of the
                    ' bounds with icons, 12 without.
                    If clsReferenceData.TreeviewShowIcons = True Then
                        rectNode = New Rectangle(e.Node.Bounds.Left - 16, e.Node.Bounds.Top, CInt(sender.width() - e.Node.Bounds.Left + 16), e.Node.Bounds.Height)
                        e.Graphics.DrawImage(frmMain.imgDefaultRatingImages.Images(e.Node.Tag.ToString), e.Bounds.Left - 28, e.Bounds.Top)
                    Else
                        rectNode = New Rectangle(e.Node.Bounds.Left, e.Node.Bounds.Top, CInt(sender.width - e.Node.Bounds.Left), e.Node.Bounds.Height)
                        e.Graphics.DrawImage(frmMain.imgDefaultRatingImages.Images(e.Node.Tag.ToString), e.Bounds.Left - 12, e.Bounds.Top)
                    End If
                End If
            Else
                'Draw unselected nodes normal
                'Don't want to interfere with the default drawing temporarily...
                If Len(e.Node.Text) > 0 Then
                    'Tree
                    e.Graphics.FillRectangle(brBack, e.Node.Bounds)
                    ' Unselected text nodes get their background repainted with the tree's
                    ' BackColor to clear any earlier highlight.
                    e.Graphics.DrawString(e.Node.Text, fnt, brText, e.Bounds.Left + 2, e.Bounds.Top)
                Else
                    ' Unselected image nodes get no background fill, only the image at the same
                    ' offsets as the selected branch.
                    If clsReferenceData.TreeviewShowIcons = True Then
                        e.Graphics.DrawImage(frmMain.imgDefaultRatingImages.Images(e.Node.Tag.ToString), e.Bounds.Left - 28, e.Bounds.Top)
                    Else
                        e.Graphics.DrawImage(frmMain.imgDefaultRatingImages.Images(e.Node.Tag.ToString), e.Bounds.Left - 12, e.Bounds.Top)
                    End If

                End If
            End If
            End Using
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the Tag values "Border" (rounded) and "BorderSq" (square) draw anything; any other Tag
    ''' does nothing. Len of a missing Tag is 0, so controls without a Tag are skipped.
    ''' </summary>
    Public Sub pct_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Try
            If Len(sender.tag) > 0 Then
                If sender.tag.ToString = "Border" Then
                    DrawRoundedBorder(e.Graphics, sender.clientrectangle)
                ElseIf sender.tag.ToString = "BorderSq" Then
                    DrawBorder(e.Graphics, sender.clientrectangle)
                End If
            End If
        Catch ex As System.Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Right and bottom lines are drawn one pixel inside the rectangle so they fall within the
    ''' client area. For example, a 100 x 50 rectangle at 0,0 gets its right edge at x = 99 and its
    ''' bottom edge at y = 49.
    ''' </summary>
    Public Sub DrawBorder(gr As Graphics, rect As System.Drawing.Rectangle)
        '
        'Draws a light grey square border (1 pixel thick)
        '

        Dim SpecPen As New Pen(clrControlBorder)
        Dim SpecRect As New RectangleF(rect.X, rect.Y, rect.Width, rect.Height)

        gr.DrawLine(SpecPen, SpecRect.X, SpecRect.Y, SpecRect.X + SpecRect.Width, SpecRect.Y)
        gr.DrawLine(SpecPen, SpecRect.X + SpecRect.Width - 1, SpecRect.Y, SpecRect.X + SpecRect.Width - 1, SpecRect.Y + SpecRect.Height)
        gr.DrawLine(SpecPen, SpecRect.X, SpecRect.Y + SpecRect.Height - 1, SpecRect.X + SpecRect.Width, SpecRect.Y + SpecRect.Height - 1)
        gr.DrawLine(SpecPen, SpecRect.X, SpecRect.Y, SpecRect.X, SpecRect.Y + SpecRect.Height)
        SpecPen.Dispose()

    End Sub

    ''' <summary>
    ''' Each corner is a 90-degree arc inside a 7 x 7 square that is moved around the rectangle in
    ''' place. That is why the order top-left, top-right, bottom-right, bottom-left matters: each
    ''' move reuses the X or Y set by the previous step.
    ''' </summary>
    Public Sub DrawRoundedBorder(gr As Graphics, rect As System.Drawing.Rectangle)
        '
        'Draws a light grey rounded border (1 pixel thick)
        '

        Dim SpecPen As New Pen(clrControlBorder)
        Dim SpecRect As RectangleF
        Dim SpecRect2 As RectangleF
        Dim Curve As Integer

        ' Curve is the diameter of each corner arc. The straight edges stop CInt(7 / 2) = 4 pixels
        ' from each corner, because VB rounds 3.5 to the even 4.
        Curve = 7
        SpecRect2 = New RectangleF(rect.X, rect.Y, rect.Width, rect.Height)
        SpecRect = New RectangleF(SpecRect2.Location, New SizeF(Curve, Curve))

        ' The 180-degree start with a 90-degree sweep draws the top-left quarter circle; for a 100
        ' x 50 rectangle at 0,0 the top line then runs from x = 4 to 96.
        gr.DrawArc(SpecPen, SpecRect, 180, 90)
        gr.DrawLine(SpecPen, SpecRect2.X + CInt(Curve / 2), SpecRect2.Y, SpecRect2.X + SpecRect2.Width - CInt(Curve / 2), SpecRect2.Y)

        ' The corner square moves to the right edge, e.g. 100 - 7 - 1 = 92, and the 270-degree
        ' start draws the top-right quarter.
        SpecRect.X = SpecRect2.Right - Curve - 1
        gr.DrawArc(SpecPen, SpecRect, 270, 90)
        gr.DrawLine(SpecPen, SpecRect2.X + SpecRect2.Width - 1, SpecRect2.Y + CInt(Curve / 2), SpecRect2.X + SpecRect2.Width - 1, SpecRect2.Y + SpecRect2.Height - CInt(Curve / 2))

        ' Keeping X at 92 and moving Y to 50 - 7 - 1 = 42 places the square at the bottom-right
        ' corner, drawn from 0 degrees.
        SpecRect.Y = SpecRect2.Bottom - Curve - 1
        gr.DrawArc(SpecPen, SpecRect, 0, 90)
        gr.DrawLine(SpecPen, SpecRect2.X + CInt(Curve / 2), SpecRect2.Y + SpecRect2.Height - 1, _
                    SpecRect2.X + SpecRect2.Width - CInt(Curve / 2), SpecRect2.Y + SpecRect2.Height - 1)

        ' X returns to the left edge while Y stays at the bottom, so the 90-degree start draws the
        ' bottom-left corner.
        SpecRect.X = SpecRect2.Left
        gr.DrawArc(SpecPen, SpecRect, 90, 90)
        gr.DrawLine(SpecPen, SpecRect2.X, SpecRect2.Y + CInt(Curve / 2), SpecRect2.X, SpecRect2.Y + SpecRect2.Height - CInt(Curve / 2))
        SpecPen.Dispose()


    End Sub

#End Region

End Module
