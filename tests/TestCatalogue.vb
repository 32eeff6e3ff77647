' Shared by the test classes: a catalogue made by the program's own create path in a temp folder, and a row added
' through a program recordset as the maintain routines add it.
Friend Module TestCatalogue

    Friend Function NewCatalogue(name As String) As Boolean
        CloseAllRecordSet()
        CloseDatabase()
        strDataBaseDirectory = Path.Combine(Path.GetTempPath(), name & Guid.NewGuid.ToString("N")) & "/"
        strDatabaseName = "Test.mdb"
        Return modMain.Main(True, True)
    End Function

    ' Field/value pairs; returns the new ID, or 0 for a link table whose first field is a key.
    Friend Function Add(rs As ADODB.Recordset, ParamArray pairs() As Object) As Integer
        rs.Filter = ADODB.FilterGroupEnum.adFilterNone
        rs.AddNew()
        For i = 0 To pairs.Length - 1 Step 2
            rs.Fields(pairs(i)).Value = pairs(i + 1)
        Next
        rs.Update()
        Return If(pairs(0).StartsWith("FK_"), 0, CInt(rs.Fields("ID").Value))
    End Function

End Module
