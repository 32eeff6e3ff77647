Imports CrystalDecisions.CrystalReports.Engine

' Typed report "Album by Artist Detailed" (in place of the Crystal designer class): the sections and objects the code sets.
Public Class crArtistAlbumDetailedImage
    Inherits ReportDocument

    Public ReadOnly Property ReportHeader As New Section
    Public ReadOnly Property PageHeader As New Section
    Public ReadOnly Property GroupAlbumDetails As New Section(New BlobFieldObject With {.Name = "imgAlbum", .Left = 120, .Width = 2200, .Height = 2200},
        New FieldObject With {.Name = "AlbumName", .Left = 2560, .Width = 5000})
    Public ReadOnly Property GroupAlbumDetailsFooter As New Section
    Public ReadOnly Property PageFooter As New Section(New FieldObject With {.Name = "lblDate"}, New FieldObject With {.Name = "lblTime"},
        New FieldObject With {.Name = "lblPageNo"}, New FieldObject With {.Name = "lblReportTitle"}) With {.Height = 600}

    Public Sub New()
        SummaryInfo.ReportTitle = "Album by Artist Detailed"
    End Sub
End Class
