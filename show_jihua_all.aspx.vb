' Code-behind for the page. It fills drop_xueqi on the first request and links three stylesheets
' chosen by the mystyle cookie on every request. When btn_show is clicked, it renders the list
' into l_list. MIRIRIA_FUNCTION builds that list from the selected positions of the two filter
' lists and the selected drop_xueqi value.
Imports System.Web.UI
Imports System.Web.UI.WebControls.WebControl

Partial Public Class show_jihua_all
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Public Sub MyCss()
        ' With no mystyle cookie the request is redirected. Response.Redirect with one argument
        ' ends the response, so the cookie reads below are not reached.
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("default.aspx")
        End If

        ' Each value is URL-decoded and placed in a path, e.g. Css_width "wide" gives
        ' css/my/wide.css. A missing key yields Nothing, which concatenates as an empty string.
        Dim Css_js As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))
        Dim Css_width As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        Dim Css_my As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))

        Dim Html_Hlink_1 As New System.Web.UI.HtmlControls.HtmlLink()
        Html_Hlink_1.Attributes.Add("type", "text/css")
        Html_Hlink_1.Attributes.Add("rel", "stylesheet")
        Html_Hlink_1.Attributes.Add("href", "css/jq/" + Css_js + "/custom.css")
        ' The links are appended to the head in this order, so later sheets win over earlier ones
        ' on equal selectors.
        Header.Controls.Add(Html_Hlink_1)

        'CSS:css/my/123.css
        Dim Html_Hlink_2 As New System.Web.UI.HtmlControls.HtmlLink()
        Html_Hlink_2.Attributes.Add("type", "text/css")
        Html_Hlink_2.Attributes.Add("rel", "stylesheet")
        Html_Hlink_2.Attributes.Add("href", "css/my/" + Css_width + ".css")
        Header.Controls.Add(Html_Hlink_2)

        Dim Html_Hlink_3 As New System.Web.UI.HtmlControls.HtmlLink()
        Html_Hlink_3.Attributes.Add("type", "text/css")
        Html_Hlink_3.Attributes.Add("rel", "stylesheet")
        Html_Hlink_3.Attributes.Add("href", "css/muban/" + Css_my + "/css.css")
        Header.Controls.Add(Html_Hlink_3)
    End Sub

    Public Sub showlist()
        Dim jihua As MIRIRIA_FUNCTION
        jihua = New MIRIRIA_FUNCTION()

        Dim myleibie, myjibie As Integer
        ' Positions, not values, are passed: 0 means the first item of each list as built in the
        ' page class.
        myleibie = radio_leibie.SelectedIndex
        myjibie = radio_jibie.SelectedIndex

        Dim xueqi As Integer
        ' CInt converts the value taken from the 学期 column and throws if it is not numeric.
        xueqi = CInt(drop_xueqi.SelectedValue)
        l_list.Text = jihua.Jihua_Bind_list_all(0, myleibie, myjibie, xueqi)

        jihua = Nothing
    End Sub

    Public Sub bindxueqi()
        Dim c_function As MIRIRIA_FUNCTION
        c_function = New MIRIRIA_FUNCTION()
        drop_xueqi.DataSource = c_function.Bind_xueqi_drop()
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"
        ' The first bound row is then selected, so an empty result from Bind_xueqi_drop throws
        ' at Items(0) below.
        drop_xueqi.DataBind()
        '显示当前学期
        drop_xueqi.Items(0).Selected = True

        c_function = Nothing
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding only on the first request keeps the user's drop_xueqi choice across postbacks,
        ' because view state restores the items.
        If (Not Page.IsPostBack) Then
            Call bindxueqi()

        End If
        ' Runs on every request because header links added in code are not restored from view
        ' state.
        Call MyCss()
    End Sub


    Protected Sub btn_show_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_show.Click

        Call showlist()

    End Sub
End Class
