''' <summary>
''' Answers the program's modal windows from a timer, as a user would: it closes message boxes
''' (keeping their text), types the given passwords into the login, and closes file dialogs, or
''' picks <see cref="SettingsFile"/> in them when it is set.
''' </summary>
Friend Class FormDriver
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Dialogs As New List(Of String)
    Public SettingsFile As String
    ' The folder picked in a folder dialog; Nothing cancels it.
    Public Folder As String
    Private ReadOnly _passwords As Queue(Of String)
    Private WithEvents _timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private _typing As Boolean

    Sub New(passwords As String())
        _passwords = New Queue(Of String)(passwords)
        _timer.Start()
    End Sub

    Sub [Stop]()
        _timer.Dispose()
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs) Handles _timer.Tick
        Dim open = Application.OpenForms.Cast(Of Form).ToList()
        For Each f In open
            Dim t = f.GetType()
            If t.Name = "MessageBoxForm" Then
                Messages.Add(t.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.Close()
                Return
            ElseIf t.Name = "DialogForm" AndAlso TypeOf t.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f) Is FolderBrowserDialog Then
                If _typing Then Return
                Dim dialog As FolderBrowserDialog = t.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dialogs.Add(f.Text)
                dialog.SelectedPath = Folder
                _typing = True
                f.BeginInvoke(Sub()
                                  CType(GetType(FolderBrowserDialog).GetField(If(Folder Is Nothing, "cancelButton", "okButton"), BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Button).PerformClick()
                                  _typing = False
                              End Sub)
                Return
            ElseIf t.Name = "DialogForm" AndAlso SettingsFile Is Nothing Then
                Dialogs.Add(f.Text)
                f.Close()
                Return
            ElseIf t.Name = "DialogForm" AndAlso Not _typing Then
                ' Mono's file dialog: go to the file's folder (it refuses any file while the folder it
                ' opened in is gone), type the path into its file name box and press its Open button.
                Dialogs.Add(f.Text)
                Dim dialog = t.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                Dim view = field("mwfFileView")
                view.GetType().GetMethod("ChangeDirectory", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                         {GetType(Object), GetType(String), GetType(String)}, Nothing).Invoke(view, {Nothing, IO.Path.GetDirectoryName(SettingsFile), Nothing})
                CType(field("fileNameComboBox"), ComboBox).Text = SettingsFile
                _typing = True
                f.BeginInvoke(Sub()
                                  CType(field("openSaveButton"), Button).PerformClick()
                                  _typing = False
                              End Sub)
                Return
            End If
        Next
        Dim login = open.OfType(Of LoginForm).FirstOrDefault(Function(f) f.Visible)
        If login IsNot Nothing AndAlso Not _typing AndAlso _passwords.Count > 0 Then
            _typing = True
            login.PasswordTextBox.Text = _passwords.Dequeue()
            ' Clicked after this Tick returns: Mono does not tick a timer again while its Tick runs.
            login.BeginInvoke(Sub()
                                  login.LoginButton.PerformClick()
                                  _typing = False
                              End Sub)
        End If
    End Sub

    ' Default form instances belong to the thread that uses them, so each test gets a fresh set.
    Shared Sub OnUiThread(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(60000), "UI thread did not finish")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub
End Class

Friend Module FormActions
    ' Makes Appett.ASI in folder: the SQLite database that sql makes, with the byte 'G' before it and
    ' 0x00 after it, as the program's BuildTelsarexFormatFile writes it.
    Function MakeAsi(folder As String, sql As String) As String
        Dim db = IO.Path.Combine(folder, "made.db"), asi = IO.Path.Combine(folder, "Appett.ASI")
        Using cn As New SqliteConnection("Data Source=" & db)
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        IO.File.WriteAllBytes(asi, {CByte(&H47)}.Concat(IO.File.ReadAllBytes(db)).Concat({CByte(0)}).ToArray())
        IO.File.Delete(db)
        Return asi
    End Function

    ' Raises a button's Click as a user's click does, also for the hidden ones.
    Sub Click(button As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub
End Module
