' ~/show_jihua.aspx?id=N: one plan or summary, as JiHua_Bind_content shows it.
Partial Public Class show_jihua
    Inherits System.Web.UI.Page

    Protected WithEvents l_content As Global.System.Web.UI.WebControls.Label

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        l_content.Text = New MIRIRIA_FUNCTION().JiHua_Bind_content(Request.QueryString("id"))
    End Sub
End Class
