' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement.
' Only the members the program calls; the work is handed on to Mono.Data.Sqlite on the file
' that the connection string's Data Source names.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
            Sqlite = New SqliteConnection("Data Source=" & DataSourceOf(connectionString) & ";Version=3")
        End Sub

        ' The file of a Jet connection string, with the program's "\" separators made native.
        Friend Shared Function DataSourceOf(ByVal connectionString As String) As String
            Dim builder As New Common.DbConnectionStringBuilder
            builder.ConnectionString = connectionString
            Return CStr(builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Command As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Me.Command = command
        End Sub

        ' Jet binds "?" parameters by position, whatever their names, and so does an unnamed one here.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Command.Parameters.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Sqlite = New SqliteCommand(sql, connection.Sqlite)
            Parameters = New OleDbParameterCollection(Sqlite)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Sqlite.ExecuteScalar()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public ReadOnly SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Return New SqliteDataAdapter(SelectCommand.Sqlite).Fill(table)
        End Function
    End Class

End Namespace
