Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Partial Class show_tongzhi
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Adds three stylesheet links to the head built by BuildHeadControl, each path taken from a
    ''' URL-decoded value of the mystyle cookie.
    ''' </summary>
    Public Sub MyCss()
        If IsNothing(Context.Request.Cookies("mystyle")) Then
            ' Redirect ends the response here, so the cookie reads below run only when mystyle is
            ' present.
            Response.Redirect("login.aspx")
        End If
        '引用个性化css
        Dim css_js As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))
        Dim CSS_width As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        Dim Css_my As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))
        Dim myLink As New HtmlControls.HtmlLink
        myLink.Attributes.Add("type", "text/css")
        myLink.Attributes.Add("rel", "stylesheet")
        ' For example, a Css_js value of blue gives css/jq/blue/custom.css.
        myLink.Attributes.Add("href", "css/jq/" & css_js & "/custom.css")
        Header.Controls.Add(myLink)
        Dim myLink1 As New HtmlControls.HtmlLink
        myLink1.Attributes.Add("type", "text/css")
        myLink1.Attributes.Add("rel", "stylesheet")
        myLink1.Attributes.Add("href", "css/my/" & CSS_width & ".css")
        Header.Controls.Add(myLink1)
        Dim myLink2 As New HtmlControls.HtmlLink
        myLink2.Attributes.Add("type", "text/css")
        myLink2.Attributes.Add("rel", "stylesheet")
        myLink2.Attributes.Add("href", "css/muban/" & Css_my & "/css.css")
        Header.Controls.Add(myLink2)

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyCss()
        Dim miriria As New MIRIRIA_FUNCTION
        Dim id As Integer
        ' The query value converts implicitly to Integer, so a missing id gives 0 and a
        ' non-numeric one throws.
        id = Request.QueryString("id")
        l_content.Text = miriria.TongZhi_Bind_content(id)
        miriria = Nothing
    End Sub
End Class
