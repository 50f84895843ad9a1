' The service's poll loop against the SQL Server and museum web stand-ins that run-tests.sh starts.
Public Class PollTests
    Const Proxy As String = "http://127.0.0.1:8089"

    ''' <summary>
    ''' Runs any statement through a data adapter's Fill; DELETE and DROP return no result set, so
    ''' the table stays empty and the helper also serves to execute commands.
    ''' </summary>
    Shared Function Query(sql As String) As DataTable
        Dim table As New DataTable
        Using da As New SqlDataAdapter(sql, "Data Source=YOUR_SERVER;Initial Catalog=YOUR_DATABASE;User ID=YOUR_USER;Password=YOUR_PASSWORD")
            da.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>
    ''' Reads the whole log each time, so a check sees every line written since the copy started; it
    ''' throws if the file is not there yet, which StartService rules out by waiting for it.
    ''' </summary>
    Shared Function LogOf(dir As String) As String
        Return File.ReadAllText(Path.Combine(dir, "LogFiles", "Error.txt"))
    End Function

    <Fact>
    Public Sub ARoundSavesTheFacturesAndTheNextSavesNothing()
        ' Emptying Factures first makes a count of exactly 2 mean that this run saved these two
        ' rows.
        Query("DELETE FROM Factures")
        Dim dir As String = ServiceStartTests.CopyService()
        Dim pid As Integer = ServiceStartTests.StartService(dir, Proxy)
        Try
            ServiceStartTests.WaitFor(Function() Query("SELECT ID FROM Factures").Rows.Count = 2, 30)
            Dim rows As DataTable = Query("SELECT ID, NetCode, Number, FactureTypeID, CountryID, Numbers, MuseumIDs, Prices, Payments, Email, Mobile FROM Factures ORDER BY ID")
            ' ItemArray is compared item by item, so the types must match as well: Long for ID and
            ' NetCode, Integer for Number and FactureTypeID, and Byte for CountryID, which is
            ' DBNull in the second row.
            Assert.Equal({5001L, 32024011509301001L, 1001, 3, CByte(1), "2,            1}", "M12,            M15}", "5,            7}", "3/250000/123456789012/6037991234567890", "ali@example.com", "9121234567"}, rows.Rows(0).ItemArray)
            Assert.Equal({5002L, 32024011514051002L, 1002, 3, DBNull.Value, "4}", "Ticket", "9}", "4/120000//0", "", "9351112233"}, rows.Rows(1).ItemArray)
            ' The pause leaves time for a later round; the checks after it expect the second
            ' facture's number on one log line only and no new rows.
            Threading.Thread.Sleep(13000)
            Assert.Single(LogOf(dir).Split(vbLf).Where(Function(line) line.Contains("32024011514051002")))
            ' The card number and the mobile reach the log masked.
            Assert.Contains("3/250000/123456789012/************7890,******4567,", LogOf(dir))
            ' These checks cover the whole log, so the full card number and the mobile must not
            ' appear unmasked anywhere in it.
            Assert.DoesNotContain("6037991234567890", LogOf(dir))
            Assert.DoesNotContain("9121234567", LogOf(dir))
            Assert.Equal(2, Query("SELECT ID FROM Factures").Rows.Count)
        Finally
            Process.GetProcessById(pid).Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AMuseumTheEndpointDoesNotKnowLogsNoAccess()
        Dim dir As String = ServiceStartTests.CopyService()
        Dim config As String = Path.Combine(dir, "WindowsService1.exe.config")
        ' Only the copied config changes from museum 12 to 99, so other tests keep the setting of
        ' 12.
        File.WriteAllText(config, File.ReadAllText(config).Replace("key=""MuseumID"" value=""12""", "key=""MuseumID"" value=""99"""))
        Dim pid As Integer = ServiceStartTests.StartService(dir, Proxy)
        Try
            ServiceStartTests.WaitFor(Function() LogOf(dir).Contains("99 : 830 : No Access To Json Url"), 30)
        Finally
            Process.GetProcessById(pid).Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ASaveFactureOfOneColumnIsLoggedAsItsText()
        Dim script As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServiceDatabase.sql"))
        ' Cuts the SaveFacture definition out of the script, from its CREATE PROCEDURE to the next
        ' line that starts with GO, because GO separates batches and cannot be sent as SQL.
        Dim saveFacture As String = script.Substring(script.IndexOf("CREATE PROCEDURE SaveFacture")).Split({vbLf & "GO"}, StringSplitOptions.None)(0)
        Query("DELETE FROM Factures")
        Query("DROP PROCEDURE SaveFacture")
        ' Keeps the original header and parameters but puts in a body that returns a single text
        ' column, so nothing is inserted and the text is what the service logs.
        Query(saveFacture.Substring(0, saveFacture.IndexOf(vbLf & "AS" & vbLf)) & vbLf & "AS" & vbLf & "SELECT 'Facture refused'")
        Dim dir As String = ServiceStartTests.CopyService()
        Dim pid As Integer = ServiceStartTests.StartService(dir, Proxy)
        Try
            ServiceStartTests.WaitFor(Function() LogOf(dir).Contains("12 : 830 : Facture refused"), 30)
            Assert.Equal(0, Query("SELECT ID FROM Factures").Rows.Count)
        Finally
            Process.GetProcessById(pid).Kill()
            ' This runs in Finally, so the real procedure is restored even after a timeout and
            ' later tests see it again.
            Query("DROP PROCEDURE SaveFacture")
            Query(saveFacture)
        End Try
    End Sub
End Class
