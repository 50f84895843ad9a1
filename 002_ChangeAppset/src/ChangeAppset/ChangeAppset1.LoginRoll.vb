' Adds a role enumeration nested inside this partial form class.
Imports ChangeAppset.ChangeUtility

Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits Form

#Region "全局"

    ''' <summary>
    ''' 登陆界面角色枚举类
    ''' </summary>
    Public Enum LoginRoll
        ''' <summary>
        ''' Being zero, Admin is the default value of any unassigned LoginRoll.
        ''' </summary>
        Admin = 0
        SEP = 1
    End Enum

#End Region

End Class
End Namespace
