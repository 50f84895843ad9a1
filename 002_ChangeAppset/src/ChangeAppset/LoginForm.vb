' Gates the program behind a password: a match sets the session role and menu state on
' ChangeAppset and closes the form, while any other close ends the program.
Namespace ChangeAppset
Public Class LoginForm
    ''' <summary>
    ''' Set True only on a successful match; FormClosing reads it.
    ''' </summary>
    Private ContinueIsAllowed As Boolean = False
    Private Sub TryLogin() Handles LoginButton.Click
        ' Other whitespace-only entries fall through to the mismatch message.
        If PasswordTextBox.Text = "" Or PasswordTextBox.Text = " " Then
            ContinueIsAllowed = False
            MsgBox("Please Enter Your Password.")
        ElseIf PasswordTextBox.Text = "<ADMIN_PASSWORD>" Then
            SessionState.theLoginRoll = ChangeAppset1.LoginRoll.Admin
            ContinueIsAllowed = True
            ChangeAppset.AdminMenuItem.Checked = True
            Me.Close()
        ElseIf PasswordTextBox.Text = "<SEP_PASSWORD>" Then
            SessionState.theLoginRoll = ChangeAppset1.LoginRoll.SEP
            ContinueIsAllowed = True
            ChangeAppset.SepMenuItem.Checked = True
            Me.Close()
        ElseIf PasswordTextBox.Text = "<SETTINGS_PASSWORD>" Then
            ChangeAppset.AdminMenuItem.Visible = False
            ChangeAppset.ToolsMenuItem.Visible = False
            ChangeAppset.SepMenuItem.Checked = True
            ChangeAppset.SettingsFileDialog.Filter = "Setting Files|*.ASI"
            ChangeAppset.Button7_Click()
            ContinueIsAllowed = True
            Me.Close()
        Else
            ContinueIsAllowed = False
            MsgBox("Your Password is incorrect!")
        End If
    End Sub

    Private Sub LoginForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing without a match ends the whole application via End.
        If ContinueIsAllowed = False Then
            End
        End If
    End Sub

    Private Sub LoginForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then TryLogin()
    End Sub

    Private Sub LoginForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Lets Enter pressed in the text box reach KeyDown.
        Me.KeyPreview = True
    End Sub
End Class
End Namespace
