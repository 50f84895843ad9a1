' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which is not available under Mono.
' Compiled into the program only when the build is not on Windows. The database named by the
' connection string's Data Source is an SQLite file, opened through Mono.Data.Sqlite. The other
' keys (Provider, Persist Security Info, Jet OLEDB:Database Password) are not modelled.
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _dataSource As String
        Private _connection As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim value As Object = Nothing
            If builder.TryGetValue("Data Source", value) Then
                _dataSource = CStr(value)
            End If
        End Sub

        ' The open SQLite connection, or Nothing while this connection is closed.
        Friend ReadOnly Property SqliteConnection As Mono.Data.Sqlite.SqliteConnection
            Get
                Return _connection
            End Get
        End Property

        ''' <summary>
        ''' Fails, as Jet does, when the file is missing or is not a database.
        ''' </summary>
        Public Sub Open()
            ' SQLite would create a missing file; Jet reports it instead.
            If Not IO.File.Exists(_dataSource) Then
                Throw New IO.FileNotFoundException("Could not find file '" & _dataSource & "'.", _dataSource)
            End If
            Dim builder As New Mono.Data.Sqlite.SqliteConnectionStringBuilder()
            builder.DataSource = _dataSource
            builder.FailIfMissing = True
            Dim connection As New Mono.Data.Sqlite.SqliteConnection(builder.ConnectionString)
            Try
                connection.Open()
                ' SQLite reads the file header only at the first statement, so a file that is not
                ' a database is found here rather than at the form's first query.
                Using check As New Mono.Data.Sqlite.SqliteCommand("SELECT COUNT(*) FROM sqlite_master", connection)
                    check.ExecuteScalar()
                End Using
            Catch
                connection.Dispose()
                Throw
            End Try
            _connection = connection
        End Sub

        Public Sub Close()
            If _connection IsNot Nothing Then
                _connection.Dispose()
                _connection = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace
