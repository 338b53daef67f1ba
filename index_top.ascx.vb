' Code-behind for the top control. On Load, bind() sets the label text and the strings that the
' subclass's render method writes.
Imports System.Web

Partial Class index_top
    Inherits System.Web.UI.UserControl
    Public week, myzhuye As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        bind()
    End Sub

    Public Sub bind()
        Dim fun As New MIRIRIA_FUNCTION
        week = fun.Bind_zhouci_nowweek.ToString
        Dim xueqi As Integer = fun.Bind_xueqi_asinteger
        L_gundong.Text = fun.Top_res_ordershijian_PageofIndex(10, xueqi)
        fun = Nothing
        ' A link is built only if the mycount cookie exists. The stored name is URL-decoded, then
        ' re-encoded with the request encoding and attribute-encoded for the href.
        If Not IsNothing(Request.Cookies("mycount")) Then
            Dim xingming As String = HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
            myzhuye = "<a href=""" + HttpUtility.HtmlAttributeEncode("show.aspx?tea=" + HttpUtility.UrlEncode(xingming, Request.ContentEncoding)) + """>[我的主页]</a>"
        Else
            ' An empty string makes the render method write no link.
            myzhuye = ""
        End If
    End Sub
End Class
