' Stand-in for SAP Crystal Reports for .NET (CrystalDecisions.*): a report keeps the table given to SetDataSource and
' its named sections and report objects; the viewer control shows the report title and its rows in a grid, a column X
' headed by the report's text object txtX where one is set.
Namespace CrystalDecisions.Shared
    Public Enum ReportObjectKind
        FieldObject
        TextObject
        LineObject
        BoxObject
        BlobFieldObject
    End Enum

    Public Enum LineStyle
        SingleLine
        DotLine
    End Enum
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    ' A report: the typed report classes add their sections as properties.
    Public Class ReportDocument
        Public ReadOnly Property SummaryInfo As New SummaryInfo
        Public ReadOnly Property Table As DataTable

        Public Sub SetDataSource(dataTable As DataTable)
            _Table = dataTable
        End Sub
    End Class

    Public Class SummaryInfo
        Public Property ReportTitle As String = ""
    End Class

    Public Class Section
        Public ReadOnly Property SectionFormat As New SectionFormat
        Public ReadOnly Property ReportObjects As New ReportObjects
        Public Property Height As Integer

        Public Sub New(ParamArray objects() As ReportObject)
            For Each obj In objects
                ReportObjects.Add(obj)
            Next
        End Sub
    End Class

    Public Class SectionFormat
        Public Property EnableSuppress As Boolean
        Public Property EnableNewPageAfter As Boolean
    End Class

    ' Looked up by name; an unknown name throws, as in Crystal.
    Public Class ReportObjects
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ReportObject)

        Protected Overrides Function GetKeyForItem(item As ReportObject) As String
            Return item.Name
        End Function
    End Class

    Public Class ObjectFormat
        Public Property EnableSuppress As Boolean
    End Class

    ' Geometry in twips; Kind follows the class name.
    Public MustInherit Class ReportObject
        Public Property Name As String
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public ReadOnly Property ObjectFormat As New ObjectFormat

        Public ReadOnly Property Kind As CrystalDecisions.Shared.ReportObjectKind
            Get
                Return [Enum].Parse(GetType(CrystalDecisions.Shared.ReportObjectKind), Me.GetType.Name)
            End Get
        End Property
    End Class

    Public Class FieldObject
        Inherits ReportObject
    End Class

    Public Class BlobFieldObject
        Inherits ReportObject
    End Class

    Public Class TextObject
        Inherits ReportObject
        Public Property Text As String = ""
    End Class

    Public MustInherit Class DrawingObject
        Inherits ReportObject
        Public Property Right As Integer
        Public Property Bottom As Integer
        Public Property LineStyle As CrystalDecisions.Shared.LineStyle
    End Class

    Public Class LineObject
        Inherits DrawingObject
    End Class

    Public Class BoxObject
        Inherits DrawingObject
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    ' Shows a ReportDocument's title and the rows of its table; any other source clears the view.
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 36, .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly dgvRows As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Private objReportSource As Object

        Public Sub New()
            Controls.Add(dgvRows)
            Controls.Add(lblTitle)
            AddHandler dgvRows.CellFormatting, AddressOf FormatPicture
            AddHandler dgvRows.DataBindingComplete, AddressOf HeadColumns
            AddHandler dgvRows.DataBindingComplete, AddressOf SizeColumns
        End Sub

        ' A column X is headed by the text of the report's text object txtX where one is set, and hidden where that is suppressed.
        Private Sub HeadColumns(sender As Object, e As DataGridViewBindingCompleteEventArgs)
            Dim rpt = TryCast(objReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If rpt Is Nothing Then Return
            Dim texts = rpt.GetType.GetProperties.Where(Function(p) p.PropertyType Is GetType(CrystalDecisions.CrystalReports.Engine.Section)).
                SelectMany(Function(p) DirectCast(p.GetValue(rpt), CrystalDecisions.CrystalReports.Engine.Section).ReportObjects.OfType(Of CrystalDecisions.CrystalReports.Engine.TextObject)).ToList()
            For Each col As DataGridViewColumn In dgvRows.Columns
                Dim txt = texts.FirstOrDefault(Function(t) t.Name = "txt" & col.Name)
                If txt?.Text <> "" Then col.HeaderText = txt.Text
                If txt IsNot Nothing Then col.Visible = Not txt.ObjectFormat.EnableSuppress
            Next
        End Sub

        Private Sub SizeColumns(sender As Object, e As DataGridViewBindingCompleteEventArgs)
            For Each col As DataGridViewColumn In dgvRows.Columns
                If col.AutoSizeMode <> DataGridViewAutoSizeColumnMode.None Then dgvRows.AutoResizeColumn(col.Index)
            Next
        End Sub

        ' Picture columns hold image file bytes (or nothing).
        Private Sub FormatPicture(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If TypeOf dgvRows.Columns(e.ColumnIndex) IsNot DataGridViewImageColumn Then Return
            e.Value = If(TypeOf e.Value Is Byte(), Image.FromStream(New IO.MemoryStream(DirectCast(e.Value, Byte()))), Nothing)
            e.FormattingApplied = True
        End Sub

        Public Property ReportSource As Object
            Get
                Return objReportSource
            End Get
            Set(value As Object)
                objReportSource = value
                Dim rpt = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                Dim pictures = If(rpt?.Table?.Columns.Cast(Of DataColumn).Where(Function(col) col.DataType Is GetType(Byte())), New DataColumn() {})
                lblTitle.Text = If(rpt Is Nothing, "", rpt.SummaryInfo.ReportTitle)
                dgvRows.Columns.Clear()
                If pictures.Any Then dgvRows.RowTemplate.Height = 64
                dgvRows.DataSource = rpt?.Table
                ' Picture columns (Byte()) are shown as images.
                For Each col In pictures
                    dgvRows.Columns.Add(New DataGridViewImageColumn With {.Name = col.ColumnName, .HeaderText = col.ColumnName,
                        .DataPropertyName = col.ColumnName, .ImageLayout = DataGridViewImageCellLayout.Zoom,
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.None, .Width = 64})
                Next
            End Set
        End Property
    End Class
End Namespace
