Public Class frmSplash

    ''' <summary>
    ''' Shows what the start-up is doing, and paints it at once because the start-up holds the UI thread.
    ''' </summary>
    Public Sub UpdateProgressLabel(ByVal strProgress As String)
        lblProgress.Text = strProgress
        lblProgress.Refresh()
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
