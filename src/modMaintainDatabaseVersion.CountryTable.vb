' Recreates the Country table in the given ADOX catalog by dropping any existing copy, then
' building an integer ID and a 50-wide Name column through the shared TableFields array.
Partial Module modMaintainDatabaseVersion

#Region "AddCountryTable"

  Private Sub AddCountryTable(ByVal catQuataBexDatabase As ADOX.Catalog)
    Try

      ' ReDim to 1 gives two slots, indices 0 and 1, one for each field added below.
      ReDim TableFields(1) 'Country Table

      Dim Index As Integer = 0
      Dim TableName As String = "Country"

      Try
        ' A failed delete, such as when no Country table exists yet, is swallowed so creation
        ' still runs.
        DeleteTable(catQuataBexDatabase, TableName)
      Catch ex As Exception

      End Try

      AddRowToTableFieldsArray(Index, "ID", ADOX.DataTypeEnum.adInteger, 4, True, True, False)
      AddRowToTableFieldsArray(Index, "Name", ADOX.DataTypeEnum.adVarWChar, 50, False, False, False)

      CreateTable(catQuataBexDatabase, TableFields, TableName)

    Catch ex As Exception
      CreateDatabaseErrorProcessing()
    End Try

  End Sub

#End Region


End Module
