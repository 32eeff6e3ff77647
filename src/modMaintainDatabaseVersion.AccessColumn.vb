' Writes to the debug output the VB source of a sub that rebuilds a table from a recordset's
' fields. The printed sub deletes the table, adds one TableFields row per field and then calls
' CreateTable. The AccessColumn structure holds one column's settings.
Imports ADOX
Imports ADODB

Partial Module modMaintainDatabaseVersion

    Public Sub DebugPrintRecordSet(ByVal rs As ADODB.Recordset, ByVal strTableName As String)

        Debug.Print("Private Sub Add" & Trim(strTableName) & "Table(ByVal catQuataBexDatabase As ADOX.Catalog)")
        Debug.Print("Try")
        ' The upper bound is the field count minus one, so five fields print ReDim TableFields(4).
        Debug.Print("ReDim TableFields(" & rs.Fields.Count - 1 & ")")
        Debug.Print("Dim intArrayId As Integer = 0")
        Debug.Print("Dim strTableName As String = """ & Trim(strTableName) & """")
        Debug.Print("")

        ' The printed empty Catch lets the generated sub go on to CreateTable even when the delete
        ' throws.
        Debug.Print("Try")
        Debug.Print("DeleteTable(catQuataBexDatabase, strTableName)")
        Debug.Print("Catch ex As Exception")
        Debug.Print("End Try")
        Debug.Print("")


        For Each fld As ADODB.Field In rs.Fields
            ' The trailing three flags are always printed as False, whatever the field.
            Debug.Print("AddRowToTableFieldsArray(intArrayId, """ & Trim(fld.Name) & """, ADOX.DataTypeEnum." & Trim(fld.Type.ToString) & "," & fld.DefinedSize & ", False, False , False)")
        Next

        Debug.Print("")
        Debug.Print("CreateTable(catQuataBexDatabase, TableFields, strTableName)")
        Debug.Print("")

        Debug.Print("Catch ex as exception")
        Debug.Print("modMain.ErrorProcess(ex)")
        Debug.Print("End Try")
        Debug.Print("End Sub")
    End Sub

    Private Structure AccessColumn

        Dim ColumnName As String
        Dim ColumnType As ADOX.KeyTypeEnum
        Dim FieldSize As Integer
        Dim PrimaryKey As Boolean
        Dim AutoIncrement As Boolean
        Dim Index As Boolean

    End Structure
End Module
