Imports Setting
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Public Class res_main
    Inherits System.Web.UI.Page
    Public NeiRong As String
    Public Num_youxiajiao As Integer = CInt(System.Configuration.ConfigurationManager.AppSettings("ShouYeXianShi_youxiajiao_shuliang_gundongshuliang"))
    ''' <summary>
    ''' Runs on every request, postbacks included, so the login check and the stylesheet links are
    ''' redone each time, and the two buttons get their client-side onclick again.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyCss()
        ' Order matters: BindZhouCi reads the selected term from drop_xueqi, and Show_neirong
        ' reads all four lists, so each list must be bound first.
        If Not Page.IsPostBack Then
            Bind_drop()
            BindZhouCi()

            Show_neirong()
        End If
        Btn_show.Attributes.Add("onclick", "ShowWaiting();")
        btn_search.Attributes.Add("onclick", "ShowWaiting();")
    End Sub
    ''' <summary>
    ''' Response.Redirect ends the response by default, so a request without the "mycount" cookie
    ''' whose "logined" is "true", or without a "mystyle" cookie, never reaches the stylesheet code.
    ''' </summary>
    Sub MyCss()
        If IsNothing(Request.Cookies("mycount")) Then
            Response.Redirect("default.aspx")
        Else
            If Request.Cookies("mycount").Item("logined") <> "true" Then
                Response.Redirect("default.aspx")
            End If
        End If
        If IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("default.aspx")
        End If
        Dim Css_filename_js As String = System.Configuration.ConfigurationManager.AppSettings("Css_js")
        Dim Css_filename_width As String = System.Configuration.ConfigurationManager.AppSettings("Css_width")
        Dim Css_filename_my As String = System.Configuration.ConfigurationManager.AppSettings("Css_my")

        ' Three stylesheet links are added to the page header, each path built from an app
        ' setting, e.g. Css_width "w1" gives "css/my/w1.css".
        Dim myCss1 As New HtmlLink
        Dim myCss2 As New HtmlLink
        Dim myCss3 As New HtmlLink

        myCss1.Attributes.Add("type", "text/css")
        myCss1.Attributes.Add("rel", "stylesheet")
        myCss1.Attributes.Add("href", "css/jq/" & Css_filename_js & "/custom.css")
        Header.Controls.Add(myCss1)

        myCss2.Attributes.Add("type", "text/css")
        myCss2.Attributes.Add("rel", "stylesheet")
        myCss2.Attributes.Add("href", "css/my/" & Css_filename_width & ".css")
        Header.Controls.Add(myCss2)

        myCss3.Attributes.Add("type", "text/css")
        myCss3.Attributes.Add("rel", "stylesheet")
        myCss3.Attributes.Add("href", "css/muban/" & Css_filename_my & "/css.css")
        Header.Controls.Add(myCss3)
    End Sub
    Sub Bind_drop()
        Dim MIRIRIA As New MIRIRIA_FUNCTION
        r_grade.DataSource = MIRIRIA.Bind_Grade_Radio()
        r_grade.DataTextField = "名称"
        r_grade.DataValueField = "编号"
        r_grade.DataBind()
        ' The second grade is preselected, so the bound list must hold at least two rows; subject
        ' and term default to their first row.
        r_grade.Items(1).Selected = True

        r_subject.DataSource = MIRIRIA.Bind_subject_Radio()
        r_subject.DataTextField = "名称"
        ' Subjects use their name as the value, which Show_neirong and search pass on as the
        ' subject filter.
        r_subject.DataValueField = "名称"
        r_subject.DataBind()
        r_subject.Items(0).Selected = True

        drop_xueqi.DataSource = MIRIRIA.Bind_xueqi_drop()
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"
        drop_xueqi.DataBind()
        drop_xueqi.Items(0).Selected = True
        MIRIRIA = Nothing
    End Sub
    Sub BindZhouCi()
        Dim myzhou As Integer
        Dim MIRIRIA As New MIRIRIA_FUNCTION
        Dim xueqi As Integer = CInt(drop_xueqi.SelectedValue)
        ' Gives the number of weeks in the chosen term; 3 yields items "周次"(0), 1, 2, 3, and a
        ' count of 0 or less leaves only the placeholder.
        Dim shuliang As Integer = MIRIRIA.Bind_zhoushu_drop(xueqi)
        drop_zhouci.Items.Clear()
        drop_zhouci.Items.Add(New ListItem("周次", CStr(0)))
        For myzhou = 1 To shuliang
            drop_zhouci.Items.Add(New ListItem(myzhou.ToString, CStr(myzhou)))
        Next
        drop_zhouci.Items(0).Selected = True
        MIRIRIA = Nothing
    End Sub
    Sub Show_neirong()
        Dim subject As String = ""
        Dim MIRIRIA As New MIRIRIA_FUNCTION
        Dim grade As Integer
        Dim Num As Integer
        Dim subject_str As String
        Dim str_title As String
        Dim dt As New DataTable
        subject_str = ""
        Num = 0
        ' A week value of 0, the placeholder, means the whole term.
        Dim xueqi As Integer = CInt(drop_xueqi.SelectedValue)
        Dim zhouci As Integer = CInt(drop_zhouci.SelectedValue)
        grade = CInt(r_grade.SelectedValue)
        subject = r_subject.SelectedValue
        str_title = ""
        ' For example, week 5 gives "[第5周]".
        If zhouci = 0 Then str_title = "[全学期]" Else str_title = "[第" & zhouci.ToString & "周]"
        ' Num is always 0 here; the other filters come straight from the four selections.
        dt = MIRIRIA.Res_bind_top_All_byShuliang(Num, xueqi, zhouci, "全部", subject, grade)
        ' The summary label joins the selected texts with the row count, so it matches the table
        ' just bound.
        l_sm.Text = "[" & drop_xueqi.SelectedItem.Text & "][" & r_grade.SelectedItem.Text & "][" & r_subject.SelectedItem.Text & "]" & str_title & "[共" & dt.Rows.Count.ToString & "条]"
        g.DataSource = dt.DefaultView
        g.DataBind()
        dt.Dispose()
        MIRIRIA = Nothing
    End Sub
    ''' <summary>
    ''' Only rebuilds the week list, which resets to the placeholder; the grid is not refreshed
    ''' until Btn_show is clicked.
    ''' </summary>
    Protected Sub drop_xueqi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drop_xueqi.SelectedIndexChanged
        BindZhouCi()
    End Sub
    ''' <summary>
    ''' Shows g and hides g_search, so only one result grid is visible at a time.
    ''' </summary>
    Protected Sub Btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_show.Click
        g_search.Visible = False
        g.Visible = True
        Show_neirong()
    End Sub
    Protected Sub btn_search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_search.Click
        g.Visible = False
        g_search.Visible = True
        search()
    End Sub
    Sub search()
        Dim MIRIRIA As New MIRIRIA_FUNCTION
        Dim dt As New DataTable
        Dim subject As String = r_subject.SelectedValue
        Dim key As String = t_key.Text.Trim
        ' An empty key leaves g_search unbound, so it keeps whatever it had before.
        If key = "" Then
            l_search.Text = "请输入要查询的关键词！"
        Else
            l_search.Text = ""
            dt = MIRIRIA.res_search(key, subject)

            ' The typed text is HTML-encoded before it is echoed into the label.
            l_sm.Text = "查询关键词：" & Server.HtmlEncode(t_key.Text) & "  共找到：" & dt.Rows.Count.ToString & "条"
            g_search.DataSource = dt.DefaultView
            g_search.DataBind()
        End If
        dt.Dispose()
        MIRIRIA = Nothing
    End Sub

    Protected Sub g_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles g.PageIndexChanging
        ' The page index is set before Show_neirong rebinds, so the new page comes from a fresh
        ' query with the current filters.
        g.PageIndex = e.NewPageIndex
        Show_neirong()
        g.DataBind()
    End Sub

    Protected Sub g_search_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles g_search.PageIndexChanging
        ' Paging re-runs the search with the current key and subject, so changing either between
        ' pages changes the result set.
        g_search.PageIndex = e.NewPageIndex
        search()
    End Sub
End Class
