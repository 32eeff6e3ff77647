Imports System.Windows.Forms.RichTextBox
Imports System.Windows.Forms.Keys

Module modEdit

#Region "Enum Declarations"

#End Region
#Region "Constant Declarations"

#End Region
#Region "Variable Declarations"

#End Region
#Region "Classes, Structures etc."

#End Region
#Region "Procedures"
    ''' <summary>
    ''' A name that matches no Case does nothing.
    ''' </summary>
    Public Sub EditContextMenuItemCliked(Cms As ContextMenuStrip, ClickedItemName As String, ByVal Rtb As RichTextBox)
        '
        'Just an easy way to enable the context menu when right-clicking over RTBs
        '
        Try

            Select Case ClickedItemName
                Case "FontBold"
                    ToggleFontBold(Rtb)
                Case "FontItalic"
                    ToggleFontItalic(Rtb)
                Case "FontUnderline"
                    ToggleFontUnderline(Rtb)
                Case "EditCut"
                    Cut(Rtb)
                Case "EditCopy"
                    Copy(Rtb)
                Case "EditPaste"
                    Paste(Rtb)
                Case "EditPasteUnformatted"
                    PasteUnformatted(Rtb)
                Case "EditDelete"
                    ' Replacing the selection with an empty string deletes it without touching the
                    ' clipboard.
                    Rtb.SelectedText = ""
                Case "Font"
                    ' The menu is closed before the font properties are changed, so it is not left
                    ' open over that step.
                    Cms.Close()
                    Call ChangeRichTextBoxFontProperties(Rtb)
            End Select


        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
    Public Sub PopulateEditContextMenu(ContextMenu As ContextMenuStrip, SelectionFont As Font)
        '
        'Check formatting of current selection (or insertion point) and 'check' the menu items...
        '
        Try
            'Clear out the old formatting menu items
            PopulateContextMenu("frmAll", "RichTextBox", "Edit", "", ContextMenu)

            'Get a reference to the new ones...
            Dim tsiBold As ToolStripMenuItem = DirectCast(ContextMenu.Items("FontBold"), ToolStripMenuItem)
            Dim tsiItalic As ToolStripMenuItem = DirectCast(ContextMenu.Items("FontItalic"), ToolStripMenuItem)
            Dim tsiUnderline As ToolStripMenuItem = DirectCast(ContextMenu.Items("FontUnderline"), ToolStripMenuItem)

            ' A RichTextBox reports no SelectionFont when the selection mixes fonts; the rebuilt
            ' items are then left unmarked.
            If SelectionFont Is Nothing Then Exit Sub

            ' Style is matched exactly, and an active style is shown as Indeterminate rather than
            ' Checked. A style that includes Strikeout matches no Case and leaves the items as
            ' rebuilt.
            Select Case SelectionFont.Style
                Case FontStyle.Regular
                    tsiBold.CheckState = CheckState.Unchecked
                    tsiItalic.CheckState = CheckState.Unchecked
                    tsiUnderline.CheckState = CheckState.Unchecked
                Case FontStyle.Bold
                    tsiBold.CheckState = CheckState.Indeterminate
                    tsiItalic.CheckState = CheckState.Unchecked
                    tsiUnderline.CheckState = CheckState.Unchecked
                Case FontStyle.Italic
                    tsiBold.CheckState = CheckState.Unchecked
                    tsiItalic.CheckState = CheckState.Indeterminate
                    tsiUnderline.CheckState = CheckState.Unchecked
                Case FontStyle.Underline
                    tsiBold.CheckState = CheckState.Unchecked
                    tsiItalic.CheckState = CheckState.Unchecked
                    tsiUnderline.CheckState = CheckState.Indeterminate
                Case FontStyle.Bold Or FontStyle.Italic
                    tsiBold.CheckState = CheckState.Indeterminate
                    tsiItalic.CheckState = CheckState.Indeterminate
                    tsiUnderline.CheckState = CheckState.Unchecked
                Case FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline
                    tsiBold.CheckState = CheckState.Indeterminate
                    tsiItalic.CheckState = CheckState.Indeterminate
                    tsiUnderline.CheckState = CheckState.Indeterminate
                Case FontStyle.Bold Or FontStyle.Underline
                    tsiBold.CheckState = CheckState.Indeterminate
                    tsiItalic.CheckState = CheckState.Unchecked
                    tsiUnderline.CheckState = CheckState.Indeterminate
                Case FontStyle.Italic Or FontStyle.Underline
                    tsiBold.CheckState = CheckState.Unchecked
                    tsiItalic.CheckState = CheckState.Indeterminate
                    tsiUnderline.CheckState = CheckState.Indeterminate
            End Select
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut is a separate If, and only the Ctrl flag is tested, so Ctrl+Shift+X also cuts.
    ''' Handled and SuppressKeyPress stop the RichTextBox's own handling of the key, so Ctrl+V
    ''' always pastes unformatted here.
    ''' </summary>
    Public Sub KeyDownEdit(ByRef sender As Object, ByRef e As KeyEventArgs)
        Try

            If e.Control = True And CInt(e.KeyCode) = CInt(X) Then
                Cut(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

            If e.Control = True And CInt(e.KeyCode) = CInt(C) Then
                Copy(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

            If e.Control = True And CInt(e.KeyCode) = CInt(V) Then
                PasteUnformatted(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

            If e.Control = True And CInt(e.KeyCode) = CInt(B) Then
                ToggleFontBold(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

            If e.Control = True And CInt(e.KeyCode) = CInt(I) Then
                ToggleFontItalic(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

            If e.Control = True And CInt(e.KeyCode) = CInt(U) Then
                ToggleFontUnderline(sender)
                e.Handled = True
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All the clipboard wrappers send any failure to ErrorProcess instead of raising it to the
    ''' caller.
    ''' </summary>
    Public Sub Cut(rtb As RichTextBox)
        Try

            rtb.Cut()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub Copy(rtb As RichTextBox)
        Try

            rtb.Copy()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub Paste(rtb As RichTextBox)
        Try
            ' Paste keeps the clipboard's formatting, after the URL adjustment.
            formatURLOnClipboard()
            rtb.Paste()

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Public Sub PasteUnformatted(rtb As RichTextBox)
        Try
            Dim TextFormat As DataFormats.Format
            ' Requesting UnicodeText makes the paste plain text, so no formatting arrives from the
            ' clipboard.
            TextFormat = DataFormats.GetFormat(DataFormats.UnicodeText)
            formatURLOnClipboard()
            ' At position 0 there is no earlier text to take a font from, so the selection font is
            ' set to fntNormalSize first, and the pasted text takes that font.
            If rtb.SelectionStart = 0 Then rtb.SelectionFont = fntNormalSize
            rtb.Paste(TextFormat)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub formatURLOnClipboard()
        'When URLS are pasted into Richtextboxes the Font of the previous text is changed (not reset!!) to 
        'blue text with underline. This would require a commplicated (and slow) reset by reselecting any 
        'previously formatted text. Changing the bluie text not underlined does happen but the original
        'font size isn't lost BUT IS FIDDLED WITH BY WINDOWS 
        'Use this routine followed by a simple clipboard.settext function to include a character at the end
        'of the copied URL bu tnot when the text is PASTED UNFORMATTED into RTBS!!! 

        Try
            Dim text As String = My.Computer.Clipboard.GetText
            If (text.StartsWith("http") Or text.StartsWith("www")) And text.EndsWith(")") Then
                My.Computer.Clipboard.SetText(text & "_")
            End If
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

#End Region
End Module
