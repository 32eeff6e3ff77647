Public Class frmSplash

    ''' <summary>
    ''' Shows what the start-up is doing, and paints the whole splash at once because the start-up holds the UI
    ''' thread (under Mono the Refresh after Show comes before the window is on screen).
    ''' </summary>
    Public Sub UpdateProgressLabel(ByVal strProgress As String)
        lblProgress.Text = strProgress
        For Each ctl As Control In Controls
            ctl.Refresh()
        Next
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
