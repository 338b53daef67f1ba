Option Strict On
Option Explicit On

Namespace __ASP
''' <summary>
''' Holds a shared factory method for the my/tongzhi.aspx page class.
''' </summary>
Friend Class FastObjectFactory_app_web_tongzhi_aspx_428b1c8b
    Private Sub New()
    End Sub

    Public Shared Function Create_ASP_my_tongzhi_aspx() As Object
        ' Each call returns a new page instance.
        Return New Global.ASP.my_tongzhi_aspx()
    End Function
End Class
End Namespace
