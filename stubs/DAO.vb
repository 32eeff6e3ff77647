' Stand-in for Microsoft DAO 3.6 (DAO): DBEngine.CompactDatabase, done on the SQLite catalogue with VACUUM INTO.
Imports System.IO

Namespace DAO

    Public Class DBEngine
        Public Sub CompactDatabase(SrcName As String, DstName As String)
            Dim src = ADODB.Jet.PathOf("Data Source=" & SrcName), dst = ADODB.Jet.PathOf("Data Source=" & DstName)
            If Not File.Exists(src) Then Throw New FileNotFoundException("Could not find file '" & SrcName & "'.")
            If File.Exists(dst) Then Throw New IOException("Database '" & DstName & "' already exists.")
            Using cn = ADODB.Jet.Connect(src)
                ADODB.Jet.Run(cn, "VACUUM INTO ?", dst)
            End Using
        End Sub
    End Class

End Namespace
