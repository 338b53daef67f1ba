' Builds a new ASP.admin_t_docu_aspx page object on each call and returns it typed as Object.
Option Strict Off
Option Explicit On

Namespace __ASP
Friend Class FastObjectFactory_app_web_t_docu_aspx_fdf7a39c

    ''' <summary>
    ''' Private, so the class is used only through its shared method.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Create_ASP_admin_t_docu_aspx() As Object
        Return New ASP.admin_t_docu_aspx()
    End Function

End Class
End Namespace
