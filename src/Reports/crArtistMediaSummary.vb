Imports CrystalDecisions.CrystalReports.Engine

' Typed report "Artist Media Summary" (in place of the Crystal designer class): the sections and objects the code sets.
Public Class crArtistMediaSummary
    Inherits ReportDocument

    Public ReadOnly Property ReportHeader As New Section
    Public ReadOnly Property PageHeader As New Section
    Public ReadOnly Property MediaSummary As New Section
    Public ReadOnly Property PageFooter As New Section(New FieldObject With {.Name = "lblDate"}, New FieldObject With {.Name = "lblTime"},
        New FieldObject With {.Name = "lblPageNo"}, New FieldObject With {.Name = "lblReportTitle"}) With {.Height = 600}

    Public Sub New()
        For n = 1 To 8
            MediaSummary.ReportObjects.Add(New TextObject With {.Name = "txtMediaType" & n})
            MediaSummary.ReportObjects.Add(New FieldObject With {.Name = "fldSumMediaType" & n})
        Next
        SummaryInfo.ReportTitle = "Artist Media Summary"
    End Sub
End Class
