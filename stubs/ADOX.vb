' Stand-in for Microsoft ADO Ext. for DDL and Security (ADOX): creates the SQLite catalogue file and builds or
' changes its tables, indexes and views (saved queries) through the ADODB stand-in's connection.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace ADOX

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
    Public Enum KeyTypeEnum
        adKeyPrimary = 1
    End Enum

    Public Class Catalog
        Private Conn As ADODB.Connection
        Public ReadOnly Tables As New Tables(Me)
        Public ReadOnly Views As New Views(Me)
        Public ReadOnly Procedures As New Procedures

        Public Property ActiveConnection As Object
            Get
                Return Conn
            End Get
            Set(v As Object)
                Conn = v
            End Set
        End Property

        Friend ReadOnly Property Cn As SqliteConnection
            Get
                Return Conn.Cn
            End Get
        End Property

        ' Creates the (empty SQLite) catalogue file named in "Provider=...;Data Source=path".
        Public Function Create(ConnectString As String) As Object
            Dim path = ADODB.Jet.PathOf(ConnectString)
            If File.Exists(path) Then Throw New IOException("Database already exists.")
            ADODB.Jet.Connect(path).Close()
            Conn = New ADODB.Connection With {.ConnectionString = ConnectString}
            Return Conn
        End Function

        Friend Function Exists(type As String, name As String) As Boolean
            Return ADODB.Jet.Scalar(Cn, "SELECT count(*) FROM sqlite_master WHERE type=? AND name=? COLLATE NOCASE", type, name) > 0
        End Function

        ' Runs an ALTER TABLE with the views set aside: SQLite refuses to change a table while a view
        ' refers to a column or table that does not exist yet, which Jet allows.
        Friend Sub Alter(sql As String)
            Dim views As New List(Of String())
            Using c = ADODB.Jet.Cmd(Cn, "SELECT name, sql FROM sqlite_master WHERE type='view'", {}), rd = c.ExecuteReader()
                While rd.Read() : views.Add({rd.GetString(0), rd.GetString(1)}) : End While
            End Using
            For Each v In views
                ADODB.Jet.Run(Cn, "DROP VIEW [" & v(0) & "]")
            Next
            ADODB.Jet.Run(Cn, sql)
            For Each v In views
                ADODB.Jet.Run(Cn, v(1))
            Next
        End Sub
    End Class

    Public Class CatalogClass
        Inherits Catalog
    End Class

    Public Class Tables
        Private ReadOnly Cat As Catalog

        Friend Sub New(cat As Catalog)
            Me.Cat = cat
        End Sub

        Default Public ReadOnly Property Item(Name As String) As Table
            Get
                If Not Cat.Exists("table", Name) Then Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Dim t As New Table With {.Name = Name, .ParentCatalog = Cat}
                Using c = ADODB.Jet.Cmd(Cat.Cn, "PRAGMA table_info([" & Name & "])", {}), rd = c.ExecuteReader()
                    While rd.Read()
                        ' Only the name is read back, so each column of a fetched table reports
                        ' the default adVarWChar type and a zero size, unlike ADOX, which reports
                        ' the stored type and size.
                        t.Columns.List.Add(New Column With {.Name = rd.GetString(1)})
                    End While
                End Using
                t.Live = True
                Return t
            End Get
        End Property

        Public Sub Append(t As Table)
            Dim cols As New List(Of String)
            For Each c In t.Columns.List
                Dim auto = c.Properties("AutoIncrement").Value
                If auto IsNot Nothing AndAlso CBool(auto) AndAlso c.Type = DataTypeEnum.adInteger Then
                    cols.Add("[" & c.Name & "] INTEGER PRIMARY KEY AUTOINCREMENT")
                Else
                    cols.Add(c.Ddl & If(String.Equals(c.Name, t.Keys.Primary, StringComparison.OrdinalIgnoreCase), " PRIMARY KEY", ""))
                End If
            Next
            ADODB.Jet.Run(Cat.Cn, "CREATE TABLE [" & t.Name & "] (" & String.Join(", ", cols) & ")")
            ' Jet keeps index names per table, SQLite per database: the table name is put in front.
            For Each ix In t.Indexes.List
                ADODB.Jet.Run(Cat.Cn, "CREATE INDEX [" & t.Name & "_" & ix.Key & "] ON [" & t.Name & "] (" & ix.Value & ")")
            Next
            t.ParentCatalog = Cat
            t.Live = True
        End Sub

        Public Sub Delete(Name As String)
            If Not Cat.Exists("table", Name) Then Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            ADODB.Jet.Run(Cat.Cn, "DROP TABLE [" & Name & "]")
        End Sub
    End Class

    Public Class Table
        Public Name As String
        Public ParentCatalog As Catalog
        Public ReadOnly Columns As Columns
        Public ReadOnly Keys As New Keys
        Public ReadOnly Indexes As New Indexes
        Friend Live As Boolean

        Public Sub New()
            Columns = New Columns(Me)
        End Sub
    End Class

    Public Class Columns
        Implements IEnumerable
        Friend ReadOnly List As New List(Of Column)
        Private ReadOnly T As Table

        Friend Sub New(t As Table)
            Me.T = t
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Column
            Get
                ' An unknown name makes First throw InvalidOperationException here, unlike ADOX,
                ' which raises an "item cannot be found" error.
                If TypeOf Index Is String Then Return List.First(Function(c) String.Equals(c.Name, Index, StringComparison.OrdinalIgnoreCase))
                Return List(CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' On a table already in the catalogue this adds the column at once (ALTER TABLE ... ADD).
        Public Sub Append(Name As String, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            Dim c As New Column With {.Name = Name, .Type = Type, .DefinedSize = DefinedSize}
            List.Add(c)
            If T IsNot Nothing AndAlso T.Live Then T.ParentCatalog.Alter("ALTER TABLE [" & T.Name & "] ADD COLUMN " & c.Ddl)
        End Sub

        Public Sub Delete(Name As String)
            List.Remove(Item(Name))
            If T IsNot Nothing AndAlso T.Live Then T.ParentCatalog.Alter("ALTER TABLE [" & T.Name & "] DROP COLUMN [" & Name & "]")
        End Sub

        ''' <summary>
        ''' Empty in this stub, unlike ADOX, where Refresh reloads the collection from the
        ''' catalogue.
        ''' </summary>
        Public Sub Refresh()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Column
        Public Name As String
        Public Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public DefinedSize As Integer
        Public ReadOnly Properties As New Properties

        ' SQLite column definition; the declared types are read back as the ADO types by the ADODB stand-in.
        Friend Function Ddl() As String
            Dim d As String
            Select Case Type
                Case DataTypeEnum.adInteger : d = "INTEGER"
                Case DataTypeEnum.adSmallInt : d = "SMALLINT"
                Case DataTypeEnum.adDouble : d = "DOUBLE"
                Case DataTypeEnum.adDate : d = "DATETIME"
                Case DataTypeEnum.adBoolean : d = "BIT DEFAULT 0"
                Case DataTypeEnum.adWChar : d = "CHAR(" & DefinedSize & ") COLLATE NOCASE"
                Case DataTypeEnum.adLongVarWChar : d = "TEXT COLLATE NOCASE"
                Case Else : d = "VARCHAR(" & DefinedSize & ") COLLATE NOCASE"
            End Select
            Return "[" & Name & "] " & d
        End Function
    End Class

    Public Class Properties
        Private ReadOnly Items As New Dictionary(Of String, [Property])(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(Name As String) As [Property]
            Get
                ' Any name, known or not, yields a new empty property here, unlike ADOX, which
                ' raises an error for a property the provider does not define.
                If Not Items.ContainsKey(Name) Then Items(Name) = New [Property]
                Return Items(Name)
            End Get
        End Property
    End Class

    Public Class [Property]
        Public Value As Object
    End Class

    Public Class Keys
        Friend Primary As String

        Public Sub Append(Name As String, Type As KeyTypeEnum, Column As String)
            ' Only a primary key is kept, and only its column name; the key name is ignored and
            ' other key types are dropped without error, unlike ADOX, which appends keys of every
            ' type.
            If Type = KeyTypeEnum.adKeyPrimary Then Primary = Column
        End Sub
    End Class

    Public Class Index
        Public Name As String
        Public ReadOnly Columns As New Columns(Nothing)
    End Class

    Public Class Indexes
        Friend ReadOnly List As New List(Of KeyValuePair(Of String, String))

        Public Sub Append(ix As Index)
            List.Add(New KeyValuePair(Of String, String)(ix.Name, String.Join(",", ix.Columns.List.Select(Function(c) "[" & c.Name & "]"))))
        End Sub
    End Class

    ' Saved queries become SQLite views, their Jet SQL translated by the ADODB stand-in.
    Public Class Views
        Private ReadOnly Cat As Catalog

        Friend Sub New(cat As Catalog)
            Me.Cat = cat
        End Sub

        Public Sub Append(Name As String, Command As ADODB.Command)
            ADODB.Jet.Run(Cat.Cn, "CREATE VIEW [" & Name & "] AS " & ADODB.Jet.Translate(Command.CommandText, Cat.Cn))
        End Sub

        Public Sub Delete(Name As String)
            If Not Cat.Exists("view", Name) Then Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            ADODB.Jet.Run(Cat.Cn, "DROP VIEW [" & Name & "]")
        End Sub
    End Class

    ' Every saved query is a view here, so there is never a procedure to delete.
    Public Class Procedures
        Public Sub Delete(Name As String)
            Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
        End Sub
    End Class

End Namespace
