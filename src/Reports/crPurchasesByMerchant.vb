Imports CrystalDecisions.CrystalReports.Engine

' Typed report "Purchases by Merchant" (in place of the Crystal designer class): the sections and objects the code sets.
Public Class crPurchasesByMerchant
    Inherits ReportDocument

    Public ReadOnly Property ReportHeader As New Section
    Public ReadOnly Property PageHeader As New Section
    Public ReadOnly Property PageFooter As New Section(New FieldObject With {.Name = "lblDate"}, New FieldObject With {.Name = "lblTime"},
        New FieldObject With {.Name = "lblPageNo"}, New FieldObject With {.Name = "lblReportTitle"}) With {.Height = 600}

    Public Sub New()
        SummaryInfo.ReportTitle = "Purchases by Merchant"
    End Sub
End Class
