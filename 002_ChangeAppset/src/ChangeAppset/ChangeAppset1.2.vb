Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form


    ''' <summary>
    ''' Loads a settings file chosen by the user. It decodes the file into AppSett.mdb beside it,
    ''' fills the form from the Settings table, and writes the encoded file back from that database.
    ''' For partners that match the check below, it also reads page activation from the SQL Server.
    ''' </summary>
    Public Sub BrowsButt_Click()

        Try
            ' _formLoaded stays False until every step has finished. An early Return or any
            ' exception caught at the end leaves it False.
            _formLoaded = False
            Dim dt As New DataTable
            If OpenFileDialog2disk.ShowDialog() = Windows.Forms.DialogResult.OK Then

                TextBox3.Visible = True
                TextBox4.Visible = True
                TextBox10.Visible = True
                TextBox8.Visible = True
                TextBox6.Visible = True
                TextBox11.Visible = True
                ComboBox3.Visible = True
                TextBox7.Visible = True
                CheckedListBox2.Visible = True
                NumericUpDown4.Visible = True
                CheckedListBox1.Visible = True
                CheckedListBox8.Visible = True
                CheckedListBox3.Visible = True
                CheckedListBox4.Visible = True
                txtPrinterName.Visible = True
                CheckedListBox6.Visible = True
                CheckedListBox7.Visible = True
                FastPrinting.Visible = True

                file = OpenFileDialog2disk.FileName
                MappathTextBox.Text = file

                ' The database path swaps the file name for AppSett.mdb. For example,
                ' C:\Kiosk\App.dat becomes C:\Kiosk\AppSett.mdb. The same path is rebuilt below
                ' for the connection, the re-encode and the delete.
                ReverseFile(file, file.Replace(OpenFileDialog2disk.SafeFileName, "AppSett.mdb"))

                Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file.Replace(OpenFileDialog2disk.SafeFileName, "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                Using cn As New OleDb.OleDbConnection(conStr)
                    Dim cmd As New OleDb.OleDbCommand
                    cmd.Connection = cn
                    cmd.CommandType = CommandType.Text
                    Dim da As New OleDb.OleDbDataAdapter(cmd)
                    Try
                        cn.Open()
                    Catch ex As Exception
                        MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                        ' Returning here happens before DeleteOriginalFile, so the encoded file on
                        ' disk is not replaced.
                        Return
                    End Try
                    cmd.CommandText = "SELECT SettingValue,SettingName FROM Settings"
                    dt = New DataTable
                    da.Fill(dt)
                    ' Each row is matched by exact SettingName. Names not listed are ignored, and
                    ' if a name appears twice, the later row wins.
                    For Each dr1 As DataRow In dt.Rows
                        If dr1(1) = "SQLServerUsername" Then
                            TextBox10.Text = dr1(0)
                        End If

                        If dr1(1) = "SQLServerPassword" Then
                            TextBox11.Text = dr1(0)
                        End If

                        If dr1(1) = "SQLServerComputerName" Then
                            TextBox2.Text = dr1(0)
                        End If

                        ' A null instance name leaves TextBox1 with its previous text.
                        If dr1(1) = "SQLServerInstanceName" AndAlso dr1(0) IsNot DBNull.Value Then
                            TextBox1.Text = dr1(0)
                        End If

                        If dr1(1) = "DatabaseName" Then
                            txtDatabaseName.Text = dr1(0)
                        End If

                        If dr1(1) = "SmilingPort" Then
                            ' A value such as "COM3" is stored as 3. A number outside the
                            ' control's Minimum and Maximum throws, which jumps to the outer Catch
                            ' and skips every later step.
                            NumericUpDown1.Value = dr1(0).ToString.Replace("COM", "")
                        End If
                        If dr1(1) = "BoardPort" Then
                            NumericUpDown2.Value = dr1(0).ToString.Replace("COM", "")
                        End If
                        If dr1(1) = "StandByTimeInterval" Then
                            standByTImeIntervalNum.Value = dr1(0)
                        End If

                        If dr1(1) = "NaghdEnabled" Then
                            ' The stored value may be either a list value or a Boolean. If
                            ' assigning it directly throws, it is read as a Boolean instead.
                            Try
                                CheckedListBox2.SelectedValue = dr1(0)
                            Catch ex As Exception
                                ' True maps to 3 and False maps to 0.
                                If dr1(0) Then
                                    CheckedListBox2.SelectedValue = 3
                                Else
                                    CheckedListBox2.SelectedValue = 0
                                End If
                            End Try
                        End If

                        If dr1(1) = "POSEnabled" Then
                            Try
                                POSActivation.SelectedValue = dr1(0)
                            Catch ex As Exception
                                ' This uses the same Boolean fallback as NaghdEnabled: True maps
                                ' to 3 and False maps to 0.
                                If dr1(0) Then
                                    POSActivation.SelectedValue = 3
                                Else
                                    POSActivation.SelectedValue = 0
                                End If
                            End Try

                        End If
                        If dr1(1) = "PrinterIP" Then
                            TextBox5.Text = dr1(0)
                        End If
                        If dr1(1) = "SecurityLevel" Then
                            TxtSecurityLevel.Text = dr1(0)
                        End If
                        If dr1(1) = "ElsePrint" Then
                            CheckedListBox4.Checked = dr1(0)
                        End If
                        If dr1(1) = "PrinterName" Then
                            txtPrinterName.Text = dr1(0)
                        End If
                        If dr1(1) = "FastPrint" Then
                            FastPrinting.Checked = dr1(0)
                        End If
                        If dr1(1) = "LastUpdate" Then
                            txtLastUpdate.Text = dr1(0)
                        End If
                        If dr1(1) = "TouchVal" Then
                            Touch.Checked = dr1(0)
                        End If
                        If dr1(1) = "POSIP" Then
                            TextBox12.Text = dr1(0)
                        End If
                        If dr1(1) = "WebCam" Then
                            WebCamCheckBox.Checked = dr1(0)
                        End If
                        If dr1(1) = "SMS" Then
                            SMScheckbox1.Checked = dr1(0)
                        End If
                        If dr1(1) = "DisplayType" Then
                            DisplayTypeCOmbo.SelectedValue = dr1(0)
                        End If
                        If dr1(1) = "PriceUnit" Then
                            PriceUnitCombo.SelectedValue = dr1(0)
                        End If
                        If dr1(1) = "SelectedLanguage" Then
                            LastSelectedLanguageComboBox.SelectedValue = dr1(0)
                        End If

                        If dr1(1) = "ImageNecessary" Then
                            ImageNecessaryCheckBox.Checked = dr1(0)
                        End If
                        If dr1(1) = "PrintType" Then
                            PrintTypeCombo.SelectedValue = dr1(0)
                        End If
                        If dr1(1) = "Phone" Then
                            cbPhone.Checked = dr1(0)
                        End If

                        If dr1(1) = "TestStatus" Then
                            cbTestStatus.Checked = dr1(0)
                        End If
                        If dr1(1) = "KioskPrint" Then
                            cbKioskPrint.Checked = dr1(0)
                        End If
                        If dr1(1) = "Language" Then
                            cbLanguage.Checked = dr1(0)
                        End If
                        If dr1(1) = "BarcodeOrGoodID" Then
                            cbBarcodeOrGoodID.SelectedItem = dr1(0)
                        End If
                        If dr1(1) = "StoreID" Then
                            txtStoreID.Value = dr1(0)
                        End If
                        If dr1(1) = "MelliCode" Then
                            chbMelliCode.Checked = dr1(0)
                        End If
                        If dr1(1) = "BonEnabled" Then
                            Me.chbBonActivation.Checked = dr1(0)
                        End If
                        If dr1(1) = "CreditEnabled" Then
                            Me.chbCreditActivation.Checked = dr1(0)
                        End If
                        If dr1(1) = "PartnerName" Then
                            cbPartnerCo.SelectedItem = dr1(0)
                        End If
                        If dr1(1) = "AmountChecking" Then
                            cbAmountChecking.Checked = dr1(0)
                        End If
                        If dr1(1) = "GetGuestNumber" Then
                            cbGetGuestNumber.Checked = dr1(0)
                        End If
                        If dr1(1) = "GetTableNumber" Then
                            cbGetTableNumber.Checked = dr1(0)
                        End If
                        If dr1(1) = "ExibitionMode" Then
                            cbExibitionMode.Checked = dr1(0)
                        End If
                        If dr1(1) = "WeightMode" Then
                            ' WeightMode is stored as a list position, not as a value.
                            cbWeightMode.SelectedIndex = dr1(0)
                        End If
                        If dr1(1) = "GetLog" Then
                            getlogChb.Checked = dr1(0)
                        End If
                        If dr1(1) = "POSTest" Then
                            cbPOSTest.Checked = dr1(0)
                        End If

                        If dr1(1) = "TrailActive" Then
                            chbTrial.Checked = dr1(0)
                        End If

                        If dr1(1) = "NewVerification" Then
                            chbNewVerification.Checked = dr1(0)
                        End If
                    Next
                    cn.Close()
                End Using
                ' These three steps run only after the Using block has closed the Jet connection.
                ' The encoded file is rebuilt at its original path from the decoded database, and
                ' then the database is removed.
                DeleteOriginalFile(file)
                BuildTelsarexFormatFile(file.Replace(OpenFileDialog2disk.SafeFileName, "AppSett.mdb"), file)
                DeleteOriginalFile(file.Replace(OpenFileDialog2disk.SafeFileName, "AppSett.mdb"))
                TextBox4.Focus()
                ' Only these partner values query the SQL Server: none, DBNull, "Valtetec", "Non"
                ' or an empty string. Any other partner takes the Else branch.
                If cbPartnerCo.SelectedItem Is Nothing OrElse cbPartnerCo.SelectedItem Is DBNull.Value OrElse (cbPartnerCo.SelectedItem = "Valtetec" Or cbPartnerCo.SelectedItem = "Non" Or cbPartnerCo.SelectedItem = "") Then
                    Dim smsbuilder As New SqlClient.SqlConnectionStringBuilder
                    ' The data source is built as server\instance, with backslashes removed from
                    ' the instance. For example, "POS01" and "\SQLEXPRESS" become
                    ' "POS01\SQLEXPRESS".
                    smsbuilder.DataSource = TextBox2.Text & "\" & TextBox1.Text.Replace("\", "")
                    smsbuilder.InitialCatalog = txtDatabaseName.Text
                    smsbuilder.UserID = TextBox10.Text
                    smsbuilder.Password = TextBox11.Text
                    ' A 5-second connect timeout keeps an unreachable server from holding the form
                    ' for the default 15 seconds.
                    smsbuilder.ConnectTimeout = 5
                    _connectionString = smsbuilder.ConnectionString

                    Dim dt4ping As New DataTable
                    Using cn As New SqlClient.SqlConnection(_connectionString)


                        Dim cmd As New SqlClient.SqlCommand
                        cmd.Connection = cn
                        cmd.CommandType = CommandType.Text
                        Dim da As New SqlClient.SqlDataAdapter(cmd)
                        Try
                            ' The command timeout is also cut to 5 seconds, down from the default
                            ' 30.
                            cmd.CommandTimeout = 5
                            cn.Open()
                            ' LOCK_TIMEOUT is in milliseconds, so a locked Pages table fails after
                            ' 1.8 seconds instead of waiting.
                            cmd.CommandText = "SET LOCK_TIMEOUT 1800;  SELECT * FROM Pages"

                            da.Fill(dt4ping)
                            cn.Close()
                        Catch ex As Exception
                            ' Any failure leaves dt4ping empty. The loop below then changes no
                            ' checkbox, and each keeps its previous state.
                            If ex.Message.Contains("SQL") Then
                                MsgBox("به سرور متصل نمی باشد!", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading, "خطا")
                            Else
                                MsgBox(ex.Message)
                            End If
                        End Try


                    End Using

                    ' Pages are matched by exact PageName, and names not listed are ignored. A
                    ' NULL Active value shows as unchecked.
                    For Each dr3 As DataRow In dt4ping.Rows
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
                    ' For other partners no server query runs, and the page checkboxes are left as
                    ' they were.
                    NumericUpDown2.Minimum = 0
                    NumericUpDown3.Minimum = 0
                End If

            End If
            _formLoaded = True
        Catch ex As Exception
            ' The full exception text is shown here, and _formLoaded stays False.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
