Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Group box that draws its caption and a rounded border with DrawRoundedBorder.
''' </summary>
Public Class JBGroupBox
    Inherits GroupBox

    Private borderColor As Color = Color.Black

    ''' <summary>
    ''' Gets or sets the color of border.
    ''' </summary>
    Public Property _BorderColor As Color
        Get
            Return borderColor
        End Get
        Set(ByVal value As Color)
            borderColor = value
        End Set
    End Property

    ''' <summary>
    ''' Does the actual painting of the border and caption
    ''' for this GroupBox
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Get text size

        Dim sizeString As Size = TextRenderer.MeasureText(Me.Text, Me.Font)

        ' Create rectangle for border
        Dim borderRectangle As Rectangle = Me.ClientRectangle

        ' Adjust for string height
        If sizeString.Height = 0 Then
            ' Empty text measures 0 high. The height of "A" keeps the border top level with boxes
            ' that have a caption.
            sizeString.Height = TextRenderer.MeasureText("A", Me.Font).Height
        End If
        ' The border starts half a text height down, so the caption sits across its top edge. A
        ' height of 14 gives Y + 7 and Height - 7.
        borderRectangle.Y += sizeString.Height / 2
        borderRectangle.Height -= sizeString.Height / 2

        ' Call DrawRoundedBorder function.
        modDrawControls.DrawRoundedBorder(e.Graphics, borderRectangle)

        ' Create rectangle for text
        Dim textRectangle As Rectangle = Me.ClientRectangle
        ' The caption area is filled with BackColor to hide the border line behind the text.
        textRectangle.X += 6
        textRectangle.Width = sizeString.Width
        textRectangle.Height = sizeString.Height

        ' erase string region before drawing text
        Using backBrush As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(backBrush, textRectangle)
        End Using

        ' draw the string
        Using foreBrush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Text, Me.Font, foreBrush, textRectangle)
        End Using


    End Sub

End Class

Namespace Global.JBToolstrip
    ''' <summary>
    ''' The toolstrip library's group box is this project's JBGroupBox, so FormatControls can cast it.
    ''' </summary>
    Public Class JBGroupBox
        Inherits Global.QuataBex.JBGroupBox
    End Class
End Namespace
