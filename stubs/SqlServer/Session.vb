' Stand-in for Microsoft SQL Server: one client connection (login, SQL batches, RPCs), run
' against the catalogs' SQLite files.

Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly net As NetworkStream
    Private loginDb As String = "master"
    Private db As String = "master"
    Private sqlite As SqliteConnection
    Private out As New TdsWriter
    Private doneToken As Byte = &HFD
    Private lastOnly As Boolean
    Private lastRs As ResultSet

    Private lastError As SqlError

    Public Sub New(client As TcpClient)
        Me.client = client
        net = client.GetStream()
    End Sub

    ''' <summary>A session without a client, for start-up scripts.</summary>
    Public Sub New(catalog As String)
        db = catalog
        loginDb = catalog
    End Sub

    ''' <summary>Runs one batch of a start-up script; returns its error, if any.</summary>
    Public Function Script(sql As String) As SqlError
        SyncLock Catalogs.Lock
            Try
                RunSql(sql, New Dictionary(Of String, Object), &HFD, False)
            Finally
                CloseConn()
                out = New TdsWriter
            End Try
        End SyncLock
        Return lastError
    End Function

    Public Sub Run()
        Try
            Do
                Dim m = ReadMessage(net)
                If m Is Nothing Then Exit Do
                Select Case m.Type
                    Case &H12
                        ' VERSION, ENCRYPTION = not supported, MARS = off.
                        out.Raw(New Byte() {0, 0, &H10, 0, 6, 1, 0, &H16, 0, 1, 4, 0, &H17, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0})
                        out.Send(net)
                    Case &H10
                        If Not Login(m.Data) Then Exit Do
                    Case &H1, &H3, &HE
                        ' Only the current database is put back when a request asks for a
                        ' connection reset. SQL Server also clears other session state on a reset.
                        If (m.Status And 8) <> 0 Then db = loginDb
                        SyncLock Catalogs.Lock
                            Try
                                If m.Type = 1 Then
                                    Dim skip = BitConverter.ToInt32(m.Data, 0)
                                    RunSql(Encoding.Unicode.GetString(m.Data, skip, m.Data.Length - skip), New Dictionary(Of String, Object), &HFD, False)
                                ElseIf m.Type = 3 Then
                                    Rpc(m.Data)
                                Else
                                    ' A transaction manager request gets only a DONE token here,
                                    ' and nothing begins, commits or rolls back. SQL Server
                                    ' carries out the requested transaction operation.
                                    out.Done(&HFD, 0, 0)
                                End If
                            Finally
                                ' The SQLite connection is closed after every request. A
                                ' transaction that one batch leaves open is therefore rolled back
                                ' by SQLite, not carried into the next batch as SQL Server does.
                                CloseConn()
                            End Try
                        End SyncLock
                        out.Send(net)
                End Select
            Loop
        Catch ex As Exception
            If Not TypeOf ex Is IOException AndAlso Not TypeOf ex Is ObjectDisposedException Then Console.Error.WriteLine(ex)
        Finally
            client.Close()
        End Try
    End Sub

    Private Function Login(d As Byte()) As Boolean
        ' Only the database name is read from the login record. The user name and password are
        ' never checked, unlike SQL Server, which authenticates the login.
        Dim name = Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, 68), BitConverter.ToUInt16(d, 70) * 2)
        If name = "" Then name = "master"
        If Not Catalogs.Exists(name) Then
            out.ErrorToken(New SqlError(4060, "Cannot open database """ & name & """ requested by the login. The login failed.", 11))
            out.Done(&HFD, 2, 0)
            out.Send(net)
            Return False
        End If
        loginDb = name
        db = name
        out.LoginReply(name)
        out.Send(net)
        Return True
    End Function

    Private Function Conn() As SqliteConnection
        If sqlite Is Nothing Then
            sqlite = New SqliteConnection("Data Source=" & Catalogs.PathOf(db) & ";Version=3;Pooling=False")
            sqlite.Open()
        End If
        Return sqlite
    End Function

    Private Sub CloseConn()
        If sqlite IsNot Nothing Then sqlite.Dispose()
        sqlite = Nothing
    End Sub

    ''' <summary>Runs a batch, a procedure body or sp_executesql's statement and ends the reply.</summary>
    Private Sub RunSql(sql As String, params As Dictionary(Of String, Object), token As Byte, onlyLast As Boolean, Optional proc As String = "")
        doneToken = If(token = &HFD, CByte(&HFD), CByte(&HFF))
        lastOnly = onlyLast
        lastRs = Nothing
        lastError = Nothing
        Dim status = 0
        Try
            For Each s In SplitStatements(Tokenize(sql))
                Exec(s, params)
            Next
        Catch ex As SqlError
            ex.Proc = proc
            lastError = ex
            out.ErrorToken(ex)
            status = 2
        End Try
        If lastRs IsNot Nothing Then
            out.ResultSet(lastRs)
            out.Done(&HFF, &H11, lastRs.Rows.Count)
        End If
        If token = &HFD Then
            out.Done(&HFD, status, 0)
        Else
            out.ReturnStatus(If(status = 0, 0, -6))
            out.Done(&HFE, status, 0)
        End If
    End Sub

    Private Sub Rpc(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = r.ReadInt32()
        Dim nameLen = r.ReadUInt16()
        Dim name As String = "sp_executesql"
        If nameLen = &HFFFF Then
            Dim id = r.ReadUInt16()
            ' Of the well-known procedure ids, only 10 (sp_executesql) is recognized. Any other id
            ' becomes a "#" name that fails with error 2812, whereas SQL Server also serves ids
            ' such as sp_prepare and sp_execute.
            If id <> 10 Then name = "#" & id
        Else
            name = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2))
        End If
        r.ReadUInt16()
        Dim ps As New List(Of RpcParam)
        Try
            While r.BaseStream.Position < r.BaseStream.Length
                Dim b = d(CInt(r.BaseStream.Position))
                If b = &H80 OrElse b = &HFF Then Exit While
                ps.Add(ReadParam(r))
            End While
            If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim vals As New Dictionary(Of String, Object)
                ' The second parameter, sp_executesql's parameter definition string, is skipped
                ' unread. Values therefore keep the types the client sent, and are not converted
                ' to the declared types as SQL Server does.
                For Each p In ps.Skip(2)
                    vals(p.Name.ToLowerInvariant()) = p.Value
                Next
                RunSql(CStr(ps(0).Value), vals, &HFE, False)
            Else
                CallProc(name, ps)
            End If
        Catch ex As SqlError
            out.ErrorToken(ex)
            out.Done(&HFE, 2, 0)
        End Try
    End Sub

    ''' <summary>Runs a stored procedure kept in the catalog, its parameters bound by name (or position).</summary>
    Private Sub CallProc(name As String, ps As List(Of RpcParam))
        Dim i = 0
        Dim key = ObjectName(Tokenize(name), i)
        Dim src As String = Nothing
        Using cmd As New SqliteCommand("SELECT src FROM __procs WHERE name=@n", Conn())
            cmd.Parameters.Add(New SqliteParameter("@n", key))
            Try
                src = TryCast(cmd.ExecuteScalar(), String)
            Catch ex As SqliteException
            End Try
        End Using
        If src Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        ' CREATE PROC name [(] @p type[(n)] [= default] [OUTPUT], ... [)] AS body
        Dim t = Tokenize(src)
        i = 2
        ObjectName(t, i)
        Dim decl As New List(Of String()), defaults As New Dictionary(Of String, Object)
        While i < t.Count AndAlso t(i).U <> "AS"
            If t(i).Kind = "V"c AndAlso i + 1 < t.Count Then
                decl.Add({t(i).Text, t(i + 1).Text})
                i += 2
                If i < t.Count AndAlso t(i).Text = "(" Then
                    While i < t.Count AndAlso t(i).Text <> ")"
                        i += 1
                    End While
                    i += 1
                End If
                If i + 1 < t.Count AndAlso t(i).Text = "=" Then
                    Dim neg = t(i + 1).Text = "-"
                    If neg Then i += 1
                    defaults(decl.Last()(0).ToLowerInvariant()) = Literal(t(i + 1), neg)
                    i += 2
                End If
            Else
                i += 1
            End If
        End While
        Dim body = t.Skip(i + 1).ToList()
        If body.Count > 1 AndAlso body(0).U = "BEGIN" AndAlso body.Last().U = "END" AndAlso body(1).U <> "TRAN" AndAlso body(1).U <> "TRANSACTION" Then
            body = body.Skip(1).Take(body.Count - 2).ToList()
        End If
        Dim vals As New Dictionary(Of String, Object)
        For k = 0 To ps.Count - 1
            Dim p = ps(k)
            Dim d = If(p.Name = "", If(k < decl.Count, decl(k), Nothing), decl.Find(Function(x) x(0).Equals(p.Name, StringComparison.OrdinalIgnoreCase)))
            If d Is Nothing Then
                If p.Name = "" Then Throw New SqlError(8144, "Procedure or function " & key & " has too many arguments specified.")
                Throw New SqlError(8145, p.Name & " is not a parameter for procedure " & key & ".")
            End If
            ' Parameters flagged as output are not bound, so the value the client sent is dropped.
            ' Without a default, such a parameter then raises error 201. No output value is ever
            ' sent back, unlike SQL Server, which returns output parameters.
            If (p.Status And 2) = 0 Then vals(d(0).ToLowerInvariant()) = Coerce(p.Value, d(1))
        Next
        For Each d In decl
            Dim k = d(0).ToLowerInvariant()
            If vals.ContainsKey(k) Then Continue For
            If Not defaults.ContainsKey(k) Then Throw New SqlError(201, "Procedure or function '" & key & "' expects parameter '" & d(0) & "', which was not supplied.")
            vals(k) = Coerce(defaults(k), d(1))
        Next
        ' Because onlyLast is True, only the last result set of the procedure body reaches the
        ' client. SQL Server sends every result set a procedure produces.
        RunSql(String.Join(" ", body.Select(Function(x) x.Text)), vals, &HFE, True, key)
    End Sub

    ''' <summary>Runs one statement: the database-level ones here, everything else in SQLite.</summary>
    Private Sub Exec(s As List(Of Tok), params As Dictionary(Of String, Object))
        Dim k0 = s(0).U, k1 = If(s.Count > 1, s(1).U, "")
        Dim i = 2
        Select Case True
            Case k0 = "USE"
                i = 1
                Dim name = ObjectName(s, i)
                If i < s.Count Then Throw New SqlError(102, "Incorrect syntax near '" & s(i).Text & "'.", 15)
                MustExist(name)
                CloseConn()
                out.EnvChange(1, name, db)
                db = name
                Return
            Case k0 = "SET" AndAlso k1.StartsWith("@")
                Throw New SqlError(50000, "The SQL Server stand-in does not support SET of variables.")
            ' Any other SET is accepted and has no effect. SQL Server applies the option.
            Case k0 = "SET"
                Return
            Case k0 = "CREATE" AndAlso k1 = "DATABASE"
                Dim name = ObjectName(s, i)
                If Catalogs.Exists(name) Then Throw New SqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
                Catalogs.Create(name)
                ' ON PRIMARY ( NAME = x, FILENAME = 'p', ... ) LOG ON ( NAME = y, FILENAME = 'q', ... )
                Dim specs As New List(Of Object()), logical = "", isLog = 0L
                For j = i To s.Count - 3
                    If s(j).U = "LOG" Then isLog = 1L
                    If s(j).U = "NAME" AndAlso s(j + 1).Text = "=" Then logical = Unquote(s(j + 2).Text)
                    If s(j).U = "FILENAME" AndAlso s(j + 1).Text = "=" Then specs.Add({logical, Unquote(s(j + 2).Text), isLog})
                Next
                FilesOf(Catalogs.PathOf(name), name, specs)
            Case k0 = "ALTER" AndAlso k1 = "DATABASE"
                Dim name = ObjectName(s, i)
                If Not Catalogs.Exists(name) Then Throw New SqlError(5011, "User does not have permission to alter database '" & name & "', the database does not exist, or the database is not in a state that allows access checks.", 14)
            ' ALTER DATABASE only checks that the catalog exists; nothing about it is changed.
            Case k0 = "BACKUP" OrElse k0 = "RESTORE"
                Dim name = If(k1 = "FILELISTONLY", "", ObjectName(s, i))
                Dim fileTok = s.FindIndex(Function(x) x.U = "DISK") + 2
                If fileTok < 2 OrElse fileTok >= s.Count OrElse s(fileTok).Kind <> "S"c Then Throw New SqlError(102, "Incorrect syntax near '" & s.Last().Text & "'.", 15)
                Dim device = Unquote(s(fileTok).Text)
                CloseConn()
                ' The backup device receives a plain copy of the catalog's SQLite file, not a SQL
                ' Server backup set. RESTORE later accepts only files with the SQLite header.
                If k0 = "BACKUP" Then
                    MustExist(name)
                    FilesOf(Catalogs.PathOf(name), name)
                    CopyFile(Catalogs.PathOf(name), device, device)
                ElseIf k1 = "FILELISTONLY" Then
                    If Not IO.File.Exists(device) Then Throw New SqlError(3201, "Cannot open backup device '" & device & "'. Operating system error 2(The system cannot find the file specified.).")
                    Dim rs As New ResultSet
                    For Each c In {"LogicalName", "PhysicalName", "Type"}
                        rs.Columns.Add(New ResultColumn With {.Name = c, .Kind = "s"c, .Size = 8})
                    Next
                    For Each f In FilesOf(device, "")
                        rs.Rows.Add({f(0), f(1), If(CLng(f(2)) = 0, "D", "L")})
                    Next
                    out.ResultSet(rs)
                    out.Done(doneToken, &H11, rs.Rows.Count)
                    Return
                Else
                    ' WITH options, comma-separated: MOVE 'logical' TO 'physical', REPLACE, RECOVERY, NORECOVERY.
                    Dim moves As New List(Of String())
                    Dim j = fileTok + 1
                    If j < s.Count AndAlso s(j).U <> "WITH" Then Throw New SqlError(102, "Incorrect syntax near '" & s(j).Text & "'.", 15)
                    While j < s.Count
                        j += 1
                        If j + 3 < s.Count AndAlso s(j).U = "MOVE" AndAlso s(j + 1).Kind = "S"c AndAlso s(j + 2).U = "TO" AndAlso s(j + 3).Kind = "S"c Then
                            moves.Add({Unquote(s(j + 1).Text), Unquote(s(j + 3).Text)})
                            j += 4
                        ElseIf j < s.Count AndAlso Array.IndexOf({"REPLACE", "RECOVERY", "NORECOVERY"}, s(j).U) >= 0 Then
                            j += 1
                        Else
                            Throw New SqlError(102, "Incorrect syntax near '" & If(j < s.Count, s(j), s.Last()).Text & "'.", 15)
                        End If
                        If j < s.Count AndAlso s(j).Text <> "," Then Throw New SqlError(102, "Incorrect syntax near '" & s(j).Text & "'.", 15)
                    End While
                    If Not Catalogs.IsValidName(name) Then MustExist(name)
                    Dim head(15) As Byte
                    If IO.File.Exists(device) Then
                        Using f = IO.File.OpenRead(device)
                            f.Read(head, 0, 16)
                        End Using
                        If Encoding.ASCII.GetString(head) <> "SQLite format 3" & vbNullChar Then Throw New SqlError(3241, "The media family on device '" & device & "' is incorrectly formed. SQL Server cannot process this media family.")
                    End If
                    If moves.Count > 0 Then
                        Dim inBackup = FilesOf(device, "").Select(Function(f) CStr(f(0))).ToList()
                        Dim missing = moves.Find(Function(m) Not inBackup.Contains(m(0), StringComparer.OrdinalIgnoreCase))
                        If missing IsNot Nothing Then Throw New SqlError(3234, "Logical file '" & missing(0) & "' is not part of database '" & name & "'. Use RESTORE FILELISTONLY to list the logical file names.", 16)
                    End If
                    CopyFile(device, Catalogs.PathOf(name), device)
                    For Each m In moves
                        FilesOf(Catalogs.PathOf(name), name, moved:=m)
                    Next
                End If
            ' ALTER of a procedure that does not exist creates it here through INSERT OR REPLACE,
            ' where SQL Server raises an error.
            Case (k0 = "CREATE" OrElse k0 = "ALTER") AndAlso (k1 = "PROC" OrElse k1 = "PROCEDURE")
                Dim name = ObjectName(s, i)
                SqliteRun("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, src TEXT)", Nothing)
                If k0 = "CREATE" AndAlso SqliteRun("SELECT 1 FROM __procs WHERE name=@n", name) IsNot Nothing Then Throw New SqlError(2714, "There is already an object named '" & name & "' in the database.")
                Using cmd As New SqliteCommand("INSERT OR REPLACE INTO __procs(name, src) VALUES (@n, @s)", Conn())
                    cmd.Parameters.Add(New SqliteParameter("@n", name))
                    cmd.Parameters.Add(New SqliteParameter("@s", String.Join(" ", s.Select(Function(x) x.Text))))
                    cmd.ExecuteNonQuery()
                End Using
            Case k0 = "DROP" AndAlso (k1 = "PROC" OrElse k1 = "PROCEDURE")
                Dim name = ObjectName(s, i)
                If SqliteRun("SELECT 1 FROM sqlite_master WHERE name='__procs'", Nothing) Is Nothing OrElse SqliteRun("SELECT 1 FROM __procs WHERE name=@n", name) Is Nothing Then
                    Throw New SqlError(3701, "Cannot drop the procedure '" & name & "', because it does not exist or you do not have permission.", 11)
                End If
                SqliteRun("DELETE FROM __procs WHERE name=@n", name)
            Case Else
                ' sys.database_files: the catalog's files, kept in its __files table.
                Dim sys = s.FindIndex(Function(x) x.U = "SYS")
                If sys >= 0 AndAlso sys + 2 < s.Count AndAlso s(sys + 1).Text = "." AndAlso s(sys + 2).U = "DATABASE_FILES" Then
                    FilesOf(Catalogs.PathOf(db), db)
                    s.RemoveRange(sys, 3)
                    s.Insert(sys, New Tok("W"c, "__files"))
                End If
                Query(s, params)
                Return
        End Select
        out.Done(doneToken, 1, 0)
    End Sub

    ''' <summary>
    ''' The files of a catalog, or of a backup of one, as SQL Server names them: logical name,
    ''' physical name and type (0 data, 1 log), kept in its __files table. A catalog made without
    ''' file specs gets name and name_log in the data folder. moved sets one file's physical name.
    ''' </summary>
    Private Function FilesOf(sqlitePath As String, name As String, Optional specs As List(Of Object()) = Nothing, Optional moved As String() = Nothing) As List(Of Object())
        Dim files As New List(Of Object())
        Try
            Using cn As New SqliteConnection("Data Source=" & sqlitePath & ";Version=3;Pooling=False")
                cn.Open()
                Using cmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS __files(name TEXT, physical_name TEXT, type INTEGER)", cn)
                    cmd.ExecuteNonQuery()
                    If moved IsNot Nothing Then
                        cmd.CommandText = "UPDATE __files SET physical_name=@p WHERE name=@n COLLATE NOCASE"
                        cmd.Parameters.Add(New SqliteParameter("@n", moved(0)))
                        cmd.Parameters.Add(New SqliteParameter("@p", moved(1)))
                        cmd.ExecuteNonQuery()
                    End If
                    cmd.CommandText = "SELECT name, physical_name, type FROM __files ORDER BY type"
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            files.Add({r.GetString(0), r.GetString(1), r.GetInt64(2)})
                        End While
                    End Using
                    If files.Count = 0 AndAlso name <> "" Then
                        files = If(specs IsNot Nothing AndAlso specs.Count > 0, specs, New List(Of Object()) From {
                            New Object() {name, Path.Combine(DataDir, name & ".mdf"), 0L}, New Object() {name & "_log", Path.Combine(DataDir, name & "_log.ldf"), 1L}})
                        cmd.CommandText = "INSERT INTO __files VALUES (@n, @p, @t)"
                        For Each f In files
                            cmd.Parameters.Clear()
                            cmd.Parameters.Add(New SqliteParameter("@n", f(0)))
                            cmd.Parameters.Add(New SqliteParameter("@p", f(1)))
                            cmd.Parameters.Add(New SqliteParameter("@t", f(2)))
                            cmd.ExecuteNonQuery()
                        Next
                    End If
                End Using
            End Using
        Catch ex As SqliteException
            Throw New SqlError(3241, "The media family on device '" & sqlitePath & "' is incorrectly formed. SQL Server cannot process this media family.")
        End Try
        Return files
    End Function

    Private Sub MustExist(name As String)
        If Not Catalogs.Exists(name) Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
    End Sub

    Private Sub CopyFile(from As String, dest As String, device As String)
        Try
            IO.File.Copy(from, dest, True)
        Catch ex As Exception
            Throw New SqlError(3201, "Cannot open backup device '" & device & "'. Operating system error (" & ex.Message & ").")
        End Try
    End Sub

    ''' <summary>Runs an internal SQLite statement with an optional @n; returns its first value.</summary>
    Private Function SqliteRun(sql As String, n As String) As Object
        Using cmd As New SqliteCommand(sql, Conn())
            If n IsNot Nothing Then cmd.Parameters.Add(New SqliteParameter("@n", n))
            Dim v = cmd.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    ''' <summary>A statement for SQLite: rows become a result set, changes a DONE count.</summary>
    Private Sub Query(s As List(Of Tok), params As Dictionary(Of String, Object))
        Dim vars As New List(Of String)
        Dim sql = ToSqlite(s, vars)
        Using cmd As New SqliteCommand(sql, Conn())
            For Each v In vars.Distinct()
                If Not params.ContainsKey(v) Then Throw New SqlError(137, "Must declare the scalar variable """ & s.Find(Function(x) x.Text.ToLowerInvariant() = v).Text & """.", 15)
                Dim val = params(v)
                If TypeOf val Is Boolean Then val = If(CBool(val), 1L, 0L)
                cmd.Parameters.Add(New SqliteParameter(v, If(val, DBNull.Value)))
            Next
            Try
                Using r = cmd.ExecuteReader()
                    If r.FieldCount > 0 Then
                        Dim rs = ReadResult(r)
                        If lastOnly Then
                            lastRs = rs
                        Else
                            out.ResultSet(rs)
                            out.Done(doneToken, &H11, rs.Rows.Count)
                        End If
                    Else
                        r.Close()
                        Dim cmdNo = Array.IndexOf({"INSERT", "DELETE", "UPDATE"}, s(0).U)
                        If cmdNo >= 0 Then
                            out.Done(doneToken, &H11, CLng(SqliteRun("SELECT changes()", Nothing)), &HC3 + cmdNo)
                        Else
                            out.Done(doneToken, 1, 0)
                        End If
                    End If
                End Using
            Catch ex As SqliteException
                Throw MapError(ex, s)
            Catch ex As ArgumentException
                Throw New SqlError(9810, ex.Message)
            Catch ex As FormatException
                Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
            End Try
        End Using
    End Sub

    Private Shared Function ReadResult(r As SqliteDataReader) As ResultSet
        Dim rs As New ResultSet
        While r.Read()
            Dim row(r.FieldCount - 1) As Object
            For c = 0 To r.FieldCount - 1
                row(c) = If(r.IsDBNull(c), Nothing, r.GetValue(c))
            Next
            rs.Rows.Add(row)
        End While
        For c = 0 To r.FieldCount - 1
            Dim decl = If(r.GetDataTypeName(c), "").ToLowerInvariant()
            Dim kinds As New HashSet(Of Char)
            For Each row In rs.Rows
                Dim v = row(c)
                If v Is Nothing Then Continue For
                If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
                    kinds.Add("i"c)
                ElseIf TypeOf v Is Boolean Then
                    kinds.Add("b"c)
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
                    kinds.Add("f"c)
                ElseIf TypeOf v Is Byte() Then
                    kinds.Add("x"c)
                ElseIf TypeOf v Is DateTime Then
                    kinds.Add("d"c)
                Else
                    kinds.Add("s"c)
                End If
            Next
            Dim kind As Char
            If kinds.Count = 0 Then
                kind = If(decl.Contains("bit"), "b"c, If(decl.Contains("int"), "i"c, If(Regex.IsMatch(decl, "float|real|double|decimal|numeric|money"), "f"c, If(Regex.IsMatch(decl, "binary|blob|image"), "x"c, If(decl.Contains("date"), "d"c, "s"c)))))
            ElseIf kinds.Count = 1 Then
                kind = kinds.First()
            Else
                kind = If(kinds.IsSubsetOf({"i"c, "f"c}), "f"c, If(kinds.IsSubsetOf({"i"c, "b"c}), "i"c, "s"c))
            End If
            Dim col As New ResultColumn With {.Name = r.GetName(c), .Kind = kind, .Size = 8}
            For Each row In rs.Rows
                If row(c) Is Nothing Then Continue For
                Select Case kind
                    Case "i"c : row(c) = Convert.ToInt64(row(c))
                    Case "f"c : row(c) = Convert.ToDouble(row(c))
                    Case "s"c : row(c) = TSql.Text(row(c))
                End Select
                If kind = "s"c Then col.Plp = col.Plp OrElse CStr(row(c)).Length > 4000
                If kind = "x"c Then col.Plp = col.Plp OrElse DirectCast(row(c), Byte()).Length > 8000
            Next
            If kind = "i"c Then
                Dim ci = c
                Dim fits = Function(lo As Long, hi As Long) rs.Rows.All(Function(x) x(ci) Is Nothing OrElse (CLng(x(ci)) >= lo AndAlso CLng(x(ci)) <= hi))
                If decl.Contains("tinyint") AndAlso fits(0, 255) Then
                    col.Size = 1
                ElseIf decl.Contains("smallint") AndAlso fits(Short.MinValue, Short.MaxValue) Then
                    col.Size = 2
                ElseIf Not decl.Contains("bigint") AndAlso fits(Integer.MinValue, Integer.MaxValue) Then
                    col.Size = 4
                End If
            End If
            rs.Columns.Add(col)
        Next
        Return rs
    End Function

    ''' <summary>SQLite's message turned into SQL Server's error number and text.</summary>
    Private Function MapError(ex As SqliteException, s As List(Of Tok)) As SqlError
        Dim m = ex.Message
        Dim g = Regex.Match(m, "no such table: (?:\w+\.)?(\S+)")
        If g.Success Then Return New SqlError(208, "Invalid object name '" & g.Groups(1).Value & "'.")
        g = Regex.Match(m, "no such column: (?:\S+\.)?([^\s.]+)")
        If g.Success Then Return New SqlError(207, "Invalid column name '" & g.Groups(1).Value & "'.")
        g = Regex.Match(m, "near ""(.*?)"": syntax error")
        If g.Success Then Return New SqlError(102, "Incorrect syntax near '" & g.Groups(1).Value & "'.", 15)
        If m.Contains("incomplete input") Then Return New SqlError(102, "Incorrect syntax near '" & s.Last().Text & "'.", 15)
        g = Regex.Match(m, "(?:table|index) (\S+) already exists")
        If g.Success Then Return New SqlError(2714, "There is already an object named '" & g.Groups(1).Value & "' in the database.")
        g = Regex.Match(m, "UNIQUE constraint failed: (\w+)\.")
        ' Every SQLite UNIQUE failure is reported as a primary key violation named PK_ plus the
        ' table name. SQL Server uses the real constraint name and reports unique constraints as
        ' such.
        If g.Success Then Return New SqlError(2627, "Violation of PRIMARY KEY constraint 'PK_" & g.Groups(1).Value & "'. Cannot insert duplicate key in object 'dbo." & g.Groups(1).Value & "'.", 14)
        g = Regex.Match(m, "NOT NULL constraint failed: (\w+)\.(\w+)")
        If g.Success Then Return New SqlError(515, "Cannot insert the value NULL into column '" & g.Groups(2).Value & "', table '" & db & ".dbo." & g.Groups(1).Value & "'; column does not allow nulls. " & s(0).U & " fails.")
        g = Regex.Match(m, "no such function: (\S+)")
        If g.Success Then Return New SqlError(195, "'" & g.Groups(1).Value & "' is not a recognized built-in function name.", 15)
        If Regex.IsMatch(m, "has \d+ columns but \d+ values|\d+ values for \d+ columns") Then Return New SqlError(213, "Column name or number of supplied values does not match table definition.")
        Return New SqlError(50000, m.Replace(vbCr, "").Replace(vbLf, " "))
    End Function
End Class
