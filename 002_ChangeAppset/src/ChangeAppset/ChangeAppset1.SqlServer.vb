Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Security.AccessControl

Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form

    ''' <summary>
    ''' Connection string for the settings updates in OnPageCheckChanged and UpdateStartValue. Both
    ''' open a new SqlConnection from it on each call, so it must be set before any checkbox or
    ''' button event fires.
    ''' </summary>
    Private _connectionString As String
    ''' <summary>
    ''' Gate for OnPageCheckChanged: while False, checkbox changes return at once and write nothing
    ''' to the Pages table.
    ''' </summary>
    Private _formLoaded As Boolean
    Private SettingsFilePath As String
    Private SettingsFileDialog As New OpenFileDialog
    Private dlgRestoreFile As New OpenFileDialog

    Friend WithEvents StoreCheckBox As CheckBox
    Friend WithEvents FinanceCheckBox As CheckBox
    Friend WithEvents KioskCheckBox As CheckBox
    Friend WithEvents GiftCheckBox As CheckBox
    Friend WithEvents PackageCheckBox As CheckBox
    Friend WithEvents ScoopCheckBox As CheckBox
    Friend WithEvents PackingCheckBox As CheckBox
    Friend WithEvents IngredientCheckBox As CheckBox
    Friend WithEvents BespokenCheckBox As CheckBox
    Friend WithEvents TabletCheckBox As CheckBox
    Friend WithEvents GoodCheckBox As CheckBox
    Friend WithEvents OrderingCheckBox As CheckBox
    Friend WithEvents PayrollCheckBox As CheckBox
    Friend WithEvents CourierCheckBox As CheckBox
    Friend WithEvents SaloonCheckBox As CheckBox

    ''' <summary>
    ''' Creates the database named by conString's InitialCatalog, with its data and log files in
    ''' backuplocation. File names get a bracketed counter until neither name exists: if Shop.mdf is
    ''' already there, Shop[1].mdf and Shop[1].ldf are tried, then Shop[2]. Errors from every step
    ''' are gathered into one string and rethrown at the end as a single Exception.
    ''' </summary>
    Private Sub CreateDatabase(ByVal conString As SqlConnectionStringBuilder, ByVal backuplocation As String)
        Dim ErrorString As String = ""
        Try
            If My.Computer.FileSystem.DirectoryExists(backuplocation) = False Then
                My.Computer.FileSystem.CreateDirectory(backuplocation)
            End If
            Dim dbName As String = conString.InitialCatalog
            Dim dataFileName As String = dbName + ".mdf"
            Dim logFileName As String = dbName + ".ldf"
            Dim i As Integer = 1
            While (FileIO.FileSystem.FileExists(backuplocation + "\" + dataFileName) Or FileIO.FileSystem.FileExists(backuplocation + "\" + logFileName))
                dataFileName = (dbName + "[" + i.ToString() + "]" + ".mdf")
                logFileName = (dbName + "[" + i.ToString() + "]" + ".ldf")
                i = i + 1
            End While
            ' Identifiers go inside [ ] and paths inside N'...'. So ] is doubled in the name and '
            ' is doubled in each path, which keeps the generated T-SQL well formed.
            Dim quotedName As String = dbName.Replace("]", "]]")
            Dim safeLocation As String = backuplocation.Replace("'", "''")
            ' The catalog does not exist yet, so the connection goes to the server without Initial
            ' Catalog; opening with the catalog would fail.
            Dim serverOnly As New SqlConnectionStringBuilder(conString.ConnectionString)
            serverOnly.Remove("Initial Catalog")
            Using con As New SqlConnection(serverOnly.ConnectionString)
                con.Open()
                Dim cmd As SqlCommand = New SqlCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                Try
                    cmd.CommandText = "USE master; CREATE DATABASE [" + quotedName + "] ON PRIMARY " +
                                      "( NAME = [" + quotedName + "], FILENAME = N'" + safeLocation + "\" + dataFileName.Replace("'", "''") + "', " +
                                      "SIZE = 3MB , MAXSIZE = UNLIMITED, FILEGROWTH = 1024KB  )"
                    cmd.CommandText += " LOG ON " +
                                      "( NAME = [" + quotedName + "_log], " +
                                      "FILENAME = N'" + safeLocation + "\" + logFileName.Replace("'", "''") + "', " +
                                      "SIZE = 1024KB, MAXSIZE = 2048GB , FILEGROWTH = 10% );"
                    ' Runs before CREATE DATABASE so the server's service account can write the
                    ' new files into the folder. If granting throws, the command is skipped and
                    ' the error is collected.
                    GrantFolderAccess(backuplocation, conString.DataSource)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ErrorString = ErrorString + ex.Message + vbLf + vbCr
                End Try
            End Using
        Catch ex As Exception
            ErrorString = ErrorString + ex.Message + vbLf + vbCr
        End Try
        If ErrorString <> "" Then Throw New Exception(ErrorString)
    End Sub

    ''' <summary>
    ''' Restores the backup file source over the catalog in conString, moving the backup's files
    ''' onto the physical paths that the catalog already uses.
    ''' </summary>
    Private Sub RestoreDatabase(ByVal source As String, ByVal conString As SqlConnectionStringBuilder, ByVal DBName As String)
        Dim ErrorString As String = ""
        Using con As New SqlConnection(conString.ConnectionString)
            Dim quotedCatalog As String = "[" + conString.InitialCatalog.Replace("]", "]]") + "]"
            Dim rcmd As SqlCommand = New SqlCommand()
            Dim da As New SqlDataAdapter(rcmd)
            Dim dt As New DataTable
            Dim cmdresult As DataTable = New DataTable()
            ' A timeout of 0 means the command never times out, so long backups and restores are
            ' not cut off.
            rcmd.CommandTimeout = 0
            rcmd.Connection = con
            rcmd.CommandType = CommandType.Text
            con.Open()
            ' The catalog's own data and log files, which the restored files replace.
            rcmd.CommandText = "SELECT type, physical_name FROM sys.database_files"
            ' da wraps rcmd, so each Fill runs whatever CommandText holds at that moment. This
            ' Fill records the catalog's file list in dt, where type 0 is the data file and type 1
            ' is the log file.
            da.Fill(dt)
            ' Setting the catalog offline with rollback immediate ends other sessions and rolls
            ' back their open transactions before the log backup and the restore.
            rcmd.CommandText = "USE master; alter database " + quotedCatalog + " set offline with rollback immediate alter database " + quotedCatalog + " set online;"
            rcmd.ExecuteNonQuery()
            ' Switching to simple and then full recovery, then backing up the log, writes a log
            ' file next to the source: C:\b\shop.bak gives C:\b\shoplog.bak. Any failure in this
            ' block is ignored and the restore goes on.
            Try
                rcmd.CommandText = "ALTER DATABASE " + quotedCatalog + " SET RECOVERY SIMPLE"
                rcmd.ExecuteNonQuery()
                rcmd.CommandText = "ALTER DATABASE " + quotedCatalog + " SET RECOVERY FULL"
                rcmd.ExecuteNonQuery()
                rcmd.CommandText = "USE master; BACKUP LOG " + quotedCatalog + " TO DISK = N'" + source.Replace(".bak", "").Replace("'", "''") + "log.bak';"
                rcmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            ' The backup's logical file names, for its data file (D) and its log file (L).
            rcmd.CommandText = "RESTORE FILELISTONLY FROM DISK = N'" + Replace(source, "'", "''") + "'"
            da.Fill(cmdresult)
            ' Each MOVE takes the first row of its Select, so a backup or catalog with no data row
            ' or no log row makes the (0) index throw before anything is restored. The statement
            ' has no closing semicolon yet, so the retry below can extend its WITH clause.
            Dim str As String = "USE master; alter database " + quotedCatalog + " set offline with rollback immediate alter database " + quotedCatalog + " set online RESTORE DATABASE " + quotedCatalog + " FROM DISK = N'" + Replace(source, "'", "''") + "' WITH MOVE '" + cmdresult.Select("Type='D'")(0)("LogicalName").Replace("'", "''") + "' TO '" + dt.Select("type=0")(0)("physical_name").Replace("'", "''") + "', Move '" + cmdresult.Select("Type='L'")(0)("LogicalName").Replace("'", "''") + "' TO '" + dt.Select("type=1")(0)("physical_name").Replace("'", "''") + "'"
            rcmd.CommandText = str + ";"
            Try
                rcmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("RestoreDatabase" + ex.ToString)
                ' The first attempt failed, so the same statement is run again with REPLACE added
                ' to its WITH options, which lets the restore overwrite the existing database. An
                ' error here goes to the caller, and the success message is not shown.
                str += ", REPLACE;"
                rcmd.CommandText = str
                rcmd.ExecuteNonQuery()
            End Try

            ' Reached after either the first restore or the REPLACE retry succeeds.
            MsgBox("بازیابی اطلاعات با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "پیام")
            con.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Checks that the server in conString accepts a connection, ignoring its catalog. Any failure
    ''' to open returns False rather than throwing.
    ''' </summary>
    Private Function TestServerConnection(ByVal conString As SqlConnectionStringBuilder) As Boolean
        Dim serverOnly As New SqlConnectionStringBuilder(conString.ConnectionString)
        serverOnly.Remove("Initial Catalog")
        Using con As New SqlConnection(serverOnly.ConnectionString)
            Try
                con.Open()
                con.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Works like TestServerConnection but keeps Initial Catalog, so it also returns False when the
    ''' catalog is missing or the login cannot open it.
    ''' </summary>
    Private Function TestConnectionWithCatalog(ByVal conString As SqlConnectionStringBuilder) As Boolean
        Using con As New SqlConnection(conString.ConnectionString)
            Try
                con.Open()
                con.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Builds a fresh DirectorySecurity holding one Allow rule for Modify, inherited by both
    ''' subfolders and files, and applies it to dirPath.
    ''' </summary>
    Private Sub GrantFolderAccess(ByVal dirPath As String, ByVal dataSource As String)
        Dim di As New DirectoryInfo(dirPath)
        Dim sc As New DirectorySecurity

        ' Only the SQL Server instance's own service account gets rights on the database folder:
        ' NT SERVICE\MSSQL$<instance>, or NT SERVICE\MSSQLSERVER for the default instance.
        Dim instance As String = dataSource.Substring(dataSource.IndexOf("\") + 1)
        ' With dataSource "PC\SQLEXPRESS", IndexOf gives 2, so instance is "SQLEXPRESS" and the
        ' account is NT SERVICE\MSSQL$SQLEXPRESS. With "PC" there is no backslash, so IndexOf
        ' gives -1 and Substring(0) returns the whole string, which selects the default-instance
        ' account. "PC\" leaves an empty instance, with the same result.
        Dim serviceAccount As String = If(instance = "" OrElse instance = dataSource, "NT SERVICE\MSSQLSERVER", "NT SERVICE\MSSQL$" + instance)
        sc.AddAccessRule(New FileSystemAccessRule(serviceAccount, FileSystemRights.Modify, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
        di.SetAccessControl(sc)
    End Sub

    ''' <summary>
    ''' Turns a group of Pages rows on or off to match the checkbox that changed. The sender's Name
    ''' picks the list of PageName values, and one UPDATE Pages SET Active=... WHERE PageName=... OR
    ''' ... statement is run for that list. Each change shows its own message box, for success or
    ''' for error.
    ''' </summary>
    Private Sub OnPageCheckChanged(sender As CheckBox, e As System.EventArgs) Handles FinanceCheckBox.CheckedChanged, StoreCheckBox.CheckedChanged, KioskCheckBox.CheckedChanged, _
        GiftCheckBox.CheckedChanged, PackageCheckBox.CheckedChanged, PackingCheckBox.CheckedChanged, _
        ScoopCheckBox.CheckedChanged, IngredientCheckBox.CheckedChanged, BespokenCheckBox.CheckedChanged, _
        TabletCheckBox.CheckedChanged, GoodCheckBox.CheckedChanged, OrderingCheckBox.CheckedChanged, _
        PayrollCheckBox.CheckedChanged, CourierCheckBox.CheckedChanged, SaloonCheckBox.CheckedChanged, _
        CbsmsCheckBox.CheckedChanged
        Try
            If Not _formLoaded Then Exit Sub
            ' VB converts True to -1 and False to 0, so negating gives Active=1 for a checked box
            ' and Active=0 for an unchecked one.
            Dim i As Integer = -sender.Checked
            Dim pageFilter As String = ""
            If sender.Name = FinanceCheckBox.Name Then
                ' Some names repeat in this OR list. The duplicates match the same rows, so they
                ' change nothing.
                pageFilter = "Active=" + i.ToString + " WHERE PageName='FinanceSetting' OR " +
                    "PageName='VerifyDocs' OR " +
                    "PageName='StuffRegistration' OR " +
                    "PageName='PerpetualConversion' OR " +
                    "PageName='BalanceReport' OR " +
                    "PageName='DocumentRegistration' OR " +
                    "PageName='CodingMnager' OR " +
                    "PageName='FirstSetting' OR " +
                    "PageName='ChequeCredit' OR " +
                    "PageName='FactureRegistration' OR " +
                    "PageName='WarehouseFlow' OR " +
                    "PageName='PayBox' OR " +
                    "PageName='FirstSetting' OR " +
                    "PageName='CodingMnager' OR " +
                    "PageName='DocumentRegistration' OR " +
                    "PageName='BalanceReport' OR " +
                    "PageName='PerpetualConversion' OR " +
                    "PageName='DocumentEdit' OR " +
                    "PageName='DocumentDelete' OR " +
                    "PageName='Coding Edit'"
            ElseIf sender.Name = StoreCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='StoreSetting' OR " +
                      "PageName='AllStores' OR " +
                      "PageName='StuffRegistration' OR " +
                      "PageName='StoreRegister' OR " +
                      "PageName='EditStock' OR " +
                      "PageName='PurchaseRegister' OR " +
                      "PageName='Stock' OR " +
                      "PageName='AmountShowinStore' OR " +
                      "PageName='RecieveStuff' OR " +
                      "PageName='DeleteRecieveStuff' OR " +
                      "PageName='ReportRecieves' OR " +
                      "PageName='Teammate'"
            ElseIf sender.Name = KioskCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='KioskManager' OR PageName='KioskSellReport'"
            ElseIf sender.Name = GiftCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='GiftManager'"
            ElseIf sender.Name = PackageCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='PackageManager'"
            ElseIf sender.Name = PackingCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='PackingManager'"
            ElseIf sender.Name = IngredientCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='IngredientManager'"
            ElseIf sender.Name = BespokenCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='BespokenManager'"
            ElseIf sender.Name = ScoopCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='ScoopManager'"
            ElseIf sender.Name = TabletCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='TabletManager'"
            ElseIf sender.Name = GoodCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='GoodSetting' OR PageName='GoodTypeSetting'"
            ElseIf sender.Name = OrderingCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='Ordering' OR " +
                    "PageName='CancelPayOrderbyCard' OR " +
                    "PageName='KioskOrderPayBill' OR " +
                    "PageName='MonthlySellReport' OR " +
                    "PageName='CashierSellReport' OR " +
                    "PageName='PrintAgain' OR " +
                    "PageName='OrderChange' OR " +
                    "PageName='CancelOrder' OR " +
                    "PageName='PrinterSetting' OR " +
                    "PageName='OfficialPrint' OR " +
                    "PageName='ResetOrder'"
            ElseIf sender.Name = PayrollCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='Payroll'"
            ElseIf sender.Name = CourierCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='CourierSetting' OR PageName='CustomerSetting' OR PageName='CourierReport'"
            ElseIf sender.Name = SaloonCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='SaloonManager'"
            ElseIf sender.Name = CbsmsCheckBox.Name Then
                pageFilter = "Active=" + i.ToString + " WHERE PageName='SMSPanelSetting'"
            End If

            ' If no branch matched, pageFilter is empty and the statement is just UPDATE Pages
            ' SET, which the server rejects. The inner catch then shows that message.
            Using SqlConnection As New SqlConnection(_connectionString)
                Dim cmd As SqlCommand = New SqlCommand
                cmd.Connection = SqlConnection
                cmd.CommandType = CommandType.Text
                Dim SqlDataAdapterOrderDetails As New SqlDataAdapter(cmd)
                Try
                    SqlConnection.Open()
                    cmd.CommandText = "UPDATE Pages SET " + pageFilter
                    cmd.ExecuteNonQuery()
                    SqlConnection.Close()
                    MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a day count for the server's current date in StartVal, as the UTF-8 bytes of its
    ''' decimal text. The date comes from the server's GETDATE through dbo.CalculatePersianDate, not
    ''' from the local clock.
    ''' </summary>
    Private Sub UpdateStartValue(sender As Object, e As EventArgs) Handles SetStartValButt.Click
        Try
            Dim Today As String = ""
            Using SqlConnection As New SqlConnection(_connectionString)
                Dim cmd As SqlCommand = New SqlCommand
                cmd.Connection = SqlConnection
                cmd.CommandType = CommandType.Text
                Dim SqlDataAdapterOrderDetails As New SqlDataAdapter(cmd)
                Try
                    SqlConnection.Open()

                    Dim t As New DataTable
                    cmd.CommandText = "SELECT LTRIM(RIGHT(CONVERT(VARCHAR(20), GETDATE(), 108), 8)) AS TimeOnly," +
                    "dbo.CalculatePersianDate(GETDATE()) AS DateFa," +
                    "CONVERT(VARCHAR(12),GETDATE(),111) AS DateEn," +
                    "DATEPART(DW,GETDATE()) AS DayofWeek"
                    SqlDataAdapterOrderDetails.Fill(t)

                    For Each R As DataRow In t.Rows
                        ' One row is expected. With several rows the last one wins; with none,
                        ' Today stays empty and the Substring below throws into the catch.
                        Today = R("DateFa")
                    Next

                    ' DateFa is read by position: the year is characters 0 to 3, the month is
                    ' characters 4 to 5 and the day is characters 6 to 7.
                    Dim i As Integer = Today.Substring(4, 2)
                    Dim d As Integer = Today.Substring(6, 2)
                    Dim RDate As Integer
                    ' RDate is the day of the year, counting six 31-day months first and 30-day
                    ' months after them. Month 3, day 15 gives 2*31+15 = 77; month 8, day 10 gives
                    ' 186 + (7 Mod 6)*30 + 10 = 226.
                    If i > 7 Then
                        RDate = 31 * 6 + (((i - 1) Mod 6) * 30) + d
                    Else
                        RDate = ((i - 1) * 31) + d
                    End If
                    Dim encoding As New UTF8Encoding()
                    cmd.Parameters.Clear()
                    cmd.Parameters.Add("@StartVal", SqlDbType.VarBinary)
                    ' Each year since 1395 adds 365. For year 1402, month 3, day 15:
                    ' (1402-1395)*365 + 77 = 2632, stored as the bytes of the text "2632".
                    cmd.Parameters("@StartVal").Value = encoding.GetBytes(CStr((CDbl(Today.Substring(0, 4)) - 1395) * 365 + RDate))

                    cmd.CommandText = "UPDATE Store SET StartVal=@StartVal"
                    ' The Store table is tried first. If that UPDATE throws, the same parameter is
                    ' written to Settings instead, and a failure there is shown by the message box
                    ' in the catch below.
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        cmd.CommandText = "UPDATE Settings SET StartVal=@StartVal"
                        cmd.ExecuteNonQuery()
                    End Try

                    SqlConnection.Close()
                    MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try

            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnPageCheckChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnButtonClick(sender As Object, e As EventArgs)
    End Sub

End Class
End Namespace
