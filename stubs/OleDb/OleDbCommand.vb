' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which is not available under Mono.
' Runs CommandText as written on the connection's SQLite file; each ? marker takes the next added
' parameter value in order, as OLE DB binds by position.
Namespace Global.System.Data.OleDb
    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Function ExecuteNonQuery() As Integer
            Using command As Mono.Data.Sqlite.SqliteCommand = CreateSqliteCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ' The command as SQLite runs it. The connection must be open, as for any ADO.NET command.
        Friend Function CreateSqliteCommand() As Mono.Data.Sqlite.SqliteCommand
            If Connection Is Nothing OrElse Connection.SqliteConnection Is Nothing Then
                Throw New InvalidOperationException("The command requires an open and available Connection.")
            End If
            Dim command As New Mono.Data.Sqlite.SqliteCommand(CommandText, Connection.SqliteConnection)
            For Each value As Object In Parameters.Values
                ' Parameters without a name bind to the ? markers in the order they are added.
                Dim parameter As New Mono.Data.Sqlite.SqliteParameter()
                parameter.Value = value
                command.Parameters.Add(parameter)
            Next
            Return command
        End Function
    End Class
End Namespace
