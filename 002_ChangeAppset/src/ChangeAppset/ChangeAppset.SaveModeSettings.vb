' Writes single named setting values from this form into a settings database. Each save handler
' follows the same sequence: ReverseFile turns _settingsFilePath into a sibling AppSett.mdb path,
' Jet OLE DB opens that .mdb, and the row is updated or inserted. The rebuild call then writes
' _settingsFilePath again from the .mdb, and the .mdb is deleted. Five handlers repeat these steps
' inline for their own row. SaveRowSetting holds the same steps for rows that pass a name and
' value, and can also target the [Application Settings] table. The rest of the class forwards Load
' and two click events, and shows the login and admin forms.
Imports System.IO.Ports
Imports System.Data.OleDb
Namespace ChangeAppset
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls supply the values the matching Save handlers write. The three text boxes hold
    ''' IPv4 strings, and the up-down controls hold numbers that are saved as text.
    ''' </summary>
    Friend WithEvents GymModeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents RfidIp3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents RfidIsNewUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents RfidIp2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents RfidIp1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents WorkBookModeUpDown As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Upserts the GymMode row from GymModeUpDown. It runs a SELECT first and uses the row count to
    ''' choose between INSERT and UPDATE on the same command.
    ''' </summary>
    Private Sub SaveGymMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gym.Click
        Try
            ' The .mdb path is built by replacing the literal file name in _settingsFilePath, and
            ' the same expression is used again below, so every step works on the same pair of
            ' paths.
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            Using cn As New OleDbConnection(strConnection)
                Dim cmd As New OleDbCommand
                cmd.Connection = cn
                cmd.CommandType = Data.CommandType.Text
                ' The adapter wraps this same command object, so Fill runs whatever CommandText
                ' holds at that moment. The command is then reused for the write.
                Dim da As New OleDbDataAdapter(cmd)
                Try
                    ' If Open fails, the handler shows an error box and exits, and Using still
                    ' disposes the connection. Any other exception goes to the outer Catch.
                    cn.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='GymMode'"
                ' Fill runs before any parameter is added, so the SELECT has no placeholder to
                ' bind. Its only job is to tell whether the GymMode row exists.
                da.Fill(dt)
                If dt.Rows.Count = 0 Then
                    ' SettingValue is listed first so that the single positional ? lines up with
                    ' the one parameter added below. The name is a literal in the SQL.
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GymMode')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GymMode'"
                End If
                ' OLE DB binds parameters by position, not by name. CStr turns the Decimal value
                ' into text, so a value of 2 is stored as "2".
                cmd.Parameters.AddWithValue("@SettingValue", CStr(GymModeUpDown.Value))
                cmd.ExecuteNonQuery()
                cn.Close()
            End Using
            ' The order matters: the original file is deleted, rebuilt from the .mdb, and only
            ' then is the .mdb deleted. The rebuild still needs to read the .mdb, so deleting it
            ' earlier would leave nothing to rebuild from.
            DeleteOriginalFile(_settingsFilePath)
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            ' Shows the full exception text, for example from ReverseFile or ExecuteNonQuery, and
            ' nothing after the failing step runs.
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence as SaveGymMode, but for the RFIDIsNew row, with its value taken from
    ''' RfidIsNewUpDown.
    ''' </summary>
    Private Sub SaveRfidIsNew(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFIDIsNew.Click
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            Using cn As New OleDbConnection(strConnection)
                Dim cmd As New OleDbCommand
                cmd.Connection = cn
                cmd.CommandType = Data.CommandType.Text
                Dim da As New OleDbDataAdapter(cmd)
                Try
                    cn.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='RFIDIsNew'"
                da.Fill(dt)
                If dt.Rows.Count = 0 Then
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'RFIDIsNew')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='RFIDIsNew'"
                End If
                cmd.Parameters.AddWithValue("@SettingValue", CStr(RfidIsNewUpDown.Value))
                cmd.ExecuteNonQuery()
                cn.Close()
            End Using
            DeleteOriginalFile(_settingsFilePath)
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Saves the RFIDIP1 row only after the text passes the IPv4 check. Otherwise no file work
    ''' happens.
    ''' </summary>
    Private Sub SaveRfidIp1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFIDIP1.Click
        Try
            If RfidIp1TextBox.Text.Split(".").Length = 4 AndAlso Net.IPAddress.TryParse(RfidIp1TextBox.Text, Nothing) Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                Using cn As New OleDbConnection(strConnection)
                    Dim cmd As New OleDbCommand
                    cmd.Connection = cn
                    cmd.CommandType = Data.CommandType.Text
                    Dim da As New OleDbDataAdapter(cmd)
                    Try
                        cn.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    Dim dt As New DataTable
                    cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='RFIDIP1'"
                    da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'RFIDIP1')"
                    Else
                        cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='RFIDIP1'"
                    End If
                    ' The text is stored exactly as typed, because it has already passed
                    ' validation.
                    cmd.Parameters.AddWithValue("@SettingValue", RfidIp1TextBox.Text)
                    cmd.ExecuteNonQuery()
                    cn.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ' This branch runs when either check fails, and the file and database are left
                ' untouched.
                MsgBox("IP اشتباه است!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same validated save as SaveRfidIp1, but for the RFIDIP2 row and RfidIp2TextBox.
    ''' </summary>
    Private Sub SaveRfidIp2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFIDIP2.Click
        Try
            If RfidIp2TextBox.Text.Split(".").Length = 4 AndAlso Net.IPAddress.TryParse(RfidIp2TextBox.Text, Nothing) Then

                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                Using cn As New OleDbConnection(strConnection)
                    Dim cmd As New OleDbCommand
                    cmd.Connection = cn
                    cmd.CommandType = Data.CommandType.Text
                    Dim da As New OleDbDataAdapter(cmd)
                    Try
                        cn.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    Dim dt As New DataTable
                    cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='RFIDIP2'"
                    da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'RFIDIP2')"
                    Else
                        cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='RFIDIP2'"
                    End If
                    cmd.Parameters.AddWithValue("@SettingValue", RfidIp2TextBox.Text)
                    cmd.ExecuteNonQuery()
                    cn.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                MsgBox("IP اشتباه است!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same validated save as SaveRfidIp1, but for the RFIDIP3 row and RfidIp3TextBox.
    ''' </summary>
    Private Sub SaveRfidIp3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RFIDIP3.Click
        Try
            If RfidIp3TextBox.Text.Split(".").Length = 4 AndAlso Net.IPAddress.TryParse(RfidIp3TextBox.Text, Nothing) Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                Using cn As New OleDbConnection(strConnection)
                    Dim cmd As New OleDbCommand
                    cmd.Connection = cn
                    cmd.CommandType = Data.CommandType.Text
                    Dim da As New OleDbDataAdapter(cmd)
                    Try
                        cn.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    Dim dt As New DataTable
                    cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='RFIDIP3'"
                    da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'RFIDIP3')"
                    Else
                        cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='RFIDIP3'"
                    End If
                    cmd.Parameters.AddWithValue("@SettingValue", RfidIp3TextBox.Text)
                    cmd.ExecuteNonQuery()
                    cn.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                MsgBox("IP اشتباه است!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as SaveGymMode, but for the WorkBookMode row, with its value taken from
    ''' WorkBookModeUpDown.
    ''' </summary>
    Private Sub SaveWorkBookMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkBook.Click
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            Using cn As New OleDbConnection(strConnection)
                Dim cmd As New OleDbCommand
                cmd.Connection = cn
                cmd.CommandType = Data.CommandType.Text
                Dim da As New OleDbDataAdapter(cmd)
                Try
                    cn.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='WorkBookMode'"
                da.Fill(dt)
                If dt.Rows.Count = 0 Then
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'WorkBookMode')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='WorkBookMode'"
                End If
                cmd.Parameters.AddWithValue("@SettingValue", CStr(WorkBookModeUpDown.Value))
                cmd.ExecuteNonQuery()
                cn.Close()
            End Using
            DeleteOriginalFile(_settingsFilePath)
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the CompanyMode value in the newer layout, as SaveGymMode does for its row.
    ''' </summary>
    Private Sub SaveCompanyMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Company.Click
        ' False selects the newer Settings table, its password string, and insert-on-missing
        ' behaviour.
        SaveRowSetting(False, "CompanyMode", CStr(CompanyVal.Value))
    End Sub
    ''' <summary>
    ''' Saves the SMSMode value in the newer layout, as SaveGymMode does for its row.
    ''' </summary>
    Private Sub SaveSmsMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMS.Click
        SaveRowSetting(False, "SMSMode", CStr(SMSVal.Value))
    End Sub
    ''' <summary>
    ''' Saves the MultiUsersMode value in the newer layout, as SaveGymMode does for its row.
    ''' </summary>
    Private Sub SaveMultiUsersMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiUsers.Click
        SaveRowSetting(False, "MultiUsersMode", CStr(MultiUsersVal.Value))
    End Sub
    ''' <summary>
    ''' The steps of the save handlers above, for the six rows that share them: unpacks the protected file,
    ''' updates the setting in the older [Application Settings] table or the newer Settings table (where a
    ''' missing row is inserted), then rebuilds the protected file and removes the plain copy.
    ''' </summary>
    Private Sub SaveRowSetting(ByVal olderLayout As Boolean, ByVal settingName As String, ByVal settingValue As String)
        ' Unlike the inline handlers, this one does not query first. It tries an UPDATE and
        ' decides afterwards, from the affected row count, whether an INSERT is needed.
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            ' The layout flag also chooses which password string is appended to the connection
            ' string, so the table choice and the password always change together.
            Dim strConnection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=" & If(olderLayout, "APPLICATION_SETTINGS_DB_PASSWORD", "SETTINGS_DB_PASSWORD")
            Using cn As New OleDbConnection(strConnection)
                Dim cmd As New OleDbCommand
                cmd.Connection = cn
                cmd.CommandType = Data.CommandType.Text
                Try
                    cn.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                ' Both statements take the value first and the name second. That matches the order
                ' of the two AddWithValue calls below, because OLE DB ignores parameter names.
                cmd.CommandText = If(olderLayout, "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]=?", "UPDATE Settings SET SettingValue=? WHERE SettingName=?")
                cmd.Parameters.AddWithValue("@SettingValue", settingValue)
                cmd.Parameters.AddWithValue("@SettingName", settingName)
                ' When zero rows are updated in the newer layout, the same command is reused with
                ' an INSERT, and its two parameters stay bound in the same order. In the older
                ' layout a missing row is not inserted, yet the success message is still shown.
                ' Because And is not short-circuit, ExecuteNonQuery always runs before olderLayout
                ' is checked.
                If cmd.ExecuteNonQuery() = 0 And Not olderLayout Then
                    cmd.CommandText = "INSERT INTO Settings (SettingValue,SettingName) VALUES (?,?)"
                    cmd.ExecuteNonQuery()
                End If
                cn.Close()
            End Using
            ' Same delete, rebuild, and delete order as the inline handlers, for the same reason.
            DeleteOriginalFile(_settingsFilePath)
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing. No event is attached to it through a Handles clause.
    ''' </summary>
    Private Sub EmptyEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ForwardFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ShowDialog is modal, so the Load event finishes only after the login dialog closes.
        ChangeAppset_Load()
    End Sub

    ''' <summary>
    ''' Shows the login dialog before the main form appears.
    ''' </summary>
    Private Sub ChangeAppset_Load()
        LoginForm.ShowDialog()
    End Sub

    Private Sub OpenAdminForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdminMenuItem.Click
        ' Show is modeless, so this form stays usable while the other form is open.
        ChangeAppset1.Show()
    End Sub

    Private Sub ForwardButton7Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Forwards the click without passing the sender or event arguments.
        Button7_Click()
    End Sub
End Class
End Namespace
