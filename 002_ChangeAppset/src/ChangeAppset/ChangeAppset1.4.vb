Imports System.IO
Imports System.Data.SqlClient
Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    Private Sub InitializeControls()
        ' Each combo gets its own Build call instead of sharing one table. Controls bound to the
        ' same source on one form share the current row, so their selections would move together.
        CBAccount.DataSource = BuildPictureTypeTable()
        CBAccount.ValueMember = "ID"
        CBAccount.DisplayMember = "Topic"

        AccCode.DataSource = BuildPictureTypeTable()
        AccCode.ValueMember = "ID"
        AccCode.DisplayMember = "Topic"

        SelectedLanguageComboBox.DataSource = BuildLanguageTable()
        SelectedLanguageComboBox.ValueMember = "ID"
        SelectedLanguageComboBox.DisplayMember = "Topic"

        LastSelectedLanguageComboBox.DataSource = BuildLanguageTable()
        LastSelectedLanguageComboBox.ValueMember = "ID"
        LastSelectedLanguageComboBox.DisplayMember = "Topic"

        Vsl.DataSource = BuildCurrencyTable()
        Vsl.ValueMember = "ID"
        Vsl.DisplayMember = "Topic"
        VslCode.DataSource = BuildCurrencyTable()
        VslCode.ValueMember = "ID"
        VslCode.DisplayMember = "Topic"

        Dep.DataSource = BuildCategoryTable()
        Dep.ValueMember = "ID"
        Dep.DisplayMember = "Topic"
        DepCode.DataSource = BuildCategoryTable()
        DepCode.ValueMember = "ID"
        DepCode.DisplayMember = "Topic"
        DClient.DataSource = BuildVisibilityTable()
        DClient.ValueMember = "ID"
        DClient.DisplayMember = "Topic"
        VisibilityComboBox1.DataSource = BuildVisibilityTable()
        VisibilityComboBox1.ValueMember = "ID"
        VisibilityComboBox1.DisplayMember = "Topic"
        VisibilityComboBox2.DataSource = BuildVisibilityTable()
        VisibilityComboBox2.ValueMember = "ID"
        VisibilityComboBox2.DisplayMember = "Topic"
        VisibilityComboBox3.DataSource = BuildVisibilityTable()
        VisibilityComboBox3.ValueMember = "ID"
        VisibilityComboBox3.DisplayMember = "Topic"


        'Visit Login Form For Getting User Name And Password
        LoginForm.Close()
        LoginForm.ShowDialog()
        dlgSettingsFile.Filter = "Setting Files|*.ASI"
        dlgSettingsFile.RestoreDirectory = False
        txtFilePath.Text = dlgSettingsFile.DefaultExt

        ' Every control moves up 200 pixels and the form shrinks by the same amount, so anything
        ' in the top 200 pixels ends up outside the form. Both numbers must stay equal.
        If LoginForm.txtFilePath.Text = "supportuser" Then
            For Each ctrl As Control In Controls
                ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y - 200)
            Next
            Me.Size = New Size(Me.Size.Width, Me.Size.Height - 200)
        End If

        ' Restricted logins lose these panels, but their controls remain on the form.
        If theLoginRoll = LoginRoll.SEP Then
            grbAccountSetting.Visible = False
            grbDeleteDataSetting.Visible = False
            grbChangeAccount.Visible = False
            grbChangeVaslehDaryafeKonandeh.Visible = False
            grbChangeVaslehTahvildarande.Visible = False
            GroupBox9.Visible = False
            grbVaslePardakhtKonandeh.Visible = False
            GroupBox11.Visible = False
            GroupBox1.Visible = False
            grbDeliveryTime.Visible = False
            grbCancelationTime.Visible = False
            grbVaslehDaryafeKonandeh.Visible = False
            GroupBox13.Visible = False
        End If


    End Sub
    Private Sub ConvertToMdbClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The target path differs from the source only when SettingsFilePath contains
        ' "Appett.ASI". Replace leaves any other path unchanged.
        ReverseFile(SettingsFilePath, SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
        MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "تبدیل")
    End Sub
    Private Sub ConvertAndDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The .ASI is deleted before the rebuild, and the .mdb only after it. If no .mdb exists,
        ' the rebuild does nothing and no .ASI remains.
        DeleteOriginalFile(SettingsFilePath)
        BuildTelsarexFormatFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), SettingsFilePath)
        DeleteOriginalFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
        MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "تبدیل")
    End Sub
    'Revers File For Handy users
    Public Sub ReverseFile(ByVal convertedFileAddress As String, ByVal originalFileAddress As String)
        If (FileIO.FileSystem.FileExists(convertedFileAddress)) Then
            Try
                Dim fileImage As FileStream = New FileStream(convertedFileAddress, FileMode.Open)
                Dim originalFile As FileStream = New FileStream(originalFileAddress, FileMode.Create)
                Dim Content(fileImage.Length - 1) As Byte
                fileImage.Read(Content, 0, fileImage.Length)
                fileImage.Close()
                ' This skips the first byte and the last byte, undoing BuildTelsarexFormatFile.
                ' For example, 102 bytes in gives 100 bytes out. An input shorter than two bytes
                ' makes Write throw, and the catch below shows the error.
                originalFile.Write(Content, 1, Content.Length - 2)
                originalFile.Flush()
                originalFile.Close()

            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End If
    End Sub
    'Delete Convert file For Handy User
    Public Sub DeleteOriginalFile(ByVal FileAddress As String)
        If FileIO.FileSystem.FileExists(FileAddress) Then
            FileIO.FileSystem.DeleteFile(FileAddress)
        End If
    End Sub
    ' Build encoded settings file
    Public Sub BuildTelsarexFormatFile(ByVal originalFileAddress As String, ByVal ConvertedFileName As String)
        If FileIO.FileSystem.FileExists(originalFileAddress) Then
            Dim originalFile As FileStream = New FileStream(originalFileAddress, FileMode.Open)
            Dim convertedFile As FileStream = New FileStream(ConvertedFileName, FileMode.Create)

            ' The output is the input plus two bytes. Data is read in at index 1, so only
            ' Content(0) precedes it and the last slot stays zero. For example, a 100-byte .mdb
            ' gives a 102-byte .ASI. ReverseFile strips exactly one byte from each end, so the two
            ' methods must change together.
            Dim Content(originalFile.Length + 1) As Byte
            Content(0) = &H47
            Content(1) = &H55
            originalFile.Read(Content, 1, originalFile.Length)
            originalFile.Close()
            convertedFile.Write(Content, 0, Content.Length)
            convertedFile.Flush()
            convertedFile.Close()
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter saves the current field through SaveSettings, passing the matching button as
    ''' sender, then moves to the next field. Fields are matched by Name.
    ''' </summary>
    Private Sub MoveFocusOnEnter(ByVal sender As TextBox, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If sender.Name = txtName.Name Then
                SaveSettings(Me.btnChangeMojazy, Nothing)
                pgrAccountSettingMojazy.Focus()
            ElseIf sender.Name = pgrAccountSettingMojazy.Name Then
                SaveSettings(Me.btnChangePass, Nothing)
                SqlComputerNameBox.Focus()
            ElseIf sender.Name = SqlComputerNameBox.Name Then
                SaveSettings(Me.btnChangeNameDB, Nothing)
                SqlInstanceNameBox.Focus()
            ElseIf sender.Name = SqlInstanceNameBox.Name Then
                SaveSettings(Me.btnServerName, Nothing)
                DatabaseNameBox.Focus()
            ElseIf sender.Name = DatabaseNameBox.Name Then
                SaveSettings(Me.btnChangeCodeChangeClientSetting, Nothing)
                txtClientSetting.Focus()
            ElseIf sender.Name = txtNumberOfPrinter.Name Then
                SaveSettings(Me.btnChangeNoPrinter, Nothing)
                txtTipePrinter.Focus()
            ElseIf sender.Name = txtTipePrinter.Name Then
                SaveSettings(Me.btnChangeTipePrinter, Nothing)
                Dep.Focus()
            ElseIf sender.Name = txtTogSave.Name Then
                SaveSettings(Me.btnChangeTogSavePrevInvoice, Nothing)
                txtTozihat.Focus()
            ElseIf sender.Name = txtTozihat.Name Then
                SaveSettings(Me.btnChangetozihat, Nothing)
                CBAccount.Focus()
            End If
        End If
    End Sub
    Private Sub ExecuteBatchScripts(ByVal SQLConnstr As System.Data.SqlClient.SqlConnectionStringBuilder, ByVal strScript As String)
        Try
            Dim Sqlcon As System.Data.SqlClient.SqlConnection
            Dim Sqlcommand As SqlCommand
            Dim i As Integer
            ' InitialCatalog is not put into this connection string. Statements run in the login's
            ' default database unless the script changes database itself.
            Sqlcon = New System.Data.SqlClient.SqlConnection("Data Source = " & SQLConnstr.DataSource & ";uid = " & SQLConnstr.UserID & "; password = " & SQLConnstr.Password)
            Using Sqlcon
                Sqlcon.Open()
                Sqlcommand = New System.Data.SqlClient.SqlCommand()
                Sqlcommand = New System.Data.SqlClient.SqlCommand()
                Sqlcommand.Connection = Sqlcon
                Sqlcommand.CommandType = System.Data.CommandType.Text

                ' SqlCommand cannot run the GO batch separator, so the script is sent one batch at
                ' a time.
                Dim stmt As String() = MySplit(strScript, "GO")

                For i = 0 To stmt.Length - 1
                    Try
                        Sqlcommand.CommandText = stmt(i).Replace("GO", "")
                        Sqlcommand.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Each batch has its own Try, so a failing batch does not stop the rest.
                        ' This one error message is not shown.
                        If (ex.Message <> "Invalid column name 'RRN'.") Then
                            MsgBox(stmt(i) & Chr(10) & Chr(13) & ex.Message)
                        End If
                    End Try
                Next
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub
    Private Sub RunSqlScriptsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Nothing runs while this box is empty, and no message is shown.
        If (txtPass.Text <> "") Then
            Dim applicationPath As String = Application.StartupPath
            ' Scripts run in this array order. Options that are not checked leave an empty name,
            ' and the loop skips it.
            Dim ScriptFiles As String() = {"SQLChange", If(PayrollCheckBox.Checked, "Payroll_Script", ""), If(PayrollCheckBox.Checked, "Payroll_Triggers", ""), If(FinanceCheckBox.Checked, "Accounting_script", ""), If(FinanceCheckBox.Checked, "Trigger_Accounting", ""), _
                "CancelOrder", "CancelPurchase", "CancelWaste", "ReportSell", "ReportIngredientSell", "ReportBespokenSell", "ResetStore", _
                "SaveOrder", "SavePurchase", "SaveWaste", "Settlement", "TotalOrderReport", "UpdateDelivery", "UpdateDeliveryPurchase", _
                "UpdateDeliveryWaste", "Trigger_ChangeMinVal", If(FinanceCheckBox.Checked And StoreCheckBox.Checked, "Trigger_Update_Good_Store", ""), If(FinanceCheckBox.Checked And StoreCheckBox.Checked, "Trigger_Update_Ingredient_Store", ""), _
                "Trigger_DelOrder", "Trigger_Update_Tables", "Trigger_DelPrinter", "Trigger_DelSaloon", "Trigger_Update_Orders", If(FinanceCheckBox.Checked, "Trigger_Insert_PayBill_Orders", ""), _
                "InsertIngredientStore", If(StoreCheckBox.Checked, "Trigger_Stuff_SN_Store", "")}

            For Each script As String In ScriptFiles
                Dim strScriptFilePath = applicationPath & "\Query\" & script & ".sql"
                ' A script file that is missing from the Query folder is skipped without notice.
                If script <> "" AndAlso System.IO.File.Exists(strScriptFilePath) Then
                    Dim rStrmReader As New IO.StreamReader(strScriptFilePath)
                    Dim strConn As New System.Data.SqlClient.SqlConnectionStringBuilder

                    ' Gives "server\instance". For example, "PC1" and "\SQLEXPRESS" give
                    ' "PC1\SQLEXPRESS", because backslashes are removed from the instance text.
                    strConn.DataSource = txtServerName.Text & "\" & txtNameDB.Text.Replace("\", "")
                    strConn.InitialCatalog = txtMojazy.Text
                    strConn.UserID = txtPass.Text
                    strConn.Password = txtPasswordChangeClientSetting.Text
                    ' Every occurrence of DBNiku in the script is replaced with the name in
                    ' txtMojazy.
                    ExecuteBatchScripts(strConn, rStrmReader.ReadToEnd.Replace("DBNiku", txtMojazy.Text))
                    rStrmReader.Close()

                End If
            Next


            MsgBox("با موفقیت انجام شد.", vbMsgBoxRight + vbMsgBoxRtlReading, "پیام")
        End If
    End Sub
    ''' <summary>
    ''' Splits str on every occurrence of seperator, with a case-sensitive match, and drops the
    ''' separators. Empty pieces between adjacent separators are skipped. For example, "A GO B"
    ''' gives {"A ", " B"}, and "A GO" gives {"A "}. Returns Nothing when str is shorter than
    ''' seperator.
    ''' </summary>
    Function MySplit(ByVal str As String, ByVal seperator As String) As String()
        Dim RetStrArray() As String = Nothing
        Dim Pos As Long = 0
        For i As Integer = 0 To str.Length - seperator.Length
            ' The last window decides the final piece. If it is the separator, the text before it
            ' is kept; otherwise everything from Pos to the end is kept.
            If i = str.Length - seperator.Length Then
                If RetStrArray Is Nothing Then
                    ReDim RetStrArray(0)
                    If str.Substring(i, seperator.Length) = seperator And Not i - Pos = 0 Then
                        RetStrArray(0) = str.Substring(Pos, i - Pos)
                    Else
                        RetStrArray(0) = str.Substring(Pos)
                    End If
                Else
                    ReDim Preserve RetStrArray(RetStrArray.Length)
                    If str.Substring(i, seperator.Length) = seperator And Not i - Pos = 0 Then
                        RetStrArray(RetStrArray.Length - 1) = str.Substring(Pos, i - Pos)
                    Else
                        RetStrArray(RetStrArray.Length - 1) = str.Substring(Pos)
                    End If
                End If

            Else
                If str.Substring(i, seperator.Length) = seperator Then
                    If Not i - Pos = 0 Then
                        If RetStrArray Is Nothing Then
                            ReDim RetStrArray(0)
                            RetStrArray(0) = str.Substring(Pos, i - Pos)
                        Else
                            ReDim Preserve RetStrArray(RetStrArray.Length)
                            RetStrArray(RetStrArray.Length - 1) = str.Substring(Pos, i - Pos)
                        End If
                    End If
                    Pos = i + seperator.Length
                End If
            End If
        Next
        Return RetStrArray
    End Function
    Private Sub RestoreDatabaseClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            dlgRestoreFile.Filter = "Script Files(*.sql)|*.sql|Backup Files (*.bak)|*.bak"
            If dlgRestoreFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim fileName As String = dlgRestoreFile.FileName
                Try


                    Dim strConn As New System.Data.SqlClient.SqlConnectionStringBuilder

                    strConn.DataSource = txtServerName.Text & "\" & txtNameDB.Text.Replace("\", "")
                    strConn.InitialCatalog = txtMojazy.Text
                    strConn.UserID = txtPass.Text
                    strConn.Password = txtPasswordChangeClientSetting.Text
                    If TestServerConnection(strConn) Then
                        Dim dlg As New FolderBrowserDialog
                        ' The folder dialog is shown only when the catalog does not exist yet.
                        ' Otherwise RestoreDatabase gets the SelectedPath of a dialog that was
                        ' never shown.
                        If Not TestConnectionWithCatalog(strConn) Then
                            dlg.Description = "محل نصب پایگاه اطلاعات داده"
                            dlg.ShowDialog()
                            CreateDatabase(strConn, dlg.SelectedPath)
                        End If


                        ' The extension check is case-sensitive. Any other extension, including
                        ' upper-case ones, does nothing.
                        If IO.Path.GetExtension(dlgRestoreFile.FileName).TrimStart("."c) = "bak" Then
                            RestoreDatabase(fileName, strConn, dlg.SelectedPath)
                        ElseIf IO.Path.GetExtension(dlgRestoreFile.FileName).TrimStart("."c) = "sql" Then
                            Dim rStrmReader As New IO.StreamReader(fileName)
                            ExecuteBatchScripts(strConn, rStrmReader.ReadToEnd.Replace("DBNiku", txtMojazy.Text))

                        End If
                    Else
                        MsgBox("چنین نام مجازی برای SQL وجود ندارد.!", MsgBoxStyle.MsgBoxRtlReading + vbCritical + MsgBoxStyle.MsgBoxRight + vbQuestion, "خطا")
                    End If
                Catch ex As Exception
                    MsgBox("در بازیابی اطلاعات مشکلی وجود دارد!", MsgBoxStyle.MsgBoxRtlReading + vbCritical + MsgBoxStyle.MsgBoxRight + vbQuestion, "خطا")
                    MsgBox("RestoreDatabase" & ex.ToString())
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())

        End Try

    End Sub
End Class
End Namespace
