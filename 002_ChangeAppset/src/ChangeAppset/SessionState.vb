Namespace ChangeAppset
Module SessionState
    ''' <summary>
    ''' A module field, so one value is shared by the whole program.
    ''' </summary>
    Public theLoginRoll As ChangeAppset1.LoginRoll
End Module
End Namespace
