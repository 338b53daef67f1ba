' ~/show_tongzhi_all.aspx: every notice, as TongZhi_Bind_list_all lists them; show_tongzhi.aspx shows one.
Partial Public Class show_tongzhi_all
    Inherits System.Web.UI.Page

    Protected WithEvents l_content As Global.System.Web.UI.WebControls.Label

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        l_content.Text = New MIRIRIA_FUNCTION().TongZhi_Bind_list_all(0)
    End Sub
End Class
