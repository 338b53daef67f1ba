Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI


''' <summary>
''' Page whose request must carry a tea query value. It checks the mycount cookie, adds stylesheets
''' chosen by Tea_Style and fills l_tab with radio buttons pointing at tea_content.aspx; session
''' state is available to it.
''' </summary>
Public Class Show
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' These fields are assigned by the page class as it builds each control, so they are Nothing
    ''' until FrameworkInitialize has run.
    ''' </summary>
    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents L_tuichu As System.Web.UI.WebControls.Label
    Protected WithEvents L_denglu As System.Web.UI.WebControls.Label
    Protected WithEvents L_guanli As System.Web.UI.WebControls.Label
    Protected WithEvents L_my As System.Web.UI.WebControls.Label
    Protected WithEvents tea_top1 As Global.ASP.tea_top_ascx
    Protected WithEvents l_tab As System.Web.UI.WebControls.Label
    Protected WithEvents tea_left_control1 As Global.ASP.tea_left_control_ascx
    Protected WithEvents foot1 As Global.ASP.foot_ascx
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing or empty tea value sends the request to index.aspx. Response.Redirect with one
        ' argument ends the response here, so nothing below runs.
        If System.Web.HttpUtility.UrlDecode(Request.QueryString("tea")) = "" Then Response.Redirect("index.aspx")
        ' Labels and header links are built only on the first request. On postback the label texts
        ' come back from view state.
        If Not Page.IsPostBack Then
            TopButton()
            MyCss()
            ShowContent()
        End If
    End Sub
    Public Sub TopButton()
        ' The mycount cookie decides which labels show text. L_my gets a link back to this page
        ' with the cookie's xingming value URL-encoded as tea.
        If Not IsNothing(Request.Cookies("mycount")) Then
            Dim a_xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
            Me.L_guanli.Text = "管理中心"
            Me.L_denglu.Text = ""
            Me.L_tuichu.Text = "退出平台"
            Me.L_my.Text = "<a href=show.aspx?&tea=" & System.Web.HttpUtility.UrlEncode(a_xingming) & " target=_parent>我的备课簿</a>"
        Else
            Me.L_guanli.Text = ""
            Me.L_tuichu.Text = ""
            ' Without the cookie, L_my keeps the empty text it was given when the form was built.
            Me.L_denglu.Text = "登陆平台"
        End If
    End Sub
    Public Sub MyCss()

        ' A missing mycount cookie, or a logined value other than true, redirects to default.aspx
        ' and ends the response before the stylesheet lookup.
        If IsNothing(Request.Cookies("mycount")) Then
            Response.Redirect("default.aspx")
        Else
            If Not Request.Cookies("mycount")("logined") = "true" Then
                Response.Redirect("default.aspx")
            End If
        End If

        Dim fun As New MIRIRIA_FUNCTION
        Dim Tea_style As String = fun.Tea_Style(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea")))
        ' Tea_Style must return at least three comma-separated names, or Arr(1) or Arr(2) throws.
        ' For a result a,b,c the links are css/jq/a/custom.css, css/my/b.css and
        ' css/muban/c/css.css.
        Dim Arr() As String = Tea_style.Split(",")
        Dim a_css As String
        Dim m_css As String
        Dim t_css As String

        fun = Nothing
        a_css = Arr(0)
        Dim css_a As New System.Web.UI.HtmlControls.HtmlLink
        css_a.Attributes.Add("type", "text/css")
        css_a.Attributes.Add("rel", "stylesheet")
        css_a.Attributes.Add("href", "css/jq/" & a_css & "/custom.css")
        ' Header is the server head Head1, so these links render after the children it was built
        ' with.
        Me.Header.Controls.Add(css_a)

        m_css = Arr(1)
        Dim css_m As New System.Web.UI.HtmlControls.HtmlLink
        css_m.Attributes.Add("type", "text/css")
        css_m.Attributes.Add("rel", "stylesheet")
        css_m.Attributes.Add("href", "css/my/" & m_css & ".css")
        Me.Header.Controls.Add(css_m)

        t_css = Arr(2)
        Dim css_t As New System.Web.UI.HtmlControls.HtmlLink
        css_t.Attributes.Add("type", "text/css")
        css_t.Attributes.Add("rel", "stylesheet")
        css_t.Attributes.Add("href", "css/muban/" & t_css & "/css.css")
        Me.Header.Controls.Add(css_t)

        fun = Nothing
    End Sub
    Public Sub ShowContent()

        Dim fun As New MIRIRIA_FUNCTION
        Dim Tea As String
        Dim Tea_Xueke As String
        Dim Tea_Nianji As Integer
        Dim Content_Lanmu As String
        Dim Arr() As String
        Dim i As Integer
        Dim M_xueqi As String = ""
        Dim M_Zhouci As String = CStr(0)
        Dim Tab As String
        M_xueqi = Request.QueryString("xueqi")
        ' Without an xueqi query value, the value from Bind_xueqi_asinteger is used. Either way it
        ' is HTML-encoded before it goes into the value attributes.
        If M_xueqi = "" Then M_xueqi = CStr(fun.Bind_xueqi_asinteger())
        M_xueqi = System.Web.HttpUtility.HtmlEncode(M_xueqi)

        Tea = System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))
        Tea_Xueke = fun.Tea_xueke(Tea)
        Tea_Nianji = fun.Tea_nianji(Tea)
        Content_Lanmu = fun.Lanmu_Bind()
        Dim Tea_Html As String = System.Web.HttpUtility.HtmlEncode(Tea)
        ' Each name from Lanmu_Bind becomes one radio button. An empty result still splits into
        ' one empty name and so yields one button.
        Arr = Content_Lanmu.Split(",")

        Tab = ""
        l_tab.Text = ""

        ' The first button gets id repeat100, is checked, and carries jiti=0 with leibie 全部.
        Tab += "<input type=""radio"" value="""

        Tab += "tea_content.aspx?"

        Tab += "xueqi=" & M_xueqi

        Tab += "&"

        Tab += "zhouci=" & M_Zhouci

        Tab += "&"

        Tab += "jiti=" & 0

        Tab += "&"

        Tab += "tea=" & Tea_Html

        Tab += "&"

        Tab += "xueke=" & Tea_Xueke

        Tab += "&"

        Tab += "leibie=" & "全部"

        ' IDs 100 and 101 keep the two fixed buttons apart from the loop's repeat0, repeat1 and so
        ' on, as long as Lanmu_Bind gives fewer than 101 names.
        i = 100

        Tab += """ id=""repeat" & i.ToString & """ name=""repeat"" checked=""checked""/>"

        Tab += "<label for=""repeat" & i.ToString & """>全部</label>"

        ' The second button, id repeat101, differs by jiti=1 and an added nianji value from
        ' Tea_nianji.
        Tab += "<input type=""radio"" value="""

        Tab += "tea_content.aspx?"

        Tab += "xueqi=" & M_xueqi

        Tab += "&"

        Tab += "zhouci=" & M_Zhouci

        Tab += "&"

        Tab += "jiti=" & 1

        Tab += "&"

        Tab += "tea=" & Tea_Html

        Tab += "&"

        Tab += "xueke=" & Tea_Xueke

        Tab += "&"

        Tab += "leibie=" & "全部"

        Tab += "&"

        Tab += "nianji=" & Tea_Nianji.ToString


        i = 101

        Tab += """ id=""repeat" & i.ToString & """ name=""repeat"" />"

        Tab += "<label for=""repeat" & i.ToString & """>集体备课</label>"


        ' For names x,y the loop adds repeat0 with leibie=x and repeat1 with leibie=y. All buttons
        ' share the name repeat, so only one can be selected.
        For i = 0 To UBound(Arr)

            Tab += "<input type=""radio"" value="""

            Tab += "tea_content.aspx?"

            Tab += "xueqi=" & M_xueqi

            Tab += "&"

            Tab += "zhouci=" & M_Zhouci

            Tab += "&"

            Tab += "jiti=" & 0

            Tab += "&"

            Tab += "tea=" & Tea_Html

            Tab += "&"

            Tab += "xueke=" & Tea_Xueke

            Tab += "&"

            Tab += "leibie=" & Arr(i)

            Tab += """ id=""repeat" & i.ToString & """ name=""repeat"" />"

            Tab += "<label for=""repeat" & i.ToString & """>" & Arr(i) & "</label>"

        Next i

        ' The whole string is assigned once. Label writes its Text as raw markup, which is how the
        ' inputs appear as HTML.
        l_tab.Text = Tab

        ' Runs once per first-time load, after the tab markup is built.
        fun.Tea_fangwencishu_add(Tea)

        fun = Nothing
    End Sub



End Class
