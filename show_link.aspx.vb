Imports System.Web

Partial Public Class show_link
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Adds three stylesheet links to the page head. Each path is built from a URL-decoded subkey
    ''' of the mystyle cookie; for example, a Css_js value of blue gives css/jq/blue/custom.css.
    ''' </summary>
    Sub MyCss()
        If IsNothing(Request.Cookies("mystyle")) Then
            ' Redirect with one argument ends the response, so without the mystyle cookie the rest
            ' of the page does not run.
            Response.Redirect("login.aspx")
        End If
        Dim Css_jq As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))
        Dim Css_width As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        Dim Css_muban As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))
        Dim cssLink As New System.Web.UI.HtmlControls.HtmlLink
        cssLink.Attributes.Add("type", "text/css")
        cssLink.Attributes.Add("rel", "stylesheet")
        cssLink.Attributes.Add("href", "css/jq/" + Css_jq + "/custom.css")
        Header.Controls.Add(cssLink)

        Dim cssLink2 As New System.Web.UI.HtmlControls.HtmlLink
        cssLink2.Attributes.Add("type", "text/css")
        cssLink2.Attributes.Add("rel", "stylesheet")
        cssLink2.Attributes.Add("href", "css/my/" + Css_width + ".css")
        Header.Controls.Add(cssLink2)

        Dim cssLink3 As New System.Web.UI.HtmlControls.HtmlLink
        cssLink3.Attributes.Add("type", "text/css")
        cssLink3.Attributes.Add("rel", "stylesheet")
        cssLink3.Attributes.Add("href", "css/muban/" + Css_muban + "/css.css")
        Header.Controls.Add(cssLink3)
    End Sub

    Protected Sub form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles form1.Load
        ' Styles are added first, so a missing style cookie sends the user to login before the
        ' list is built.
        MyCss()
        showlist()
    End Sub

    ''' <summary>
    ''' Fills the label with two link lists: first those of the teacher named in the mycount cookie,
    ''' then those of all teachers of that cookie's subject.
    ''' </summary>
    Sub showlist()
        Dim bindFunction As New MIRIRIA_FUNCTION
        Dim xingming As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim xueke As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xueke"))
        ' Label text renders unencoded, so the cookie values are HTML-encoded here. The link
        ' markup appended below is inserted as returned.
        l_list.Text = "<font style=""font-weight: bold"">" + HttpUtility.HtmlEncode(xingming) + "老师提供的资源链接：</font>"
        l_list.Text &= " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
        l_list.Text &= bindFunction.Link_bind_geren(100, xingming)
        l_list.Text &= " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
        l_list.Text &= "<font style=""font-weight: bold"">所有" + HttpUtility.HtmlEncode(xueke) + "学科教师提供的资源链接：</font>"
        l_list.Text &= " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
        l_list.Text &= bindFunction.Link_bind_ByXueKe(xueke)

        bindFunction = Nothing
    End Sub
End Class
