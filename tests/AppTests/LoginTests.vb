''' <summary>
''' Drives the program's own forms the way a user does: the main form is shown, its Load opens the
''' login, and a timer answers the modal windows (message boxes, file dialogs, the login).
''' </summary>
Public Class LoginTests

    ' Starts the main form, logging in with the given passwords in turn; returns what was answered.
    Private Shared Function ShowMain(ParamArray passwords As String()) As FormDriver
        ' The driver is made first, because Show runs the form's Load, which opens the login
        ' modally and returns only once the timer has logged in.
        Dim d As New FormDriver(passwords)
        Global.My.MyProject.Forms.ChangeAppset.Show()
        Return d
    End Function

    ''' <summary>
    ''' The empty password brings one message; the second password then logs in, so that message is
    ''' the only one recorded.
    ''' </summary>
    <Fact>
    Sub EmptyPasswordAsksForOne()
        FormDriver.OnUiThread(Sub()
                       Dim d = ShowMain("", "<ADMIN_PASSWORD>")
                       ' By the time Show returns the login is done, so the driver can be stopped
                       ' at once.
                       d.Stop()
                       Assert.Equal({"Please Enter Your Password."}, d.Messages)
                       Global.My.MyProject.Forms.ChangeAppset.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' A wrong password is refused with one message before the queued correct one gets in.
    ''' </summary>
    <Fact>
    Sub WrongPasswordIsRefused()
        FormDriver.OnUiThread(Sub()
                       Dim d = ShowMain("guess", "<ADMIN_PASSWORD>")
                       d.Stop()
                       Assert.Equal({"Your Password is incorrect!"}, d.Messages)
                       Global.My.MyProject.Forms.ChangeAppset.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' The admin password logs in without a message, ticks the Admin menu item and sets the shared
    ''' session role to Admin.
    ''' </summary>
    <Fact>
    Sub AdminPasswordChecksAdmin()
        FormDriver.OnUiThread(Sub()
                       Dim d = ShowMain("<ADMIN_PASSWORD>")
                       d.Stop()
                       Dim main = Global.My.MyProject.Forms.ChangeAppset
                       Assert.Empty(d.Messages)
                       Assert.True(main.Visible)
                       Assert.True(main.AdminMenuItem.Checked)
                       Assert.Equal(ChangeAppset1.LoginRoll.Admin, SessionState.theLoginRoll)
                       main.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' The settings password hides the Admin and Tools menus and opens the settings file dialog;
    ''' with no SettingsFile set, the driver closes it, counting one dialog.
    ''' </summary>
    <Fact>
    Sub SettingsPasswordHidesMenusAndAsksForTheFile()
        FormDriver.OnUiThread(Sub()
                       Dim d = ShowMain("<SETTINGS_PASSWORD>")
                       d.Stop()
                       Dim main = Global.My.MyProject.Forms.ChangeAppset
                       Assert.False(main.AdminMenuItem.Visible)
                       Assert.False(main.ToolsMenuItem.Visible)
                       Assert.True(main.SepMenuItem.Checked)
                       Assert.Equal(1, d.Dialogs.Count)
                       Assert.Equal("Setting Files|*.ASI", main.SettingsFileDialog.Filter)
                       main.Close()
                   End Sub)
    End Sub

    <Fact>
    Sub AdminMenuOpensAdminFormWithBoundLists()
        FormDriver.OnUiThread(Sub()
                       ' Two passwords: one for the main form's login and one for the admin
                       ' form's, which asks again when the menu opens it.
                       Dim d = ShowMain("<ADMIN_PASSWORD>", "<ADMIN_PASSWORD>")
                       Dim main = Global.My.MyProject.Forms.ChangeAppset
                       ' Returns only after the admin form's login has been answered, so the
                       ' driver can then be stopped.
                       main.AdminMenuItem.PerformClick()
                       d.Stop()
                       Dim admin = Global.My.MyProject.Forms.ChangeAppset1
                       Assert.True(admin.Visible)
                       Assert.True(admin.BrowsButt.Visible)
                       Assert.True(admin.SQLServerUsernameText.Visible)
                       ' Each of these twelve lists, new and loaded alike, must be bound to a
                       ' DataTable.
                       For Each c In {admin.DisplayTypeVal, admin.LastDisplayTypeVal, admin.PriceUnitVal, admin.LastPriceUnitVal,
                                      admin.PrintTypeVal, admin.LastPrintTypeVal, admin.CashEnabledVal, admin.LastCashEnabledVal,
                                      admin.POSEnabledVal, admin.LastPOSEnabledVal, admin.SelectedLanguageComboBox, admin.LastSelectedLanguageComboBox}
                           Assert.IsType(Of DataTable)(c.DataSource)
                       Next
                       Assert.Equal("Square", admin.DisplayTypeVal.Text)
                       ' The Exibition Mode row has a place of its own, under no other control.
                       Assert.DoesNotContain(admin.ExibitionModeButt.Parent.Controls.Cast(Of Control)(),
                                             Function(c) c IsNot admin.ExibitionModeButt AndAlso c.Visible AndAlso c.Bounds.IntersectsWith(admin.ExibitionModeButt.Bounds))
                       Assert.Equal(10, admin.PriceUnitVal.Items.Count)
                       admin.Close()
                       main.Close()
                   End Sub)
    End Sub

    ''' <summary>
    ''' The program runs as its own mono process, since closing the login ends the whole process and
    ''' would end the test run too.
    ''' </summary>
    <Fact>
    Sub ClosingTheLoginEndsTheProgram()
        Dim exe = New Uri(GetType(LoginForm).Assembly.CodeBase).LocalPath
        Using p = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Try
                Dim login = IntPtr.Zero
                ' Polls up to 100 times at 200 ms each, about 20 seconds, and stops early if the
                ' window is found or the program exits.
                For i = 1 To 100
                    login = X11.FindTopWindow("Login")
                    If login <> IntPtr.Zero OrElse p.WaitForExit(200) Then Exit For
                Next
                Assert.NotEqual(IntPtr.Zero, login)
                ' Sends the close request a window manager sends, rather than closing the form
                ' from inside.
                X11.SendClose(login)
                Assert.True(p.WaitForExit(20000), "program still running")
                ' An exit code of 0 shows the program ended normally rather than crashing.
                Assert.Equal(0, p.ExitCode)
            Finally
                ' A failed assertion still kills the program, so no process outlives the test.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>What a window manager does when the user clicks a window's close box.</summary>
    Private Class X11
        ''' <summary>
        ''' The X11 XClientMessageEvent layout with 8-byte pointers: type at 0, window at 32,
        ''' message type at 40, format at 48 and data at 56; 192 bytes is the size of the whole
        ''' XEvent union.
        ''' </summary>
        <StructLayout(LayoutKind.Explicit, Size:=192)>
        Private Structure ClientMessage
            <FieldOffset(0)> Public Type As Integer
            <FieldOffset(32)> Public Window As IntPtr
            <FieldOffset(40)> Public MessageType As IntPtr
            <FieldOffset(48)> Public Format As Integer
            <FieldOffset(56)> Public Data0 As IntPtr
        End Structure

        Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
        Private Declare Function XCloseDisplay Lib "libX11.so.6" (d As IntPtr) As Integer
        Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (d As IntPtr) As IntPtr
        Private Declare Function XQueryTree Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
        Private Declare Function XFetchName Lib "libX11.so.6" (d As IntPtr, w As IntPtr, ByRef name As IntPtr) As Integer
        Private Declare Function XFree Lib "libX11.so.6" (p As IntPtr) As Integer
        Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (d As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
        Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ByRef e As ClientMessage) As Integer

        Shared Function FindTopWindow(title As String) As IntPtr
            Dim d = XOpenDisplay(IntPtr.Zero)
            Try
                Dim root, parent, children As IntPtr, count As Integer
                ' XQueryTree lists only the root's direct children, so only top-level windows are
                ' searched by title.
                XQueryTree(d, XDefaultRootWindow(d), root, parent, children, count)
                Try
                    For i = 0 To count - 1
                        Dim w = Marshal.ReadIntPtr(children, i * IntPtr.Size), name = IntPtr.Zero
                        ' XFetchName returns non-zero when the window has a name; that string is
                        ' freed with XFree after being compared.
                        If XFetchName(d, w, name) <> 0 AndAlso name <> IntPtr.Zero Then
                            Dim found = Marshal.PtrToStringAnsi(name) = title
                            XFree(name)
                            If found Then Return w
                        End If
                    Next
                Finally
                    If children <> IntPtr.Zero Then XFree(children)
                End Try
                Return IntPtr.Zero
            Finally
                XCloseDisplay(d)
            End Try
        End Function

        Shared Sub SendClose(w As IntPtr)
            Dim d = XOpenDisplay(IntPtr.Zero)
            ' Type 33 is ClientMessage; format 32 marks the data as longs; a WM_PROTOCOLS message
            ' carrying WM_DELETE_WINDOW is what a close box sends.
            Dim e As New ClientMessage With {.Type = 33, .Window = w, .Format = 32,
                .MessageType = XInternAtom(d, "WM_PROTOCOLS", False), .Data0 = XInternAtom(d, "WM_DELETE_WINDOW", False)}
            ' With propagate False and an empty mask, the event goes to the client that made the
            ' window.
            XSendEvent(d, w, False, IntPtr.Zero, e)
            ' XCloseDisplay flushes the output buffer, which is what actually sends the event.
            XCloseDisplay(d)
        End Sub
    End Class

End Class
