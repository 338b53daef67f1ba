' Adds three stylesheet links to the page head, choosing their paths from subkeys of the "mystyle"
' cookie. It then fills the l_content label with the string returned by
' MIRIRIA_FUNCTION.Link_bind_all. Both steps happen only on the first request, not on postbacks.
' MyCss runs first because a missing cookie sends the visitor to default.aspx before the label is
' filled.
Imports System.Web
#Region "page  header"
'必须导入webapi的命名空间 
Imports System.Web.Services
Imports System.Web.Configuration
Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports System.Web.UI.control
Imports System.Web.Script.Serialization
Imports System.Web.Http
Imports System.Web.SessionState
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports System.ServiceModel.Web
Imports System.Web.Script.Serialization.JavaScriptSerializer
#End Region
Partial Class show_link_index
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public Sub MyCss()
        ' Response.Redirect with one argument ends the response, so the link building below is not
        ' reached when the cookie is absent.
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("default.aspx")
        End If

        '读取 Request.cookies("mystyle" )   Css_js  去读取你使用的css选择
        '读取 Request.cookies("mystyle")    Css_my   去读取你使用的布局选择
        Dim Css_js As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))
        Dim Css_my As String
        Dim Css_width As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        ' A missing subkey decodes to Nothing and joins as empty text, so the path becomes
        ' "css/muban//css.css".
        Css_my = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))

        '生成所有的css链接 
        Dim res_jquery_css As New System.Web.UI.HtmlControls.HtmlLink()
        res_jquery_css.Attributes.Add("type", "text/css")
        res_jquery_css.Attributes.Add("rel", "stylesheet")
        ' Example: a Css_js value of "blue" gives the href "css/jq/blue/custom.css"; the decoded
        ' value is inserted into the path as it stands.
        res_jquery_css.Attributes.Add("href", "css/jq/" + Css_js + "/custom.css")
        ' Links are appended in the order jq, my, muban, so later sheets win over earlier ones
        ' when selectors are equally specific.
        Me.Header.Controls.Add(res_jquery_css)
        Dim res_my_css As New System.Web.UI.HtmlControls.HtmlLink()
        res_my_css.Attributes.Add("type", "text/css")
        res_my_css.Attributes.Add("rel", "stylesheet")
        ' Here the cookie value names the file itself, so "wide" would give "css/my/wide.css".
        res_my_css.Attributes.Add("href", "css/my/" + Css_width + ".css")
        Me.Header.Controls.Add(res_my_css)
        Dim res_muban_css As New System.Web.UI.HtmlControls.HtmlLink()
        res_muban_css.Attributes.Add("type", "text/css")
        res_muban_css.Attributes.Add("rel", "stylesheet")
        res_muban_css.Attributes.Add("href", "css/muban/" + Css_my + "/css.css")
        Me.Header.Controls.Add(res_muban_css)

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            MyCss()
            '开始绑定数据
            Dim f As New MIRIRIA_FUNCTION
            ' Label text is written out without HTML encoding, so any markup in the returned
            ' string is rendered as markup.
            Me.l_content.Text = f.Link_bind_all()
            f = Nothing
        End If
    End Sub
End Class
