' ~/my/toolbutton.ascx: the teacher back office's menu, and its sign-in check.
Partial Public Class my_toolbutton
    Inherits System.Web.UI.UserControl

    ' On Init: a child control's Init runs before the page's Load, which reads the teacher's cookie.
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        If Not New MIRIRIA_FUNCTION().IfLogined() Then
            Response.Redirect("../login.aspx")
        End If
    End Sub
End Class
