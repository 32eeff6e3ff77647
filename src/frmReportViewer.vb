Imports CrystalDecisions.CrystalReports.Engine

' Shows one report; the progress form opens a new instance for each report it creates.
Public Class frmReportViewer

    Private Sub frmReportViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = frmMain.Icon
            If TypeOf crViewer.ReportSource Is ReportDocument Then Me.Text = crViewer.ReportSource.SummaryInfo.ReportTitle
            Call FormatForm(Me)
        Catch ex As Exception
            Call ErrorProcess(ex)
        End Try
    End Sub

End Class
