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

    ' What frmMaintainArtistType, frmMaintainArtist and frmMaintainMedia save on their first use; returns the artist's ID.
    Friend Function NewArtist(name As String, Optional typeID As Integer = 1) As Integer
        If rsArtistType.RecordCount = 0 Then
            strSelectGenericMode = "Add"
            MaintainArtistTypeRecord(0, "Band", True, 1)
            MaintainMediaRecord(0, "CD", "1", False, False)
        End If
        strMaintainArtistMode = "Add"
        ResetArtistClass(clsSelectedArtist)
        clsSelectedArtist.Name = name
        clsSelectedArtist.Sortname = EvaluateArtistNameText(name, typeID)
        clsSelectedArtist.FK_TypeID = typeID
        Assert.True(MaintainArtistRecord(clsSelectedArtist))
        strMaintainArtistMode = "" ' as frmMaintainArtist leaves it when it closes
        rsArtist.Filter = "Name = '" & name & "'"
        NewArtist = rsArtist.Fields("ID").Value
        rsArtist.Filter = 0
    End Function

End Module
