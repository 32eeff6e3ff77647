Public Class frmError

    ''' <summary>
    ''' Shows the details FatalError set in strErrorDetails; the program ends when the form closes.
    ''' </summary>
    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & " - Fatal Error"
        txtErrorDetails.Text = strErrorDetails
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
