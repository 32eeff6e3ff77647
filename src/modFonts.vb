''' <summary>
''' Keeps shared font objects and helpers that size a TextBox font or change the selection font of a
''' RichTextBox. SetFontSize fits text to a TextBox by copying it into an auto-sized Label and
''' shrinking the Label's font until its width fits, then giving that font to the TextBox. The
''' toggle routines each flip one style bit on the current selection, and start from fntNormalSize
''' when the selection has no single font.
''' </summary>
Module modFonts

    ''' <summary>
    ''' These fonts are created once, when the module is first used, and every caller shares the
    ''' same objects.
    ''' </summary>
    Public fontFamilyMarlett As New FontFamily("Marlett")
    Public MarlettFontSize9 As New Font(fontFamilyMarlett, 9, FontStyle.Regular, GraphicsUnit.Point)
    Public MarlettFontSize10 As New Font(fontFamilyMarlett, 10, FontStyle.Regular, GraphicsUnit.Point)
    Public fontFamilyArial As New FontFamily("Arial")
    Public ArialFontSize8 As New Font(fontFamilyArial, 8, FontStyle.Regular, GraphicsUnit.Point)
    Public ArialFontSize14 As New Font(fontFamilyArial, 14, FontStyle.Regular, GraphicsUnit.Point)
    Public fontFamilyTahoma As New FontFamily("Tahoma")
    Public TahomaFontSize8 As New Font(fontFamilyTahoma, 8, FontStyle.Regular, GraphicsUnit.Point)
    Public TahomaFontSize14 As New Font(fontFamilyTahoma, 14, FontStyle.Regular, GraphicsUnit.Point)
    Public TahomaFontSize10 As New Font(fontFamilyTahoma, 10, FontStyle.Regular, GraphicsUnit.Point)

    '***
    '** This subprogram is quick and simple, take textbox, set it to largest
    '** font you want, then play with it until it fits as many lines as wanted
    '***
    Public Sub SetFontSize(ByVal txtField As TextBox, ByVal lblTemp As Label)
        Try
            ' The size starts at 14 and drops by one point on each pass of the loop.
            Dim intCount As Integer = 14

            txtField.Font = fntLargeSize
            lblTemp.AutoSize = True
            lblTemp.Font = txtField.Font
            lblTemp.Text = txtField.Text

            ' The size is checked before it is lowered, so the smallest size used is 5. For
            ' example, if 6 points is still too wide, the loop sets 5 and then stops, even if the
            ' text still does not fit.
            Do While lblTemp.Width > txtField.Width And lblTemp.Font.Size >= 6

                intCount -= 1

                Dim fntPrev As Font = lblTemp.Font
                lblTemp.Font = New Font(fontFamilyTahoma, intCount, FontStyle.Bold, GraphicsUnit.Point)
                ' Each font made in the loop is disposed once a new one replaces it. fntLargeSize
                ' is shared, so it is never disposed here.
                If fntPrev IsNot fntLargeSize Then fntPrev.Dispose()

            Loop
            ' The TextBox and the Label keep the same final font object. The Label text is then
            ' cleared so it shows nothing.
            txtField.Font = lblTemp.Font
            lblTemp.Text = ""
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try

    End Sub

    '***
    '** Provided a new font picker for the rich text control  
    '***
    Public Sub ChangeRichTextBoxFontProperties(ByVal rtbMain As RichTextBox)
        Try
            Dim fd As New FontDialog
            ' Turning HideSelection off keeps the selected text visible while the modal dialog has
            ' focus.
            rtbMain.HideSelection = False
            fd.ShowHelp = True
            fd.AllowScriptChange = False
            fd.ShowColor = True
            ' The dialog opens with the selection's current font and colour. If the selection
            ' mixes fonts, SelectionFont is Nothing.
            fd.Font = rtbMain.SelectionFont
            fd.Color = rtbMain.SelectionColor
            If fd.ShowDialog() = DialogResult.OK Then
                rtbMain.SelectionFont = fd.Font
                rtbMain.SelectionColor = fd.Color
            End If
            rtbMain.HideSelection = True
            rtbMain.Focus()
            rtbMain.HideSelection = True
            fd.Dispose()
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    '***
    '** Turn Bold on and off for rich text controls  
    '***
    Public Sub ToggleFontBold(ByVal rtb As RichTextBox)
        Dim fNormal As Font, fPrev As Font
        Try
            fPrev = Nothing
            ' SelectionFont is Nothing when the selection spans more than one font. The whole
            ' selection then gets fntNormalSize with Bold flipped.
            If rtb.SelectionFont Is Nothing Then
                fNormal = New Font(New FontFamily(fntNormalSize.Name), fntNormalSize.Size, fntNormalSize.Style Xor FontStyle.Bold, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal

            Else
                fPrev = rtb.SelectionFont
                ' Xor changes only the Bold bit. For example, Bold Or Italic becomes Italic, and
                ' Regular becomes Bold.
                fNormal = New Font(New FontFamily(fPrev.Name), fPrev.Size, fPrev.Style Xor FontStyle.Bold, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    '***
    '** Turn Underline on and off for rich text controls  
    '***
    Public Sub ToggleFontUnderline(ByVal rtb As RichTextBox)
        Dim fNormal As Font, fPrev As Font
        Try
            fPrev = Nothing
            If rtb.SelectionFont Is Nothing Then
                ' This works like ToggleFontBold but flips the Underline bit.
                fNormal = New Font(New FontFamily(fntNormalSize.Name), fntNormalSize.Size, fntNormalSize.Style Xor FontStyle.Underline, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal

            Else
                fPrev = rtb.SelectionFont
                fNormal = New Font(New FontFamily(fPrev.Name), fPrev.Size, fPrev.Style Xor FontStyle.Underline, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

    '***
    '** Turn Italic on and off for rich text controls  
    '***
    Public Sub ToggleFontItalic(ByVal rtb As RichTextBox)
        Dim fNormal As Font, fPrev As Font
        Try
            fPrev = Nothing
            If rtb.SelectionFont Is Nothing Then
                ' This works like ToggleFontBold but flips the Italic bit.
                fNormal = New Font(New FontFamily(fntNormalSize.Name), fntNormalSize.Size, fntNormalSize.Style Xor FontStyle.Italic, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal

            Else
                fPrev = rtb.SelectionFont
                fNormal = New Font(New FontFamily(fPrev.Name), fPrev.Size, fPrev.Style Xor FontStyle.Italic, GraphicsUnit.Point)
                rtb.SelectionFont = fNormal
            End If
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

End Module
