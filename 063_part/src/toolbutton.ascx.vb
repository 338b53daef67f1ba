' ~/my/toolbutton.ascx: the teacher back office's menu, and its sign-in check.
Partial Public Class my_toolbutton
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not New MIRIRIA_FUNCTION().IfLogined() Then
            Response.Redirect("../login.aspx")
        End If
    End Sub
End Class
