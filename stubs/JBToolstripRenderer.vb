' Stand-in for the JBToolstripRenderer library (a ToolStrip renderer and its colour table): it draws menus,
' toolbars and status strips with the colours the program sets in its Shared members.
Namespace JBToolstripRenderer

    Public Class JBToolstripColorTable
        Inherits ProfessionalColorTable

        Public Shared clrJBToolstrip_menuToolBack, clrJBToolstrip_overflowBegin, clrJBToolstrip_overflowMiddle, clrJBToolstrip_overflowEnd As Color
        Public Shared clrJBToolstrip_statusStripLight, clrJBToolstrip_statusStripDark, clrJBToolstrip_toolStripBorder, clrJBToolstrip_toolStripContentEnd As Color
        Public Shared clrJBToolstrip_toolStripBegin, clrJBToolstrip_toolStripMiddle, clrJBToolstrip_toolStripEnd, clrJBToolstrip_checkBack As Color
        Public Shared clrJBToolstrip_contextMenuBack, clrJBToolstrip_gripLight, clrJBToolstrip_gripDark, clrJBToolstrip_imageMargin As Color
        Public Shared clrJBToolstrip_menuBorder, clrJBToolstrip_menuItemSelectedBorder, clrJBToolstrip_menuItemSelectedBackground As Color
        Public Shared clrJBToolstrip_separatorLight, clrJBToolstrip_separatorDark As Color

        Public Overrides ReadOnly Property MenuStripGradientBegin As Color
            Get
                Return clrJBToolstrip_menuToolBack
            End Get
        End Property
        Public Overrides ReadOnly Property MenuStripGradientEnd As Color
            Get
                Return clrJBToolstrip_menuToolBack
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientBegin As Color
            Get
                Return clrJBToolstrip_overflowBegin
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientMiddle As Color
            Get
                Return clrJBToolstrip_overflowMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property OverflowButtonGradientEnd As Color
            Get
                Return clrJBToolstrip_overflowEnd
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientBegin As Color
            Get
                Return clrJBToolstrip_statusStripLight
            End Get
        End Property
        Public Overrides ReadOnly Property StatusStripGradientEnd As Color
            Get
                Return clrJBToolstrip_statusStripDark
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripBorder As Color
            Get
                Return clrJBToolstrip_toolStripBorder
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientBegin As Color
            Get
                Return clrJBToolstrip_toolStripContentEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripContentPanelGradientEnd As Color
            Get
                Return clrJBToolstrip_toolStripContentEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripPanelGradientBegin As Color
            Get
                Return clrJBToolstrip_toolStripBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripPanelGradientEnd As Color
            Get
                Return clrJBToolstrip_toolStripEnd
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientBegin As Color
            Get
                Return clrJBToolstrip_toolStripBegin
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientMiddle As Color
            Get
                Return clrJBToolstrip_toolStripMiddle
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripGradientEnd As Color
            Get
                Return clrJBToolstrip_toolStripEnd
            End Get
        End Property
        Public Overrides ReadOnly Property CheckBackground As Color
            Get
                Return clrJBToolstrip_checkBack
            End Get
        End Property
        Public Overrides ReadOnly Property ToolStripDropDownBackground As Color
            Get
                Return clrJBToolstrip_contextMenuBack
            End Get
        End Property
        Public Overrides ReadOnly Property GripLight As Color
            Get
                Return clrJBToolstrip_gripLight
            End Get
        End Property
        Public Overrides ReadOnly Property GripDark As Color
            Get
                Return clrJBToolstrip_gripDark
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientBegin As Color
            Get
                Return clrJBToolstrip_imageMargin
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientMiddle As Color
            Get
                Return clrJBToolstrip_imageMargin
            End Get
        End Property
        Public Overrides ReadOnly Property ImageMarginGradientEnd As Color
            Get
                Return clrJBToolstrip_imageMargin
            End Get
        End Property
        Public Overrides ReadOnly Property MenuBorder As Color
            Get
                Return clrJBToolstrip_menuBorder
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemBorder As Color
            Get
                Return clrJBToolstrip_menuItemSelectedBorder
            End Get
        End Property
        Public Overrides ReadOnly Property MenuItemSelected As Color
            Get
                Return clrJBToolstrip_menuItemSelectedBackground
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorLight As Color
            Get
                Return clrJBToolstrip_separatorLight
            End Get
        End Property
        Public Overrides ReadOnly Property SeparatorDark As Color
            Get
                Return clrJBToolstrip_separatorDark
            End Get
        End Property
    End Class

    Public Class JBToolstripRenderer
        Inherits ToolStripProfessionalRenderer

        Public Shared clrJBToolstrip_statusStripBorderDark, clrJBToolstrip_statusStripBorderLight, clrJBToolstrip_TextEnabled, clrJBToolstrip_TextDisabled As Color
        Public Shared clrJBToolstrip_arrowLight, clrJBToolstrip_arrowDark, clrJBToolstrip_contextCheckBorder, clrJBToolstrip_contextCheckTick As Color
        Public Shared clrJBToolstrip_ContextMenuItemSelectedBorderDark, clrJBToolstrip_ContextMenuItemSelectedBorderLight As Color
        Public Shared clrJBToolstrip_ContextMenuItemSelectedBackgroundLight, clrJBToolstrip_ContextMenuItemSelectedBackgroundMedium, clrJBToolstrip_ContextMenuItemSelectedBackgroundDark As Color
        Public Shared clrJBToolstrip_ToolbarItemCheckedBorderDark, clrJBToolstrip_ToolbarItemCheckedBorderLight As Color
        Public Shared clrJBToolstrip_ToolbarItemCheckedBackgroundLight, clrJBToolstrip_ToolbarItemCheckedBackgroundMedium, clrJBToolstrip_ToolbarItemCheckedBackgroundDark As Color

        Public Sub New()
            MyBase.New(New JBToolstripColorTable)
            RoundedEdges = False
        End Sub

        Protected Overrides Sub OnRenderItemText(e As ToolStripItemTextRenderEventArgs)
            e.TextColor = If(e.Item.Enabled, clrJBToolstrip_TextEnabled, clrJBToolstrip_TextDisabled)
            MyBase.OnRenderItemText(e)
        End Sub

        Protected Overrides Sub OnRenderArrow(e As ToolStripArrowRenderEventArgs)
            e.ArrowColor = If(e.Item IsNot Nothing AndAlso e.Item.Selected, clrJBToolstrip_arrowLight, clrJBToolstrip_arrowDark)
            MyBase.OnRenderArrow(e)
        End Sub

        Protected Overrides Sub OnRenderMenuItemBackground(e As ToolStripItemRenderEventArgs)
            If Not e.Item.Selected OrElse e.Item.IsOnDropDown = False Then
                MyBase.OnRenderMenuItemBackground(e)
                Return
            End If
            FillItem(e.Graphics, New Rectangle(Point.Empty, e.Item.Size), clrJBToolstrip_ContextMenuItemSelectedBorderDark, clrJBToolstrip_ContextMenuItemSelectedBackgroundLight, clrJBToolstrip_ContextMenuItemSelectedBackgroundDark)
        End Sub

        Protected Overrides Sub OnRenderButtonBackground(e As ToolStripItemRenderEventArgs)
            Dim btn = TryCast(e.Item, ToolStripButton)
            If btn Is Nothing OrElse Not btn.Checked Then
                MyBase.OnRenderButtonBackground(e)
                Return
            End If
            FillItem(e.Graphics, New Rectangle(Point.Empty, e.Item.Size), clrJBToolstrip_ToolbarItemCheckedBorderDark, clrJBToolstrip_ToolbarItemCheckedBackgroundLight, clrJBToolstrip_ToolbarItemCheckedBackgroundDark)
        End Sub

        Protected Overrides Sub OnRenderItemCheck(e As ToolStripItemImageRenderEventArgs)
            Dim rect = e.ImageRectangle
            rect.Inflate(1, 1)
            Using pen As New Pen(clrJBToolstrip_contextCheckBorder)
                e.Graphics.DrawRectangle(pen, rect)
            End Using
            Using pen As New Pen(clrJBToolstrip_contextCheckTick, 2)
                e.Graphics.DrawLines(pen, {New Point(rect.Left + 3, rect.Top + rect.Height \ 2), New Point(rect.Left + rect.Width \ 2 - 1, rect.Bottom - 4), New Point(rect.Right - 3, rect.Top + 3)})
            End Using
        End Sub

        Protected Overrides Sub OnRenderToolStripBorder(e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is StatusStrip Then
                Using pen As New Pen(clrJBToolstrip_statusStripBorderDark)
                    e.Graphics.DrawLine(pen, 0, 0, e.ToolStrip.Width, 0)
                End Using
                Using pen As New Pen(clrJBToolstrip_statusStripBorderLight)
                    e.Graphics.DrawLine(pen, 0, 1, e.ToolStrip.Width, 1)
                End Using
            Else
                MyBase.OnRenderToolStripBorder(e)
            End If
        End Sub

        Private Shared Sub FillItem(g As Graphics, rect As Rectangle, border As Color, light As Color, dark As Color)
            If rect.Width <= 1 OrElse rect.Height <= 1 Then Return
            Using brush As New Drawing2D.LinearGradientBrush(rect, light, dark, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(brush, rect)
            End Using
            Using pen As New Pen(border)
                g.DrawRectangle(pen, 0, 0, rect.Width - 1, rect.Height - 1)
            End Using
        End Sub
    End Class
End Namespace
