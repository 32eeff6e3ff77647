Imports CrystalDecisions.CrystalReports.Engine

' Typed report "Album Cover" (in place of the Crystal designer class): the sections and objects the code sets.
Public Class crAlbumCover
    Inherits ReportDocument

    Public ReadOnly Property ReportHeader As New Section
    Public ReadOnly Property PageHeader As New Section
    ''' <summary>
    ''' The cover section groups four dashed lines, the large cover image field and the album and
    ''' track fields by name, and at 7100 high it is far taller than the 600-high page footer.
    ''' </summary>
    Public ReadOnly Property Cover As New Section(New LineObject With {.Name = "lneDashTop"}, New LineObject With {.Name = "lneDashBottom"},
        New LineObject With {.Name = "lneDashLeft"}, New LineObject With {.Name = "lneDashRight"}, New BlobFieldObject With {.Name = "imgCoverLarge"},
        New FieldObject With {.Name = "FullAlbumArtists"}, New FieldObject With {.Name = "AlbumName"}, New FieldObject With {.Name = "ReleaseYear"},
        New FieldObject With {.Name = "DiscName"}, New FieldObject With {.Name = "TrackName"}, New FieldObject With {.Name = "LengthMinutes"},
        New FieldObject With {.Name = "LengthColon"}, New FieldObject With {.Name = "LengthSecs"}) With {.Height = 7100}
    ''' <summary>
    ''' AlbumDetails, TrackDetails and the album details footer are created empty, with no objects
    ''' added to them.
    ''' </summary>
    Public ReadOnly Property AlbumDetails As New Section
    Public ReadOnly Property TrackDetails As New Section
    Public ReadOnly Property GroupAlbumDetailsFooter As New Section
    ''' <summary>
    ''' The page footer uses the same four field names and the same height as the other typed
    ''' reports.
    ''' </summary>
    Public ReadOnly Property PageFooter As New Section(New FieldObject With {.Name = "lblDate"}, New FieldObject With {.Name = "lblTime"},
        New FieldObject With {.Name = "lblPageNo"}, New FieldObject With {.Name = "lblReportTitle"}) With {.Height = 600}

    Public Sub New()
        ' The title is set in the constructor, so every new instance carries "Album Cover" in its
        ' summary info.
        SummaryInfo.ReportTitle = "Album Cover"
    End Sub
End Class
