' Fills the three labels on each load from the URL-decoded "tea" query value. That value is
' HTML-encoded for display and is passed to the MIRIRIA_FUNCTION methods, whose results become
' label text.
Imports System.Data.SqlClient

Partial Class tea_left_control
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim fu As New MIRIRIA_FUNCTION
        Dim xm As String = System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))
        Dim xk As String = fu.Tea_xueke(xm)
        l_gerenxinxi.Text = System.Web.HttpUtility.HtmlEncode(xm) & "<br><br>学科:" & xk & "&nbsp;&nbsp;访问次数:" & fu.Tea_fangwencishu(xm).ToString
        l_reslink.Text = fu.Link_bind_geren(5, xm)
        l_gonggao.Text = fu.Gonggao_Bind(xm)
        fu = Nothing
    End Sub
End Class
