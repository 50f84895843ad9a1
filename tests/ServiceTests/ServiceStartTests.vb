' The service's start and the rules its poll loop rests on.
Public Class ServiceStartTests

    ''' <summary>
    ''' The GUID in "N" format gives every test its own folder, so its config, LogFiles and lock
    ''' file are separate from those of other tests.
    ''' </summary>
    Friend Shared Function CopyService() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ws1_" + Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        For Each name As String In {"WindowsService1.exe", "WindowsService1.exe.config", "Newtonsoft.Json.dll"}
            File.Copy(Path.Combine(here, name), Path.Combine(dir, name))
        Next
        Return dir
    End Function

    ' Starts the service under mono-service the way README does; returns its process id once the start line is logged.
    Friend Shared Function StartService(dir As String, Optional proxy As String = Nothing) As Integer
        ' mono-service writes the process id to the -l lock file and runs in the -d folder;
        ' UseShellExecute must be False for EnvironmentVariables to apply.
        Dim info As New ProcessStartInfo("mono-service", "-l:" + Path.Combine(dir, "lock") + " -d:" + dir + " WindowsService1.exe") With {.UseShellExecute = False}
        ' Mono then treats paths without regard to case or backslashes.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        If proxy IsNot Nothing Then info.EnvironmentVariables("http_proxy") = proxy
        ' Waits only for the launcher to end; the service goes on running, and its id comes from
        ' the lock file.
        Process.Start(info).WaitForExit()
        Dim log As String = Path.Combine(dir, "LogFiles", "Error.txt")
        WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("Sever started at : YOUR_SERVER"), 30)
        Return CInt(File.ReadAllText(Path.Combine(dir, "lock")).Trim())
    End Function

    ''' <summary>
    ''' Checks the condition before the deadline, so a condition that is already true returns at
    ''' once; exceptions thrown by the condition propagate, and after the given number of seconds a
    ''' TimeoutException is thrown.
    ''' </summary>
    Friend Shared Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > until Then Throw New TimeoutException()
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    <Fact>
    Public Sub StartLogsTheServerAndArchivesOldLogs()
        Dim dir As String = CopyService()
        Directory.CreateDirectory(Path.Combine(dir, "LogFiles"))
        ' A log left from an earlier run, which the start should move into ArchiveLogFiles.
        File.WriteAllText(Path.Combine(dir, "LogFiles", "Error.txt"), "old run")
        Dim pid As Integer = StartService(dir)
        Try
            Dim archived As String() = Directory.GetFiles(Path.Combine(dir, "ArchiveLogFiles"))
            Assert.Single(archived)
            ' The archived file is named Error_ followed by eight digits, an underscore and six
            ' digits.
            Assert.Matches("Error_\d{8}_\d{6}\.txt$", archived(0))
            Assert.Equal("old run", File.ReadAllText(archived(0)))
            Assert.DoesNotContain("old run", File.ReadAllText(Path.Combine(dir, "LogFiles", "Error.txt")))
        Finally
            Process.GetProcessById(pid).Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SelectSPGivesNothingAndLogsOnAnUnreachableServer()
        Dim service As New MainService()
        ' Port 1 on loopback with Connect Timeout=3 makes the connection fail within a few
        ' seconds.
        service.IRISQRstr = "Data Source=127.0.0.1,1;Initial Catalog=YOUR_DATABASE;User ID=u;Password=p;Connect Timeout=3"
        ' Makes sure the log exists so its length can be read before the call.
        Assert.True(service.LogFileExists())
        Dim log As String = Path.Combine(WindowsService1.My.MyProject.Application.Info.DirectoryPath, "LogFiles", "Error.txt")
        Dim before As Long = New FileInfo(log).Length
        Assert.Null(service.SelectSP("SelectFactureAll", True, 30, True, True))
        Assert.StartsWith("Error SelectFactureAll : ", service.ErrorMessage)
        Assert.True(New FileInfo(log).Length > before)
    End Sub

    <Fact>
    Public Sub SettingsGiveMuseumIdIntervalAndTimeCode()
        Dim service As New MainService()
        ' Initial is not public, so it is called through reflection; the Object that Invoke
        ' returns is converted to Boolean.
        Dim ok As Boolean = GetType(MainService).GetMethod("Initial", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(service, Nothing)
        Assert.True(ok)
        Assert.Equal(12, service.MuseumID)
        Assert.Equal(805, service.IntervalTime)
        ' The expected code "120805" is the museum id 12 followed by 805.
        Assert.Equal("120805", service.MuseumTimeCode)
        Assert.Equal(1, service.CurrentSettings.SleepTime)
    End Sub
End Class
