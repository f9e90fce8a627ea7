Namespace CrtlLogin

    ''' <summary>
    ''' Login control class that FrmLogin imports. FrmLogin calls no member of it: the checks of
    ''' the login live in dbLogin.
    ''' </summary>
    Public Class Cls_Login
    End Class

End Namespace
