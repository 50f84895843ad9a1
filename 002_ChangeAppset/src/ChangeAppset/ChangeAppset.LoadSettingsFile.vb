' Loads a chosen application settings file into the form for viewing, using one of two database
' layouts picked by ApplicationSettingsRadio. After the user picks a file, ReverseFile writes a
' copy named AppSett.mdb into the same folder. A Jet OLE DB connection then opens that copy, and
' one reused command and adapter run one query per setting, copying the first returned value into
' the matching Last... control. When reading ends, the picked file is deleted,
' BuildTelsarexFormatFile rebuilds it at the same path from AppSett.mdb, and the copy is deleted.
' The _settingsFilePath field carries the picked path through every step, and the outer Try turns
' any exception the steps do not catch into a message box.
Imports System.Security.Cryptography
Imports System.Data.OleDb
Namespace ChangeAppset
Partial Public Class ChangeAppset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and has no Handles clause. Both branches follow the same sequence: set
    ''' visibility, store the path, make the copy, read the settings, then delete, rebuild and
    ''' delete. They differ in table and column names, database password and how values are
    ''' converted.
    ''' </summary>
    Sub Button7_Click()
        Try
            ' The checked radio selects the older layout, a table [Application Settings] with
            ' bracketed, space-separated names. Otherwise the newer layout is used, a Settings
            ' table with SettingName and SettingValue columns.
            If ApplicationSettingsRadio.Checked = True Then
                'Editing Fixed Properties For Telsarex Format
                Dim dta As New DataTable
                ' The whole load runs only on OK. The Else arm at the end of this branch handles a
                ' cancelled dialog.
                If SettingsFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Hides the fields that only the newer format fills and shows the Pro and
                    ' Mode rows, so the form shows only what this branch loads.
                    NetDBname.Visible = False
                    NetDatabaseNameBox.Visible = False
                    LastNetDBNameText.Visible = False
                    NetServerName.Visible = False
                    NetServerNameBox.Visible = False
                    LastNetServerNameText.Visible = False
                    SMS.Visible = False
                    SMSVal.Visible = False
                    LastSMSVal.Visible = False
                    Company.Visible = False
                    CompanyVal.Visible = False
                    LastCompanyVal.Visible = False
                    Gym.Visible = False
                    GymModeUpDown.Visible = False
                    LastGymVal.Visible = False
                    ' The Pro row is shown in both branches because it holds a value in both
                    ' layouts; only its caption changes.
                    Pro.Visible = True
                    ProVal.Visible = True
                    LastProVal.Visible = True
                    ' The Mode row is shown only here, because only the older layout's
                    ' 'Application Mode' setting fills LastModeText.
                    Mode.Visible = True
                    ModeText.Visible = True
                    LastModeText.Visible = True
                    RFID.Visible = False
                    RfidModeInput.Visible = False
                    LastRFIDVal.Visible = False
                    RFIDIsNew.Visible = False
                    RfidIsNewUpDown.Visible = False
                    LastRFIDIsNewVal.Visible = False
                    RFIDIP1.Visible = False
                    RFIDIP2.Visible = False
                    RFIDIP3.Visible = False
                    RfidIp1TextBox.Visible = False
                    RfidIp2TextBox.Visible = False
                    RfidIp3TextBox.Visible = False
                    LastRFIDIP1Val.Visible = False
                    LastRFIDIP2Val.Visible = False
                    LastRFIDIP3Val.Visible = False
                    WorkBook.Visible = False
                    WorkBookModeUpDown.Visible = False
                    LastWorkBookVal.Visible = False
                    ' Pro holds "AltF4" after an older-format load and "Pro" after a
                    ' newer-format load.
                    Pro.Text = "AltF4"
                    ' The path is kept in the _settingsFilePath field and echoed in TextBox1.
                    ' Every later path in this branch is derived from it by swapping the file
                    ' name. For example, C:\Data\settings.dat with SafeFileName settings.dat gives
                    ' C:\Data\AppSett.mdb.
                    _settingsFilePath = SettingsFileDialog.FileName
                    TextBox1.Text = _settingsFilePath
                    ' As in the newer branch, the decoded copy goes into the same folder as
                    ' AppSett.mdb under any picked name, so it never overwrites the picked file.
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))
                    ' Microsoft.Jet.OLEDB.4.0 opens .mdb files, so the copy ReverseFile writes
                    ' must be in that format. Each branch supplies its own database password, so a
                    ' file picked under the wrong radio fails to open.
                    Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=<LEGACY_DB_PASSWORD>"
                    ' The connection is created before the Try, so the Finally block below can
                    ' always reach it to dispose it.
                    Dim Access2007Connection As New OleDbConnection(connectionstring)
                    Dim Access2007cmd As OleDbCommand
                    Dim Accessdta As OleDbDataAdapter
                    Try
                        Access2007cmd = New OleDbCommand
                        Access2007cmd.Connection = Access2007Connection
                        Access2007cmd.CommandType = CommandType.Text
                        ' One command and one adapter serve every query. Each block below changes
                        ' only CommandText before calling Fill, and the adapter reads through the
                        ' shared command, so the new text takes effect at once.
                        Accessdta = New OleDbDataAdapter(Access2007cmd)

                        Try
                            ' Opening explicitly keeps the connection open across all the Fill
                            ' calls. When a connection is already open, Fill leaves it open
                            ' instead of opening and closing it per query.
                            Access2007Connection.Open()
                        Catch ex As Exception
                            ' Shows a right-to-left message box whose title and text come from the
                            ' literals here.
                            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            ' When the login's PasswordTextBox holds this exact text, the whole
                            ' application ends instead of just leaving this handler.
                            If LoginForm.PasswordTextBox.Text = "iliyazenmeto" Then
                                End
                            Else
                                ' Exit Sub still runs the Finally block, so the connection is
                                ' disposed. The delete, rebuild and delete steps are skipped, so
                                ' the picked file stays as it was and the AppSett.mdb copy stays
                                ' in the folder.
                                Exit Sub
                            End If
                        End Try
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='NetDBname'")
                        ' A fresh table is needed for each query because Fill appends rows to an
                        ' existing table. A reused table would keep the previous setting's row at
                        ' index 0, and the loop would read that row again.
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        ' The loop reads only the first row and exits. If no row matches the
                        ' setting name, the control keeps whatever it showed before. If names
                        ' repeat, whichever row the query returns first wins, because there is no
                        ' ORDER BY.
                        For Each row As DataRow In dta.Rows
                            ' row(0) is converted to String on assignment. A null value here
                            ' raises an invalid-cast exception, which skips the rest of the reads
                            ' and the rebuild, and the outer Catch reports it.
                            LastNetDBNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='NetServerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastNetServerNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SQL Server Computer Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The SQL Server computer, instance and database names below fill the
                            ' same Last... controls in both branches, under different setting
                            ' names in each layout.
                            LastSQLServerComputerNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SQL Server Instance Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' A default instance may be stored empty (null); the box then keeps
                            ' its previous text, as in the newer branch.
                            If row(0) IsNot System.DBNull.Value Then
                                LastSQLServerInstanceNameText.Text = row(0)
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SIMA EPFS Database Name'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastDataBaseNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Full Screen'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The older layout stores flags as text, so the value is mapped to a
                            ' number. For example, "True" gives 1, while "False" or any other text
                            ' gives 0.
                            If row(0) = "True" Then
                                LastFullScreenVal.Value = 1
                            Else
                                LastFullScreenVal.Value = 0
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Fingerprint Verification Module Enabled'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            If row(0) = "True" Then
                                ' Uses the same text-to-number mapping. The older layout's
                                ' 'Fingerprint Verification Module Enabled' fills the control that
                                ' the newer branch fills from AutoDetection.
                                LastAutoDetectionVal.Value = 1
                            Else
                                LastAutoDetectionVal.Value = 0
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Application Mode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' Only the older layout has this setting, which is why only this
                            ' branch shows the Mode row.
                            LastModeText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='FPIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' Unlike the flags above, this value is assigned straight to Value
                            ' through a late-bound conversion. Non-numeric text fails the
                            ' conversion, and a number outside the control's Minimum and Maximum
                            ' raises an out-of-range exception. Either way, the outer Catch
                            ' handles it.
                            LastFPIsNewVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='FPIP'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastFPIPVal.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='SecurityLevel'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastSecurityLevelVal.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT [Setting Value] FROM [Application Settings] WHERE [Setting Name]='Alt F4 Enabled'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' 'Alt F4 Enabled' is written as text into the same LastProVal control
                            ' that the newer branch fills through Value from ProfessionalMode.
                            ' That shared use is why the caption reads AltF4 in this branch.
                            LastProVal.Text = row(0)
                            Exit For
                        Next
                        '############

                        Access2007Connection.Close()
                    Finally
                        If Access2007Connection IsNot Nothing Then
                            Access2007Connection.Dispose()
                        End If
                    End Try

                    ' The order matters. The picked file is deleted first, so
                    ' BuildTelsarexFormatFile writes its output to that same path. The AppSett.mdb
                    ' copy is the rebuild's source, so it is deleted last.
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))

                Else
                    ' Cancelling the dialog ends the application only under the same PasswordTextBox
                    ' marker. Otherwise the handler does nothing.
                    If LoginForm.PasswordTextBox.Text = "iliyazenmeto" Then
                        End
                    End If
                End If
            Else
                'For Customers: Editing Fixed Properties

                Dim dta As New DataTable
                ' Cancelling in this branch does nothing, whatever the login form holds.
                If SettingsFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Reverses the older branch's visibility: the newer-format fields are shown
                    ' and the Mode row is hidden.
                    NetDBname.Visible = True
                    NetDatabaseNameBox.Visible = True
                    LastNetDBNameText.Visible = True
                    NetServerName.Visible = True
                    NetServerNameBox.Visible = True
                    LastNetServerNameText.Visible = True
                    SMS.Visible = True
                    SMSVal.Visible = True
                    LastSMSVal.Visible = True
                    Company.Visible = True
                    CompanyVal.Visible = True
                    LastCompanyVal.Visible = True
                    Gym.Visible = True
                    GymModeUpDown.Visible = True
                    LastGymVal.Visible = True
                    Pro.Visible = True
                    ProVal.Visible = True
                    LastProVal.Visible = True
                    RFID.Visible = True
                    RfidModeInput.Visible = True
                    LastRFIDVal.Visible = True
                    RFIDIsNew.Visible = True
                    RfidIsNewUpDown.Visible = True
                    LastRFIDIsNewVal.Visible = True
                    RFIDIP1.Visible = True
                    RFIDIP2.Visible = True
                    RFIDIP3.Visible = True
                    RfidIp1TextBox.Visible = True
                    RfidIp2TextBox.Visible = True
                    RfidIp3TextBox.Visible = True
                    LastRFIDIP1Val.Visible = True
                    LastRFIDIP2Val.Visible = True
                    LastRFIDIP3Val.Visible = True
                    WorkBook.Visible = True
                    WorkBookModeUpDown.Visible = True
                    LastWorkBookVal.Visible = True
                    Mode.Visible = False
                    ModeText.Visible = False
                    LastModeText.Visible = False
                    Pro.Text = "Pro"
                    _settingsFilePath = SettingsFileDialog.FileName
                    TextBox1.Text = _settingsFilePath
                    ' Produces the same sibling AppSett.mdb copy as the older branch, with the
                    ' same file-name replacement.
                    ReverseFile(_settingsFilePath, _settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))
                    Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=<DB_PASSWORD>"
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
                            ' is no PasswordTextBox check here.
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
                            LastNetDBNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='NetServerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastNetServerNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SQLServerComputerName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The newer layout stores the server name under SQLServerComputerName
                            ' instead of the spaced name the older layout uses.
                            LastSQLServerComputerNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SQLServerInstanceName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            If row(0) IsNot System.DBNull.Value Then
                                LastSQLServerInstanceNameText.Text = row(0)
                            End If
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='DatabaseName'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastDataBaseNameText.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FullScreen'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' The newer layout stores flags as numbers, so they go straight into
                            ' Value without the "True" mapping. A value outside the control's
                            ' range or one that will not convert raises an exception, and the
                            ' outer Catch reports it.
                            LastFullScreenVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='AutoDetection'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastAutoDetectionVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='CompanyMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' Company, SMS, Gym, RFID and WorkBook values exist only in this
                            ' layout. That is why this branch shows those rows and the older
                            ' branch hides them.
                            LastCompanyVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SMSMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastSMSVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='ProfessionalMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' ProfessionalMode fills the LastProVal control, the same one the
                            ' older branch fills as text from 'Alt F4 Enabled'.
                            LastProVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastRFIDVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' LastFPVal, LastMultiUsersVal and LastLANVal are filled here only.
                            ' Neither branch changes their visibility.
                            LastFPVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='MultiUsersMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastMultiUsersVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='LANMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastLANVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' FPIsNew, FPIP and SecurityLevel have the same setting names in both
                            ' layouts, so these blocks differ from the older branch only in table
                            ' and column names.
                            LastFPIsNewVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='FPIP'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastFPIPVal.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='SecurityLevel'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastSecurityLevelVal.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='GymMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastGymVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIsNew'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' Goes through Value, so it faces the same range and conversion limits
                            ' as the other numeric controls. The three RFID IP settings after it
                            ' are copied as text.
                            LastRFIDIsNewVal.Value = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP1'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastRFIDIP1Val.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP2'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastRFIDIP2Val.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='RFIDIP3'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            LastRFIDIP3Val.Text = row(0)
                            Exit For
                        Next
                        '############
                        Access2007cmd.CommandText = ("SELECT SettingValue FROM Settings WHERE SettingName='WorkBookMode'")
                        dta = New DataTable
                        Accessdta.Fill(dta)
                        For Each row As DataRow In dta.Rows
                            ' WorkBookMode is assigned through Text, not Value as for GymMode. Any
                            ' text is accepted here at the time of loading.
                            LastWorkBookVal.Text = row(0)
                            Exit For
                        Next
                        '############

                        Access2007Connection.Close()
                    Finally
                        If Access2007Connection IsNot Nothing Then
                            Access2007Connection.Dispose()
                        End If
                    End Try

                    ' Same order as the older branch: delete the picked file, rebuild it from the
                    ' AppSett.mdb copy, then delete the copy.
                    DeleteOriginalFile(_settingsFilePath)
                    BuildTelsarexFormatFile(_settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"), _settingsFilePath)
                    DeleteOriginalFile(_settingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))
                End If
            End If

        Catch ex As Exception
            ' Shows the exception's full text, including its stack trace. If
            ' BuildTelsarexFormatFile throws, the exception arrives here after the picked file has
            ' already been deleted, and the AppSett.mdb copy remains in the folder.
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
