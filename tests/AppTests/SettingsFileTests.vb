''' <summary>
''' The settings-file jobs of both forms, run through their own handlers on an Appett.ASI made from
''' stubs/OleDb/ExampleSettings.sql: an SQLite file with one byte added before and after it.
''' </summary>
Public Class SettingsFileTests
    Implements IDisposable
    ' A partner for which the admin form's Brows asks no SQL Server.
    Private Const Arya = "UPDATE Settings SET SettingValue='Arya' WHERE SettingName='PartnerName'"
    ''' <summary>
    ''' Success is the success message of both forms; NotValid is what a save or Brows shows when
    ''' the file holds no usable settings database.
    ''' </summary>
    Private Const Success = "با موفقیت انجام شد.", NotValid = "اطلاعات اوليه درست نمي باشد!"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own random folder, deleted
    ''' with all its files in Dispose.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' Makes a fresh Appett.ASI in the test's own folder; extraSql runs on the database first.
    Private Function MakeSettingsFile(Optional extraSql As String = "") As String
        ' MakeAsi always writes Appett.ASI, so a second call in the same test overwrites the first
        ' file.
        Return MakeAsi(dir, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExampleSettings.sql")) & ";" & extraSql)
    End Function

    ' The value the .ASI holds for a setting, in table Settings or (older) [Application Settings].
    Private Shared Function Stored(asi As String, name As String, Optional older As Boolean = False) As String
        ' Skipping the first byte and the last byte strips the leading 'G' and trailing 0, giving
        ' back the SQLite file, written as a copy beside the .ASI so the .ASI itself is not
        ' touched.
        Dim bytes = File.ReadAllBytes(asi), db = asi & ".db"
        File.WriteAllBytes(db, bytes.Skip(1).Take(bytes.Length - 2).ToArray())
        Try
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New SqliteCommand(If(older, "SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]=?",
                                                  "SELECT SettingValue FROM Settings WHERE SettingName=?"), cn)
                    ' The ? is a positional parameter, filled by this one unnamed parameter.
                    cmd.Parameters.Add(New SqliteParameter With {.Value = name})
                    ' Returns Nothing when no row has that name.
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        Finally
            ' The copy is removed even when the query fails.
            File.Delete(db)
        End Try
    End Function

    Private Shared Function AllControls(parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        ' Depth first: each control comes before its own children; the parent itself is left out.
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function

    ' What a box shows: checked, list position, or text (an up-down's text is its number).
    Private Shared Function Shown(c As Control) As Object
        If TypeOf c Is CheckBox Then Return CType(c, CheckBox).Checked
        If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then Return CType(c, ComboBox).SelectedIndex
        Return c.Text
    End Function

    ' Opens the admin form (its Load asks for the login) and browses to the file.
    Private Shared Function BrowseAdmin(asi As String) As FormDriver
        ' SettingsFile is set before the form is shown, so the Brows file dialog picks the file on
        ' the driver's first tick.
        Dim d As New FormDriver({"<ADMIN_PASSWORD>"}) With {.SettingsFile = asi}
        Global.My.MyProject.Forms.ChangeAppset1.Show()
        Global.My.MyProject.Forms.ChangeAppset1.BrowsButt.PerformClick()
        Return d
    End Function

    ' Shows the main form (its Load asks for the login) and browses to the file in the chosen layout.
    Private Shared Function BrowseMain(asi As String, older As Boolean, ParamArray passwords As String()) As FormDriver
        ' When the main form is already shown, Show does not run Load again and no login appears,
        ' so the passwords may be empty.
        Dim d As New FormDriver(passwords) With {.SettingsFile = asi}
        Dim main = Global.My.MyProject.Forms.ChangeAppset
        main.Show()
        ' The radio is set before Button7, which reads it to choose the table layout it loads.
        main.ApplicationSettingsRadio.Checked = older
        main.Button7.PerformClick()
        Return d
    End Function

    <Fact>
    Sub AdminBrowsFillsLastBoxesAndWritesTheFileBack()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile(Arya)
                Dim before = File.ReadAllBytes(asi)
                Dim d = BrowseAdmin(asi)
                d.Stop()
                Dim f = Global.My.MyProject.Forms.ChangeAppset1
                Assert.Empty(d.Messages)
                ' TextBox1 shows the path the dialog picked; the other boxes show the file's
                ' stored values.
                Assert.Equal({asi, "sa", "SQLEXPRESS", "2", "Barcode", "Arya"}, {f.TextBox1.Text, f.LastSQLServerUsernameText.Text,
                             f.LastSQLServerInstanceNameText.Text, f.LastBoardPortVal.Text, f.LastBarcodeOrGoodIDVal.SelectedItem, f.LastPartnerComVal.SelectedItem})
                Assert.True(f.LastKioskPrintVal.Checked)
                ' The lists bound to tables of Integer IDs select the stored number.
                Assert.Equal({3, 1, 0, 0, 3, 0}, {f.LastDisplayTypeVal.SelectedValue, f.LastPriceUnitVal.SelectedValue, f.LastPrintTypeVal.SelectedValue,
                             f.LastSelectedLanguageComboBox.SelectedValue, f.LastCashEnabledVal.SelectedValue, f.LastPOSEnabledVal.SelectedValue})
                ' Brows alone changes no byte of the file and leaves no AppSett.mdb behind.
                Assert.Equal(before, File.ReadAllBytes(asi))
                Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(asi), "AppSett.mdb")))
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Sub AdminButtonsSaveEverySettingAndInsertMissingRows()
        FormDriver.OnUiThread(
            Sub()
                ' Deleting the WebCam row means its save must insert a row rather than update one.
                Dim asi = MakeSettingsFile(Arya & ";DELETE FROM Settings WHERE SettingName='WebCam'")
                Dim d = BrowseAdmin(asi)
                Dim f = Global.My.MyProject.Forms.ChangeAppset1
                Dim all = AllControls(f)
                ' Each new-value box X (beside the loaded box LastX) gets a value other than the loaded one.
                Dim pairs = (From last In all Where last.Name.StartsWith("Last")
                             Let box = all.FirstOrDefault(Function(c) c.Name = last.Name.Substring(4))
                             Where box IsNot Nothing Select last = CObj(last), box = CObj(box)).ToList()
                Assert.Equal(44, pairs.Count)
                ' The pair members are typed Object, so Checked, Value, SelectedIndex and Text are
                ' resolved late, by each control's real type.
                For Each p In pairs
                    If TypeOf p.box Is CheckBox Then
                        p.box.Checked = Not p.last.Checked
                    ElseIf TypeOf p.box Is NumericUpDown Then
                        ' An up-down gets one more than the loaded value, at least its Minimum,
                        ' and wraps to Minimum at its Maximum; for example, 3 with Maximum 10
                        ' gives 4, and 10 gives the Minimum.
                        p.box.Value = If(p.last.Value < p.box.Maximum, Math.Max(p.box.Minimum, p.last.Value + 1), p.box.Minimum)
                    ElseIf TypeOf p.box Is ComboBox Then
                        ' Mod wraps the last item back to the first, so the index always differs
                        ' when there are two or more items.
                        p.box.SelectedIndex = (p.last.SelectedIndex + 1) Mod p.box.Items.Count
                    Else
                        p.box.Text = p.last.Text & "2"
                    End If
                Next
                ' These buttons are not saves; every other button saves one setting and shows one
                ' success message, 44 in all.
                Dim others = {f.BrowsButt, f.ExecuteButt, f.SetStartValButt, f.CreateDBButt, f.ChangetomdbButt, f.ChangetoASIButt}
                all.OfType(Of Button).Except(others).ToList().ForEach(AddressOf Click)
                Assert.Equal(Enumerable.Repeat(Success, 44), d.Messages)
                ' The save inserted the missing WebCam row, holding the ticked state of the
                ' flipped box.
                Assert.Equal("True", Stored(asi, "WebCam"))
                ' Browsing again shows every saved value in its Last box.
                f.BrowsButt.PerformClick()
                d.Stop()
                For Each p In pairs
                    Assert.True(Shown(p.box).Equals(Shown(p.last)), p.last.Name & " shows " & Shown(p.last).ToString())
                Next
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Sub AdminEnterSavesTheBoxAndMovesOn()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile(Arya)
                Dim d = BrowseAdmin(asi)
                Dim f = Global.My.MyProject.Forms.ChangeAppset1
                Dim chain = {f.SQLServerUsernameText, f.SQLServerPasswordText, f.SQLServerComputerNameText, f.SQLServerInstanceNameText,
                             f.DataBaseNameText, f.PrinterIPVal, f.PrinterNameVal, f.LastUpdateVal, f.POSIPVal}
                Dim names = {"SQLServerUsername", "SQLServerPassword", "SQLServerComputerName", "SQLServerInstanceName",
                             "DatabaseName", "PrinterIP", "PrinterName", "LastUpdate", "POSIP"}
                Dim nexts As Control() = {f.SQLServerPasswordText, f.SQLServerComputerNameText, f.SQLServerInstanceNameText, f.DataBaseNameText,
                                          f.KioskPrintVal, f.PrinterNameVal, f.PrintTypeVal, f.POSIPVal, f.DisplayTypeVal}
                ' Each box gets its own value, v0 to v8, so a save landing under the wrong name
                ' fails the Stored check.
                For i = 0 To chain.Length - 1
                    chain(i).Text = "v" & i
                    ' Focus first, so the focus move caused by Enter shows in ActiveControl.
                    chain(i).Focus()
                    ' OnKeyDown is protected, so it is raised through reflection, the way a key
                    ' press reaches the box's handler.
                    GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(chain(i), {New KeyEventArgs(Keys.Enter)})
                    Assert.Same(nexts(i), f.ActiveControl)
                    Assert.Equal("v" & i, Stored(asi, names(i)))
                Next
                d.Stop()
                Assert.Equal(Enumerable.Repeat(Success, 9), d.Messages)
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Sub AdminHiddenButtonsConvertToMdbAndBack()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile(Arya)
                Dim before = File.ReadAllBytes(asi), mdb = Path.Combine(Path.GetDirectoryName(asi), "AppSett.mdb")
                Dim d = BrowseAdmin(asi)
                Dim f = Global.My.MyProject.Forms.ChangeAppset1
                ' The bare SQLite bytes, without the leading and trailing bytes, are written as
                ' AppSett.mdb beside the .ASI.
                Click(f.ChangetomdbButt)
                Assert.Equal(before.Skip(1).Take(before.Length - 2), File.ReadAllBytes(mdb))
                Using cn As New SqliteConnection("Data Source=" & mdb)
                    cn.Open()
                    Using cmd As New SqliteCommand("UPDATE Settings SET SettingValue='edited' WHERE SettingName='POSIP'", cn)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                ' The edited .mdb is wrapped back into the .ASI and then deleted.
                Click(f.ChangetoASIButt)
                Assert.False(File.Exists(mdb))
                ' With no .mdb beside it, the .ASI is kept as it is.
                Click(f.ChangetoASIButt)
                d.Stop()
                Assert.Equal("edited", Stored(asi, "POSIP"))
                ' One success for each conversion, then NotValid for the second ChangetoASI, which
                ' finds no .mdb.
                Assert.Equal({Success, Success, NotValid}, d.Messages)
                f.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' The newer layout reads the Settings table and shows its own rows and buttons; the Pro
    ''' button's label differs by layout, "Pro" or "AltF4".
    ''' </summary>
    <Fact>
    Sub MainBrowsFillsLastBoxesInEitherLayout()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile()
                Dim before = File.ReadAllBytes(asi)
                Dim d = BrowseMain(asi, False, "<ADMIN_PASSWORD>")
                Dim f = Global.My.MyProject.Forms.ChangeAppset
                Assert.Equal({"KioskNet", "2", "1", "192.168.1.83", "3", "0"}, {f.LastNetDBNameText.Text, f.LastAutoDetectionVal.Text,
                             f.LastFPIsNewVal.Text, f.LastRFIDIP3Val.Text, f.LastSecurityLevelVal.Text, f.LastWorkBookVal.Text})
                Assert.True(f.NetDBname.Visible AndAlso f.RFIDIP1.Visible AndAlso f.Gym.Visible)
                Assert.False(f.Mode.Visible)
                Assert.Equal("Pro", f.Pro.Text)
                Assert.Equal(before, File.ReadAllBytes(asi))
                ' The older layout reads [Application Settings] and shows its own rows.
                f.ApplicationSettingsRadio.Checked = True
                f.Button7.PerformClick()
                d.Stop()
                Assert.Equal({"Stand", "1", "0", "0", "KioskDB"}, {f.LastModeText.Text, f.LastFullScreenVal.Text,
                             f.LastAutoDetectionVal.Text, f.LastFPIsNewVal.Text, f.LastDataBaseNameText.Text})
                Assert.True(f.Mode.Visible)
                Assert.False(f.NetDBname.Visible OrElse f.RFIDIP1.Visible OrElse f.Gym.Visible)
                Assert.Equal("AltF4", f.Pro.Text)
                Assert.Empty(d.Messages)
                Assert.Equal(before, File.ReadAllBytes(asi))
                Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(asi), "AppSett.mdb")))
                ' An older-layout file under another name, with no instance name stored, loads too.
                Dim other = Path.Combine(dir, "Kiosk.ASI")
                File.Move(MakeSettingsFile("UPDATE [Application Settings] SET [Setting Value]=NULL WHERE [Setting Name]='SQL Server Instance Name'"), other)
                before = File.ReadAllBytes(other)
                ' Cleared so the assertion below shows a value Brows filled in again.
                f.LastDataBaseNameText.Text = ""
                ' No password is queued: the main form is already shown, so no login comes.
                d = BrowseMain(other, True)
                Assert.Empty(d.Messages)
                Assert.Equal({"KioskDB", "SQLEXPRESS"}, {f.LastDataBaseNameText.Text, f.LastSQLServerInstanceNameText.Text})
                Assert.Equal(before, File.ReadAllBytes(other))
                ' The saves look for the database by the name Appett.ASI: they refuse and leave the file as it was.
                Click(f.DataBaseName)
                d.Stop()
                ' One NotValid and no other message, with the file unchanged and no .mdb made.
                Assert.Equal({NotValid}, d.Messages)
                Assert.Equal(before, File.ReadAllBytes(other))
                Assert.False(File.Exists(Path.Combine(dir, "AppSett.mdb")))
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Sub MainSaveButtonsWriteTheLayoutTheirHandlerUses()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile()
                Dim d = BrowseMain(asi, False, "<ADMIN_PASSWORD>")
                Dim f = Global.My.MyProject.Forms.ChangeAppset
                ' Each row pairs a save button, its box and the setting name the save must write.
                Dim row = Function(button As Control, box As Object, name As String) Tuple.Create(button, box, name)
                ' Newer layout: each box gets its largest number or an address; the Settings row must hold it.
                Dim newer = {row(f.NetDBname, f.NetDatabaseNameBox, "NetDBname"), row(f.NetServerName, f.NetServerNameBox, "NetServerName"),
                    row(f.SQLServerComputerName, f.SqlComputerNameBox, "SQLServerComputerName"),
                    row(f.SQLServerInstanceName, f.SqlInstanceNameBox, "SQLServerInstanceName"), row(f.DataBaseName, f.DatabaseNameBox, "DatabaseName"),
                    row(f.WorkBook, f.WorkBookModeUpDown, "WorkBookMode"), row(f.FullScreen, f.FullScreenNumeric, "FullScreen"),
                    row(f.AutoDetection, f.AutoDetectionVal, "AutoDetection"), row(f.Pro, f.ProVal, "ProfessionalMode"), row(f.Company, f.CompanyVal, "CompanyMode"),
                    row(f.Gym, f.GymModeUpDown, "GymMode"), row(f.SMS, f.SMSVal, "SMSMode"), row(f.MultiUsers, f.MultiUsersVal, "MultiUsersMode"),
                    row(f.FP, f.FingerprintModeInput, "FPMode"), row(f.RFID, f.RfidModeInput, "RFIDMode"), row(f.LAN, f.LanModeInput, "LANMode"),
                    row(f.FPIsNew, f.FingerprintIsNewInput, "FPIsNew"), row(f.FPIP, f.FingerprintIpTextBox, "FPIP"),
                    row(f.RFIDIsNew, f.RfidIsNewUpDown, "RFIDIsNew"), row(f.RFIDIP1, f.RfidIp1TextBox, "RFIDIP1"), row(f.RFIDIP2, f.RfidIp2TextBox, "RFIDIP2"),
                    row(f.RFIDIP3, f.RfidIp3TextBox, "RFIDIP3"), row(f.SecurityLevel, f.SecurityLevelInput, "SecurityLevel")}
                For i = 0 To newer.Length - 1
                    ' An up-down is set to its Maximum; a text box gets "127.0.0." plus its row
                    ' index, so the computer name box, at row 2, gets 127.0.0.2.
                    If TypeOf newer(i).Item2 Is NumericUpDown Then newer(i).Item2.Value = newer(i).Item2.Maximum Else newer(i).Item2.Text = "127.0.0." & i
                    Click(newer(i).Item1)
                    ' Stored must equal the box's Text; an up-down's text is its number.
                    Assert.Equal(newer(i).Item2.Text, Stored(asi, newer(i).Item3))
                Next
                ' Older layout: the handlers that look at the radio write [Application Settings]; 1 is stored as True there.
                f.ApplicationSettingsRadio.Checked = True
                ' Brows in the older layout, so the [Application Settings] rows are loaded before
                ' they are saved.
                f.Button7.PerformClick()
                f.ModeText.Text = "Net"
                Dim older = {row(f.SQLServerComputerName, Nothing, "SQL Server Computer Name"), row(f.SQLServerInstanceName, Nothing, "SQL Server Instance Name"),
                    row(f.DataBaseName, Nothing, "SIMA EPFS Database Name"), row(f.FullScreen, Nothing, "Full Screen"),
                    row(f.AutoDetection, Nothing, "Fingerprint Verification Module Enabled"), row(f.Pro, Nothing, "Alt F4 Enabled"),
                    row(f.FPIsNew, Nothing, "FPIsNew"), row(f.FPIP, Nothing, "FPIP"), row(f.SecurityLevel, Nothing, "SecurityLevel"), row(f.Mode, Nothing, "Application Mode")}
                older.ToList().ForEach(Sub(o) Click(o.Item1))
                ' The three name boxes and FPIP keep what the newer loop typed: rows 2, 3 and 4,
                ' and FPIP at row 17 gives 127.0.0.17. Full Screen and fingerprint verification
                ' store True from their up-downs at Maximum; the others store the box text as it
                ' is.
                Assert.Equal({"127.0.0.2", "127.0.0.3", "127.0.0.4", "True", "True", f.ProVal.Text, f.FingerprintIsNewInput.Text, "127.0.0.17", f.SecurityLevelInput.Text, "Net"},
                             older.Select(Function(o) Stored(asi, o.Item3, True)))
                d.Stop()
                ' One success per save, 23 newer and 10 older, 33 in all.
                Assert.Equal(Enumerable.Repeat(Success, newer.Length + older.Length), d.Messages)
                f.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' A file that is no database: every job reports NotValid and none of them changes or removes
    ''' it.
    ''' </summary>
    <Fact>
    Sub FileThatIsNoDatabaseGivesTheMessageAndStaysAsItWas()
        FormDriver.OnUiThread(
            Sub()
                Dim asi = MakeSettingsFile()
                ' The file now holds plain text, so no SQLite database can be read from it.
                File.WriteAllText(asi, "Gnot a database.")
                ' Older and newer Brows and a save on the main form, then Brows and a save on the admin form.
                Dim d = BrowseMain(asi, True, "<ADMIN_PASSWORD>", "<ADMIN_PASSWORD>")
                Dim main = Global.My.MyProject.Forms.ChangeAppset, admin = Global.My.MyProject.Forms.ChangeAppset1
                main.ApplicationSettingsRadio.Checked = False
                main.Button7.PerformClick()
                Click(main.NetDBname)
                admin.Show()
                admin.BrowsButt.PerformClick()
                Click(admin.UserButt)
                Assert.Equal("Gnot a database.", File.ReadAllText(asi))
                ' A missing file: the save finds no database and makes no file.
                File.Delete(asi)
                ' The file is gone before this save, so it must not create one.
                Click(admin.FastPrint)
                d.Stop()
                Assert.False(File.Exists(asi))
                ' Six NotValid messages: the older and newer Brows, the NetDBname save, the admin
                ' Brows, the UserButt save and the FastPrint save.
                Assert.Equal(Enumerable.Repeat(NotValid, 6), d.Messages)
                admin.Close()
                main.Close()
            End Sub)
    End Sub
End Class
