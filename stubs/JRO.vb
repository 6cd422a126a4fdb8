' Stand-in for the COM library JRO (Jet and Replication Objects), which Mono can't provide: the
' one member that prmOldDataCleanUp calls, doing its work on the SQLite database that the OleDb
' stand-in (stubs/OleDb.vb) uses.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace JRO
    Public Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
    End Interface

    Public Class JetEngineClass
        Implements JetEngine

        ' Writes a compacted copy of the source database to the destination file.
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String) Implements JetEngine.CompactDatabase
            Using Source As New SqliteConnection("Data Source=" & DataSource(SourceConnection) & ";Version=3")
                Source.Open()
                Using Vacuum As New SqliteCommand("VACUUM INTO ?", Source)
                    Vacuum.Parameters.Add(New SqliteParameter With {.Value = DataSource(Destconnection)})
                    Vacuum.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function DataSource(ByVal Connection As String) As String
            Return Regex.Match(Connection, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\", "/")
        End Function
    End Class
End Namespace
