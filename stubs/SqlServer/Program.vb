' Stand-in for Microsoft SQL Server: the program. TDS on TCP 127.0.0.1:1433, the SQL Server
' Browser's SSRP answer on UDP 127.0.0.1:1434, each catalog an SQLite file in a data folder.
'
' mono SqlServerStandIn.exe <dataDir> [catalog[=script.sql] ...]
' "master" always exists. Each named catalog is created if missing; with a script, the catalog is
' made anew and the script (batches split on lines holding only GO) is run into it.

Public Module Catalogs
    Public ReadOnly Lock As New Object
    Public DataDir As String

    Public Function IsValidName(name As String) As Boolean
        Return name <> "" AndAlso name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso Not name.Contains("\") AndAlso Not name.StartsWith(".")
    End Function

    Public Function PathOf(name As String) As String
        Return Path.Combine(DataDir, name.ToLowerInvariant() & ".sqlite")
    End Function

    Public Function Exists(name As String) As Boolean
        Return IsValidName(name) AndAlso File.Exists(PathOf(name))
    End Function

    Public Sub Create(name As String)
        If Not IsValidName(name) Then Throw New SqlError(102, "Incorrect syntax near '" & name & "'.", 15)
        SqliteConnection.CreateFile(PathOf(name))
    End Sub
End Module

Public Module Program
    Public Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono SqlServerStandIn.exe <dataDir> [catalog[=script.sql] ...]")
            Return 2
        End If
        DataDir = Path.GetFullPath(args(0))
        Directory.CreateDirectory(DataDir)
        RegisterFunctions()
        If Not Exists("master") Then Create("master")
        For Each a In args.Skip(1)
            Dim eq = a.IndexOf("="c)
            Dim name = If(eq > 0, a.Substring(0, eq), a)
            If eq > 0 AndAlso Exists(name) Then File.Delete(PathOf(name))
            If Not Exists(name) Then Create(name)
            If eq > 0 Then RunScript(name, File.ReadAllText(a.Substring(eq + 1)))
        Next

        Dim udp As New Thread(AddressOf Browser) With {.IsBackground = True}
        udp.Start()
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:1433, data in " & DataDir)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf New Session(client).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    ''' <summary>Runs a script's batches into a catalog at start; failing batches are reported and skipped.</summary>
    Private Sub RunScript(catalog As String, script As String)
        Dim s As New Session(catalog)
        For Each b In Regex.Split(script, "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If b.Trim() = "" Then Continue For
            Dim e = s.Script(b)
            If e IsNot Nothing Then Console.Error.WriteLine(catalog & ": Msg " & e.Number & ": " & e.Message)
        Next
    End Sub

    ''' <summary>SSRP: any instance name is answered with this server's TCP port.</summary>
    Private Sub Browser()
        Using u As New UdpClient(New IPEndPoint(IPAddress.Loopback, 1434))
            Do
                Dim from As New IPEndPoint(IPAddress.Any, 0)
                Dim req = u.Receive(from)
                If req.Length = 0 OrElse req(0) < 2 OrElse req(0) > 4 Then Continue Do
                Dim inst = If(req(0) = 4, Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd(ChrW(0)), "MSSQLSERVER")
                Dim text = Encoding.ASCII.GetBytes("ServerName;" & Environment.MachineName & ";InstanceName;" & inst.ToUpperInvariant() & ";IsClustered;No;Version;15.0.2000.5;tcp;1433;;")
                Dim reply(text.Length + 2) As Byte
                reply(0) = 5
                reply(1) = CByte(text.Length And &HFF)
                reply(2) = CByte(text.Length >> 8)
                Array.Copy(text, 0, reply, 3, text.Length)
                u.Send(reply, reply.Length, from)
            Loop
        End Using
    End Sub
End Module
