Partial Public Class login '登录
    Inherits Global.System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents T_xingming As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents T_mima As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Btn_tijiao As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents Btn_kaishi As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents L_wrong As Global.System.Web.UI.WebControls.Label
    Protected WithEvents p_login As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents L_message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents p_show As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Runs on every request, postbacks included, so the panel shown always matches the "mycount"
    ''' cookie that came with the request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Show()  '执行过程
    End Sub

    Protected Sub Btn_tijiao_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Btn_tijiao.Click
        Dim login As New MIRIRIA_FUNCTION
        Dim back As String  '返回信息（执行登陆后返回的字符串）
        ' The text Login returns is shown as-is in L_wrong; which panel appears afterwards depends
        ' only on what Show then finds in the "mycount" cookie.
        back = login.Login(T_xingming.Text, T_mima.Text)   '执行登录，并由返回值给back
        L_wrong.Text = back
        login = Nothing
        ' Show is called again because the call in Page_Load ran before this handler and before
        ' Login could change anything.
        Show()  '执行过程
    End Sub

    '以下是增加的函数
    Public Sub SetStylecookies(ByVal xm As String)
        Dim css_js, css_width, css_my As String
        Dim fun As New MIRIRIA_FUNCTION
        Dim backMessage As String
        backMessage = fun.Tea_Style(xm)
        ' The style string is split on commas, and fields 0, 1 and 2 become Css_js, Css_width and
        ' Css_my, so "a,b,c" gives a, b and c. Fewer than three fields makes the indexing throw,
        ' and extra fields are ignored.
        Dim vArr() As String = backMessage.Split(CChar(","))
        ' Each value is URL-encoded before storage so that characters such as ';' or '=' cannot
        ' break the cookie's key=value layout.
        css_js = System.Web.HttpUtility.UrlEncode(vArr(0))
        css_width = System.Web.HttpUtility.UrlEncode(vArr(1))
        css_my = System.Web.HttpUtility.UrlEncode(vArr(2))
        ' The "mystyle" cookie is set to last 1000 days and is rewritten each time Show finds a
        ' logged-in user.
        Response.Cookies("mystyle").Expires = Now.AddDays(1000)
        Response.Cookies("mystyle")("Css_js") = css_js
        Response.Cookies("mystyle")("Css_width") = css_width
        Response.Cookies("mystyle")("Css_my") = css_my
        fun = Nothing
    End Sub

    Public Sub Show()
        ' A user counts as logged in only when the "mycount" cookie exists and its "logined" value
        ' is exactly "true"; anything else shows the login panel.
        If IsNothing(Request.Cookies("mycount")) = False Then
            If Request.Cookies("mycount")("logined") = "true" Then
                Dim xm As String = ""
                ' The name is stored URL-encoded, so it is decoded here, then HTML-encoded for the
                ' greeting and URL-encoded plus attribute-encoded for the link's tea parameter.
                xm = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
                L_message.Text = "欢迎您的到来：" & System.Web.HttpUtility.HtmlEncode(xm) & "老师"
                L_message.Text &= "<br><br>"
                L_message.Text &= "<a href=""show.aspx?&tea=" & System.Web.HttpUtility.HtmlAttributeEncode(System.Web.HttpUtility.UrlEncode(xm)) & """ target=_parent>【进入我的备课簿】</a>"
                ' The two panels are always switched as a pair, so only one of the login form and
                ' the welcome view is visible.
                p_login.Visible = False
                p_show.Visible = True
                '新增
                SetStylecookies(xm)
            Else
                p_show.Visible = False
                p_login.Visible = True
            End If
        Else
            p_login.Visible = True
            p_show.Visible = False
        End If
    End Sub

    Protected Sub Btn_kaishi_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Btn_kaishi.Click
        ' The script is written ahead of the page markup and sends the parent window to
        ' index.aspx.
        Response.Write("<script language=javascript>")
        Response.Write("parent.location='index.aspx';")
        Response.Write("</script>")
    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        ' An expiry date in the past makes the browser drop the cookie; Show is not rerun, so the
        ' welcome panel stays until the next request.
        Response.Cookies("mycount").Expires = Now.AddDays(-1)
        L_message.Text = "成功退出！"
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Does the same redirect as Btn_kaishi.
        Response.Write("<script language=javascript>")
        Response.Write("parent.location='index.aspx';")
        Response.Write("</script>")
    End Sub
End Class
