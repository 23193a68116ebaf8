' Stand-in for JRO's JetEngine (Jet Replication Objects), Windows-only COM: CompactDatabase writes
' a compacted copy of the source database to the target with SQLite's VACUUM INTO.
Imports Mono.Data.Sqlite
Imports System.Data.OleDb

Namespace Global.JRO

    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Using source As New SqliteConnection("Data Source=" & OleDbConnection.DataSourceOf(SourceConnection) & ";Version=3")
                source.Open()
                Dim cmd As New SqliteCommand("VACUUM INTO ?", source)
                cmd.Parameters.Add(New SqliteParameter With {.Value = OleDbConnection.DataSourceOf(Destconnection)})
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
