''' <summary>
''' The admin form's SQL Server jobs, run against the SQL Server stand-in that run-tests.sh starts
''' (127.0.0.1\SQLEXPRESS through SSRP). Each test makes its own catalog, loads a settings file
''' pointing at it through Brows, and then presses the job's button.
''' </summary>
Public Class DatabaseTests
    ''' <summary>
    ''' The exact text every job below shows when it succeeds; the tests compare the driver's
    ''' collected messages against it, so any change to the form's wording must be made here too.
    ''' </summary>
    Private Const Done As String = "با موفقیت انجام شد."
    ''' <summary>
    ''' One folder per test process, so parallel runs never share settings files, scripts or
    ''' backups; each catalog gets its own subfolder, while .sql and .bak files sit directly in it.
    ''' </summary>
    Private Shared ReadOnly Temp As String = IO.Path.Combine(IO.Path.GetTempPath(), "DatabaseTests." & Process.GetCurrentProcess().Id)

    ''' <summary>On a UI thread: a new admin form, shown (the driver answers its login), then the test body.</summary>
    Private Shared Sub WithAdminForm(body As Action(Of FormDriver, ChangeAppset1))
        ' The form and the driver are both made on the thread OnUiThread starts, so the driver's
        ' timer ticks on the same message loop that runs the form's modal windows.
        FormDriver.OnUiThread(Sub()
                                  ' The driver must exist before Show, because the login opened
                                  ' during Show is answered only by its timer; one password is
                                  ' queued, for that one login.
                                  Dim d As New FormDriver({"<ADMIN_PASSWORD>"})
                                  Dim f As New ChangeAppset1
                                  Try
                                      f.Show()
                                      body(d, f)
                                  Finally
                                      ' Stopping the driver before Close means windows raised
                                      ' while closing are no longer answered; the Finally runs
                                      ' these even when an assertion in the body fails.
                                      d.Stop()
                                      f.Close()
                                  End Try
                              End Sub)
    End Sub

    ''' <summary>Runs batches on one connection to the stand-in; returns the last one's first value.</summary>
    Private Shared Function Sql(catalog As String, ParamArray batches As String()) As Object
        ' Each call opens its own connection and runs every batch on it, so a USE or SET in one
        ' batch still holds for the next.
        Using cn As New SqlClient.SqlConnection("Data Source=127.0.0.1;Initial Catalog=" & catalog & ";User ID=sa;Password=sa")
            cn.Open()
            ' With no batches the function returns Nothing.
            Dim r As Object = Nothing
            For Each b In batches
                ' ExecuteScalar gives the first column of the first row, or Nothing when a batch
                ' returns no rows; each batch's result replaces the previous one, so only the last
                ' is returned.
                r = New SqlClient.SqlCommand(b, cn).ExecuteScalar()
            Next
            Return r
        End Using
    End Function

    ''' <summary>A new catalog; with tables, the program's Query\SQLChange.sql is run into it first.</summary>
    Private Shared Function NewCatalog(tables As Boolean) As String
        ' "T" plus the first 12 hex digits of a new GUID gives a name that starts with a letter
        ' and differs per test, such as T3f2a9c0b1d4e; these tests never drop the catalogs they
        ' make.
        Dim name = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' Created over a master connection, since the new catalog cannot be opened until it
        ' exists.
        Sql("master", "CREATE DATABASE [" & name & "]")
        If tables Then
            ' The script is read from the Query folder beside the program's own assembly, whose
            ' CodeBase URI is turned into a local path.
            Dim script = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(ChangeAppset1).Assembly.CodeBase).LocalPath), "Query", "SQLChange.sql"))
            ' Every DBNiku in the script becomes the new catalog's name. Splitting on lines
            ' holding only GO, with an optional CR, cuts the script into batches, since GO is not
            ' T-SQL; blank pieces, such as the text after the last GO, are dropped.
            Sql("master", Text.RegularExpressions.Regex.Split(script.Replace("DBNiku", name), "^GO\r?$", Text.RegularExpressions.RegexOptions.Multiline).Where(Function(b) b.Trim() <> "").ToArray())
        End If
        Return name
    End Function

    ''' <summary>A settings file (.ASI: 'G', the SQLite database, 0x00) naming the server, catalog and user.</summary>
    Private Shared Function SettingsFile(catalog As String, Optional server As String = "127.0.0.1", Optional user As String = "sa") As String
        ' A subfolder per catalog keeps apart the Appett.ASI files MakeAsi writes, which always
        ' carry that same name.
        Dim folder = IO.Path.Combine(Temp, catalog)
        IO.Directory.CreateDirectory(folder)
        ' Each "Name=value" becomes one row by turning = into ','; for example
        ' "DatabaseName=T1234" gives INSERT INTO Settings VALUES ('DatabaseName','T1234');.
        Return MakeAsi(folder, "CREATE TABLE Settings (SettingName TEXT, SettingValue TEXT);" & String.Concat(
            From v In {"SQLServerComputerName=" & server, "SQLServerInstanceName=SQLEXPRESS", "DatabaseName=" & catalog, "SQLServerUsername=" & user, "SQLServerPassword=sa"}
            Select "INSERT INTO Settings VALUES ('" & v.Replace("=", "','") & "');"))
    End Function

    ''' <summary>
    ''' Brows is expected to open exactly one file dialog, in which the driver picks the given
    ''' settings file.
    ''' </summary>
    Private Shared Sub Browse(d As FormDriver, f As ChangeAppset1, settings As String)
        d.SettingsFile = settings
        Click(f.BrowsButt)
        Assert.Equal(1, d.Dialogs.Count)
    End Sub

    Private Shared Function Active(catalog As String, page As String) As Boolean
        ' Convert.ToBoolean turns a missing row, returned as Nothing, into False.
        Return Convert.ToBoolean(Sql(catalog, "SELECT Active FROM Pages WHERE PageName='" & page & "'"))
    End Function

    ''' <summary>
    ''' The database, not the form, decides the boxes: Finance starts ticked but its page is
    ''' inactive, so Brows clears it and ticks the two pages set active here, with no message.
    ''' </summary>
    <Fact>
    Sub BrowsShowsThePagesActiveValues()
        Dim db = NewCatalog(True)
        Sql(db, "UPDATE Pages SET Active=1 WHERE PageName='KioskManager' OR PageName='SMSPanelSetting'")
        WithAdminForm(Sub(d, f)
                       f.FinanceCheckBox.Checked = True
                       Browse(d, f, SettingsFile(db))
                       Assert.Empty(d.Messages)
                       Assert.True(f.KioskCheckBox.Checked)
                       Assert.True(f.CbsmsCheckBox.Checked)
                       Assert.False(f.FinanceCheckBox.Checked)
                   End Sub)
    End Sub

    <Fact>
    Sub BrowsWithAnUnreachableServerShowsTheErrorAndKeepsTheBoxes()
        WithAdminForm(Sub(d, f)
                       f.FinanceCheckBox.Checked = True
                       Browse(d, f, SettingsFile("Nowhere", server:="127.0.0.2"))
                       Assert.Equal({"به سرور متصل نمی باشد!"}, d.Messages)
                       Assert.True(f.FinanceCheckBox.Checked)
                       Assert.False(f.KioskCheckBox.Checked)
                   End Sub)
    End Sub

    ''' <summary>
    ''' A change to the courier box is written at once: its branch covers three pages, all three
    ''' turn active together, unticking clears them again, and each change shows one success
    ''' message.
    ''' </summary>
    <Fact>
    Sub TickingAPageBoxUpdatesEveryPageOfItsBranch()
        Dim db = NewCatalog(True)
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       f.CourierCheckBox.Checked = True
                       Assert.Equal({Done}, d.Messages)
                       ' The count shows that no page outside the branch changed.
                       Assert.Equal(3, CInt(Sql(db, "SELECT COUNT(*) FROM Pages WHERE Active=1")))
                       Assert.True(Active(db, "CourierSetting") And Active(db, "CustomerSetting") And Active(db, "CourierReport"))
                       f.CourierCheckBox.Checked = False
                       Assert.Equal({Done, Done}, d.Messages)
                       Assert.Equal(0, CInt(Sql(db, "SELECT COUNT(*) FROM Pages WHERE Active=1")))
                   End Sub)
    End Sub

    ''' <summary>The start value is the days since 1395/01/01 (365 a year), as text, from the server's Persian date.</summary>
    Private Shared Function StartValue() As String
        ' Example: two Persian years and 10 days past the base year gives 2 * 365 + 10 = 740.
        Dim pc As New Globalization.PersianCalendar
        Return ((pc.GetYear(Date.Now) - 1395) * 365 + pc.GetDayOfYear(Date.Now)).ToString()
    End Function

    <Fact>
    Sub SetStartDateStoresTheStartValue()
        Dim db = NewCatalog(True)
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       ' The value is stored as bytes, so it is read back as UTF-8 text before
                       ' being compared with StartValue.
                       Click(f.SetStartValButt)
                       Assert.Equal({Done}, d.Messages)
                       Assert.Equal(StartValue(), Text.Encoding.UTF8.GetString(Sql(db, "SELECT StartVal FROM Store")))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Store has no StartVal column here, so the job writes the one Settings row instead; Pages is
    ''' created so that Brows finds its table.
    ''' </summary>
    <Fact>
    Sub SetStartDateUsesSettingsWhenStoreHasNoStartVal()
        Dim db = NewCatalog(False)
        Sql(db, "CREATE TABLE Pages (PageName nvarchar(50), Active bit)", "CREATE TABLE Store (StoreID int)", "CREATE TABLE Settings (StartVal varbinary(50))", "INSERT INTO Settings (StartVal) VALUES (NULL)")
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       Click(f.SetStartValButt)
                       Assert.Equal({Done}, d.Messages)
                       Assert.Equal(StartValue(), Text.Encoding.UTF8.GetString(Sql(db, "SELECT StartVal FROM Settings")))
                   End Sub)
    End Sub

    ''' <summary>
    ''' With no tables, Brows fails on the missing Pages table as its only message; Execute then
    ''' runs the query scripts, giving 54 pages and one Store row, and its success is the second
    ''' message.
    ''' </summary>
    <Fact>
    Sub ExecuteRunsTheQueryScriptsIntoTheCatalog()
        Dim db = NewCatalog(False)
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       Assert.StartsWith("Invalid object name 'Pages'.", d.Messages.Single())
                       Click(f.ExecuteButt)
                       Assert.Equal(Done, d.Messages.Skip(1).Single())
                       Assert.Equal(54, CInt(Sql(db, "SELECT COUNT(*) FROM Pages")))
                       Assert.Equal(1, CInt(Sql(db, "SELECT COUNT(*) FROM Store")))
                   End Sub)
    End Sub

    <Fact>
    Sub ExecuteRunsNothingWhileTheUserIsEmpty()
        Dim db = NewCatalog(False)
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db, user:=""))
                       ' Clearing drops whatever Brows showed, so the assertion covers Execute
                       ' alone.
                       d.Messages.Clear()
                       Click(f.ExecuteButt)
                       Assert.Empty(d.Messages)
                   End Sub)
        ' Checked after the form has closed: Pages still does not exist, so the query fails with
        ' an SqlException.
        Assert.Throws(Of SqlClient.SqlException)(Function() Sql(db, "SELECT COUNT(*) FROM Pages"))
    End Sub

    <Fact>
    Sub RestoreRunsASqlFileLikeAScript()
        Dim db = NewCatalog(True)
        Dim script = IO.Path.Combine(Temp, db & ".sql")
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       ' GO ends a batch only on a line of its own, not inside a word such as CATEGORY.
                       IO.File.WriteAllText(script, "USE [DBNiku]" & vbLf & "GO" & vbLf & "UPDATE Pages SET Active=1 WHERE PageName='Payroll'" & vbLf & "GO" & vbLf &
                                            "CREATE TABLE CATEGORY (ID int)" & vbLf & "GO" & vbLf)
                       ' The driver's SettingsFile is what it picks in any file dialog, so the
                       ' restore's dialog now picks the script.
                       d.SettingsFile = script
                       Click(f.CreateDBButt)
                       ' A script restore that succeeds shows no message at all.
                       Assert.Empty(d.Messages)
                   End Sub)
        Assert.True(Active(db, "Payroll"))
        ' The count runs without error, so the CATEGORY table was created, and it is empty.
        Assert.Equal(0, CInt(Sql(db, "SELECT COUNT(*) FROM CATEGORY")))
    End Sub

    <Fact>
    Sub RestoreIntoANewCatalogStopsWhenItCannotBeCreated()
        ' A catalog name that is never created, so the restore has to make it first.
        Dim db = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim script = IO.Path.Combine(Temp, db & ".sql")
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       ' Clears what Brows showed against the missing catalog, leaving the
                       ' restore's first message first.
                       d.Messages.Clear()
                       IO.File.WriteAllText(script, "USE [DBNiku]" & vbLf & "GO" & vbLf & "CREATE TABLE Pages (PageName nvarchar(50), Active bit)" & vbLf & "GO" & vbLf)
                       d.SettingsFile = script
                       ' The database folder can't be made under a file.
                       d.Folder = IO.Path.Combine(script, "Data")
                       Click(f.CreateDBButt)
                       Assert.Equal("در بازیابی اطلاعات مشکلی وجود دارد!", d.Messages.First())
                   End Sub)
    End Sub

    ''' <summary>
    ''' Restoring another catalog's backup over this one: every page here is made active first, so
    ''' after the restore no active page is left, as in the backup.
    ''' </summary>
    <Fact>
    Sub RestoreOfABakReplacesTheCatalog()
        ' The backup is another catalog's, with its own logical file names.
        Dim db = NewCatalog(True), other = NewCatalog(True)
        Dim bak = IO.Path.Combine(Temp, db & ".bak")
        ' Temp may not exist yet, since no settings file has been made before the backup is
        ' written.
        IO.Directory.CreateDirectory(Temp)
        Sql(other, "BACKUP DATABASE [" & other & "] TO DISK = N'" & bak & "'")
        Sql(db, "UPDATE Pages SET Active=1")
        WithAdminForm(Sub(d, f)
                       Browse(d, f, SettingsFile(db))
                       d.Messages.Clear()
                       d.SettingsFile = bak
                       Click(f.CreateDBButt)
                       ' The restore shows only its own success message.
                       Assert.Equal({"بازیابی اطلاعات با موفقیت انجام شد."}, d.Messages)
                   End Sub)
        Assert.Equal(0, CInt(Sql(db, "SELECT COUNT(*) FROM Pages WHERE Active=1")))
        ' Its files stay this catalog's own.
        Assert.Equal({db & ".mdf", db & "_log.ldf"}, {IO.Path.GetFileName(Sql(db, "SELECT physical_name FROM sys.database_files WHERE type=0")),
                     IO.Path.GetFileName(Sql(db, "SELECT physical_name FROM sys.database_files WHERE type=1"))})
    End Sub
End Class
