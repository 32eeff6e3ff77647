' Brings an opened catalogue database up to the running application's version. CheckVersion reads
' the Version table into the shared rsVersion recordset and compares it with
' My.Application.Info.Version, with the application's Build matched against the stored
' MajorRevision. For an existing catalogue it first loads reference data, closes and compacts the
' database, reopens it and backs it up under its old version number. It then runs, in ascending
' order, every UpgradeToVersion step above the stored version, rebuilds queries and internal
' tables where needed, and finally writes the application version back. State shared with other
' code includes mCN, rsVersion and blnDatabaseUpdateProcess.
Imports QuataBex.modDataAccess

Partial Module modMaintainDatabaseVersion

    Private TableFields() As AccessColumn

    ''' <summary>
    ''' Set only on the existing-catalogue path below, to whatever BackupDatabase returns; when a
    ''' new database is created the backup is skipped and the value is left as it was.
    ''' </summary>
    Private strDatabaseBackupLocation As String = ""

    ''' <summary>
    ''' Overwritten from CheckVersion's argument at the start of each call, so it reflects the most
    ''' recent call.
    ''' </summary>
    Public blnDatabaseCreate As Boolean = False

    ''' <summary>
    ''' Returns True when the catalogue already matches or the upgrade completes. It returns False
    ''' when the Version table cannot be read or the user declines to update. When the catalogue is
    ''' newer and the user agrees, it returns whatever CheckForUpdatesXML returns. On an exception
    ''' ErrorProcess runs and the function falls through to the Boolean default, False.
    ''' </summary>
    Public Function CheckVersion(ByVal CreateDatabase As Boolean) As Boolean

        ' ********************************************************************************************************
        ' Description:       Check version and update if nessesary code. Run when a new version is released

        ' Parameters:        None

        ' Returns:           True or False

        ' Throws:            None

        ' References:        None

        ' Date         Reason
        ' 27/07/2008   Previous version code removed. Database "as left by the last release"
        ' 30/09/2008   Moved to later release
        ' ********************************************************************************************************

        Try
            blnDatabaseCreate = CreateDatabase
            Dim cat As ADOX.Catalog = New ADOX.CatalogClass
            Dim blnQueryChanges As Boolean = False
            Dim InternalTableChanges As Boolean = False
            Dim strResponse As String

            cat.ActiveConnection = mCN


            ' A new database gets its schema built on the catalogue first, so the Version lookup
            ' below can find a table.
            If blnDatabaseCreate = True Then
                frmSplash.UpdateProgressLabel("Creating database. This may take several minutes...")
                CreateDatabaseObjects(cat)
            End If

            Try
                ' A missing Version table makes the catalogue lookup throw, which is reported as
                ' False rather than through ErrorProcess.
                If cat.Tables("Version").Columns.Count > 0 Then SelectAllRecords(rsVersion, "Version")
            Catch ex As Exception
                Return False
            End Try

            ' Only three parts are compared, so a catalogue differing from the application in
            ' MinorRevision or Revision alone counts as up to date.
            If rsVersion.Fields("Major").Value = My.Application.Info.Version.Major And _
            rsVersion.Fields("Minor").Value = My.Application.Info.Version.Minor And _
            rsVersion.Fields("MajorRevision").Value = My.Application.Info.Version.Build Then
                ' Update already has been done
                Return True

            ElseIf rsVersion.Fields("Major").Value > My.Application.Info.Version.Major Or _
                   (rsVersion.Fields("Major").Value = My.Application.Info.Version.Major And _
            rsVersion.Fields("Minor").Value > My.Application.Info.Version.Minor) Or _
            (rsVersion.Fields("Major").Value = My.Application.Info.Version.Major And _
             rsVersion.Fields("Minor").Value = My.Application.Info.Version.Minor And _
             rsVersion.Fields("MajorRevision").Value > My.Application.Info.Version.Build) Then

                ' Reached when the stored version is newer, judged Major first, then Minor, then
                ' MajorRevision; for example, stored 1.7.0 against application 1.6.3 asks the user
                ' to update the program.
                strResponse = DisplayMessagebox("Open Catalogue", "The selected catalogue is for a later version of " & _
                                                My.Application.Info.Title & vbCrLf & _
                                                "Update " & My.Application.Info.Title & "?", _
                                                MsgBoxStyle.YesNo)

                If strResponse = MsgBoxResult.Yes Then
                    Return CheckForUpdatesXML(True, False)
                Else
                    Return False
                End If

            End If

            ' Cleared again only at the successful end, so it stays True if an exception reaches
            ' the outer Catch.
            blnDatabaseUpdateProcess = True

            If blnDatabaseCreate = False Then

                ' Reference data is loaded into memory while the connection is still open, because
                ' the next steps close the database for compaction.
                SelectAllRecords(rsReference, "Reference")
                ReferencesToLoad.LoadDatabaseSettings = True

                LoadReferenceData(False)

                CloseAllRecordSet()

                CloseDatabase()

                frmSplash.UpdateProgressLabel("Updating Catalogue. This may take several minutes...")

                ' Jet compaction needs the database closed, hence the recordsets and connection
                ' are closed first.
                CompactJetDatabase(strDataBaseDirectory, strDatabaseName, False)

                OpenDatabase(False)

                ' The catalogue was bound to the connection closed above, so it must be attached
                ' to the reopened mCN before any schema access.
                cat.ActiveConnection = mCN

                'Just check the database is intact.
                Try
                    If cat.Tables("Version").Columns.Count > 0 Then SelectAllRecords(rsVersion, "Version")
                Catch ex As Exception
                    ' Err.Raise inside this Try is handled by the outer Catch, so a missing table
                    ' after compaction goes to ErrorProcess and the function returns False.
                    Err.Raise(-1, , "Corrupt Database - No Version Table")
                End Try

                strDatabaseBackupLocation = BackupDatabase(strDataBaseDirectory, _
                                                            strDatabaseName, _
                                                            rsVersion.Fields("Major").Value & "." & _
                                                            rsVersion.Fields("Minor").Value & "." & _
                                                            rsVersion.Fields("MajorRevision").Value & "." & _
                                                            rsVersion.Fields("MinorRevision").Value)

            End If

            ' Start checking from the ground up!
            ' If the database version is less than the release it is upgraded, then every version from there to the then current release is applied in turn.

            If rsVersion.Fields("Major").Value < 1 Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value < 2) Then

                UpgradeToVersion_1_2_2_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value = 2 And rsVersion.Fields("MinorRevision").Value < 5) Then

                UpgradeToVersion_1_2_2_5(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value = 2 And rsVersion.Fields("MinorRevision").Value < 6) Then

                UpgradeToVersion_1_2_2_6(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 2) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 2 And rsVersion.Fields("MajorRevision").Value < 3) Then

                UpgradeToVersion_1_2_3_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 3) Then

                UpgradeToVersion_1_3_0_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 3) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 3 And rsVersion.Fields("MajorRevision").Value < 2) Then

                UpgradeToVersion_1_3_2_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 4) Or _
            (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 4 And rsVersion.Fields("MajorRevision").Value < 2) Then

                UpgradeToVersion_1_4_2_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 4) Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 4 And rsVersion.Fields("MajorRevision").Value < 4) Then

                UpgradeToVersion_1_4_4_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 5) Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 5 And rsVersion.Fields("MajorRevision").Value < 6) Then

                UpgradeToVersion_1_5_6_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 5) Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 5 And rsVersion.Fields("MajorRevision").Value < 10) Then

                UpgradeToVersion_1_5_10_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 6) Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 6 And rsVersion.Fields("MajorRevision").Value < 1) Then

                UpgradeToVersion_1_6_1_0(cat)
            End If
            If rsVersion.Fields("Major").Value < 1 Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value < 6) Or _
           (rsVersion.Fields("Major").Value = 1 And rsVersion.Fields("Minor").Value = 6 And rsVersion.Fields("MajorRevision").Value < 1) Then

                ' The condition repeats the one for UpgradeToVersion_1_6_1_0, so the query and
                ' internal-table rebuilds happen exactly when that step runs.
                blnQueryChanges = True
                InternalTableChanges = True

            End If
            ' Queries are rebuilt for a new catalogue too, as the upgrade steps above drop some report
            ' queries; only existing catalogues get the internal tables again.
            If blnQueryChanges Then

                AddQueries(cat)

            End If

            ' A newly created database skips the internal tables here.
            If InternalTableChanges And blnDatabaseCreate = False Then

                AddInternalTables(cat)

            End If

            ' The catalogue reference is released before the version record is written.
            cat = Nothing

            ' All four parts are stored, with Build as MajorRevision and Revision as
            ' MinorRevision, so the three-part check at the top matches on the next start.
            UpdateVersion(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, _
                            My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
            blnDatabaseUpdateProcess = False

            Return True

        Catch ex As Exception
            ErrorProcess(ex)
        End Try

    End Function

End Module
