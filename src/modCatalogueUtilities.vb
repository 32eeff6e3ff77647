''' <summary>
''' Closes all recordsets and the database, backs up or compacts the database file, then reopens it
''' with Main(True, False). The progress form's work list advances after each stage. Errors go to
''' ErrorProcess, and both processes always return Nothing.
''' </summary>
Module modCatalogueUtilities
    Delegate Function CatalogueUtilsHandler(ByVal frmProgressActual As frmProgress)

    Function BackupCatalogueProcess(ByVal frmProgressActual As frmProgress)
        Try
            ' Both must be closed first, because the file is then copied or deleted and replaced.
            CloseAllRecordSet()
            CloseDatabase()

            'Back Up current database
            frmProgressActual.moveToNextWorkListItem(0)
            ' An empty version gives a Backups folder name of today's date followed by the
            ' database name.
            BackupDatabase(strDataBaseDirectory, strDatabaseName, "")
            frmProgressActual.moveToNextWorkListItem(0)

            'Open database
            Main(True, False)
            frmProgressActual.moveToNextWorkListItem(0)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return Nothing
    End Function

    'Compact Catalogue function
    Function CompactCatalogueProcess(ByVal frmProgressActual As frmProgress)
        Try
            Dim strPrompt As String = ""
            strPrompt = DisplayMessagebox("Compact Catalogue", "Backup the catalogue before compacting?", MsgBoxStyle.YesNo)
            CloseAllRecordSet()
            CloseDatabase()
            frmProgressActual.moveToNextWorkListItem(0)
            ' Yes makes CompactJetDatabase save a dated backup before compacting. No compacts
            ' without one.
            If strPrompt = vbYes Then
                CompactJetDatabase(strDataBaseDirectory, strDatabaseName, True)
            Else
                CompactJetDatabase(strDataBaseDirectory, strDatabaseName, False)
            End If
            frmProgressActual.moveToNextWorkListItem(0)

            'Open database
            Main(True, False)
            frmProgressActual.moveToNextWorkListItem(0)

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

        Return Nothing
    End Function

End Module
