' Click handlers on a settings form, each saving one value from a control into a
' password-protected Jet database. Every save runs the same cycle. ReverseFile turns the settings
' file at _settingsFilePath into an .mdb next to it, and a single UPDATE changes one named row.
' The old settings file is then deleted, BuildTelsarexFormatFile writes a new one from the updated
' .mdb, and the .mdb is deleted. ApplicationSettingsRadio picks one of two layouts: the
' [Application Settings] table with spaced, bracketed column and row names and its own password,
' or the Settings table with compact names.
Imports System.Data.OleDb

Namespace ChangeAppset
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text boxes and the numeric control read by the save handlers below. Each handler reads its
    ''' control's current value when its button is clicked.
    ''' </summary>
    Friend WithEvents NetDatabaseNameBox As System.Windows.Forms.TextBox
    Friend WithEvents NetServerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlComputerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlInstanceNameBox As System.Windows.Forms.TextBox
    Friend WithEvents FullScreenNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents DatabaseNameBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Saves the NetDBname row. It always uses the Settings table, whatever
    ''' ApplicationSettingsRadio shows.
    ''' </summary>
    Private Sub SaveNetDatabaseNameClick(sender As System.Object, e As System.EventArgs) Handles NetDBname.Click
        Try
            ' ReverseFile writes the .mdb that the connection below opens. Its path swaps
            ' "Appett.ASI" for "AppSett.mdb", so "C:\App\Appett.ASI" gives "C:\App\AppSett.mdb".
            ' Replace is case-sensitive and only that exact text changes.
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            ' Jet 4.0 OLE DB connection string that points at the generated .mdb and carries the
            ' database password the file was built with.
            Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
            Using con As New OleDbConnection(ConStr)
                Dim cmd As New OleDbCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                ' A separate Try so a failed open shows a short error box instead of the full
                ' exception text. Exit Sub skips the rebuild and delete steps below.
                Try
                    con.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                ' OLE DB matches "?" placeholders by position, so the parameter name given to
                ' AddWithValue does not select the value.
                cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NetDBname'"
                ' The text is written exactly as typed; an empty box stores an empty string.
                cmd.Parameters.AddWithValue("@SettingValue", Me.NetDatabaseNameBox.Text)
                ' If no row has that SettingName, zero rows change without an error and the
                ' success box still appears.
                cmd.ExecuteNonQuery()
                ' Closing here, or at End Using, releases the .mdb so it can be read and deleted
                ' below.
                con.Close()
            End Using
            ' The old settings file is removed first, so the rebuild can write to the same path.
            DeleteOriginalFile(_settingsFilePath)
            ' Writes a new settings file at _settingsFilePath from the updated .mdb. This is the
            ' step that makes the change reach the settings file.
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            ' The .mdb copy is removed, so after a full save only the settings file remains.
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the NetServerName row with the same cycle. Like NetDBname, it has no layout branch and
    ''' always uses the Settings table.
    ''' </summary>
    Private Sub SaveNetServerNameClick(sender As System.Object, e As System.EventArgs) Handles NetServerName.Click
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
            Using con As New OleDbConnection(ConStr)
                Dim cmd As New OleDbCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                Try
                    con.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NetServerName'"
                cmd.Parameters.AddWithValue("@SettingValue", Me.NetServerNameBox.Text)
                cmd.ExecuteNonQuery()
                con.Close()
            End Using
            DeleteOriginalFile(_settingsFilePath)
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub SaveSqlComputerNameClick(sender As System.Object, e As System.EventArgs) Handles SQLServerComputerName.Click
        Try
            ' Checked means the older layout: table [Application Settings], columns [Setting
            ' Name]/[Setting Value], and a different password than the Settings layout.
            If ApplicationSettingsRadio.Checked = True Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=APPLICATION_SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    ' Brackets are needed because the table, column and row names contain spaces.
                    cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='SQL Server Computer Name'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.SqlComputerNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ' Newer layout: the same cycle against the Settings table, where the row is named
                ' 'SQLServerComputerName'.
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerComputerName'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.SqlComputerNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the SQL Server instance name. Its row is 'SQL Server Instance Name' in the older
    ''' layout and 'SQLServerInstanceName' in the newer one.
    ''' </summary>
    Private Sub SaveSqlInstanceNameClick(sender As System.Object, e As System.EventArgs) Handles SQLServerInstanceName.Click
        Try
            If ApplicationSettingsRadio.Checked = True Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=APPLICATION_SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='SQL Server Instance Name'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.SqlInstanceNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerInstanceName'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.SqlInstanceNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the database name and also changes AutoDetectionVal's upper limit to match the chosen
    ''' layout.
    ''' </summary>
    Private Sub SaveDatabaseNameClick(sender As System.Object, e As System.EventArgs) Handles DataBaseName.Click
        Try
            If ApplicationSettingsRadio.Checked = True Then
                ' Set before the write, so the limit changes even if opening the database then
                ' fails. In this layout, SaveAutoDetectionClick stores only 'False' for 0 and
                ' 'True' otherwise, so two states (0 and 1) cover it.
                AutoDetectionVal.Maximum = 1
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=APPLICATION_SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    ' The OR condition gives both 'SIMA EPFS Database Name' and 'SQL Database
                    ' Name' the same value in a single UPDATE.
                    cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='SIMA EPFS Database Name' OR [Setting Name]='SQL Database Name'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.DatabaseNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ' The newer layout stores the AutoDetection number itself, so values 0 to 2 are
                ' allowed.
                AutoDetectionVal.Maximum = 2
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='DatabaseName'"
                    cmd.Parameters.AddWithValue("@SettingValue", Me.DatabaseNameBox.Text)
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub SaveFullScreenClick(sender As System.Object, e As System.EventArgs) Handles FullScreen.Click
        Try
            If ApplicationSettingsRadio.Checked = True Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=APPLICATION_SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    ' In the older layout the row holds text: 0 gives 'False' and any other value
                    ' gives 'True'. For example, 2 is stored as 'True'.
                    If FullScreenNumeric.Value = 0 Then
                        cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]='False' WHERE [Setting Name]='Full Screen'"
                    Else
                        cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]='True' WHERE [Setting Name]='Full Screen'"
                    End If
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") + ";Persist Security Info=True;Jet OLEDB:Database Password=SETTINGS_DB_PASSWORD"
                Using con As New OleDbConnection(ConStr)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try
                    ' The newer layout stores the number as text, built into the SQL string rather
                    ' than passed as a parameter. CStr of the Decimal 1 gives '1'.
                    cmd.CommandText = "UPDATE Settings SET SettingValue='" & CStr(FullScreenNumeric.Value) & "' WHERE SettingName='FullScreen'"
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the application mode of the older layout, 'Application Mode'; only that layout shows the Mode row.
    ''' </summary>
    Private Sub SaveModeClick(sender As System.Object, e As System.EventArgs) Handles Mode.Click
        ' The layout flag is always True here, so this row is written only to the [Application
        ' Settings] table.
        SaveRowSetting(True, "Application Mode", Me.ModeText.Text)
    End Sub

    ''' <summary>
    ''' Writes the AutoDetection row: 'Fingerprint Verification Module Enabled' as 'True'/'False' in the older layout,
    ''' 'AutoDetection' as a number in the newer one.
    ''' </summary>
    Private Sub SaveAutoDetectionClick(sender As System.Object, e As System.EventArgs) Handles AutoDetection.Click
        ' The older layout keeps a True/False flag. 0 gives 'False', and the highest value the
        ' control then allows, 1, gives 'True'.
        If ApplicationSettingsRadio.Checked = True Then
            SaveRowSetting(True, "Fingerprint Verification Module Enabled", If(AutoDetectionVal.Value = 0, "False", "True"))
        Else
            ' The newer layout stores the number, 0 to 2, as text under the 'AutoDetection' row.
            SaveRowSetting(False, "AutoDetection", CStr(AutoDetectionVal.Value))
        End If
    End Sub

    ''' <summary>
    ''' Writes the Pro row: 'Alt F4 Enabled' in the older layout, 'ProfessionalMode' in the newer one.
    ''' </summary>
    Private Sub SaveProClick(sender As System.Object, e As System.EventArgs) Handles Pro.Click
        ' The radio state is both the layout flag and the row-name choice. Unlike FullScreen and
        ' AutoDetection, both layouts store the plain number as text, for example '1', not
        ' 'True'/'False'.
        SaveRowSetting(ApplicationSettingsRadio.Checked, If(ApplicationSettingsRadio.Checked, "Alt F4 Enabled", "ProfessionalMode"), CStr(ProVal.Value))
    End Sub
End Class
End Namespace
