' Handles the events of a Windows Forms settings tool. At load it binds paired current and Last
' combo boxes to lookup tables and shows a login dialog. Its buttons convert a settings file
' between the .ASI and .mdb forms, run a fixed list of SQL script files, or restore a database
' from a .bak or .sql file. Both SQL paths build a SqlConnectionStringBuilder from the Last* text
' boxes, replace DBNiku in the script text with the entered database name, and pass it to
' ExecuteBatchScripts, which splits it with MySplit on lines holding only GO. Enter in the listed
' text boxes saves that field through SaveSettings and moves focus along a fixed chain.
Imports System.IO
Imports System.Data.SqlClient
Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load only hands off to InitializeControls, so the bindings and the login dialog run before
    ''' the form is first shown.
    ''' </summary>
    Private Sub ChangeAppset1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeControls()
    End Sub

    Private Sub InitializeControls()
        ' Each box is given the result of its own Build call instead of another box's DataSource,
        ' because two boxes bound to one object share a position through the form's BindingContext
        ' and would select together.
        DisplayTypeVal.DataSource = BuildPictureTypeTable()
        DisplayTypeVal.ValueMember = "ID"
        DisplayTypeVal.DisplayMember = "Topic"

        LastDisplayTypeVal.DataSource = BuildPictureTypeTable()
        LastDisplayTypeVal.ValueMember = "ID"
        LastDisplayTypeVal.DisplayMember = "Topic"

        SelectedLanguageComboBox.DataSource = BuildLanguageTable()
        SelectedLanguageComboBox.ValueMember = "ID"
        SelectedLanguageComboBox.DisplayMember = "Topic"

        LastSelectedLanguageComboBox.DataSource = BuildLanguageTable()
        LastSelectedLanguageComboBox.ValueMember = "ID"
        LastSelectedLanguageComboBox.DisplayMember = "Topic"

        PriceUnitVal.DataSource = BuildCurrencyTable()
        PriceUnitVal.ValueMember = "ID"
        PriceUnitVal.DisplayMember = "Topic"
        LastPriceUnitVal.DataSource = BuildCurrencyTable()
        LastPriceUnitVal.ValueMember = "ID"
        LastPriceUnitVal.DisplayMember = "Topic"

        PrintTypeVal.DataSource = BuildCategoryTable()
        PrintTypeVal.ValueMember = "ID"
        PrintTypeVal.DisplayMember = "Topic"
        LastPrintTypeVal.DataSource = BuildCategoryTable()
        LastPrintTypeVal.ValueMember = "ID"
        LastPrintTypeVal.DisplayMember = "Topic"
        CashEnabledVal.DataSource = BuildVisibilityTable()
        CashEnabledVal.ValueMember = "ID"
        CashEnabledVal.DisplayMember = "Topic"
        LastCashEnabledVal.DataSource = BuildVisibilityTable()
        LastCashEnabledVal.ValueMember = "ID"
        LastCashEnabledVal.DisplayMember = "Topic"
        POSEnabledVal.DataSource = BuildVisibilityTable()
        POSEnabledVal.ValueMember = "ID"
        POSEnabledVal.DisplayMember = "Topic"
        LastPOSEnabledVal.DataSource = BuildVisibilityTable()
        LastPOSEnabledVal.ValueMember = "ID"
        LastPOSEnabledVal.DisplayMember = "Topic"


        'Visit Login Form For Getting User Name And Password
        LoginForm.Close()
        ' ShowDialog blocks until the login form closes, so the password check below reads what
        ' the user typed.
        LoginForm.ShowDialog()
        ' RestoreDirectory False leaves the process's current directory wherever the user
        ' navigated in the dialog.
        SettingsFileDialog.Filter = "Setting Files|*.ASI"
        SettingsFileDialog.RestoreDirectory = False
        TextBox1.Text = SettingsFileDialog.DefaultExt

        ' With that exact password every control moves up 200 pixels and the form loses 200 pixels
        ' of height, so whatever sat in the top 200 pixels leaves the visible area; a control at Y
        ' = 250 ends at Y = 50, one at Y = 120 at Y = -80.
        If LoginForm.PasswordTextBox.Text = "supportuser" Then
            For Each ctrl As Control In Controls
                ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y - 200)
            Next
            Me.Size = New Size(Me.Size.Width, Me.Size.Height - 200)
        End If



    End Sub
    Private Sub ConvertToMdbClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangetomdbButt.Click
        ' The .mdb path is the settings path with Appett.ASI replaced, so C:\Data\Appett.ASI maps
        ' to C:\Data\AppSett.mdb; the success message follows without any result from ReverseFile
        ' being checked.
        ReverseFile(SettingsFilePath, SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
        MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "تبدیل")
    End Sub
    Private Sub ConvertAndDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangetoASIButt.Click
        ' The .ASI is deleted before the rebuild, and the .mdb only after it, so nothing is touched
        ' unless a separate .mdb exists to rebuild it from.
        If SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb") = SettingsFilePath OrElse Not FileIO.FileSystem.FileExists(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb")) Then
            ' The first test is true when the path lacks Appett.ASI, since Replace then returns it
            ' unchanged; the second is true when the derived .mdb file is absent.
            MsgBox("اطلاعات اوليه درست نمي باشد!", MsgBoxStyle.MsgBoxRtlReading, "خطا")
            Exit Sub
        End If
        DeleteOriginalFile(SettingsFilePath)
        BuildTelsarexFormatFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"), SettingsFilePath)
        ' The .mdb is removed only after the rebuild call returns, so an exception in the rebuild
        ' leaves it in place.
        DeleteOriginalFile(SettingsFilePath.Replace("Appett.ASI", "AppSett.mdb"))
        MsgBox("با موفقیت انجام شد.", MsgBoxStyle.MsgBoxRtlReading, "تبدیل")
    End Sub
    Private Sub MoveFocusOnEnter(ByVal sender As TextBox, ByVal e As KeyEventArgs) Handles SQLServerUsernameText.KeyDown, SQLServerPasswordText.KeyDown, SQLServerComputerNameText.KeyDown, _
        SQLServerInstanceNameText.KeyDown, DataBaseNameText.KeyDown, PrinterIPVal.KeyDown, _
        PrinterNameVal.KeyDown, LastUpdateVal.KeyDown, POSIPVal.KeyDown
        ' Each branch matches the sender by Name, saves that field by calling SaveSettings with
        ' the field's button as sender, then focuses the next field: username, password, computer,
        ' instance, database, then KioskPrintVal; printer IP, printer name, then PrintTypeVal;
        ' last update, POS IP, then DisplayTypeVal.
        If e.KeyCode = Keys.Enter Then
            If sender.Name = SQLServerUsernameText.Name Then
                ' SaveSettings gets Nothing for its event arguments, so only the sender identifies
                ' which field to save.
                SaveSettings(Me.UserButt, Nothing)
                SQLServerPasswordText.Focus()
            ElseIf sender.Name = SQLServerPasswordText.Name Then
                SaveSettings(Me.PassButt, Nothing)
                SQLServerComputerNameText.Focus()
            ElseIf sender.Name = SQLServerComputerNameText.Name Then
                SaveSettings(Me.SQLServerComputerName, Nothing)
                SQLServerInstanceNameText.Focus()
            ElseIf sender.Name = SQLServerInstanceNameText.Name Then
                SaveSettings(Me.SQLServerInstanceName, Nothing)
                DataBaseNameText.Focus()
            ElseIf sender.Name = DataBaseNameText.Name Then
                SaveSettings(Me.DataBaseName, Nothing)
                KioskPrintVal.Focus()
            ElseIf sender.Name = PrinterIPVal.Name Then
                SaveSettings(Me.PrinterIPButt, Nothing)
                PrinterNameVal.Focus()
            ElseIf sender.Name = PrinterNameVal.Name Then
                SaveSettings(Me.PrinterNameButt, Nothing)
                PrintTypeVal.Focus()
            ElseIf sender.Name = LastUpdateVal.Name Then
                SaveSettings(Me.LastUpdateButt, Nothing)
                POSIPVal.Focus()
            ElseIf sender.Name = POSIPVal.Name Then
                SaveSettings(Me.POSIPButt, Nothing)
                DisplayTypeVal.Focus()
            End If
        End If
    End Sub
    Private Sub ExecuteBatchScripts(ByVal SQLConnstr As System.Data.SqlClient.SqlConnectionStringBuilder, ByVal strScript As String)
        Try
            Dim Sqlcon As System.Data.SqlClient.SqlConnection
            Dim Sqlcommand As SqlCommand
            Dim i As Integer
            ' A copy of the builder drops Initial Catalog, so the connection opens on the login's
            ' default database and succeeds even when the named database does not exist yet;
            ' scripts must select their database themselves.
            Dim serverOnly As New System.Data.SqlClient.SqlConnectionStringBuilder(SQLConnstr.ConnectionString)
            serverOnly.Remove("Initial Catalog")
            Sqlcon = New System.Data.SqlClient.SqlConnection(serverOnly.ConnectionString)
            Using Sqlcon
                Sqlcon.Open()
                Sqlcommand = New System.Data.SqlClient.SqlCommand()
                Sqlcommand.Connection = Sqlcon
                Sqlcommand.CommandType = System.Data.CommandType.Text

                ' GO is a client-side batch separator, not SQL the server accepts, so each piece
                ' between GO lines is sent as its own command.
                Dim stmt As String() = MySplit(strScript, "GO")

                For i = 0 To stmt.Length - 1
                    Try
                        Sqlcommand.CommandText = stmt(i)
                        Sqlcommand.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failing batch is reported with its text and message and the loop goes
                        ' on to the next one; an error whose message is exactly Invalid column
                        ' name 'RRN'. is not shown. Nothing is rethrown, so callers cannot tell
                        ' that a batch failed.
                        If (ex.Message <> "Invalid column name 'RRN'.") Then
                            MsgBox(stmt(i) & Chr(10) & Chr(13) & ex.Message)
                        End If
                    End Try
                Next
            End Using

        Catch ex As Exception
            ' Reached when opening the connection fails, in which case no batch runs.
            MsgBox(ex.ToString())
        End Try

    End Sub
    Private Sub RunSqlScriptsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteButt.Click
        ' Nothing runs while the Last username box is empty.
        If (LastSQLServerUsernameText.Text <> "") Then
            Dim applicationPath As String = Application.StartupPath
            ' Array order is run order. Entries tied to an unchecked box become empty strings and
            ' are skipped below; the two Store trigger scripts need both Finance and Store
            ' checked.
            Dim ScriptFiles As String() = {"SQLChange", If(PayrollCheckBox.Checked, "Payroll_Script", ""), If(PayrollCheckBox.Checked, "Payroll_Triggers", ""), If(FinanceCheckBox.Checked, "Accounting_script", ""), If(FinanceCheckBox.Checked, "Trigger_Accounting", ""), _
                "CancelOrder", "CancelPurchase", "CancelWaste", "ReportSell", "ReportIngredientSell", "ReportBespokenSell", "ResetStore", _
                "SaveOrder", "SavePurchase", "SaveWaste", "Settlement", "TotalOrderReport", "UpdateDelivery", "UpdateDeliveryPurchase", _
                "UpdateDeliveryWaste", "Trigger_ChangeMinVal", If(FinanceCheckBox.Checked And StoreCheckBox.Checked, "Trigger_Update_Good_Store", ""), If(FinanceCheckBox.Checked And StoreCheckBox.Checked, "Trigger_Update_Ingredient_Store", ""), _
                "Trigger_DelOrder", "Trigger_Update_Tables", "Trigger_DelPrinter", "Trigger_DelSaloon", "Trigger_Update_Orders", If(FinanceCheckBox.Checked, "Trigger_Insert_PayBill_Orders", ""), _
                "InsertIngredientStore", If(StoreCheckBox.Checked, "Trigger_Stuff_SN_Store", "")}

            For Each script As String In ScriptFiles
                Dim strScriptFilePath = applicationPath & "\Query\" & script & ".sql"
                ' A name with no matching file in the Query folder beside the executable is
                ' skipped without notice.
                If script <> "" AndAlso System.IO.File.Exists(strScriptFilePath) Then
                    Dim rStrmReader As New IO.StreamReader(strScriptFilePath)
                    Dim strConn As New System.Data.SqlClient.SqlConnectionStringBuilder

                    ' Backslashes are stripped from the instance, so computer PC1 with instance
                    ' \SQLEXPRESS gives PC1\SQLEXPRESS rather than a doubled separator.
                    strConn.DataSource = LastSQLServerComputerNameText.Text & "\" & LastSQLServerInstanceNameText.Text.Replace("\", "")
                    strConn.InitialCatalog = LastDataBaseNameText.Text
                    strConn.UserID = LastSQLServerUsernameText.Text
                    strConn.Password = LastSQLServerPasswordText.Text
                    ' Every occurrence of DBNiku in the script is replaced with the name in
                    ' LastDataBaseNameText.
                    ExecuteBatchScripts(strConn, rStrmReader.ReadToEnd.Replace("DBNiku", LastDataBaseNameText.Text))
                    rStrmReader.Close()

                End If
            Next


            ' Shown after the loop whatever happened, because ExecuteBatchScripts reports and
            ' swallows its own errors.
            MsgBox("با موفقیت انجام شد.", vbMsgBoxRight + vbMsgBoxRtlReading, "پیام")
        End If
    End Sub
    ''' <summary>
    ''' Splits str on every occurrence of seperator that stands alone on its line, with a
    ''' case-sensitive match, and drops the separators; a word that holds it, such as CATEGORY, is
    ''' kept whole. Empty pieces between adjacent separators are skipped. For example,
    ''' "A" + vbLf + "GO" + vbLf + "B" gives {"A" + vbLf, vbLf + "B"}. A str shorter than
    ''' seperator is returned as its only piece, and an empty one gives no piece.
    ''' </summary>
    Function MySplit(ByVal str As String, ByVal seperator As String) As String()
        If str.Length < seperator.Length Then Return If(str = "", New String() {}, New String() {str})
        Dim RetStrArray() As String = Nothing
        Dim Pos As Long = 0
        ' The separator counts only where the rest of its line is blank.
        Dim IsSeparator = Function(at As Integer) As Boolean
                              If str.Substring(at, seperator.Length) <> seperator Then Return False
                              ' At position 0 the line begins at 0 with no backward search;
                              ' otherwise it begins after the nearest LF before the match. Trim
                              ' also removes CR, so lines ending in CRLF still qualify.
                              Dim lineStart As Integer = If(at = 0, 0, str.LastIndexOf(CChar(vbLf), at - 1) + 1)
                              Dim lineEnd As Integer = str.IndexOf(CChar(vbLf), at + seperator.Length)
                              If lineEnd < 0 Then lineEnd = str.Length
                              Return str.Substring(lineStart, at - lineStart).Trim() = "" AndAlso str.Substring(at + seperator.Length, lineEnd - at - seperator.Length).Trim() = ""
                          End Function
        ' Every start position where the separator fits is visited; the last position also closes
        ' the final piece.
        For i As Integer = 0 To str.Length - seperator.Length
            If i = str.Length - seperator.Length Then
                If RetStrArray Is Nothing Then
                    ReDim RetStrArray(0)
                    ' At the last position the final piece stops before a separator that ends the
                    ' string, otherwise it runs from Pos to the end. For "A" + vbLf + "GO", length
                    ' 4, i = 2 is the separator and Pos = 0, giving "A" + vbLf.
                    If IsSeparator(i) And Not i - Pos = 0 Then
                        RetStrArray(0) = str.Substring(Pos, i - Pos)
                    Else
                        RetStrArray(0) = str.Substring(Pos)
                    End If
                Else
                    ReDim Preserve RetStrArray(RetStrArray.Length)
                    If IsSeparator(i) And Not i - Pos = 0 Then
                        RetStrArray(RetStrArray.Length - 1) = str.Substring(Pos, i - Pos)
                    Else
                        RetStrArray(RetStrArray.Length - 1) = str.Substring(Pos)
                    End If
                End If

            Else
                ' A separator with no text since Pos adds no piece but still moves Pos past
                ' itself, which is how adjacent separators are skipped.
                If IsSeparator(i) Then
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
        ' Not Nothing here, as the last position always stores a piece.
        Return RetStrArray
    End Function
    Private Sub RestoreDatabaseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateDBButt.Click
        Try
            ' Both .sql scripts and .bak backups can be chosen; the branch below picks the action
            ' by extension.
            dlgRestoreFile.Filter = "Script Files(*.sql)|*.sql|Backup Files (*.bak)|*.bak"
            If dlgRestoreFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim fileName As String = dlgRestoreFile.FileName
                Try


                    Dim strConn As New System.Data.SqlClient.SqlConnectionStringBuilder

                    strConn.DataSource = LastSQLServerComputerNameText.Text & "\" & LastSQLServerInstanceNameText.Text.Replace("\", "")
                    strConn.InitialCatalog = LastDataBaseNameText.Text
                    strConn.UserID = LastSQLServerUsernameText.Text
                    strConn.Password = LastSQLServerPasswordText.Text
                    ' If TestServerConnection returns False, only an error message is shown and
                    ' nothing is created or run.
                    If TestServerConnection(strConn) Then
                        Dim dlg As New FolderBrowserDialog
                        ' The folder dialog is shown only when the catalog does not exist yet; its
                        ' Cancel stops the restore. Otherwise RestoreDatabase gets the SelectedPath
                        ' of a dialog that was never shown.
                        If Not TestConnectionWithCatalog(strConn) Then
                            dlg.Description = "محل نصب پایگاه اطلاعات داده"
                            If dlg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                            ' CreateDatabase receives the chosen folder before anything is
                            ' restored or run.
                            CreateDatabase(strConn, dlg.SelectedPath)
                        End If


                        ' The extension check ignores case, as the dialog's filter does. Any other
                        ' extension does nothing.
                        If IO.Path.GetExtension(dlgRestoreFile.FileName).TrimStart("."c).ToLower() = "bak" Then
                            RestoreDatabase(fileName, strConn, dlg.SelectedPath)
                        ElseIf IO.Path.GetExtension(dlgRestoreFile.FileName).TrimStart("."c).ToLower() = "sql" Then
                            Dim rStrmReader As New IO.StreamReader(fileName)
                            ' A .sql file gets the same DBNiku replacement as the script button,
                            ' and because ExecuteBatchScripts drops the catalog, the script must
                            ' select its database itself.
                            ExecuteBatchScripts(strConn, rStrmReader.ReadToEnd.Replace("DBNiku", LastDataBaseNameText.Text))
                            rStrmReader.Close()

                        End If
                    Else
                        MsgBox("چنین نام مجازی برای SQL وجود ندارد.!", MsgBoxStyle.MsgBoxRtlReading + vbCritical + MsgBoxStyle.MsgBoxRight + vbQuestion, "خطا")
                    End If
                Catch ex As Exception
                    ' Errors while testing, creating, restoring or running show a fixed message,
                    ' then the full exception text prefixed with RestoreDatabase.
                    MsgBox("در بازیابی اطلاعات مشکلی وجود دارد!", MsgBoxStyle.MsgBoxRtlReading + vbCritical + MsgBoxStyle.MsgBoxRight + vbQuestion, "خطا")
                    MsgBox("RestoreDatabase" & ex.ToString())
                End Try
            End If
        Catch ex As Exception
            ' Catches errors from the file dialog itself, which lie outside the inner Try.
            MsgBox(ex.ToString())

        End Try

    End Sub
End Class
End Namespace
