Imports System.Web.UI.HtmlControls
Public Class index
    Inherits System.Web.UI.Page

    Protected WithEvents index_top1 As Global.ASP.index_top_ascx
    Protected WithEvents r_xianshileibie As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents r_grade As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents r_subject As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents drop_xueqi As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drop_zhouci As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Btn_show As Global.System.Web.UI.WebControls.Button
    Protected WithEvents l_sm As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L_news As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L_youxia_title As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L_youxia_content As Global.System.Web.UI.WebControls.Label
    Protected WithEvents foot1 As Global.ASP.foot_ascx
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public NeiRong As String
    ''' <summary>
    ''' Read once when the page object is built; the setting text is converted implicitly to Int32,
    ''' so a missing key gives 0 and a non-numeric value throws InvalidCastException.
    ''' </summary>
    Public Num_youxiajiao As Int32 = System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang_gundongshuliang")
    ''' <summary>
    ''' MyCss runs on every request, postbacks included, so the cookie and style checks repeat each
    ''' time. On the first request the calls keep a fixed order: BindZhouCi reads the term that
    ''' Bind_drop selected, and Show_neirong reads every list, so moving either call earlier would
    ''' read unbound lists.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyCss()
        If Me.Page.IsPostBack = False Then
            Bind_drop()
            BindZhouCi()
            Show_neirong()
        End If
        ' Added on every request, so the button's client click always calls ShowWaiting before the
        ' postback.
        Btn_show.Attributes.Add("onclick", "ShowWaiting();")
    End Sub

    ''' <summary>
    ''' Response.Redirect ends the response, so a visitor without a mycount cookie whose logined
    ''' value is "true", or without a mystyle cookie, never reaches the stylesheet code. A missing
    ''' logined value is Nothing, which VB's string comparison treats as unequal to "true", so that
    ''' case redirects as well.
    ''' </summary>
    Public Sub MyCss()
        If IsNothing(Request.Cookies("mycount")) Then
            Response.Redirect("default.aspx")
        Else
            If Request.Cookies("mycount")("logined") <> "true" Then
                Response.Redirect("default.aspx")
            End If
        End If
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("default.aspx")
        End If
        ' The three links are appended to the head in this order: the jq theme, the width sheet,
        ' then the template sheet. A later sheet overrides an earlier one for equal selectors.
        ' Me.Header exists only when the page's head element runs at the server.
        Dim CSS_js As String = System.Configuration.ConfigurationManager.AppSettings("Css_js")
        Dim CSS_my, mycss_width As String
        mycss_width = System.Configuration.ConfigurationManager.AppSettings("Css_width")
        CSS_my = System.Configuration.ConfigurationManager.AppSettings("Css_my")
        Dim cc As New HtmlLink
        cc.Attributes.Add("type", "text/css")
        cc.Attributes.Add("rel", "stylesheet")
        cc.Attributes.Add("href", "css/jq/" & CSS_js & "/custom.css")
        Me.Header.Controls.Add(cc)
        Dim cc2 As New HtmlLink
        cc2.Attributes.Add("type", "text/css")
        cc2.Attributes.Add("rel", "stylesheet")
        cc2.Attributes.Add("href", "css/my/" & mycss_width & ".css")
        Me.Header.Controls.Add(cc2)
        Dim cc4 As New HtmlLink
        cc4.Attributes.Add("type", "text/css")
        cc4.Attributes.Add("rel", "stylesheet")
        cc4.Attributes.Add("href", "css/muban/" & CSS_my & "/css.css")
        Me.Header.Controls.Add(cc4)
    End Sub
    ''' <summary>
    ''' Fills the grade, subject and term lists from MIRIRIA_FUNCTION and sets their defaults: the
    ''' second grade, the first subject and the first term. Items(1) and Items(0) throw
    ''' ArgumentOutOfRangeException when a source yields too few rows.
    ''' </summary>
    Public Sub Bind_drop()
        Dim fun1 As New MIRIRIA_FUNCTION
        r_grade.DataSource = fun1.Bind_Grade_Radio
        r_grade.DataTextField = "名称"
        r_grade.DataValueField = "编号"
        r_grade.DataBind()
        r_grade.Items(1).Selected = True
        r_subject.DataSource = fun1.Bind_subject_Radio
        r_subject.DataTextField = "名称"
        ' The subject's value is its name, which Show_neirong passes on unchanged as the subject
        ' filter.
        r_subject.DataValueField = "名称"
        r_subject.DataBind()
        r_subject.Items(0).Selected = True
        ' This item is appended after the default was chosen, so 全部 is the last entry and is not
        ' selected on first load.
        r_subject.Items.Add(New System.Web.UI.WebControls.ListItem("全部", "全部"))
        drop_xueqi.DataSource = fun1.Bind_xueqi_drop
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"
        drop_xueqi.DataBind()
        drop_xueqi.Items(0).Selected = True
        fun1 = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the week list for the chosen term: a placeholder 周次 with value 0, then one item per
    ''' week. For a term of 3 weeks the values are 0, 1, 2, 3; a count of 0 or less leaves only the
    ''' placeholder. The term value is converted implicitly, so drop_xueqi must already be bound.
    ''' </summary>
    Public Sub BindZhouCi()
        Dim fun1 As New MIRIRIA_FUNCTION
        Dim xueqi As Integer = drop_xueqi.SelectedValue()
        Dim zhoushu As Integer
        zhoushu = fun1.Bind_zhoushu_drop(xueqi)
        ' Cleared first, because this also runs on every term change and must not append to the
        ' previous term's weeks.
        drop_zhouci.Items.Clear()
        drop_zhouci.Items.Add(New System.Web.UI.WebControls.ListItem("周次", 0))
        For i As Int32 = 1 To zhoushu
            drop_zhouci.Items.Add(New System.Web.UI.WebControls.ListItem(i.ToString(), i))
        Next
        drop_zhouci.Items(0).Selected = True
        fun1 = Nothing
    End Sub

    ''' <summary>
    ''' Reads every selection and fills in defaults. It then asks MIRIRIA_FUNCTION for the main
    ''' content, which is stored in the public field NeiRong rather than in a control. It also
    ''' fetches the notice list and the lower-right panel, whose source is chosen by configuration.
    ''' </summary>
    Public Sub Show_neirong()
        Dim fun1 As New MIRIRIA_FUNCTION
        Dim xianshileibie, lieshu, grade, zhouci, xueqi As Int32
        Dim subject As String
        Dim xianshi_pd As Int32
        Dim xianshi_youxia As String
        xianshileibie = r_xianshileibie.SelectedValue
        lieshu = System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_LieShu")
        grade = r_grade.SelectedValue
        subject = r_subject.SelectedValue
        xueqi = drop_xueqi.SelectedValue
        zhouci = drop_zhouci.SelectedValue
        ' A selected value of 0 falls back to 1 for the display kind and the term. The week keeps
        ' 0, the placeholder, and is passed on as is.
        If xianshileibie = 0 Then xianshileibie = 1
        If xueqi = 0 Then xueqi = 1 '未设置学期时使用默认
        If subject = "" Then subject = "全部"
        '信息提示
        l_sm.Text = "[学期]" & drop_xueqi.SelectedItem.Text & "   [年级]" & r_grade.SelectedItem.Text & "   [学科]" & r_subject.SelectedValue & "  [周次]" & drop_zhouci.SelectedItem.Text

        NeiRong = fun1.index_show(xianshileibie, lieshu, grade, subject, zhouci, xueqi)
        L_news.Text = fun1.TongZhi_Bind_list(4)
        xianshi_pd = System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_jibie")
        xianshi_youxia = System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao")
        ' The ShouYeXianShi_youxiajiao setting picks the panel. 计划 and 总结 both call
        ' JiHua_Bind_list, with 0 and 1 as the second argument. 最新添加 lists new resources for the
        ' chosen term. Any other value, a missing key included, falls to Link_bind_top. Each
        ' branch gets the same count setting, converted implicitly.
        Select Case xianshi_youxia
            Case "计划"
                L_youxia_title.Text = "教学计划"
                L_youxia_content.Text = fun1.JiHua_Bind_list(System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang"), 0, xianshi_pd)
            Case "总结"
                L_youxia_title.Text = "教学总结"
                L_youxia_content.Text = fun1.JiHua_Bind_list(System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang"), 1, xianshi_pd)
            Case "最新添加"
                L_youxia_title.Text = "最新添加资源"
                L_youxia_content.Text = fun1.Top_res_ordershijian_PageofIndex_youxia(System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang"), xueqi)
            Case Else
                L_youxia_title.Text = "资源推荐"
                L_youxia_content.Text = fun1.Link_bind_top(System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang"))
        End Select
        fun1 = Nothing
    End Sub

    ''' <summary>
    ''' Only the week list is rebuilt here; the shown content stays as it was until Btn_show is
    ''' clicked.
    ''' </summary>
    Protected Sub drop_xueqi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drop_xueqi.SelectedIndexChanged
        BindZhouCi()

    End Sub

    Protected Sub Btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_show.Click
        Show_neirong()
    End Sub

End Class
