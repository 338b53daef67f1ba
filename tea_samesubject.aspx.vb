Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data

Partial Class tea_samesubject
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Adds three stylesheet links to the head, built from the URL-decoded Css_js, Css_width and
    ''' Css_my values of the "mystyle" cookie; for example, a Css_width of "1024" gives the href
    ''' "css/my/1024.css".
    ''' </summary>
    Sub MyCss()
        ' Response.Redirect ends the request by default, so the cookie reads below run only when
        ' the cookie is present.
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("login.aspx")
        End If
  
        Dim js1 As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))
        Dim width1 As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        Dim css_my As String = HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))
        '增加jQuery UI框架
        Dim jqui As New HtmlLink
        jqui.Attributes.Add("type", "text/css")
        jqui.Attributes.Add("rel", "stylesheet")
        jqui.Attributes.Add("href", "css/jq/" + js1 + "/custom.css")
        Header.Controls.Add(jqui)

        '增加宽度样式
        Dim mystyle As New HtmlLink
        mystyle.Attributes.Add("type", "text/css")
        mystyle.Attributes.Add("rel", "stylesheet")
        mystyle.Attributes.Add("href", "css/my/" + width1 + ".css")
        Header.Controls.Add(mystyle)

        '增加url特殊样式
        Dim urlstyle As New HtmlLink
        urlstyle.Attributes.Add("type", "text/css")
        urlstyle.Attributes.Add("rel", "stylesheet")
        urlstyle.Attributes.Add("href", "css/muban/" + css_my + "/css.css")
        Header.Controls.Add(urlstyle)
    End Sub
    ''' <summary>
    ''' Styles the page, finds the value Tea_xueke returns for the name in the tea query string,
    ''' passes it to Tea_tongshi, and renders each returned row as a linked card in L_tongshi.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Called first so the links go into the head before rendering; it may redirect to
        ' login.aspx instead.
        MyCss()
        Dim i As Integer
        Dim mywht As New MIRIRIA_FUNCTION
        Dim dt As New DataTable

        Dim tea, xueke As String
        Dim listHtml As String = ""

        Dim findflag, zncl, count As Integer

        count = 0
        '*************接收传过来的教师姓名 tea************
        tea = Request.QueryString("tea")
        '*************判断选择的学科 xueke************
        xueke = mywht.Tea_xueke(tea)
        '*************同学科教师列表 dt************
        dt = mywht.Tea_tongshi(xueke)
        ' If Tea_tongshi returns no rows, listHtml stays empty and the label renders nothing.
        L_tongshi.Text = ""
        findflag = 0 '默认还未查找到这个学生
        zncl = 0 '需要插入空列
        count = 4

        '*************界面输出************
        For i = 0 To dt.Rows.Count - 1
            ' Convert.ToString turns DBNull into an empty string, so a row without a 姓名 value
            ' gives an empty tea parameter and the photo path "photo/.jpg".
            Dim xingming As String = Convert.ToString(dt.Rows(i).Item("姓名"))
            listHtml = listHtml & "<div class=mydiv>"
            ' The name is URL-encoded for the query string and then HTML-encoded for the
            ' attribute; for example, "A B" becomes tea=A+B.
            listHtml += "    <a href=""show.aspx?tea=" + HttpUtility.HtmlEncode(HttpUtility.UrlEncode(xingming)) + """ target=""_parent"">"
            ' EscapeDataString writes a space as %20 rather than +, as suits a path segment, and
            ' each displayed value is HTML-encoded.
            listHtml += "    <img src=""photo/" + HttpUtility.HtmlEncode(Uri.EscapeDataString(xingming)) + ".jpg"" width=50px height=50px border=0><br>" + _
                      "年级：" + HttpUtility.HtmlEncode(Convert.ToString(dt.Rows(i).Item("年级"))) + "<br>" + _
                      "班级：" + HttpUtility.HtmlEncode(Convert.ToString(dt.Rows(i).Item("班级"))) + "<br>" + _
                      "姓名：" + HttpUtility.HtmlEncode(xingming) + "</a>"
            listHtml = listHtml & "</div>"

        Next
        '*************写入列表************
        L_tongshi.Text = listHtml
    End Sub 'Page_Load
End Class
