' Stand-in for the Windows Shell automation objects (Shell32): a zip file opened as a folder, through System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

Namespace Shell32

    Public Class Shell
        ''' <summary>A folder or a zip file as a folder; Nothing when the path does not exist, as the Shell gives.</summary>
        Public Function [NameSpace](vDir As Object) As Folder
            Dim strPath As String = CStr(vDir).Replace("\"c, Path.DirectorySeparatorChar)
            If Not File.Exists(strPath) AndAlso Not Directory.Exists(strPath) Then Return Nothing
            Return New Folder(strPath)
        End Function
    End Class

    Public Class Folder
        Friend ReadOnly FolderPath As String

        Friend Sub New(strPath As String)
            FolderPath = strPath
        End Sub

        Public Function Items() As FolderItems
            If Directory.Exists(FolderPath) Then Return New FolderItems(Me, Directory.GetFileSystemEntries(FolderPath).Length)
            Using zip As ZipArchive = ZipFile.OpenRead(FolderPath)
                Return New FolderItems(Me, zip.Entries.Count)
            End Using
        End Function

        ''' <summary>
        ''' Copies a file (path) into this folder or zip, or unpacks a zip's items into this folder. The
        ''' options (progress dialog, yes to all) change nothing here: existing files are replaced.
        ''' </summary>
        Public Sub CopyHere(vItem As Object, Optional vOptions As Object = Nothing)
            If TypeOf vItem Is FolderItems Then
                Using zip As ZipArchive = ZipFile.OpenRead(DirectCast(vItem, FolderItems).Parent.FolderPath)
                    For Each entry As ZipArchiveEntry In zip.Entries
                        Dim strTarget As String = Path.Combine(FolderPath, entry.FullName.Replace("/"c, Path.DirectorySeparatorChar))
                        If entry.Name = "" Then
                            Directory.CreateDirectory(strTarget)
                        Else
                            Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                            entry.ExtractToFile(strTarget, True)
                        End If
                    Next
                End Using
            Else
                Dim strSource As String = CStr(vItem).Replace("\"c, Path.DirectorySeparatorChar)
                If Directory.Exists(FolderPath) Then
                    File.Copy(strSource, Path.Combine(FolderPath, Path.GetFileName(strSource)), True)
                Else
                    Using zip As ZipArchive = ZipFile.Open(FolderPath, ZipArchiveMode.Update)
                        zip.CreateEntryFromFile(strSource, Path.GetFileName(strSource))
                    End Using
                End If
            End If
        End Sub
    End Class

    Public Class FolderItems
        Friend ReadOnly Parent As Folder
        Public ReadOnly Count As Integer

        Friend Sub New(owner As Folder, intCount As Integer)
            Parent = owner
            Count = intCount
        End Sub
    End Class

End Namespace
