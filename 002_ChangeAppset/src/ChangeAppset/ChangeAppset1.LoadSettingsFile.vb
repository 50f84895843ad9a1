' Lets the user pick a settings file, shows its stored values in the form's "Last..." controls
' and, for some partners, reads page activation flags from SQL Server. The handler passes the
' chosen file to ReverseFile with an AppSett.mdb path in the same folder, opens that path as a Jet
' database, and maps each Settings row to one control by its SettingName. It then rebuilds the
' chosen file with DeleteOriginalFile and BuildTelsarexFormatFile and passes the AppSett.mdb path
' to DeleteOriginalFile. Server details just read from the file form a SQL Server connection
' string, kept in _connectionString, and the Pages table it reaches sets the module checkboxes.
' _formLoaded stays False while this runs.
Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form


    ''' <summary>
    ''' The whole load runs inside one Try. Any exception not caught by an inner Try skips the
    ''' remaining steps, including the file rebuild and the reset of _formLoaded, and is shown as
    ''' full exception text.
    ''' </summary>
    Public Sub BrowsButt_Click() Handles BrowsButt.Click

        Try
            ' _formLoaded is set back to True only at the end of the handler. A cancelled dialog
            ' still reaches that line, but the early Return after a failed Jet open and the outer
            ' Catch do not, so the flag stays False in those cases.
            _formLoaded = False
            ' This table is replaced by a new one before the settings query fills it, so this
            ' instance is never filled.
            Dim dt As New DataTable
            If SettingsFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Only these "Last" controls and the username box are made visible here. Every
                ' other control keeps whatever visibility it already had.
                SQLServerUsernameText.Visible = True
                LastSQLServerUsernameText.Visible = True
                LastSQLServerPasswordText.Visible = True
                LastCashEnabledVal.Visible = True
                LastElsePrintVal.Visible = True
                LastPrinterNameVal.Visible = True
                LastFastPrintVal.Visible = True

                SettingsFilePath = SettingsFileDialog.FileName
                TextBox1.Text = SettingsFilePath

                ' The second path replaces the file name inside the full path. For example,
                ' C:\data\shop.cfg with SafeFileName shop.cfg gives C:\data\AppSett.mdb. The
                ' Replace acts on every occurrence of that name in the path.
                ReverseFile(SettingsFilePath, SettingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))

                ' Jet opens the AppSett.mdb path built the same way as the ReverseFile target
                ' above, so that call must run first.
                Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SettingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                Using cn As New OleDb.OleDbConnection(conStr)
                    Dim cmd As New OleDb.OleDbCommand
                    cmd.Connection = cn
                    cmd.CommandType = CommandType.Text
                    Dim da As New OleDb.OleDbDataAdapter(cmd)
                    Try
                        cn.Open()
                    Catch ex As Exception
                        ' A failed open shows a message and returns. This skips every later step,
                        ' including the file rebuild, the SQL Server query and the reset of
                        ' _formLoaded.
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        Return
                    End Try
                    ' Column order matters: dr1(0) is SettingValue and dr1(1) is SettingName in
                    ' the loop below.
                    cmd.CommandText = "SELECT SettingValue,SettingName FROM Settings"
                    dt = New DataTable
                    da.Fill(dt)
                    ' Each row is tested against every known name. Rows with unknown names change
                    ' nothing. If a name appears twice, the later row overwrites the earlier
                    ' value. Only SQLServerInstanceName is checked for DBNull. Other values go to
                    ' their assignment as they are, and any exception this raises ends the load in
                    ' the outer Catch.
                    For Each dr1 As DataRow In dt.Rows
                        If dr1(1) = "SQLServerUsername" Then
                            LastSQLServerUsernameText.Text = dr1(0)
                        End If

                        If dr1(1) = "SQLServerPassword" Then
                            LastSQLServerPasswordText.Text = dr1(0)
                        End If

                        If dr1(1) = "SQLServerComputerName" Then
                            LastSQLServerComputerNameText.Text = dr1(0)
                        End If

                        If dr1(1) = "SQLServerInstanceName" AndAlso dr1(0) IsNot DBNull.Value Then
                            LastSQLServerInstanceNameText.Text = dr1(0)
                        End If

                        If dr1(1) = "DatabaseName" Then
                            LastDataBaseNameText.Text = dr1(0)
                        End If

                        If dr1(1) = "SmilingPort" Then
                            ' The "COM" prefix is stripped so the number alone goes to Value. For
                            ' example, "COM3" becomes "3", which is converted to 3.
                            LastSmilingPortVal.Value = dr1(0).ToString.Replace("COM", "")
                        End If
                        If dr1(1) = "BoardPort" Then
                            LastBoardPortVal.Value = dr1(0).ToString.Replace("COM", "")
                        End If
                        If dr1(1) = "StandByTimeInterval" Then
                            LastStandByTimeIntervalVal.Value = dr1(0)
                        End If

                        If dr1(1) = "NaghdEnabled" Then
                            ' The stored value may be either a list value or a Boolean. If
                            ' converting it to a list value throws, it is read as a Boolean instead.
                            ' The list values are Integer IDs and the stored text is converted to
                            ' one, as .NET's lookup does; Mono's SelectedValue matches no text.
                            Try
                                LastCashEnabledVal.SelectedValue = CInt(dr1(0))
                            Catch ex As Exception
                                If dr1(0) Then
                                    LastCashEnabledVal.SelectedValue = 3
                                Else
                                    LastCashEnabledVal.SelectedValue = 0
                                End If
                            End Try
                        End If

                        If dr1(1) = "POSEnabled" Then
                            Try
                                ' This uses the same list-value-or-Boolean fallback as
                                ' NaghdEnabled above: True selects 3 and False selects 0.
                                LastPOSEnabledVal.SelectedValue = CInt(dr1(0))
                            Catch ex As Exception
                                If dr1(0) Then
                                    LastPOSEnabledVal.SelectedValue = 3
                                Else
                                    LastPOSEnabledVal.SelectedValue = 0
                                End If
                            End Try

                        End If
                        If dr1(1) = "PrinterIP" Then
                            LastPrinterIPVal.Text = dr1(0)
                        End If
                        If dr1(1) = "SecurityLevel" Then
                            LastSecurityLevelVal.Text = dr1(0)
                        End If
                        If dr1(1) = "ElsePrint" Then
                            LastElsePrintVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "PrinterName" Then
                            LastPrinterNameVal.Text = dr1(0)
                        End If
                        If dr1(1) = "FastPrint" Then
                            LastFastPrintVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "LastUpdate" Then
                            LastLastUpdateVal.Text = dr1(0)
                        End If
                        If dr1(1) = "TouchVal" Then
                            LastTouchVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "POSIP" Then
                            LastPOSIPVal.Text = dr1(0)
                        End If
                        If dr1(1) = "WebCam" Then
                            LastWebCamVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "SMS" Then
                            LastSMSVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "DisplayType" Then
                            ' DisplayType, PriceUnit, SelectedLanguage and PrintType are converted
                            ' with CInt and have no fallback. Text that is not a number throws
                            ' into the outer Catch.
                            LastDisplayTypeVal.SelectedValue = CInt(dr1(0))
                        End If
                        If dr1(1) = "PriceUnit" Then
                            LastPriceUnitVal.SelectedValue = CInt(dr1(0))
                        End If
                        If dr1(1) = "SelectedLanguage" Then
                            LastSelectedLanguageComboBox.SelectedValue = CInt(dr1(0))
                        End If

                        If dr1(1) = "ImageNecessary" Then
                            LastImageNecessaryVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "PrintType" Then
                            LastPrintTypeVal.SelectedValue = CInt(dr1(0))
                        End If
                        If dr1(1) = "Phone" Then
                            LastPhoneVal.Checked = dr1(0)
                        End If

                        If dr1(1) = "TestStatus" Then
                            LastTestStatusVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "KioskPrint" Then
                            LastKioskPrintVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "Language" Then
                            LastLanguageVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "BarcodeOrGoodID" Then
                            ' SelectedItem receives the stored value itself, not an ID. The same
                            ' happens for PartnerName below. The partner check further down reads
                            ' back whatever LastPartnerComVal holds after this.
                            LastBarcodeOrGoodIDVal.SelectedItem = dr1(0)
                        End If
                        If dr1(1) = "StoreID" Then
                            LastStoreIDVal.Value = dr1(0)
                        End If
                        If dr1(1) = "MelliCode" Then
                            LastMelliCodeVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "BonEnabled" Then
                            Me.LastBonEnabledVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "CreditEnabled" Then
                            Me.LastCreditEnabledVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "PartnerName" Then
                            LastPartnerComVal.SelectedItem = dr1(0)
                        End If
                        If dr1(1) = "AmountChecking" Then
                            LastAmountCheckingVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "GetGuestNumber" Then
                            LastGetGuestNumberVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "GetTableNumber" Then
                            LastGetTableNumberVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "ExibitionMode" Then
                            LastExibitionModeVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "WeightMode" Then
                            ' The stored value is used as a list position, not as a list value.
                            ' For example, 2 selects the third item.
                            LastWeightModeVal.SelectedIndex = dr1(0)
                        End If
                        If dr1(1) = "GetLog" Then
                            LastGetLogVal.Checked = dr1(0)
                        End If
                        If dr1(1) = "POSTest" Then
                            LastPOSTestVal.Checked = dr1(0)
                        End If

                        If dr1(1) = "TrailActive" Then
                            LastTrailVal.Checked = dr1(0)
                        End If

                        If dr1(1) = "NewVerification" Then
                            LastNewVerificationVal.Checked = dr1(0)
                        End If
                    Next
                    ' The Jet connection is closed here, before the Using block ends and before
                    ' any of the file calls below run.
                    cn.Close()
                End Using
                ' The chosen path goes to DeleteOriginalFile first. BuildTelsarexFormatFile then
                ' writes from the AppSett.mdb path back to the chosen path. After that, the
                ' AppSett.mdb path itself goes to DeleteOriginalFile.
                DeleteOriginalFile(SettingsFilePath)
                BuildTelsarexFormatFile(SettingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"), SettingsFilePath)
                DeleteOriginalFile(SettingsFilePath.Replace(SettingsFileDialog.SafeFileName, "AppSett.mdb"))
                ' Focus moves to the new username box, so the user can start entering replacement
                ' values.
                SQLServerUsernameText.Focus()
                ' Only these partner values query the SQL Server: none, DBNull, "Valtetec", "Non"
                ' or an empty string. Any other partner takes the Else branch.
                If LastPartnerComVal.SelectedItem Is Nothing OrElse LastPartnerComVal.SelectedItem Is DBNull.Value OrElse (LastPartnerComVal.SelectedItem = "Valtetec" Or LastPartnerComVal.SelectedItem = "Non" Or LastPartnerComVal.SelectedItem = "") Then
                    Dim sqlBuilder As New SqlClient.SqlConnectionStringBuilder
                    ' Backslashes are removed from the instance before one is added. For example,
                    ' "SRV01" and "\SQLEXPRESS" give "SRV01\SQLEXPRESS". An empty instance leaves
                    ' "SRV01\".
                    sqlBuilder.DataSource = LastSQLServerComputerNameText.Text & "\" & LastSQLServerInstanceNameText.Text.Replace("\", "")
                    ' Every connection field comes from the "Last" controls just filled from the
                    ' settings file, not from the controls the user edits.
                    sqlBuilder.InitialCatalog = LastDataBaseNameText.Text
                    sqlBuilder.UserID = LastSQLServerUsernameText.Text
                    sqlBuilder.Password = LastSQLServerPasswordText.Text
                    ' ConnectTimeout and CommandTimeout are both 5 seconds, so an unreachable
                    ' server fails fast instead of blocking the form.
                    sqlBuilder.ConnectTimeout = 5
                    _connectionString = sqlBuilder.ConnectionString

                    Dim pagesTable As New DataTable
                    Using cn As New SqlClient.SqlConnection(_connectionString)


                        Dim cmd As New SqlClient.SqlCommand
                        cmd.Connection = cn
                        cmd.CommandType = CommandType.Text
                        Dim da As New SqlClient.SqlDataAdapter(cmd)
                        Try
                            cmd.CommandTimeout = 5
                            cn.Open()
                            ' LOCK_TIMEOUT 1800 makes SQL Server give up on a blocked lock after
                            ' 1800 milliseconds instead of waiting indefinitely.
                            cmd.CommandText = "SET LOCK_TIMEOUT 1800;  SELECT * FROM Pages"

                            da.Fill(pagesTable)
                            cn.Close()
                        Catch ex As Exception
                            ' Any failure leaves pagesTable empty. The loop below then changes no
                            ' checkbox, and each keeps its previous state. Mono's SqlClient reports a
                            ' server it cannot reach as "Snix_Connect (provider: SNI_PN7, error: 25 -
                            ' SNI_ERROR_25)", without the "SQL" of .NET's network error text.
                            If ex.Message.Contains("SQL") OrElse ex.Message.Contains("SNI_") Then
                                ' This message is shown for errors whose text contains "SQL" or
                                ' "SNI_". Any other error shows its raw message.
                                MsgBox("به سرور متصل نمی باشد!", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            Else
                                MsgBox(ex.Message)
                            End If
                        End Try


                    End Using

                    ' Each row sets at most one checkbox, chosen by PageName. A DBNull Active
                    ' value unchecks the box. Page names not listed here are ignored.
                    ' CustomerSetting sets CourierCheckBox.
                    For Each dr3 As DataRow In pagesTable.Rows
                        If dr3("PageName") = "FinanceSetting" Then
                            FinanceCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))
                        ElseIf dr3("PageName") = "StoreSetting" Then
                            StoreCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "KioskManager" Then
                            KioskCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))


                        ElseIf dr3("PageName") = "GiftManager" Then
                            GiftCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "PackageManager" Then
                            PackageCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "PackingManager" Then
                            PackingCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "IngredientManager" Then
                            IngredientCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "BespokenManager" Then
                            BespokenCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "ScoopManager" Then
                            ScoopCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "TabletManager" Then
                            TabletCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "GoodSetting" Then
                            GoodCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))


                        ElseIf dr3("PageName") = "Ordering" Then
                            OrderingCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))
                        ElseIf dr3("PageName") = "Payroll" Then
                            PayrollCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))


                        ElseIf dr3("PageName") = "CustomerSetting" Then
                            CourierCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "SaloonManager" Then
                            SaloonCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))

                        ElseIf dr3("PageName") = "SMSPanelSetting" Then
                            CbsmsCheckBox.Checked = If(dr3("Active") Is DBNull.Value, False, dr3("Active"))


                        End If
                    Next


                Else
                    ' For other partners no SQL Server query is made, so the page checkboxes keep
                    ' their states. Both board port controls are changed to accept 0.
                    LastBoardPortVal.Minimum = 0
                    BoardPortVal.Minimum = 0
                End If

            End If
            ' This point is reached both after a full load and after a cancelled dialog.
            _formLoaded = True
        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace, not only the message.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
