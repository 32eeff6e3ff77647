Imports System.Windows.Forms

' Painting of the main window: under Mono a changed BorderStyle remakes a control's
' window, and the old windows stay on screen unpainted, so formatting must change none.
Public Class PaintingTests

    Private Function Borders(ctl As Control) As IEnumerable(Of String)
        Dim p = ctl.GetType.GetProperty("BorderStyle", GetType(BorderStyle))
        Dim own = If(p Is Nothing, {}, {ctl.Name & " " & p.GetValue(ctl).ToString})
        Return own.Concat(ctl.Controls.Cast(Of Control).SelectMany(AddressOf Borders)).ToList
    End Function

    <Fact>
    Public Sub FormattingTheMainWindowChangesNoBorderStyle()
        Dim frm As New frmMain
        Dim before = Borders(frm)
        FormatForm(frm)
        Assert.Equal(before, Borders(frm))
    End Sub

End Class
