' Writes one named setting per button click into a password-protected Access database that is kept
' on disk as a separate .ASI file. Each handler makes the same round trip: ReverseFile is called
' with the .ASI path in _settingsFilePath and an AppSett.mdb path derived from it, and a Jet OLE
' DB connection opens that .mdb and upserts one row. The .ASI is then deleted,
' BuildTelsarexFormatFile writes a new .ASI from the .mdb, and the .mdb is deleted. The upsert
' runs a SELECT on the setting name, then an INSERT when no row matches or an UPDATE otherwise,
' reusing one command object. FPIsNew, FPIP and SecurityLevel go to the [Application Settings]
' table under a second password when ApplicationSettingsRadio is checked, and to the Settings
' table otherwise, while FPMode, RFIDMode and LANMode only ever go to Settings.
Imports System.Data.OleDb
Namespace ChangeAppset
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read once per click by the FPIsNew, FPIP and SecurityLevel handlers to choose the table, the
    ''' column names and the database password; the three mode handlers never look at it.
    ''' </summary>
    Friend WithEvents ApplicationSettingsRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Like the other NumericUpDown fields below, its Decimal Value is stored as text through CStr,
    ''' so the saved string follows current-culture number formatting, e.g. 3 becomes "3".
    ''' </summary>
    Friend WithEvents FingerprintModeInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents RfidModeInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents LanModeInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents FingerprintIsNewInput As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Holds the address that SaveFingerprintIp checks and, if it passes, stores unchanged as FPIP.
    ''' </summary>
    Friend WithEvents FingerprintIpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecurityLevelInput As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Upserts FPMode in the Settings table from FingerprintModeInput and then rebuilds the .ASI
    ''' file; the other handlers repeat these steps with a different setting name, input control or
    ''' table.
    ''' </summary>
    Private Sub SaveFingerprintMode(sender As Object, e As EventArgs) Handles FP.Click
        Try
            ' The .mdb path is the settings path with "Appett.ASI" replaced by "AppSett.mdb", e.g.
            ' C:\Data\Appett.ASI becomes C:\Data\AppSett.mdb; String.Replace is case-sensitive and
            ' returns the path unchanged when the name is spelled differently. Every later step
            ' repeats this expression, so they all address the same file.
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
            Using con As New OleDbConnection(ConPeltetixString)
                Dim cmd As New OleDbCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                ' The adapter wraps cmd itself, so Fill runs whatever CommandText holds at that
                ' moment; reassigning CommandText afterwards does not change the rows already
                ' loaded into dt.
                Dim sda As New OleDbDataAdapter(cmd)
                ' If the open fails, the initial-data error is shown and the method returns at
                ' once, so the delete and rebuild steps after the Using block never run; Using
                ' still disposes the connection.
                Try
                    con.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable()
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='FPMode'"
                ' The connection is already open, so Fill leaves it open for the INSERT or UPDATE
                ' that runs next on the same command.
                sda.Fill(dt)
                ' Zero matching rows means the setting is new and gets inserted; with one or more
                ' rows the UPDATE runs and changes every row carrying that name.
                If (dt.Rows.Count = 0) Then
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'FPMode')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='FPMode'"
                End If
                ' OLE DB binds parameters by position, not by name, so this value fills the single
                ' ? in whichever statement was chosen above.
                cmd.Parameters.AddWithValue("@SettingValue", CStr(FingerprintModeInput.Value))
                cmd.ExecuteNonQuery()

                ' Closing here, before the file steps below, releases the connection's hold on the
                ' .mdb before it is read by the rebuild and then deleted.
                con.Close()
            End Using

            ' The .ASI is deleted before BuildTelsarexFormatFile writes to that same path. The
            ' .mdb is deleted only afterwards because it is the build's source.
            DeleteOriginalFile(_settingsFilePath)

            ' The arguments run opposite to ReverseFile: the .mdb is the source and the .ASI path
            ' is the destination.
            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))

            ' Reached only when every step above finished without throwing.
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            ' Any failure outside the open, such as a file or SQL error, shows the full exception
            ' text with type, message and stack trace and skips the success message.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same round trip as SaveFingerprintMode, storing RfidModeInput under RFIDMode in the Settings
    ''' table.
    ''' </summary>
    Private Sub SaveRfidMode(sender As Object, e As EventArgs) Handles RFID.Click
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
            Using con As New OleDbConnection(ConPeltetixString)
                Dim cmd As New OleDbCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                Dim sda As New OleDbDataAdapter(cmd)
                Try
                    con.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable()
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='RFIDMode'"
                sda.Fill(dt)
                ' As with FPMode, no match inserts a new RFIDMode row and any match updates all
                ' rows with that name.
                If (dt.Rows.Count = 0) Then
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'RFIDMode')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='RFIDMode'"
                End If
                cmd.Parameters.AddWithValue("@SettingValue", CStr(RfidModeInput.Value))
                cmd.ExecuteNonQuery()

                con.Close()
            End Using

            ' The .ASI is removed before the rebuild writes to the same path, and the .mdb only
            ' after it has served as the source.
            DeleteOriginalFile(_settingsFilePath)

            BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
            DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))

            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same round trip as SaveFingerprintMode, storing LanModeInput under LANMode in the Settings
    ''' table.
    ''' </summary>
    Private Sub SaveLanMode(sender As Object, e As EventArgs) Handles LAN.Click
        Try
            ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
            Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
            Using con As New OleDbConnection(ConPeltetixString)
                Dim cmd As New OleDbCommand()
                cmd.Connection = con
                cmd.CommandType = CommandType.Text
                Dim sda As New OleDbDataAdapter(cmd)
                Try
                    con.Open()
                Catch ex As Exception
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                Dim dt As New DataTable()
                cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='LANMode'"
                sda.Fill(dt)
                If (dt.Rows.Count = 0) Then
                    cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'LANMode')"
                Else
                    cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='LANMode'"
                End If
                ' The value is the only parameter and fills the one ? in either statement.
                cmd.Parameters.AddWithValue("@SettingValue", CStr(LanModeInput.Value))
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

    ''' <summary>
    ''' Stores FingerprintIsNewInput as FPIsNew in whichever database layout the radio selects; both
    ''' branches follow the same file round trip.
    ''' </summary>
    Private Sub SaveFingerprintIsNew(sender As Object, e As EventArgs) Handles FPIsNew.Click
        Try
            ' The branches differ only in the password, the table name and the column names; the
            ' file paths and the order of steps are the same.
            If ApplicationSettingsRadio.Checked = True Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                ' This branch uses a different password from the Settings branch; if it does not
                ' fit the file, the open fails and the initial-data error ends the method.
                Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={LEGACY_DATABASE_PASSWORD}"
                Using con As New OleDbConnection(ConPeltetixString)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Dim sda As New OleDbDataAdapter(cmd)
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try

                    Dim dt As New DataTable()
                    ' Square brackets are needed because the table and column names contain
                    ' spaces.
                    cmd.CommandText = "SELECT * FROM [Application Settings] WHERE [Setting Name]='FPIsNew'"

                    sda.Fill(dt)

                    If (dt.Rows.Count = 0) Then
                        cmd.CommandText = "INSERT INTO [Application Settings]  ([Setting Value],[Setting Name])VALUES(? ,'FPIsNew')"
                    Else
                        cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='FPIsNew'"
                    End If
                    ' The parameter name does not match the bracketed column name, which has no
                    ' effect because only the position of ? counts.
                    cmd.Parameters.AddWithValue("@SettingValue", CStr(FingerprintIsNewInput.Value))

                    cmd.ExecuteNonQuery()

                    con.Close()
                End Using

                ' Same delete, rebuild and delete order as in the mode handlers, kept within this
                ' branch.
                DeleteOriginalFile(_settingsFilePath)

                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ' Settings-table branch, using the same password and column names as the mode
                ' handlers.
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
                Using con As New OleDbConnection(ConPeltetixString)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Dim sda As New OleDbDataAdapter(cmd)
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try

                    Dim dt As New DataTable()
                    cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='FPIsNew'"
                    sda.Fill(dt)
                    If (dt.Rows.Count = 0) Then
                        cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'FPIsNew')"
                    Else
                        cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='FPIsNew'"
                    End If
                    ' Stored as text, the same way as in the other branch.
                    cmd.Parameters.AddWithValue("@SettingValue", CStr(FingerprintIsNewInput.Value))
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
    ''' Stores FingerprintIpTextBox.Text as FPIP in the table picked by the radio, but only when
    ''' it is an IP address of four numeric parts.
    ''' </summary>
    Private Sub SaveFingerprintIp(sender As Object, e As EventArgs) Handles FPIP.Click
        Try
            If FingerprintIpTextBox.Text.Split("."c).Length = 4 AndAlso Net.IPAddress.TryParse(FingerprintIpTextBox.Text, Nothing) Then
                ' Only reached once the address is accepted, so a rejected entry never converts or
                ' rebuilds any file.
                If ApplicationSettingsRadio.Checked = True Then
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                    ' Password for the [Application Settings] layout, the same one used by the
                    ' other radio-driven handlers.
                    Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={LEGACY_DATABASE_PASSWORD}"
                    Using con As New OleDbConnection(ConPeltetixString)
                        Dim cmd As New OleDbCommand()
                        cmd.Connection = con
                        cmd.CommandType = CommandType.Text
                        Dim sda As New OleDbDataAdapter(cmd)
                        Try
                            con.Open()
                        Catch ex As Exception
                            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            Exit Sub
                        End Try

                        Dim dt As New DataTable()
                        cmd.CommandText = "SELECT * FROM [Application Settings] WHERE [Setting Name]='FPIP'"

                        sda.Fill(dt)

                        If (dt.Rows.Count = 0) Then
                            cmd.CommandText = "INSERT INTO [Application Settings]  ([Setting Value],[Setting Name])VALUES(? ,'FPIP')"
                        Else
                            cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='FPIP'"
                        End If
                        ' The text is stored exactly as typed, not in a normalized form, and is
                        ' passed as a string rather than through CStr.
                        cmd.Parameters.AddWithValue("@SettingValue", FingerprintIpTextBox.Text)

                        cmd.ExecuteNonQuery()

                        con.Close()
                    End Using
                    ' The .ASI is deleted only after the connection closed, then rebuilt from the
                    ' .mdb, which is removed last.
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                    MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                Else
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                    ' Settings-table branch with the same password as the mode handlers.
                    Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
                    Using con As New OleDbConnection(ConPeltetixString)
                        Dim cmd As New OleDbCommand()
                        cmd.Connection = con
                        cmd.CommandType = CommandType.Text
                        Dim sda As New OleDbDataAdapter(cmd)
                        Try
                            con.Open()
                        Catch ex As Exception
                            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            Exit Sub
                        End Try

                        Dim dt As New DataTable()
                        cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='FPIP'"
                        sda.Fill(dt)
                        If (dt.Rows.Count = 0) Then
                            cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'FPIP')"
                        Else
                            cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='FPIP'"
                        End If
                        ' Same raw text as the other branch, bound to the single ?.
                        cmd.Parameters.AddWithValue("@SettingValue", FingerprintIpTextBox.Text)
                        cmd.ExecuteNonQuery()
                        con.Close()
                    End Using
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                    MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
                End If
            Else
                ' Text that fails either test only gets the wrong-IP message; no file is
                ' converted, written or deleted.
                MsgBox("IP اشتباه است!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores SecurityLevelInput as SecurityLevel, with the same radio-driven choice of table and
    ''' password as SaveFingerprintIsNew.
    ''' </summary>
    Private Sub SaveSecurityLevel(sender As Object, e As EventArgs) Handles SecurityLevel.Click
        Try
            If ApplicationSettingsRadio.Checked = True Then
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                ' A wrong password for this layout makes the open fail and ends the method with
                ' the initial-data error.
                Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={LEGACY_DATABASE_PASSWORD}"
                Using con As New OleDbConnection(ConPeltetixString)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Dim sda As New OleDbDataAdapter(cmd)
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try

                    Dim dt As New DataTable()
                    ' Bracketed names as in the other [Application Settings] queries; the setting
                    ' name must match exactly for the UPDATE branch to be taken.
                    cmd.CommandText = "SELECT * FROM [Application Settings] WHERE [Setting Name]='SecurityLevel'"

                    sda.Fill(dt)

                    If (dt.Rows.Count = 0) Then
                        cmd.CommandText = "INSERT INTO [Application Settings]  ([Setting Value],[Setting Name])VALUES(? ,'SecurityLevel')"
                    Else
                        cmd.CommandText = "UPDATE [Application Settings] SET [Setting Value]=? WHERE [Setting Name]='SecurityLevel'"
                    End If
                    ' NumericUpDown.Value goes through CStr, so a value of 5 is stored as "5".
                    cmd.Parameters.AddWithValue("@SettingValue", CStr(SecurityLevelInput.Value))

                    cmd.ExecuteNonQuery()

                    con.Close()
                End Using
                ' Rebuild order as in the other handlers: the .ASI is deleted, rewritten from the
                ' .mdb, and then the .mdb is deleted.
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))

                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            Else
                ' Settings-table branch; apart from the table, the column names and the password
                ' it matches the branch above step for step.
                ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                Dim ConPeltetixString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password={DATABASE_PASSWORD}"
                Using con As New OleDbConnection(ConPeltetixString)
                    Dim cmd As New OleDbCommand()
                    cmd.Connection = con
                    cmd.CommandType = CommandType.Text
                    Dim sda As New OleDbDataAdapter(cmd)
                    Try
                        con.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Exit Sub
                    End Try

                    Dim dt As New DataTable()
                    cmd.CommandText = "SELECT * FROM Settings WHERE SettingName='SecurityLevel'"
                    sda.Fill(dt)
                    If (dt.Rows.Count = 0) Then
                        cmd.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SecurityLevel')"
                    Else
                        cmd.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SecurityLevel'"
                    End If
                    ' Bound by position to the single ? in the INSERT or UPDATE chosen above.
                    cmd.Parameters.AddWithValue("@SettingValue", CStr(SecurityLevelInput.Value))
                    cmd.ExecuteNonQuery()
                    con.Close()
                End Using
                DeleteOriginalFile(_settingsFilePath)
                BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))

                MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
            End If
        Catch ex As Exception
            ' Shows the full exception text, as in the other handlers, and leaves any file state
            ' reached so far as it is.
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
