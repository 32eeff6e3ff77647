''' <summary>
''' Fills an About box with the application title, version and catalogue path on load, applies the
''' shared form formatting, and closes on its button.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = frmMain.Icon
            Me.Text = "About " & My.Application.Info.Title
            ' The directory and database name are joined with no separator added, so the directory
            ' value must already end with one.
            lblAbout.Text = My.Application.Info.Title & vbNewLine & "Version " & My.Application.Info.Version.ToString & _
                            vbNewLine & vbNewLine & "Catalogue: " & strDataBaseDirectory & strDatabaseName
            modFormatControls.FormatForm(Me)
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
