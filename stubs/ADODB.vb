' Stand-in for Microsoft ADO 2.x (ADODB): Connection, Recordset, Field, Command and Stream over SQLite
' (Mono.Data.Sqlite). A recordset is a client-side snapshot held in a DataTable; the Jet SQL the program
' writes is turned into SQLite by the Jet class at the end of this file.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    ' A class, not an Enum: "Imports ADODB.FilterGroupEnum" would bring in Enum.Format ahead of VB's Format.
    Public NotInheritable Class FilterGroupEnum
        Public Const adFilterNone As Integer = 0
        Public Const adFilterAffectedRecords As Integer = 2
    End Class
    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum
    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenKeyset = 1
        adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockPessimistic = 2
    End Enum
    Public Enum DataTypeEnum
        adSmallInt = 2
        adInteger = 3
        adDouble = 5
        adDate = 7
        adBoolean = 11
        adWChar = 130
        adVarChar = 200
        adVarWChar = 202
        adLongVarWChar = 203
    End Enum
    Public Enum FieldAttributeEnum
        adFldUnspecified = -1
        adFldIsNullable = &H20
    End Enum
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum
    Public Enum StreamTypeEnum
        adTypeText = 2
    End Enum
    Public Enum SaveOptionsEnum
        adSaveCreateOverWrite = 2
    End Enum

    Public Class Connection
        Public ConnectionString As String
        Public CursorLocation As CursorLocationEnum
        Friend Cn As SqliteConnection

        Public ReadOnly Property State As Integer
            Get
                Return If(Cn Is Nothing, 0, 1)
            End Get
        End Property

        ''' <summary>
        ''' Takes no arguments, unlike ADO's Open, which also accepts a connection string, user ID,
        ''' password and options. Only Data Source is read from ConnectionString, so Provider and
        ''' any other keys have no effect here.
        ''' </summary>
        Public Sub Open()
            Dim path = Jet.PathOf(ConnectionString)
            If Not File.Exists(path) Then Throw New FileNotFoundException("Could not find file '" & path & "'.")
            Cn = Jet.Connect(path)
        End Sub

        ''' <summary>
        ''' Closing a connection that is not open does nothing here, whereas ADO raises an error
        ''' when a closed Connection is closed again.
        ''' </summary>
        Public Sub Close()
            If Cn IsNot Nothing Then Cn.Close()
            Cn = Nothing
        End Sub

        ''' <summary>
        ''' Returns nothing and takes only the SQL text, whereas ADO's Execute returns a Recordset
        ''' and accepts RecordsAffected and Options. A row-returning statement run this way gives
        ''' the caller no rows.
        ''' </summary>
        Public Sub Execute(CommandText As String)
            Dim sql = Jet.Translate(CommandText, Cn)
            If sql <> "" Then Jet.Run(Cn, sql)
        End Sub
    End Class

    ''' <summary>
    ''' Holds only CommandText. There is no ActiveConnection, Parameters or Execute as ADO's Command
    ''' has, so it cannot run anything by itself.
    ''' </summary>
    Public Class Command
        Public CommandText As String
    End Class

    Public Class Stream
        Public Type As StreamTypeEnum
        Public Charset As String = "Unicode"
        Private ReadOnly Text As New StringBuilder

        Public Sub Open()
            Text.Clear()
        End Sub

        Public Sub WriteText(Data As String)
            Text.Append(Data)
        End Sub

        ''' <summary>
        ''' Options is ignored and the file is always overwritten, whereas ADO's default,
        ''' adSaveCreateNotExist, fails when the file exists. Type is not consulted either, so only
        ''' text is ever written.
        ''' </summary>
        Public Sub SaveToFile(FileName As String, Optional Options As SaveOptionsEnum = SaveOptionsEnum.adSaveCreateOverWrite)
            File.WriteAllText(FileName, Text.ToString, Encoding.GetEncoding(Charset))
        End Sub

        Public Sub Close()
            Text.Clear()
        End Sub
    End Class

    Public Class Field
        Friend Rs As Recordset
        Friend Col As DataColumn
        Public ReadOnly Property Type As DataTypeEnum
        Public ReadOnly Property DefinedSize As Integer

        Friend Sub New(rs As Recordset, col As DataColumn, type As DataTypeEnum, size As Integer)
            Me.Rs = rs : Me.Col = col : Me.Type = type : DefinedSize = size
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Col.ColumnName
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Rs.Cur()(Col)
            End Get
            Set(v As Object)
                Rs.Cur()(Col) = Jet.Conv(v, Col.DataType)
            End Set
        End Property

        Public Shared Operator &(a As Field, b As Object) As String
            Return CStr(a.Value) & CStr(b)
        End Operator
        Public Shared Operator &(a As Object, b As Field) As String
            Return CStr(a) & CStr(b.Value)
        End Operator
        Public Shared Operator &(a As Field, b As Field) As String
            Return CStr(a.Value) & CStr(b.Value)
        End Operator
    End Class

    Public Class Fields
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Field)
        Private ReadOnly Rs As Recordset

        Friend Sub New(rs As Recordset)
            Me.Rs = rs
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    For Each f In List
                        If String.Equals(f.Name, Index, StringComparison.OrdinalIgnoreCase) Then Return f
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Index)
                End If
                Return List(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0, Optional Attrib As FieldAttributeEnum = FieldAttributeEnum.adFldUnspecified)
            If Rs.T Is Nothing Then Rs.T = New DataTable
            Dim col = Rs.T.Columns.Add(Name, Jet.NetType(Type))
            If Type = DataTypeEnum.adBoolean Then col.DefaultValue = False
            List.Add(New Field(Rs, col, Type, DefinedSize))
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Recordset
        Public CacheSize As Integer
        Public CursorLocation As CursorLocationEnum
        Public CursorType As CursorTypeEnum
        Friend T As DataTable
        Private Vis As New List(Of DataRow)
        Private P As Integer
        Private Gone As Boolean
        Private IsOpen As Boolean
        Private Cn As SqliteConnection
        Private Src As String
        Private Flt As Object = 0
        Private Srt As String = ""
        Private ReadOnly Fs As New Fields(Me)

        Public ReadOnly Property Fields As Fields
            Get
                Return Fs
            End Get
        End Property

        ' rs("X") and rs!X: reading gives the Field, assigning sets its value.
        Default Public Property Item(Index As Object) As Object
            Get
                Return Fs(Index)
            End Get
            Set(v As Object)
                Fs(Index).Value = v
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(IsOpen, 1, 0)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                ' A closed recordset gives -1 here; ADO raises an error when RecordCount is read
                ' on a closed recordset.
                Return If(IsOpen, Vis.Count, -1)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return P >= Vis.Count OrElse Vis.Count = 0
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return P < 0 OrElse Vis.Count = 0
            End Get
        End Property

        ''' <summary>
        ''' CursorType, LockType, Options, CacheSize and CursorLocation are ignored: every result is
        ''' read fully into a client-side DataTable. ActiveConnection must be a Connection object,
        ''' whereas ADO also takes a connection string. Edits reach the database only when the
        ''' source is SELECT * from one table. For any other query they stay in the DataTable,
        ''' unlike ADO, which can write them back to the base tables.
        ''' </summary>
        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If IsOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If Source IsNot Nothing Then
                Cn = DirectCast(ActiveConnection, Connection).Cn
                Fs.List.Clear()
                Dim sql = Jet.Translate(CStr(Source), Cn)
                If sql = "" Then Return
                ' SELECT * from one table can be written back, keyed on the rowid.
                Dim m = Regex.Match(sql, "^\s*SELECT \* FROM (\[?(\w+)\]?)( (WHERE|ORDER)\b.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success AndAlso Jet.Scalar(Cn, "SELECT count(*) FROM sqlite_master WHERE type='table' AND name=? COLLATE NOCASE", m.Groups(2).Value) > 0 Then
                    Src = m.Groups(2).Value
                    sql = "SELECT _rowid_ AS __rowid, *" & sql.Substring(sql.IndexOf("*") + 1)
                End If
                T = Jet.Load(Cn, sql, Fs, Me)
                If T Is Nothing Then Return
            ElseIf T Is Nothing Then
                T = New DataTable
            End If
            IsOpen = True
            Flt = 0 : Srt = ""
            Refill()
        End Sub

        Public Sub Close()
            If Not IsOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            IsOpen = False
            Vis.Clear() : T = Nothing : Fs.List.Clear()
        End Sub

        Public Property Filter As Object
            Get
                Return Flt
            End Get
            Set(v As Object)
                Flush()
                ' Only a nonblank string filters. Any other value, including
                ' adFilterAffectedRecords or an array of bookmarks, acts as adFilterNone, whereas
                ' ADO applies those kinds of filter.
                If TypeOf v Is String AndAlso Trim(v) <> "" AndAlso Trim(v) <> "0" Then Flt = v Else Flt = 0
                Refill()
            End Set
        End Property

        Public Property Sort As String
            Get
                Return Srt
            End Get
            Set(v As String)
                Flush()
                Dim keys As New List(Of KeyValuePair(Of DataColumn, Integer))
                For Each part In Split(Trim(v), ",")
                    Dim w = Trim(part).Split(" "c)
                    If w(0) = "" Then Continue For
                    If Not T.Columns.Contains(w(0)) Then Throw New ArgumentException("Sort: no field named " & w(0))
                    keys.Add(New KeyValuePair(Of DataColumn, Integer)(T.Columns(w(0)), If(w.Last.ToLower = "desc", -1, 1)))
                Next
                Srt = v
                Vis = Vis.OrderBy(Function(r) r, Comparer(Of DataRow).Create(
                    Function(a, b)
                        For Each k In keys
                            Dim c = Jet.Cmp(a(k.Key), b(k.Key)) * k.Value
                            If c <> 0 Then Return c
                        Next
                        Return 0
                    End Function)).ToList
                P = 0 : Gone = False
            End Set
        End Property

        Private Sub Refill()
            Vis = T.Rows.Cast(Of DataRow).ToList
            If Not Flt.Equals(0) Then
                Dim test = New FilterParser(Flt, T).Parse()
                Vis = Vis.Where(test).ToList
            End If
            If Srt <> "" Then Sort = Srt
            P = 0 : Gone = False
        End Sub

        Friend Function Cur() As DataRow
            If Not IsOpen OrElse Gone OrElse P < 0 OrElse P >= Vis.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return Vis(P)
        End Function

        Public Sub MoveFirst()
            Go(0)
        End Sub
        Public Sub MoveLast()
            Go(Vis.Count - 1)
        End Sub
        ''' <summary>
        ''' Moving past either end is clamped silently by Go. ADO raises an error when MoveNext is
        ''' called with EOF True or MovePrevious with BOF True.
        ''' </summary>
        Public Sub MoveNext()
            Go(If(Gone, P, P + 1))
        End Sub
        Public Sub MovePrevious()
            Go(P - 1)
        End Sub
        ''' <summary>
        ''' Start is ignored, so the move is always relative to the current record, never to a
        ''' bookmark as ADO allows.
        ''' </summary>
        Public Sub Move(NumRecords As Integer, Optional Start As Object = 0)
            Go(If(Gone AndAlso NumRecords > 0, P - 1, P) + NumRecords)
        End Sub

        Private Sub Go(n As Integer)
            Flush()
            P = Math.Max(-1, Math.Min(n, Vis.Count)) : Gone = False
        End Sub

        Public Sub AddNew()
            Flush()
            Dim r = T.NewRow()
            T.Rows.Add(r)
            Vis.Add(r)
            P = Vis.Count - 1 : Gone = False
        End Sub

        ''' <summary>
        ''' Takes no arguments; ADO's Update can also be given field names and values to set before
        ''' writing.
        ''' </summary>
        Public Sub Update()
            Flush()
        End Sub

        ''' <summary>
        ''' AffectRecords is ignored and only the current record is deleted, even for adAffectGroup,
        ''' which in ADO deletes every record passing the Filter.
        ''' </summary>
        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            Dim r = Cur()
            If Src IsNot Nothing AndAlso r.RowState <> DataRowState.Added Then Jet.Run(Cn, "DELETE FROM [" & Src & "] WHERE _rowid_=?", r("__rowid"))
            T.Rows.Remove(r)
            Vis.RemoveAt(P)
            Gone = True
        End Sub

        ' Writes the pending edit or new row of the current record (ADO does so on Update or on moving).
        Private Sub Flush()
            If Not IsOpen OrElse Gone OrElse P < 0 OrElse P >= Vis.Count Then Return
            Dim r = Vis(P)
            If r.RowState = DataRowState.Unchanged Then Return
            If Src IsNot Nothing Then
                Dim cols As New List(Of String), vals As New List(Of Object)
                For Each c As DataColumn In T.Columns
                    If c.ColumnName = "__rowid" Then Continue For
                    If r.RowState = DataRowState.Added AndAlso Not IsDBNull(r(c)) OrElse
                       r.RowState = DataRowState.Modified AndAlso Not r(c, DataRowVersion.Original).Equals(r(c)) Then
                        cols.Add("[" & c.ColumnName & "]") : vals.Add(r(c))
                    End If
                Next
                If r.RowState = DataRowState.Added Then
                    Jet.Run(Cn, "INSERT INTO [" & Src & "] " & If(cols.Count = 0, "DEFAULT VALUES", "(" & Join(cols.ToArray, ",") & ") VALUES (" & String.Join(",", cols.Select(Function(c) "?")) & ")"), vals.ToArray)
                    Dim back = Jet.Load(Cn, "SELECT _rowid_ AS __rowid, * FROM [" & Src & "] WHERE _rowid_=last_insert_rowid()", Nothing, Nothing)
                    For Each c As DataColumn In T.Columns
                        r(c) = back.Rows(0)(c.ColumnName)
                    Next
                ElseIf cols.Count > 0 Then
                    vals.Add(r("__rowid"))
                    Jet.Run(Cn, "UPDATE [" & Src & "] SET " & Join(cols.ToArray, "=?,") & "=? WHERE _rowid_=?", vals.ToArray)
                End If
            End If
            r.AcceptChanges()
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    ' ADO filter criteria: field op value joined by AND / OR, with parentheses; LIKE takes * or % wildcards.
    Friend Class FilterParser
        Private ReadOnly Tk As New List(Of String)
        Private ReadOnly T As DataTable
        Private I As Integer

        Friend Sub New(text As String, t As DataTable)
            Me.T = t
            For Each m As Match In Regex.Matches(text, "'(?:[^']|'')*'?|""(?:[^""]|"""")*""?|#[^#]*#|\[[^\]]*\]|[<>]=|<>|[=<>()]|[^\s=<>()'""#]+")
                Tk.Add(m.Value)
            Next
        End Sub

        Private Function Peek() As String
            Return If(I < Tk.Count, Tk(I).ToUpperInvariant, "")
        End Function

        Friend Function Parse() As Func(Of DataRow, Boolean)
            Dim f = AndPart()
            While Peek() = "OR"
                I += 1
                Dim a = f, b = AndPart()
                f = Function(r) a(r) OrElse b(r)
            End While
            Return f
        End Function

        Private Function AndPart() As Func(Of DataRow, Boolean)
            Dim f = Factor()
            While Peek() = "AND"
                I += 1
                Dim a = f, b = Factor()
                f = Function(r) a(r) AndAlso b(r)
            End While
            Return f
        End Function

        Private Function Factor() As Func(Of DataRow, Boolean)
            If Peek() = "(" Then
                I += 1
                Dim f = Parse()
                I += 1
                Return f
            End If
            Dim name = Tk(I).Trim("["c, "]"c)
            If Not T.Columns.Contains(name) Then Throw New ArgumentException("Filter: no field named " & name)
            Dim col = T.Columns(name), op = Tk(I + 1).ToUpperInvariant, s = Tk(I + 2)
            I += 3
            Dim v As Object = s
            If s.StartsWith("'") OrElse s.StartsWith("""") Then
                v = s.Substring(1, Math.Max(0, s.Length - If(s.Length > 1 AndAlso s.EndsWith(s(0)), 2, 1))).Replace(s(0) & s(0), s(0))
            ElseIf s.StartsWith("#") Then
                v = CDate(s.Trim("#"c))
            ElseIf s.ToUpperInvariant = "TRUE" OrElse s.ToUpperInvariant = "FALSE" Then
                v = CBool(s)
            ElseIf IsNumeric(s) Then
                v = Val(s)
            End If
            If op = "LIKE" Then
                Dim rx As New Regex("^" & Regex.Escape(CStr(v)).Replace("\*", ".*").Replace("%", ".*") & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Return Function(r) Not IsDBNull(r(col)) AndAlso rx.IsMatch(CStr(r(col)))
            End If
            Return Function(r)
                       If IsDBNull(r(col)) Then Return False
                       Dim c = Jet.Cmp(r(col), v)
                       Select Case op
                           Case "=" : Return c = 0
                           Case "<>" : Return c <> 0
                           Case "<" : Return c < 0
                           Case ">" : Return c > 0
                           Case "<=" : Return c <= 0
                           Case Else : Return c >= 0
                       End Select
                   End Function
        End Function
    End Class

    ' SQLite access, value conversion and the Jet SQL to SQLite translation shared by ADODB, ADOX and DAO.
    Friend NotInheritable Class Jet
        Private Shared Registered As Boolean

        Friend Shared Function PathOf(connectionString As String) As String
            Dim p = Trim(Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value)
            If Path.DirectorySeparatorChar = "/"c AndAlso Not File.Exists(p) Then p = p.Replace("\"c, "/"c)
            Return p
        End Function

        Friend Shared Function Connect(path As String) As SqliteConnection
            If Not Registered Then
                For Each f In {GetType(FnLen), GetType(FnMid2), GetType(FnMid3), GetType(FnIsNull), GetType(FnLeft), GetType(FnRight), GetType(FnFormat), GetType(FnCat), GetType(FnAdd)}
                    SqliteFunction.RegisterFunction(f)
                Next
                Registered = True
            End If
            Dim cn As New SqliteConnection("Data Source=" & path)
            cn.Open()
            Run(cn, "PRAGMA synchronous=OFF")
            Return cn
        End Function

        Friend Shared Function Cmd(cn As SqliteConnection, sql As String, args As Object()) As SqliteCommand
            Dim c As New SqliteCommand(sql, cn)
            For Each a In args
                c.Parameters.Add(New SqliteParameter With {.Value = If(TypeOf a Is Boolean, If(a, -1, 0), a)})
            Next
            Return c
        End Function

        Friend Shared Sub Run(cn As SqliteConnection, sql As String, ParamArray args As Object())
            Using c = Cmd(cn, sql, args)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Friend Shared Function Scalar(cn As SqliteConnection, sql As String, ParamArray args As Object()) As Object
            Using c = Cmd(cn, sql, args)
                Return c.ExecuteScalar()
            End Using
        End Function

        ' Runs sql and returns its rows as a DataTable (Nothing for a statement without a result), and
        ' fills fs with the ADO fields: the declared column type gives the ADO type, else the values do.
        Friend Shared Function Load(cn As SqliteConnection, sql As String, fs As Fields, rs As Recordset) As DataTable
            Dim rows As New List(Of Object()), names As New List(Of String), decl As New List(Of String)
            Using c = Cmd(cn, sql, {}), rd = c.ExecuteReader()
                If rd.FieldCount = 0 Then Return Nothing
                For i = 0 To rd.FieldCount - 1
                    Dim n = rd.GetName(i), k = 1
                    While names.Contains(n, StringComparer.OrdinalIgnoreCase)
                        n = rd.GetName(i) & ":" & k : k += 1
                    End While
                    names.Add(n) : decl.Add(If(rd.GetDataTypeName(i), "").ToUpperInvariant)
                Next
                While rd.Read()
                    Dim vals(rd.FieldCount - 1) As Object
                    For i = 0 To rd.FieldCount - 1
                        vals(i) = If(rd.IsDBNull(i), DBNull.Value, rd.GetValue(i))
                    Next
                    rows.Add(vals)
                End While
            End Using
            Dim t As New DataTable
            For i = 0 To names.Count - 1
                Dim d = decl(i), ty As DataTypeEnum, size = 0
                Dim m = Regex.Match(d, "\((\d+)\)")
                If m.Success Then size = CInt(m.Groups(1).Value)
                If d.StartsWith("INT") Then
                    ty = DataTypeEnum.adInteger
                ElseIf d.StartsWith("SMALLINT") Then
                    ty = DataTypeEnum.adSmallInt
                ElseIf d.StartsWith("DOUBLE") OrElse d.StartsWith("REAL") OrElse d.StartsWith("FLOAT") Then
                    ty = DataTypeEnum.adDouble
                ElseIf d.StartsWith("DATE") Then
                    ty = DataTypeEnum.adDate
                ElseIf d.StartsWith("BIT") OrElse d.StartsWith("BOOL") Then
                    ty = DataTypeEnum.adBoolean
                ElseIf d.StartsWith("VARCHAR") Then
                    ty = DataTypeEnum.adVarWChar
                ElseIf d.StartsWith("CHAR") Then
                    ty = DataTypeEnum.adWChar
                ElseIf d.StartsWith("TEXT") OrElse d.StartsWith("MEMO") Then
                    ty = DataTypeEnum.adLongVarWChar : size = 536870910
                Else
                    ' A computed column: the kinds of value found decide.
                    Dim kinds = rows.Select(Function(r) r(i)).Where(Function(v) Not IsDBNull(v)).Select(Function(v) If(TypeOf v Is String, 2, If(TypeOf v Is Double, 1, 0))).Distinct.ToList
                    ty = If(kinds.Count = 0 OrElse kinds.Contains(2), DataTypeEnum.adVarWChar, If(kinds.Contains(1), DataTypeEnum.adDouble, DataTypeEnum.adInteger))
                    If ty = DataTypeEnum.adInteger AndAlso rows.Any(Function(r) Not IsDBNull(r(i)) AndAlso Math.Abs(CDbl(r(i))) > Integer.MaxValue) Then ty = DataTypeEnum.adDouble
                End If
                If size = 0 Then size = If(ty = DataTypeEnum.adVarWChar, 255, If(ty = DataTypeEnum.adDouble OrElse ty = DataTypeEnum.adDate, 8, If(ty = DataTypeEnum.adInteger, 4, 2)))
                Dim col = t.Columns.Add(names(i), NetType(ty))
                If ty = DataTypeEnum.adBoolean Then col.DefaultValue = False
                If fs IsNot Nothing AndAlso names(i) <> "__rowid" Then fs.List.Add(New Field(rs, col, ty, size))
            Next
            t.BeginLoadData()
            For Each r In rows
                For i = 0 To r.Length - 1
                    r(i) = Conv(r(i), t.Columns(i).DataType)
                Next
                t.LoadDataRow(r, True)
            Next
            t.EndLoadData()
            Return t
        End Function

        Friend Shared Function NetType(t As DataTypeEnum) As Type
            Select Case t
                Case DataTypeEnum.adInteger : Return GetType(Integer)
                Case DataTypeEnum.adSmallInt : Return GetType(Short)
                Case DataTypeEnum.adDouble : Return GetType(Double)
                Case DataTypeEnum.adDate : Return GetType(Date)
                Case DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case Else : Return GetType(String)
            End Select
        End Function

        ' VB's loose conversions, as ADO coerces values put into typed fields.
        Friend Shared Function Conv(v As Object, t As Type) As Object
            If IsDBNull(v) Then Return DBNull.Value
            ' Nothing arrives as an Empty variant, which ADO turns into the type's empty value ("", 0, False).
            If v Is Nothing Then Return If(t Is GetType(String), "", Activator.CreateInstance(t))
            If t Is GetType(Integer) Then Return CInt(v)
            If t Is GetType(Short) Then Return CShort(v)
            If t Is GetType(Double) Then Return CDbl(v)
            If t Is GetType(Boolean) Then Return CBool(v)
            If t Is GetType(Date) Then Return CDate(v)
            Return CStr(v)
        End Function

        ' Orders values as Jet does: Null first, True (-1) before False, numbers by value, text ignoring case.
        Friend Shared Function Cmp(a As Object, b As Object) As Integer
            If IsDBNull(a) OrElse IsDBNull(b) Then Return If(IsDBNull(a), If(IsDBNull(b), 0, -1), 1)
            If TypeOf a Is Boolean Then a = CInt(a)
            If TypeOf b Is Boolean Then b = CInt(b)
            If TypeOf a Is Date OrElse TypeOf b Is Date Then Return Date.Compare(CDate(a), CDate(b))
            If (Not TypeOf a Is String OrElse Not TypeOf b Is String) AndAlso IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
            Return String.Compare(CStr(a), CStr(b), StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "BY",
            "ORDER", "GROUP", "HAVING", "UNION", "ALL", "DISTINCT", "IN", "IS", "LIKE", "BETWEEN", "ASC", "DESC", "SET",
            "VALUES", "INTO", "UPDATE", "DELETE", "INSERT", "TOP", "CASE", "WHEN", "THEN", "ELSE", "END"}

        Private Shared Function IsWord(t As String) As Boolean
            Return (Char.IsLetter(t(0)) OrElse t(0) = "_"c OrElse t(0) = "["c) AndAlso Not Keywords.Contains(t)
        End Function

        Private Shared Function EndsOperand(t As String) As Boolean
            Return IsWord(t) OrElse t = ")" OrElse t(0) = "'"c OrElse Char.IsDigit(t(0))
        End Function

        Private Shared Function Bare(t As String) As String
            Return t.Trim("["c, "]"c)
        End Function

        ' End of the operand that starts at token j.
        Private Shared Function OperandEnd(k As List(Of String), j As Integer) As Integer
            If k(j) = "-" OrElse k(j) = "+" Then Return OperandEnd(k, j + 1)
            If k(j) = "(" Then Return Match(k, j, 1)
            If IsWord(k(j)) Then
                While j + 2 < k.Count AndAlso k(j + 1) = "." : j += 2 : End While
                If j + 1 < k.Count AndAlso k(j + 1) = "(" Then Return Match(k, j + 1, 1)
            End If
            Return j
        End Function

        ' Start of the operand that ends at token j.
        Private Shared Function OperandStart(k As List(Of String), j As Integer) As Integer
            If k(j) = ")" Then
                j = Match(k, j, -1)
                If j > 0 AndAlso IsWord(k(j - 1)) Then j -= 1
            End If
            While j > 1 AndAlso k(j - 1) = "." : j -= 2 : End While
            Return j
        End Function

        Private Shared Function Match(k As List(Of String), j As Integer, dir As Integer) As Integer
            Dim depth = 0
            Do
                If k(j) = "(" Then depth += dir
                If k(j) = ")" Then depth -= dir
                If depth = 0 Then Return j
                j += dir
            Loop
        End Function

        ' Replaces each binary operator op by fn(left, right); the operands reach over the operators of higher or
        ' equal precedence given in leftOps / rightOps (Jet's & binds less than +, SQLite's || more).
        Private Shared Sub Infix(k As List(Of String), op As String, fn As String, leftOps As String(), rightOps As String())
            Dim i = 1
            While i < k.Count - 1
                If k(i) = op AndAlso EndsOperand(k(i - 1)) Then
                    Dim s = OperandStart(k, i - 1)
                    While s > 0 AndAlso leftOps.Contains(k(s - 1))
                        If s = 1 OrElse Not EndsOperand(k(s - 2)) Then s -= 1 : Exit While
                        s = OperandStart(k, s - 2)
                    End While
                    Dim e = OperandEnd(k, i + 1)
                    While e + 2 < k.Count AndAlso rightOps.Contains(k(e + 1)) : e = OperandEnd(k, e + 2) : End While
                    Dim text = fn & "(" & String.Join(" ", k.GetRange(s, i - s)) & "," & String.Join(" ", k.GetRange(i + 1, e - i)) & ")"
                    k.RemoveRange(s, e - s + 1)
                    k.Insert(s, text)
                    i = s
                End If
                i += 1
            End While
        End Sub

        ' Jet SQL to SQLite. Returns "" for a statement SQLite needs not run (ALTER COLUMN: lengths are not kept).
        Friend Shared Function Translate(sql As String, cn As SqliteConnection) As String
            Dim k As New List(Of String)
            For Each m As Match In Regex.Matches(sql, "'(?:[^']|'')*'|\[[^\]]*\]|[\p{L}_][\p{L}\p{N}_]*|\d+(?:\.\d+)?|<>|<=|>=|\S")
                k.Add(m.Value)
            Next
            If k.Count = 0 OrElse k.Count > 3 AndAlso k(0).ToUpper = "ALTER" AndAlso k(3).ToUpper = "ALTER" Then Return ""
            Dim limit = ""
            For i = k.Count - 1 To 0 Step -1
                Dim u = k(i).ToUpperInvariant, nx = If(i + 1 < k.Count, k(i + 1), "")
                If (u = "TRUE" OrElse u = "FALSE") AndAlso nx <> "(" AndAlso (i = 0 OrElse k(i - 1) <> ".") Then
                    k(i) = If(u = "TRUE", "-1", "0")
                ElseIf (u = "ISNULL" OrElse u = "LEFT" OrElse u = "RIGHT" OrElse u = "FORMAT") AndAlso nx = "(" Then
                    k(i) = "JET" & u
                ElseIf u = "DELETE" AndAlso nx = "*" Then
                    k.RemoveAt(i + 1)
                ElseIf u = "TOP" AndAlso i > 0 AndAlso (k(i - 1).ToUpper = "SELECT" OrElse k(i - 1).ToUpper = "DISTINCT") Then
                    limit = " LIMIT " & nx
                    k.RemoveRange(i, 2)
                ElseIf u = "LIKE" AndAlso nx.StartsWith("'") Then
                    k(i + 1) = nx.Replace("*", "%").Replace("?", "_")
                End If
            Next
            ' UPDATE T SET T.Col = ...: SQLite takes no qualifier on the column set.
            If k(0).ToUpper = "UPDATE" Then
                For i = 3 To k.Count - 4
                    If k(i).ToUpper = "WHERE" Then Exit For
                    If (k(i - 1).ToUpper = "SET" OrElse k(i - 1) = ",") AndAlso k(i + 1) = "." AndAlso k(i + 3) = "=" Then k.RemoveRange(i, 2)
                Next
            End If
            Dim views = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            If cn IsNot Nothing Then
                Using c = Cmd(cn, "SELECT name FROM sqlite_master WHERE type='view'", {}), rd = c.ExecuteReader()
                    While rd.Read() : views.Add(rd.GetString(0)) : End While
                End Using
            End If
            ' Select lists: Jet lets an item use an alias defined earlier in the list, and names two
            ' same-named unaliased columns Table.Column.
            For s = k.Count - 1 To 0 Step -1
                If k(s).ToUpper <> "SELECT" Then Continue For
                Dim items As New List(Of List(Of String)), j = s + 1, depth = 0
                If k(j).ToUpper = "DISTINCT" Then j += 1
                Dim first = j
                items.Add(New List(Of String))
                While j < k.Count
                    Dim u = k(j).ToUpper
                    If depth = 0 AndAlso (u = "FROM" OrElse u = ")" OrElse u = "UNION") Then Exit While
                    If k(j) = "(" Then depth += 1
                    If k(j) = ")" Then depth -= 1
                    If depth = 0 AndAlso k(j) = "," Then items.Add(New List(Of String)) Else items.Last.Add(k(j))
                    j += 1
                End While
                Dim aliases As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
                For n = 0 To items.Count - 1
                    Dim it = items(n), nw As New List(Of String)
                    For x = 0 To it.Count - 1
                        If IsWord(it(x)) AndAlso aliases.ContainsKey(Bare(it(x))) AndAlso (x = 0 OrElse it(x - 1) <> "." AndAlso it(x - 1).ToUpper <> "AS") AndAlso (x + 1 = it.Count OrElse it(x + 1) <> "." AndAlso it(x + 1) <> "(") Then
                            nw.AddRange(aliases(Bare(it(x))))
                        Else
                            nw.Add(it(x))
                        End If
                    Next
                    items(n) = nw
                    If nw.Count > 2 AndAlso nw(nw.Count - 2).ToUpper = "AS" Then aliases(Bare(nw.Last)) = {"("}.Concat(nw.Take(nw.Count - 2)).Concat({")"}).ToList
                Next
                ' Table.Column gets its name as alias: SQLite may otherwise name it Column:1 after a nested join.
                Dim outName = Function(it As List(Of String)) Bare(it.Last)
                For Each it In items
                    If it.Count = 3 AndAlso it(1) = "." AndAlso it(2) <> "*" Then
                        Dim dup = items.Where(Function(o) String.Equals(outName(o), Bare(it(2)), StringComparison.OrdinalIgnoreCase)).Count > 1
                        it.AddRange({"AS", "[" & If(dup, Bare(it(0)) & ".", "") & Bare(it(2)) & "]"})
                    End If
                Next
                k.RemoveRange(first, j - first)
                k.InsertRange(first, items.SelectMany(Function(it, n) If(n = 0, it, {","}.Concat(it))))
            Next
            ' Table.Column where Table is no source of the statement (a view's column taken from that table).
            Dim sources = New HashSet(Of String)(k.Where(Function(t, i) IsWord(t) AndAlso (i + 1 = k.Count OrElse k(i + 1) <> ".")).Select(AddressOf Bare), StringComparer.OrdinalIgnoreCase)
            Dim viewCols = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each v In sources.Where(Function(n) views.Contains(n)).ToList
                Try
                    Using c = Cmd(cn, "PRAGMA table_info([" & v & "])", {}), rd = c.ExecuteReader()
                        While rd.Read() : viewCols.Add(rd.GetString(1)) : End While
                    End Using
                Catch ex As SqliteException
                End Try
            Next
            For i = k.Count - 3 To 0 Step -1
                If k(i + 1) = "." AndAlso IsWord(k(i)) AndAlso k(i + 2) <> "*" AndAlso Not sources.Contains(Bare(k(i))) AndAlso (i = 0 OrElse k(i - 1) <> ".") Then
                    Dim full = Bare(k(i)) & "." & Bare(k(i + 2))
                    k(i + 2) = If(viewCols.Contains(full), "[" & full & "]", k(i + 2))
                    k.RemoveRange(i, 2)
                End If
            Next
            Infix(k, "+", "JETADD", {"+", "-", "*", "/"}, {"*", "/"})
            Infix(k, "&", "JETCAT", {"+", "-", "*", "/"}, {"+", "-", "*", "/"})
            Return String.Join(" ", k) & limit
        End Function
    End Class

    ' Jet functions SQLite lacks or names differently.
    <SqliteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnLen
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), CObj(CStr(a(0)).Length))
        End Function
    End Class
    <SqliteFunction(Name:="MID", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnMid2
        Inherits SqliteFunction
        ''' <summary>
        ''' A start below 1 is raised to 1 here, and in the three-argument MID a negative length
        ''' becomes 0. VBA's Mid, which Jet uses, raises an error for both.
        ''' </summary>
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), Mid(CStr(a(0)), Math.Max(1, CInt(a(1)))))
        End Function
    End Class
    <SqliteFunction(Name:="MID", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class FnMid3
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), Mid(CStr(a(0)), Math.Max(1, CInt(a(1))), Math.Max(0, CInt(a(2)))))
        End Function
    End Class
    <SqliteFunction(Name:="JETISNULL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FnIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), -1, 0)
        End Function
    End Class
    <SqliteFunction(Name:="JETLEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), Left(CStr(a(0)), CInt(a(1))))
        End Function
    End Class
    <SqliteFunction(Name:="JETRIGHT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return If(IsDBNull(a(0)), a(0), Right(CStr(a(0)), CInt(a(1))))
        End Function
    End Class
    <SqliteFunction(Name:="JETFORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If IsDBNull(a(0)) Then Return a(0)
            Return Format(If(TypeOf a(0) Is String AndAlso IsNumeric(a(0)), CDbl(a(0)), a(0)), CStr(a(1)))
        End Function
    End Class
    ' Jet's &: Null counts as "" unless both sides are Null.
    <SqliteFunction(Name:="JETCAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnCat
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If IsDBNull(a(0)) AndAlso IsDBNull(a(1)) Then Return a(0)
            Return If(IsDBNull(a(0)), "", CStr(a(0))) & If(IsDBNull(a(1)), "", CStr(a(1)))
        End Function
    End Class
    ' Jet's +: joins two texts, adds otherwise.
    <SqliteFunction(Name:="JETADD", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FnAdd
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If IsDBNull(a(0)) OrElse IsDBNull(a(1)) Then Return DBNull.Value
            If TypeOf a(0) Is String AndAlso TypeOf a(1) Is String OrElse Not IsNumeric(a(0)) OrElse Not IsNumeric(a(1)) Then Return CStr(a(0)) & CStr(a(1))
            If TypeOf a(0) Is Long AndAlso TypeOf a(1) Is Long Then Return CLng(a(0)) + CLng(a(1))
            Return CDbl(a(0)) + CDbl(a(1))
        End Function
    End Class

End Namespace
