Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The settings form ChangeAppset is the main form; closing it ends the program.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ChangeAppset.ChangeAppset
        End Sub
    End Class
End Namespace
