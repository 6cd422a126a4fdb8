' Stand-in for the COM library JRO (Jet and Replication Objects), which Mono can't provide: the
' one member that prmOldDataCleanUp calls, doing its work on the SQLite database that the OleDb
' stand-in (stubs/OleDb.vb) uses, which names the files.
Imports System.Data.OleDb
Imports Mono.Data.Sqlite

Namespace JRO
    Public Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
    End Interface

    Public Class JetEngineClass
        Implements JetEngine

        ' Writes a compacted copy of the source database to the destination file.
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String) Implements JetEngine.CompactDatabase
            Using Source As New SqliteConnection("Data Source=" & OleDbConnection.DataSource(SourceConnection) & ";Version=3")
                Source.Open()
                Using Vacuum As New SqliteCommand("VACUUM INTO ?", Source)
                    Vacuum.Parameters.Add(New SqliteParameter With {.Value = OleDbConnection.DataSource(Destconnection)})
                    Vacuum.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class
End Namespace
