Imports System.Security.Cryptography
Imports System.Data.OleDb
Namespace ChangeAppset
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a settings file picked by the user into the form. The radio button chooses the older
    ''' or newer format. The file is decoded to AppSett.mdb in the same folder, its values are read,
    ''' and the file is then rebuilt in place. The decoded copy is deleted at the end.
    ''' </summary>
    Sub Button7_Click()
        Try
            ' Older format branch. Its table and column names contain spaces, so every query
            ' brackets them.
            If ApplicationSettingsRadio.Checked = True Then
                'Editing Fixed Properties For Telsarex Format
                Dim dta As New DataTable
                If ImageOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Hides the fields that only the newer format fills and shows TextBox94, 38,
                    ' 37, 28, 27 and 25, so the form shows only what this branch loads.
                    TextBox33.Visible = False
                    NetDatabaseNameBox.Visible = False
                    TextBox44.Visible = False
                    TextBox50.Visible = False
                    NetServerNameBox.Visible = False
                    TextBox81.Visible = False
                    TextBox84.Visible = False
                    TextBox86.Visible = False
                    TextBox87.Visible = False
                    TextBox88.Visible = False
                    TextBox89.Visible = False
                    TextBox90.Visible = False
                    TextBox91.Visible = False
                    GymModeUpDown.Visible = False
                    TextBox93.Visible = False
                    TextBox94.Visible = True
                    TextBox38.Visible = True
                    TextBox37.Visible = True
                    TextBox28.Visible = True
                    TextBox27.Visible = True
                    TextBox25.Visible = True
                    TextBox11.Visible = False
                    RfidModeInput.Visible = False
                    TextBox23.Visible = False
                    TextBox52.Visible = False
                    RfidIsNewUpDown.Visible = False
                    TextBox79.Visible = False
                    TextBox53.Visible = False
                    TextBox54.Visible = False
                    TextBox57.Visible = False
                    RfidIp1TextBox.Visible = False
                    RfidIp2TextBox.Visible = False
                    RfidIp3TextBox.Visible = False
                    TextBox64.Visible = False
                    TextBox71.Visible = False
                    TextBox63.Visible = False
                    TextBox76.Visible = False
                    WorkBookModeUpDown.Visible = False
                    TextBox32.Visible = False
                    ' TextBox94 holds "AltF4" after an older-format load and "Pro" after a
                    ' newer-format load.
                    TextBox94.Text = "AltF4"
                    _settingsFilePath = ImageOpenFileDialog.FileName
                    AppFilePath.Text = _settingsFilePath
                    ' The database path is the picked path with "Appett.ASI" replaced by
                    ' "AppSett.mdb". The two paths differ only when the picked path contains that
                    ' exact text.
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
                    ' The Jet 4.0 OLE DB provider is 32-bit only, so this works only when the
                    ' process runs as 32-bit.
                    Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=<LEGACY_DB_PASSWORD>"
                    Dim Access2007Connection As New OleDbConnection(connectionstring)
                    Dim Access2007cmd As OleDbCommand
                    Dim Accessdta As OleDbDataAdapter
                    Try
                        Access2007cmd = New OleDbCommand
                        Access2007cmd.Connection = Access2007Connection
                        Access2007cmd.CommandType = CommandType.Text
                        Accessdta = New OleDbDataAdapter(Access2007cmd)

                        Try
                            ' If the decoded database does not open, a message is shown and
                            ' nothing is rebuilt or deleted. Exit Sub still runs the outer
                            ' Finally, so the connection is disposed.
                            Access2007Connection.Open()
                        Catch ex As Exception
                            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            ' When Form1's AppFilePath holds this exact text, the whole
                            ' application ends instead of just leaving this handler.
                            If Form1.AppFilePath.Text = "iliyazenmeto" Then
                                End
                            Else
                                Exit Sub
                            End If
                        End Try
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='NetDBname'")
                        ' A new table is needed before each Fill, because Fill appends to an
                        ' existing table. Otherwise this query's rows would follow the previous
                        ' query's rows and row(0) would be read from the wrong setting.
                        dta = New DataTable
                        ' The adapter holds a reference to the shared command, so changing
                        ' CommandText before each Fill is enough to run the next query on the same
                        ' open connection.
                        Accessdta.Fill(dta)
                        ' Only the first matching row is used. When the setting name is missing,
                        ' no row comes back and the control keeps whatever it showed before.
                        For Each row As DataRow In dta.Rows
                            TextBox44.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='NetServerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox81.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SQL Server Computer Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox61.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SQL Server Instance Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            SqlInstanceNameTextBox.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SIMA EPFS Database Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            DatabaseNameTextBox.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Full Screen'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The older format stores this flag as text. Only the exact string
                            ' "True" maps to 1; "False", "true" or any other value maps to 0.
                            If row(0) = "True" Then
                                NumericUpDown17.Value = 1
                            Else
                                NumericUpDown17.Value = 0
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Fingerprint Verification Module Enabled'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            If row(0) = "True" Then
                                NumericUpDown7.Value = 1
                            Else
                                NumericUpDown7.Value = 0
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Application Mode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox25.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='FPIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The stored text is converted to Decimal on assignment. A non-numeric
                            ' value, or one outside the control's range, throws to the outer
                            ' Catch.
                            NumericUpDown20.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='FPIP'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox21.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SecurityLevel'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox31.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Alt F4 Enabled'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox37.Text = row(0)
                            Exit For
                        Next
                        '############

                        Access2007Connection.Close()
                    Finally
                        ' Disposing here releases the lock on AppSett.mdb. The delete of that file
                        ' below would fail while the connection is still open.
                        If Access2007Connection IsNot Nothing Then
                            CType(Access2007Connection, IDisposable).Dispose()
                        End If
                    End Try

                    ' Steps run in this order: delete the original, write the rebuilt file to the
                    ' same path from the decoded database, then delete the database. If the
                    ' rebuild throws, the original is already gone and only AppSett.mdb remains.
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))

                Else
                    ' Cancelling the dialog ends the application only under the same AppFilePath
                    ' marker. Otherwise the handler does nothing.
                    If Form1.AppFilePath.Text = "iliyazenmeto" Then
                        End
                    End If
                End If
            Else
                'For Customers: Editing Fixed Properties

                Dim dta As New DataTable
                ' Newer format branch. It uses the Settings table with SettingName and
                ' SettingValue. It also reads the mode, RFID and workbook values that the older
                ' branch hides.
                If ImageOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Reverses the older branch's visibility: the newer-format fields are shown
                    ' and TextBox28, 27 and 25 are hidden.
                    TextBox33.Visible = True
                    NetDatabaseNameBox.Visible = True
                    TextBox44.Visible = True
                    TextBox50.Visible = True
                    NetServerNameBox.Visible = True
                    TextBox81.Visible = True
                    TextBox84.Visible = True
                    TextBox86.Visible = True
                    TextBox87.Visible = True
                    TextBox88.Visible = True
                    TextBox89.Visible = True
                    TextBox90.Visible = True
                    TextBox91.Visible = True
                    GymModeUpDown.Visible = True
                    TextBox93.Visible = True
                    TextBox94.Visible = True
                    TextBox38.Visible = True
                    TextBox37.Visible = True
                    TextBox11.Visible = True
                    RfidModeInput.Visible = True
                    TextBox23.Visible = True
                    TextBox52.Visible = True
                    RfidIsNewUpDown.Visible = True
                    TextBox79.Visible = True
                    TextBox53.Visible = True
                    TextBox54.Visible = True
                    TextBox57.Visible = True
                    RfidIp1TextBox.Visible = True
                    RfidIp2TextBox.Visible = True
                    RfidIp3TextBox.Visible = True
                    TextBox64.Visible = True
                    TextBox71.Visible = True
                    TextBox63.Visible = True
                    TextBox76.Visible = True
                    WorkBookModeUpDown.Visible = True
                    TextBox32.Visible = True
                    TextBox28.Visible = False
                    TextBox27.Visible = False
                    TextBox25.Visible = False
                    TextBox94.Text = "Pro"
                    _settingsFilePath = ImageOpenFileDialog.FileName
                    AppFilePath.Text = _settingsFilePath
                    ' SafeFileName is the bare file name, so the decoded copy goes into the same
                    ' folder under any picked name. For example, C:\cfg\X.ASI gives
                    ' C:\cfg\AppSett.mdb.
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace(ImageOpenFileDialog.SafeFileName, "AppSett.mdb"))
                    Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace(ImageOpenFileDialog.SafeFileName, "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Dim Access2007Connection As New OleDbConnection(connectionstring)
                    Dim Access2007cmd As OleDbCommand
                    Dim Accessdta As OleDbDataAdapter
                    Try
                        Access2007cmd = New OleDbCommand
                        Access2007cmd.Connection = Access2007Connection
                        Access2007cmd.CommandType = CommandType.Text
                        Accessdta = New OleDbDataAdapter(Access2007cmd)

                        Try
                            ' On an open failure this branch always just leaves the handler; there
                            ' is no AppFilePath check here.
                            Access2007Connection.Open()
                        Catch ex As Exception
                            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            Exit Sub
                        End Try
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='NetDBname'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox44.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='NetServerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox81.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SQLServerComputerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox61.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SQLServerInstanceName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' Only the instance name is checked for a database null. It may be
                            ' stored empty, and then the box keeps its previous text.
                            If row(0) IsNot System.DBNull.Value Then
                                SqlInstanceNameTextBox.Text = row(0)
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='DatabaseName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            DatabaseNameTextBox.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FullScreen'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The newer format stores numbers here, so the value goes straight to
                            ' the up-down instead of being mapped from "True".
                            NumericUpDown17.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='AutoDetection'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            NumericUpDown7.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='CompanyMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' These mode values are assigned to .Value, so the stored text must
                            ' convert to a number within each control's range; otherwise the outer
                            ' Catch is reached.
                            TextBox90.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SMSMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox87.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='ProfessionalMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox37.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox23.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            textbox62.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='MultiUsersMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            MultiUsersModeUpDown.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='LANMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBoxConnType.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            NumericUpDown20.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPIP'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox21.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SecurityLevel'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox31.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='GymMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox93.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox79.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP1'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox64.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP2'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox71.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP3'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox63.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='WorkBookMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            TextBox32.Text = row(0)
                            Exit For
                        Next
                        '############

                        Access2007Connection.Close()
                    Finally
                        ' Same as the older branch: the database file must be released before the
                        ' delete calls that follow.
                        If Access2007Connection IsNot Nothing Then
                            CType(Access2007Connection, IDisposable).Dispose()
                        End If
                    End Try

                    ' Same order as the older branch, with the database path derived from
                    ' SafeFileName.
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace(ImageOpenFileDialog.SafeFileName, "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace(ImageOpenFileDialog.SafeFileName, "AppSett.mdb"))
                End If
            End If

        Catch ex As Exception
            ' Any failure while reading lands here, including a Fill error or a value outside an
            ' up-down's Minimum..Maximum. The rebuild and cleanup steps are then skipped, so the
            ' original file is kept and the decoded AppSett.mdb stays on disk.
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
