Option Explicit On
Imports System.Data.OleDb

Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form

    ''' <summary>
    ''' Saves the one setting that belongs to the pressed button. The branch is chosen by comparing
    ''' sender.Name with each button's Name, so every button wired to this handler needs a distinct
    ''' Name. A button with no branch leaves CommandText empty, so ExecuteNonQuery throws and the
    ''' outer Catch shows the exception.
    ''' </summary>
    Private Sub SaveSettings(ByVal sender As Button, ByVal e As EventArgs)
        Try
            ' String.Replace is case-sensitive, so FilePath must contain "Appett.ASI" exactly as
            ' written here. Otherwise Replace returns FilePath unchanged and the decoded target is
            ' the same path as the encoded source.
            ReverseFile(FilePath, FilePath.Replace("Appett.ASI", "AppSett.mdb"))
            ' The Jet 4.0 OLE DB provider exists only as a 32-bit component, so the process must
            ' run as x86 for Open to succeed. The Data Source must be the same path that
            ' ReverseFile wrote.
            Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FilePath.Replace("Appett.ASI", "AppSett.mdb") & ";Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"
            Dim Conn As New OleDbConnection(ConStr)
            ' Using disposes the connection even when a branch throws, which releases Jet's lock
            ' on the .mdb before the outer Catch runs.
            Using Conn
                Dim Comm As New OleDbCommand
                Comm.Connection = Conn
                Comm.CommandType = CommandType.Text
                ' The adapter shares Comm, so Fill runs whatever CommandText holds at that moment.
                ' Each branch must set its SELECT before Fill and replace it with the INSERT or
                ' UPDATE afterwards.
                Dim Da As New OleDbDataAdapter(Comm)
                Try
                    ' Opening here keeps the connection open across Fill and ExecuteNonQuery. Fill
                    ' leaves an already-open connection open, so both calls run on this one
                    ' connection.
                    Conn.Open()
                Catch ex As Exception
                    ' On a failed Open the user only sees this message, and the method returns
                    ' before anything is written or encoded again.
                    MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
                    Exit Sub
                End Try
                ' The first five branches only UPDATE. If the named row is missing, the statement
                ' affects zero rows, raises no error, and the success message is still shown.
                If sender.Name = btnUsername.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerUsername'"
                    ' OLE DB binds parameters by position to the ? markers and ignores the
                    ' "@SettingValue" name. Each statement has exactly one marker, so exactly one
                    ' parameter is added. Adding another marker needs another parameter, added in
                    ' the same order.
                    Comm.Parameters.AddWithValue("@SettingValue", txtUsername.Text)
                ElseIf sender.Name = btnPassword.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerPassword'"
                    Comm.Parameters.AddWithValue("@SettingValue", txtPassword.Text)
                ElseIf sender.Name = btnComputerName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerComputerName'"
                    Comm.Parameters.AddWithValue("@SettingValue", SqlComputerNameBox.Text)
                ElseIf sender.Name = btnInstanceName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SQLServerInstanceName'"
                    Comm.Parameters.AddWithValue("@SettingValue", SqlInstanceNameBox.Text)
                ElseIf sender.Name = btnDatabaseName.Name Then
                    Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='DatabaseName'"
                    Comm.Parameters.AddWithValue("@SettingValue", DatabaseNameBox.Text)
                ElseIf sender.Name = btnFastPrint.Name Then
                    ' The table is filled only to count matching rows. It decides between INSERT
                    ' when there are none and UPDATE otherwise. When duplicates of the name exist,
                    ' the UPDATE rewrites all of them.
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='FastPrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        ' SettingValue is listed first so the single ? binds to the value, and the
                        ' setting name is a literal. The other insert-or-update branches below
                        ' follow this same shape.
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'FastPrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='FastPrint'"
                    End If
                    ' CStr of a Boolean stores "True" or "False", so checkbox settings are saved
                    ' as those words, not as 1/0.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbFastPrint.Checked))
                ElseIf sender.Name = btnTouch.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TouchVal'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TouchVal')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TouchVal'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbTouch.Checked))
                ElseIf sender.Name = btnSmilingCom.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SmilingPort'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'SmilingPort')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SmilingPort'"
                    End If
                    ' The port number is prefixed to form the port name, e.g. a value of 3 is
                    ' stored as "COM3".
                    Comm.Parameters.AddWithValue("@SettingValue", "COM" & txtSmilingCom.Value)
                ElseIf sender.Name = btnBoardComm.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BoardPort'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'BoardPort')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BoardPort'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", "COM" & txtBoardComm.Value)
                ElseIf sender.Name = btnEnableNaghd.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='NaghdEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(? ,'NaghdEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NaghdEnabled'"
                    End If
                    ' Concatenating with "" turns a missing selection (Nothing) into an empty
                    ' string, so the parameter is never Nothing.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbEnableNaghd.SelectedValue))
                ElseIf sender.Name = btnStandByInterval.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='StandByTimeInterval'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'StandByTimeInterval')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='StandByTimeInterval'"
                    End If
                    ' CStr formats the number with the current culture.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(txtStandByInterval.Value))

                ElseIf sender.Name = btnPrinterIP.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrinterIP'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrinterIP')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrinterIP'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", txtPrinterIP.Text)
                ElseIf sender.Name = btnElse.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ElsePrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ElsePrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ElsePrint'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbElse.Checked))
                ElseIf sender.Name = btnPrinterName.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrinterName'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrinterName')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrinterName'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", txtPrinterName.Text)
                ElseIf sender.Name = btnSecurityLevel.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SecurityLevel'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SecurityLevel')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SecurityLevel'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(SecurityLevelInput.Value))
                ElseIf sender.Name = btnNewUpdate.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='LastUpdate'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'LastUpdate')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='LastUpdate'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", txtNewUpate.Text)
                ElseIf sender.Name = btnPOSIP.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSIP'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSIP')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSIP'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", txtPOSIP.Text)
                ElseIf sender.Name = btnWebCam.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='WebCam'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'WebCam')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='WebCam'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbWebCam.Checked))
                ElseIf sender.Name = btnSMS.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SMS'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SMS')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SMS'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbSMS.Checked))
                ElseIf sender.Name = btnPOSEnabled.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSEnabled'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbPOSEnabled.SelectedValue))
                ElseIf sender.Name = btnDisplayType.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='DisplayType'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'DisplayType')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='DisplayType'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbDisplayType.SelectedValue))
                ElseIf sender.Name = btnPriceUnit.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PriceUnit'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PriceUnit')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PriceUnit'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbPriceUnit.SelectedValue))
                ElseIf sender.Name = SelectedLanguageButton.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='SelectedLanguage'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'SelectedLanguage')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='SelectedLanguage'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & SelectedLanguageComboBox.SelectedValue))
                ElseIf sender.Name = btnImage.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ImageNecessary'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ImageNecessary')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ImageNecessary'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbImage.Checked))

                ElseIf sender.Name = btnPrintType.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PrintType'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PrintType')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PrintType'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbPrintType.SelectedValue))
                ElseIf sender.Name = btnIsCardReader.Name Then
                    Dim dt As New DataTable
                    ' The card-reader checkbox is stored under the key 'Phone'. Keys are written
                    ' exactly as spelled in these strings, and they are the only link to the
                    ' value.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='Phone'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'Phone')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='Phone'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbIsCardReader.Checked))
                ElseIf sender.Name = btnTestStatus.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TestStatus'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TestStatus')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TestStatus'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbTestStatus.Checked))
                ElseIf sender.Name = btnIsFast.Name Then
                    Dim dt As New DataTable
                    ' The btnIsFast checkbox is stored under 'KioskPrint', which is separate from
                    ' the 'FastPrint' key written by btnFastPrint.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='KioskPrint'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'KioskPrint')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='KioskPrint'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbIsFast.Checked))
                ElseIf sender.Name = btnLangFlag.Name Then
                    Dim dt As New DataTable
                    ' btnLangFlag writes the Boolean key 'Language'. It is a different key from
                    ' 'SelectedLanguage', which holds the combo box selection.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='Language'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'Language')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='Language'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbLangFlag.Checked))
                ElseIf sender.Name = btnBarcodeOrGoodId.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BarcodeOrGoodID'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(? ,'BarcodeOrGoodID')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BarcodeOrGoodID'"
                    End If
                    ' This branch stores SelectedItem rather than SelectedValue, so the item
                    ' itself, converted to a string, is saved.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cmbBarcodeOrGoodId.SelectedItem))
                ElseIf sender.Name = btnStoreID.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='StoreID'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings (SettingValue,SettingName)VALUES(?,'StoreID')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='StoreID'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(txtStoreID.Value))
                ElseIf sender.Name = btnMelliCode.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='MelliCode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'MelliCode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='MelliCode'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbMelliCode.Checked))
                ElseIf sender.Name = btnBonEnabled.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='BonEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'BonEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='BonEnabled'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbBonEnabled.Checked))
                ElseIf sender.Name = btnCreditEnabled.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='CreditEnabled'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'CreditEnabled')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='CreditEnabled'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbCreditEnabled.Checked))
                ElseIf sender.Name = btnPartnerNames.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='PartnerName'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'PartnerName')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='PartnerName'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr("" & cbxPartnerNames.SelectedItem))
                ElseIf sender.Name = btnAmountChecking.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='AmountChecking'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'AmountChecking')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='AmountChecking'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbAmountChecking.Checked))
                ElseIf sender.Name = btnGettingGuestsNumber.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetGuestNumber'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetGuestNumber')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetGuestNumber'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbGettingGuestsNumber.Checked))
                ElseIf sender.Name = btnGettingTableNumber.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetTableNumber'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetTableNumber')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetTableNumber'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbGettingTableNumber.Checked))
                ElseIf sender.Name = btnIsExhibitionMode.Name Then
                    Dim dt As New DataTable
                    ' The key is spelled 'ExibitionMode' here; the stored row uses this exact
                    ' spelling.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='ExibitionMode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'ExibitionMode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='ExibitionMode'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbIsExhibitionMode.Checked))

                ElseIf sender.Name = btnWeightMode.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='WeightMode'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'WeightMode')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='WeightMode'"
                    End If
                    ' The position in the list is stored, not the item text, e.g. the second item
                    ' is saved as "1". No selection is saved as "-1". Reordering the combo box
                    ' items changes what stored values mean.
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(cmbWeightMode.SelectedIndex))
                ElseIf sender.Name = btnGetLog.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='GetLog'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'GetLog')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='GetLog'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbGetLog.Checked))
                ElseIf sender.Name = btnPOSTest.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='POSTest'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'POSTest')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='POSTest'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbPOSTest.Checked))
                ElseIf sender.Name = btnTrail.Name Then
                    Dim dt As New DataTable
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='TrailActive'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'TrailActive')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='TrailActive'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(chbTrail.Checked))
                ElseIf sender.Name = btnNumVer.Name Then
                    Dim dt As New DataTable
                    ' btnNumVer writes the key 'NewVerification'.
                    Comm.CommandText = "SELECT * FROM Settings WHERE SettingName='NewVerification'"
                    Da.Fill(dt)
                    If dt.Rows.Count = 0 Then
                        Comm.CommandText = "INSERT INTO Settings  (SettingValue,SettingName)VALUES(? ,'NewVerification')"
                    Else
                        Comm.CommandText = "UPDATE Settings SET SettingValue=? WHERE SettingName='NewVerification'"
                    End If
                    Comm.Parameters.AddWithValue("@SettingValue", CStr(cbNumVer.Checked))
                End If
                ' Runs the single INSERT or UPDATE that the matched branch left in CommandText.
                Comm.ExecuteNonQuery()
                ' The connection must be closed before the file steps below. Jet keeps the .mdb
                ' locked while it is open, so deleting or encoding it would fail.
                Conn.Close()
            End Using

            ' The order matters: remove the encoded file, rebuild it from the edited .mdb at the
            ' same path, then remove the decoded .mdb. If the build throws, FilePath is already
            ' gone and the .mdb is the only remaining copy.
            DeleteOriginalFile(FilePath)
            BuildTelsarexFormatFile(FilePath.Replace("Appett.ASI", "AppSett.mdb"), FilePath)
            DeleteOriginalFile(FilePath.Replace("Appett.ASI", "AppSett.mdb"))
            MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "ثبت")
        Catch ex As Exception
            ' Any failure after Open, including in the file steps, lands here and shows the full
            ' exception text with its stack trace.
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
