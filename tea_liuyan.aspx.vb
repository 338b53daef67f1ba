Imports System.Web
Imports System.Web.UI

''' <summary>
''' Lets a logged-in user post and view messages tied to the "tea" query value. The user's name
''' comes from the "mycount" cookie and is passed to the MIRIRIA_FUNCTION calls.
''' </summary>
Public Class tea_liuyan
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The derived page class assigns these when it builds its control tree.
    ''' </summary>
    Protected WithEvents T_liu As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btn_liu As Global.System.Web.UI.WebControls.Button
    Protected WithEvents message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L_neirong As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub btn_liu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_liu.Click
        Dim fun As New MIRIRIA_FUNCTION
        Dim neirong As String
        Dim tea As String = Request.QueryString.Item("tea")
        Dim name As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        neirong = T_liu.Text.Trim
        ' Length is measured after trimming, so "abc  " counts as 3 and is rejected. Any accepted
        ' text is shown using the string that LiuYan_add returns.
        If (neirong.Trim.Length < 5) Then
            message.Text = "<font color=red>请填写内容，或内容太短！</font>"
        Else
            message.Text = fun.LiuYan_add(tea, name, neirong)
        End If
        ' Runs after either branch so the list shows the current messages.
        bind()
        fun = Nothing
    End Sub
    Sub bind()
        Dim fun As New MIRIRIA_FUNCTION
        Dim tea As String = Request.QueryString.Item("tea")
        Dim name As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        L_neirong.Text = fun.LiuYan_bind(tea, name)
        fun = Nothing
    End Sub
    Sub del()
        Dim ids As Integer
        Dim fun As New MIRIRIA_FUNCTION
        Dim tea As String = Request.QueryString.Item("tea")
        ' Implicit conversion of the query text, so a non-numeric id raises an
        ' InvalidCastException here.
        ids = Request.QueryString.Item("id")
        '只删本人的留言：留言板给本人列出删除链接的那一条
        If InStr(fun.LiuYan_bind(tea, System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))), "&id=" & ids.ToString & ">") = 0 Then
            message.Text = "<font color=red>提示：影响数据行数0</font>"
        Else
            message.Text = fun.LiuYan_del(tea, ids)
        End If
        fun = Nothing
    End Sub

    Sub ifdenglu()
        Dim mychk As New MIRIRIA_FUNCTION
        If mychk.IfLogined Then
        Else
            ' Redirect(url) ends the response, so nothing later in the request runs for a user who
            ' is not logged in.
            Response.Redirect("login.aspx")
        End If
        mychk = Nothing
    End Sub

    Public Sub MyCss()
        ' The redirect ends the response, so the cookie reads below are reached only when
        ' "mystyle" exists.
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("login.aspx")
        End If
        Dim Css_js As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle").Item("Css_js"))
        Dim Css_width As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle").Item("Css_width"))
        Dim css_my As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle").Item("Css_my"))

        '加载皮肤 库文件
        Dim mHL As New HtmlControls.HtmlLink()
        mHL.Attributes.Add("type", "text/css")
        mHL.Attributes.Add("rel", "stylesheet")
        mHL.Attributes.Add("href", "css/jq/" & Css_js & "/custom.css")
        Header.Controls.Add(mHL)

        Dim mHL2 As New HtmlControls.HtmlLink()
        mHL2.Attributes.Add("type", "text/css")
        mHL2.Attributes.Add("rel", "stylesheet")
        mHL2.Attributes.Add("href", "css/my/" & Css_width & ".css")
        Header.Controls.Add(mHL2)

        Dim mHL3 As New HtmlControls.HtmlLink()
        mHL3.Attributes.Add("type", "text/css")
        mHL3.Attributes.Add("rel", "stylesheet")
        mHL3.Attributes.Add("href", "css/muban/" & css_my & "/css.css")
        Header.Controls.Add(mHL3)
    End Sub

    ''' <summary>
    ''' MyCss runs on every request, but the login check runs only on the first GET. On a postback,
    ''' bind runs here and again in btn_liu_Click.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyCss()
        If Page.IsPostBack Then
        Else
            ifdenglu()
        End If
        ' In VB a missing id (Nothing) compares equal to "", so deletion happens only when id has
        ' text and the request is not a postback.
        If (Request.QueryString.Item("id") <> "") And Not Page.IsPostBack Then
            del()
            bind()
        Else
            bind()
        End If
    End Sub
End Class
