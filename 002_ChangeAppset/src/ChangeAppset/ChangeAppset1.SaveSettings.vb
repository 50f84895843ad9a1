' Saves one configuration value, chosen by which button was clicked. The handler first runs
' ReverseFile to turn the settings file at SettingsFilePath into an Access database beside it. It
' opens that database with the Jet OLE DB provider and writes the matching control's value into
' the Settings table as a SettingName/SettingValue row. Most settings are read first, then
' inserted when no row exists or updated otherwise; the SQL Server connection fields are only
' updated. After the connection closes, BuildTelsarexFormatFile rebuilds the settings file from
' the database and the database copy is deleted, so the path replacement and the delete/rebuild
' order must stay in step.
Option Explicit On
Imports System.Data.OleDb

Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form

    ''' <summary>
    ''' Each control in the Handles list has its own branch below, chosen by comparing sender.Name
    ''' with that control's Name. A control added to Handles without a matching branch would reach
    ''' ExecuteNonQuery with no CommandText, which throws into the outer Catch. So a new setting
    ''' needs both a Handles entry and a branch with its own SettingName literal.
    ''' </summary>
    Private Sub SaveSettings(ByVal sender As Button, ByVal e As EventArgs) Handles UserButt.Click, PassButt.Click, SQLServerComputerName.Click, SQLServerInstanceName.Click, _
        DataBaseName.Click, KioskPrintButt.Click, ElsePrintButt.Click, TestStatusButt.Click, _
        Touch.Click, FastPrint.Click, GetLogButt.Click, POSTestButt.Click, _
        NewVerificationButt.Click, TrailButt.Click, SmillingPortButt.Click, BoardPortButt.Click, _
        SecurityLevel.Click, StoreIDButt.Click, StandByTimeIntervalButt.Click, PrinterIPButt.Click, _
        PrinterNameButt.Click, PrintTypeButt.Click, WeightModeButt.Click, LastUpdateButt.Click, _
        POSIPButt.Click, DisplayTypeButt.Click, PriceUnitButt.Click, BarcodeOrGoodIDButt.Click, _
        LanguageButt.Click, SelectedLanguageButton.Click, ImageNecessaryButt.Click, WebCamButt.Click, _
        SMSButt.Click, CashEnabledButt.Click, POSEnabledButt.Click, BonEnabledButt.Click, _
        CreditEnabledButt.Click, PhoneButt.Click, MelliCodeButt.Click, ExibitionModeButt.Click, _
        GetTableNumberButt.Click, PartnerComButt.Click, AmountCheckingButt.Click, GetGuestNumberButt.Click
        ' The outer Try covers the decode, the SQL work and the rebuild, and shows ex.ToString for
        ' any failure. Steps after the failing one are skipped, so the settings file and the .mdb
        ' stay in whatever state that step left them.
        Try
            ' String.Replace is case-sensitive, so SettingsFilePath must contain "Appett.ASI" exactly as
            ' written here. Otherwise Replace returns SettingsFilePath unchanged and the decoded target is
            ' the same path as the encoded source.
            ReverseFile(SettingsFilePath, SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            ' The Data Source is built with the same Replace as the ReverseFile target above, so
            ' the database opened here is the one just decoded. The two expressions must stay
            ' identical. The Jet 4.0 provider has no 64-bit build, so this connection only opens
            ' in a 32-bit process.
            Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"
            Dim Conn As New OleDbConnection(ConStr)
            ' Using disposes the connection on every way out of the block, including Exit Sub
            ' after a failed Open and exceptions from Fill or ExecuteNonQuery.
            Using Conn
                ' No parameter is added until a branch has chosen its final statement, so each
                ' branch's existence SELECT runs with an empty Parameters collection and only the
                ' INSERT or UPDATE receives the value.
                Dim Comm As New OleDbCommand
                Comm.Connection = Conn
                Comm.CommandType = CommandType.Text
                ' The adapter wraps Comm as its SelectCommand, so Da.Fill runs whatever
                ' CommandText Comm holds at that moment. Reassigning CommandText afterwards turns
                ' the same object into the INSERT or UPDATE that ExecuteNonQuery runs.
                Dim Da As New OleDbDataAdapter(Comm)
                Try
                    ' Open has its own Try so that a missing or unreadable database shows a short
                    ' message instead of the outer handler's full exception text.
                    Conn.Open()
                Catch ex As Exception
                    ' The message box uses right-to-left reading. The .mdb produced by ReverseFile
                    ' stays on disk, and the settings file at SettingsFilePath is neither rebuilt
                    ' nor deleted on this path.
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    ' Exit Sub inside Using still disposes Conn, and the outer Catch is not
                    ' reached, so no second message appears.
                    Exit Sub
                End Try
                ' These five SQL Server connection branches only UPDATE. If no row with the
                ' SettingName exists, ExecuteNonQuery affects zero rows, nothing is inserted, and
                ' the success message below is still shown.
                If sender.Name = UserButt.Name Then
                    ' OleDb binds ? placeholders by position, not by name, so "@SettingValue" in
                    ' AddWithValue is only a label; the single parameter fills the single ?.
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerUsername'"
                    ' The text is stored exactly as typed, with no trimming, so an empty box
                    ' writes an empty string over the existing value.
                    Comm.Parameters.AddWithValue("@SettingValue", SQLServerUsernameText.Text)
                ElseIf sender.Name = PassButt.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerPassword'"
                    Comm.Parameters.AddWithValue("@SettingValue", SQLServerPasswordText.Text)
                ElseIf sender.Name = SQLServerComputerName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerComputerName'"
                    Comm.Parameters.AddWithValue("@SettingValue", SQLServerComputerNameText.Text)
                ElseIf sender.Name = SQLServerInstanceName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerInstanceName'"
                    Comm.Parameters.AddWithValue("@SettingValue", SQLServerInstanceNameText.Text)
                ElseIf sender.Name = DataBaseName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='DatabaseName'"
                    Comm.Parameters.AddWithValue("@SettingValue", DataBaseNameText.Text)
                ElseIf sender.Name = FastPrint.Name Then
                    ' The remaining branches upsert: fill dt with the rows for this SettingName,
                    ' then choose INSERT when dt is empty and UPDATE otherwise. If duplicate rows
                    ' exist for the name, dt has several rows, UPDATE is chosen, and every one of
                    ' them gets the new value.
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='FastPrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        ' SettingValue is listed before SettingName so the one positional ? lines
                        ' up with the single parameter added below. The name itself is a literal
                        ' in the SQL.
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'FastPrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='FastPrint'"
                    End If
                    ' CStr of a Boolean gives "True" or "False", so every check-box setting is
                    ' stored as one of those two words.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(FastPrintVal.Checked))
                ElseIf sender.Name = Touch.Name Then
                    Dim dt As New DataTable
                    ' The row is named 'TouchVal' after the check box, not 'Touch' after the
                    ' button; only the SQL literal decides which row is read and written.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TouchVal'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TouchVal')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TouchVal'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(TouchVal.Checked))
                ElseIf sender.Name = SmillingPortButt.Name Then
                    Dim dt As New DataTable
                    ' The row is named 'SmilingPort' while the button is SmillingPortButt; only
                    ' the SQL literal matters to the table.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SmilingPort'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'SmilingPort')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SmilingPort'"
                    End If
                    ' Prefixes the numeric control value with "COM", so a value of 3 is stored as
                    ' "COM3".
                    Comm.Parameters.AddWithValue("@SettingValue", "COM" & SmilingPortVal.Value)
                ElseIf sender.Name = BoardPortButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BoardPort'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'BoardPort')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BoardPort'"
                    End If
                    ' This uses the same COM prefix as the previous branch: a BoardPortVal of 1 is
                    ' stored as "COM1".
                    Comm.Parameters.AddWithValue("@SettingValue", "COM" & BoardPortVal.Value)
                ElseIf sender.Name = CashEnabledButt.Name Then
                    Dim dt As New DataTable
                    ' The cash button writes the row named 'NaghdEnabled'; the stored value is
                    ' tied to its reader by this SettingName, not by the control's name.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='NaghdEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(? ,'NaghdEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NaghdEnabled'"
                    End If
                    ' Concatenating with "" turns a Nothing SelectedValue into an empty string.
                    ' With no selection the row gets "", and a bound value of 1 gets "1".
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & CashEnabledVal.SelectedValue))
                ElseIf sender.Name = StandByTimeIntervalButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='StandByTimeInterval'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'StandByTimeInterval')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='StandByTimeInterval'"
                    End If
                    ' CStr formats a numeric value with the current culture, so any fractional
                    ' part is written with that culture's decimal separator.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(StandByTimeIntervalVal.Value))

                ElseIf sender.Name = PrinterIPButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrinterIP'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrinterIP')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrinterIP'"
                    End If
                    ' The address text is stored verbatim; this handler does not check its format.
                    Comm.Parameters.AddWithValue("@SettingValue", PrinterIPVal.Text)
                ElseIf sender.Name = ElsePrintButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ElsePrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ElsePrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ElsePrint'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(ElsePrintVal.Checked))
                ElseIf sender.Name = PrinterNameButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrinterName'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrinterName')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrinterName'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", PrinterNameVal.Text)
                ElseIf sender.Name = SecurityLevel.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SecurityLevel'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SecurityLevel')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SecurityLevel'"
                    End If
                    ' The numeric value is stored as text, so 2 becomes "2".
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(SecurityLevelVal.Value))
                ElseIf sender.Name = LastUpdateButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='LastUpdate'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'LastUpdate')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='LastUpdate'"
                    End If
                    ' LastUpdate is saved as whatever text the box holds; this handler neither
                    ' sets it nor checks its format.
                    Comm.Parameters.AddWithValue("@SettingValue", LastUpdateVal.Text)
                ElseIf sender.Name = POSIPButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSIP'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSIP')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSIP'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", POSIPVal.Text)
                ElseIf sender.Name = WebCamButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='WebCam'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'WebCam')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='WebCam'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(WebCamVal.Checked))
                ElseIf sender.Name = SMSButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SMS'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SMS')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SMS'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(SMSVal.Checked))
                ElseIf sender.Name = POSEnabledButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSEnabled'"
                    End If
                    ' This uses the same empty-string fallback as the cash setting when nothing is
                    ' selected.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & POSEnabledVal.SelectedValue))
                ElseIf sender.Name = DisplayTypeButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='DisplayType'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'DisplayType')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='DisplayType'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & DisplayTypeVal.SelectedValue))
                ElseIf sender.Name = PriceUnitButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PriceUnit'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PriceUnit')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PriceUnit'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & PriceUnitVal.SelectedValue))
                ElseIf sender.Name = SelectedLanguageButton.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SelectedLanguage'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SelectedLanguage')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SelectedLanguage'"
                    End If
                    ' This reads SelectedValue, so a combo box with a ValueMember stores that
                    ' member rather than the text shown to the user.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & SelectedLanguageComboBox.SelectedValue))
                ElseIf sender.Name = ImageNecessaryButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ImageNecessary'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ImageNecessary')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ImageNecessary'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(ImageNecessaryVal.Checked))

                ElseIf sender.Name = PrintTypeButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrintType'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrintType')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrintType'"
                    End If
                    ' The print type is stored through SelectedValue with the same "" fallback, so
                    ' nothing selected saves an empty string.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & PrintTypeVal.SelectedValue))
                ElseIf sender.Name = PhoneButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='Phone'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'Phone')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='Phone'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(PhoneVal.Checked))
                ElseIf sender.Name = TestStatusButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TestStatus'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TestStatus')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TestStatus'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(TestStatusVal.Checked))
                ElseIf sender.Name = KioskPrintButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='KioskPrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'KioskPrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='KioskPrint'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(KioskPrintVal.Checked))
                ElseIf sender.Name = LanguageButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='Language'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'Language')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='Language'"
                    End If
                    ' LanguageVal is a check box stored as "True" or "False"; it is a separate row
                    ' from 'SelectedLanguage', which is written from the combo box above.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(LanguageVal.Checked))
                ElseIf sender.Name = BarcodeOrGoodIDButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BarcodeOrGoodID'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(? ,'BarcodeOrGoodID')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BarcodeOrGoodID'"
                    End If
                    ' This reads SelectedItem, not SelectedValue, so the stored text is the item
                    ' itself converted to a string. With nothing selected it is an empty string.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & BarcodeOrGoodIDVal.SelectedItem))
                ElseIf sender.Name = StoreIDButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='StoreID'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'StoreID')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='StoreID'"
                    End If
                    ' The StoreID value goes through CStr, so 12 is stored as "12".
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(StoreIDVal.Value))
                ElseIf sender.Name = MelliCodeButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='MelliCode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'MelliCode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='MelliCode'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(MelliCodeVal.Checked))
                ElseIf sender.Name = BonEnabledButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BonEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'BonEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BonEnabled'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(BonEnabledVal.Checked))
                ElseIf sender.Name = CreditEnabledButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='CreditEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'CreditEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='CreditEnabled'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(CreditEnabledVal.Checked))
                ElseIf sender.Name = PartnerComButt.Name Then
                    Dim dt As New DataTable
                    ' The partner button writes the row 'PartnerName', not 'PartnerCom'.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PartnerName'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PartnerName')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PartnerName'"
                    End If
                    ' This stores the selected item's text, or an empty string when nothing is
                    ' selected, the same way as the barcode setting.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & PartnerComVal.SelectedItem))
                ElseIf sender.Name = AmountCheckingButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='AmountChecking'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'AmountChecking')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='AmountChecking'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(AmountCheckingVal.Checked))
                ElseIf sender.Name = GetGuestNumberButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetGuestNumber'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetGuestNumber')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetGuestNumber'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(GetGuestNumberVal.Checked))
                ElseIf sender.Name = GetTableNumberButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetTableNumber'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetTableNumber')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetTableNumber'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(GetTableNumberVal.Checked))
                ElseIf sender.Name = ExibitionModeButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ExibitionMode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ExibitionMode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ExibitionMode'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(ExibitionModeVal.Checked))

                ElseIf sender.Name = WeightModeButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='WeightMode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'WeightMode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='WeightMode'"
                    End If
                    ' This stores the index of the chosen entry, not its text: the first item
                    ' saves "0", the second "1", and no selection saves "-1".
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(WeightModeVal.SelectedIndex))
                ElseIf sender.Name = GetLogButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetLog'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetLog')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetLog'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(GetLogVal.Checked))
                ElseIf sender.Name = POSTestButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSTest'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSTest')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSTest'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(POSTestVal.Checked))
                ElseIf sender.Name = TrailButt.Name Then
                    Dim dt As New DataTable
                    ' The row is named 'TrailActive', which matches neither the button name nor
                    ' the check box name.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TrailActive'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TrailActive')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TrailActive'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(TrailVal.Checked))
                ElseIf sender.Name = NewVerificationButt.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='NewVerification'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'NewVerification')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NewVerification'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(NewVerificationVal.Checked))
                End If
                ' Runs the statement chosen above. If it throws, the Using closes the connection,
                ' the outer Catch shows the exception, and the file rebuild below is skipped,
                ' leaving the edited .mdb beside the untouched settings file.
                Comm.ExecuteNonQuery()
                ' Closing here releases the database file before it is passed to
                ' BuildTelsarexFormatFile and then deleted.
                Conn.Close()
            End Using

            ' The order matters: remove the encoded file, rebuild it from the edited .mdb at the
            ' same path, then remove the decoded .mdb. If the build throws, SettingsFilePath is already
            ' gone and the .mdb is the only remaining copy.
            DeleteOriginalFile(SettingsFilePath)
            ' The rebuild reads the edited .mdb and writes to the original SettingsFilePath, so
            ' the next save's ReverseFile finds the settings file at the same path again.
            BuildTelsarexFormatFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), SettingsFilePath)
            ' The .mdb is deleted only after the rebuild has returned. If the process stops before
            ' this line, the edited database stays on disk, and the next save's ReverseFile
            ' targets that same path again.
            DeleteOriginalFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            ' The success message follows any statement that ran without an exception, including
            ' an UPDATE that matched no row.
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, unlike the short
            ' right-to-left message used when Open fails.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
