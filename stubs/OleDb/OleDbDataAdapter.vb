' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which is not available under Mono.
' Fill runs the select command's current CommandText and appends the rows to the table.
Namespace Global.System.Data.OleDb
    Public Class OleDbDataAdapter
        Private ReadOnly _selectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            _selectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            ' As in ADO.NET, a closed connection is opened for the Fill and closed again; an open
            ' one is left open.
            Dim connection As OleDbConnection = _selectCommand.Connection
            Dim openedHere As Boolean = connection IsNot Nothing AndAlso connection.SqliteConnection Is Nothing
            If openedHere Then
                connection.Open()
            End If
            Try
                Using command As Mono.Data.Sqlite.SqliteCommand = _selectCommand.CreateSqliteCommand()
                    Using adapter As New Mono.Data.Sqlite.SqliteDataAdapter(command)
                        Return adapter.Fill(dataTable)
                    End Using
                End Using
            Finally
                If openedHere Then
                    connection.Close()
                End If
            End Try
        End Function
    End Class
End Namespace
