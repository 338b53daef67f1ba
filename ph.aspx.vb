''' <summary>
''' Renders a ranking page. It first checks the login cookies and attaches three stylesheets whose
''' paths come from cookie values. It then fills a term list and a week list and builds three HTML
''' ranking panels as strings, which it assigns to labels. Each panel reads the selected term, and
''' the category panel also reads the selected week, so the lists must be bound before any panel is
''' built. On first load Page_Load drives this; the show button rebuilds the same three panels from
''' the posted-back selections, and the back button redirects to index.aspx.
''' </summary>
Public Class ResourceRankingPage
    Inherits System.Web.UI.Page

    Protected WithEvents btn_back As Global.System.Web.UI.WebControls.Button

    Protected WithEvents drop_xueqi As Global.System.Web.UI.WebControls.DropDownList

    Protected WithEvents drop_zhouci As Global.System.Web.UI.WebControls.DropDownList

    Protected WithEvents Btn_show As Global.System.Web.UI.WebControls.Button

    Protected WithEvents l_paihang As Global.System.Web.UI.WebControls.Label

    Protected WithEvents l_fenlei As Global.System.Web.UI.WebControls.Label

    Protected WithEvents L_ziyuan As Global.System.Web.UI.WebControls.Label

    Protected WithEvents R_ziyuan As Global.System.Web.UI.WebControls.Label

    Protected WithEvents foot1 As Global.ASP.foot_ascx

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' MyCSS runs on every request, postbacks included, so the cookie check and stylesheet links
    ''' come before any binding. The lists and panels are built here only on the first request;
    ''' after that only Btn_show_Click rebuilds the panels.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyCSS()

        If Not Page.IsPostBack Then
            ' Order matters: Bind_drop selects the first term, BindZhouCi reads that term to size
            ' the week list, and the panels read both selections. With the week placeholder 0
            ' selected, ShowData_lanmu starts with totals.
            Bind_drop()
            BindZhouCi()
            show_res_paihang(20)
            showData_Zong(10)
            ShowData_lanmu(5)


        End If


        ' Makes the button call the client-side ShowWaiting function before the postback it
        ' triggers.
        Btn_show.Attributes.Add("onclick", "ShowWaiting();")


    End Sub


    ''' <summary>
    ''' Redirects to default.aspx unless the mycount cookie's logined value is "true" and a mystyle
    ''' cookie exists. Response.Redirect with one argument ends the response, so the mystyle reads
    ''' below only run when that cookie is present.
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


        ' Each URL-decoded mystyle value becomes a folder or file name in a stylesheet path. For
        ' example, a Css_width value of w1 gives css/my/w1.css.
        Dim js_css As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_js"))

        Dim my_css As String
        Dim cssF As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_width"))
        my_css = System.Web.HttpUtility.UrlDecode(Request.Cookies("mystyle")("Css_my"))

        Dim mylinkF As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
        mylinkF.Attributes.Add("type", "text/css")
        mylinkF.Attributes.Add("rel", "stylesheet")
        mylinkF.Attributes.Add("href", "css/jq/" & js_css & "/custom.css")

        Header.Controls.Add(mylinkF)


        Dim mylink As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
        mylink.Attributes.Add("type", "text/css")
        mylink.Attributes.Add("rel", "stylesheet")
        mylink.Attributes.Add("href", "css/my/" & cssF & ".css")

        Header.Controls.Add(mylink)


        Dim mylinkD As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
        mylinkD.Attributes.Add("type", "text/css")
        mylinkD.Attributes.Add("rel", "stylesheet")
        mylinkD.Attributes.Add("href", "css/muban/" & my_css & "/css.css")

        Header.Controls.Add(mylinkD)


    End Sub

    ''' <summary>
    ''' Rebuilds the week list for the selected term. Clear drops the old entries, index 0 is a
    ''' placeholder with value 0, and weeks 1 to N follow. For example, N = 18 gives 19 items; if N
    ''' is 0 or less, only the placeholder remains.
    ''' </summary>
    Public Sub BindZhouCi()

        Dim zhouS As Integer
        Dim my_fun As New MIRIRIA_FUNCTION

        Dim theXueqi As Integer = drop_xueqi.SelectedValue
        Dim theZhoushu As Integer = my_fun.Bind_zhoushu_drop(theXueqi)
        drop_zhouci.Items.Clear()
        drop_zhouci.Items.Add(New ListItem("周次", 0))
        For zhouS = 1 To theZhoushu Step 1

            drop_zhouci.Items.Add(New ListItem(zhouS.ToString(), zhouS))

        Next

        drop_zhouci.Items(0).Selected = True

        my_fun = Nothing


    End Sub

    ''' <summary>
    ''' Binds terms from Bind_xueqi_drop, with 说明 as the shown text and 学期 as the value. Items(0)
    ''' needs the source to yield at least one row.
    ''' </summary>
    Public Sub Bind_drop()

        Dim my_fun As New MIRIRIA_FUNCTION
        drop_xueqi.DataSource = my_fun.Bind_xueqi_drop()
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"

        drop_xueqi.DataBind()
        drop_xueqi.Items(0).Selected = True

        my_fun = Nothing



    End Sub

    ''' <summary>
    ''' Builds the overall top list for the selected term. Each block uses the 姓名 value as the
    ''' show.aspx query value and as the small photo file name, and adds text from Tea_zuoyouming.
    ''' </summary>
    Public Sub showData_Zong(ByVal num As Integer)

        Dim star As Integer

        Dim my_fun As New MIRIRIA_FUNCTION

        Dim paihang As String
        Dim temp As New DataTable
        paihang = ""

        temp = my_fun.Tongji_show_ZongShu_top(CInt(drop_xueqi.SelectedValue), num)

        ' Math.Min caps the loop at both num and the returned rows. Asking for 10 with 6 rows
        ' renders 6; zero rows renders nothing, and the label is emptied.
        For star = 0 To Math.Min(num, temp.Rows.Count) - 1 Step 1


            paihang += "<div class=""jbgd_block""><div>"
            paihang += "<a href=show.aspx?tea=" + temp.Rows(star)("姓名") + " target=""_blank"">"
            paihang += "<img src=photo_small/" + temp.Rows(star)("姓名") + ".jpg>"

            paihang += "</a>"

            paihang += "<h2><strong>" + temp.Rows(star)("姓名") + "</strong>[" + temp.Rows(star)("学科") + "]<br>[年级："
            paihang += temp.Rows(star)("年级").ToString + "]"


            paihang += "<br>[资源总数：" + temp.Rows(star)("总数").ToString + "]</h2>"

            paihang += "<p>" + my_fun.Tea_zuoyouming(temp.Rows(star)("姓名")) + "</p>"


            paihang += "</div></div>"


        Next

        ' Assigning Text replaces the label's content, so a rerun from the click handler does not
        ' append to it.
        l_paihang.Text = paihang

        temp.Dispose()



        my_fun = Nothing


    End Sub


    ''' <summary>
    ''' Emits one section per row of Lanmu_Bind_tab. Each section holds up to num people returned by
    ''' Tongji_show_top for that category, the selected term and the selected week.
    ''' </summary>
    Public Sub ShowData_lanmu(ByVal num As Integer)
        Dim shuliang As Integer
        Dim star As Integer

        Dim my_fun As New MIRIRIA_FUNCTION

        Dim lanmu As String
        Dim fenleiname As String
        Dim allLanmu As New DataTable

        allLanmu = my_fun.Lanmu_Bind_tab

        Dim tempres As New DataTable


        lanmu = ""
        Dim zhouci As Integer = CInt(drop_zhouci.SelectedValue)


        ' Picks the suffix for the count column read later: week 0 gives the category name plus
        ' 总数, and week 3 gives the category name plus _3.
        If zhouci = 0 Then
            fenleiname = "总数"
        Else
            fenleiname = "_" + zhouci.ToString
        End If


        For shuliang = 0 To allLanmu.Rows.Count - 1 Step 1

            tempres = my_fun.Tongji_show_top(CInt(drop_xueqi.SelectedValue), num, allLanmu.Rows(shuliang)("名称"), zhouci)

            lanmu += " <div class=""h10""></div>"


            lanmu += "<div class=""tex"" style=""margin-top:-12px;"">"

            '如果是周数排名
            If drop_zhouci.SelectedValue <> 0 Then


                ' The heading names the selected week; the branch below is used when the
                ' placeholder 0 is selected.
                lanmu += "<div class=""tex_6"">" + allLanmu.Rows(shuliang)("名称") + "数排行榜[第" + drop_zhouci.SelectedValue + "周]</div>"

            Else
                lanmu += "<div class=""tex_6"">" + allLanmu.Rows(shuliang)("名称") + "总数排行榜</div>"

            End If


            lanmu += "<div class=""jbgd_box"">"
            lanmu += "<div id=""jbgd"">"


            For star = 0 To Math.Min(num, tempres.Rows.Count) - 1 Step 1


                lanmu += "<div class=""jbgd_block""><div>"
                lanmu += "<a href=show.aspx?tea=" + tempres.Rows(star)("姓名") + " target=""_blank"">"
                lanmu += "<img src=photo_small/" + tempres.Rows(star)("姓名") + ".jpg>"

                lanmu += "</a>"

                lanmu += "<h2><strong>" + tempres.Rows(star)("姓名") + "</strong>[" + tempres.Rows(star)("学科") + "]<br>[年级："
                lanmu += tempres.Rows(star)("年级").ToString + "]"


                ' Reads the count from the column named by the category plus fenleiname, so the
                ' table from Tongji_show_top must contain that column for the chosen week.
                lanmu += "<br>[资源数：" & tempres.Rows(star)(allLanmu.Rows(shuliang)("名称") + fenleiname).ToString & "]</h2>"

                lanmu += "<p>左右</p>"

                lanmu += "</div></div>"


            Next

            lanmu += "<div class=""h30""></div>"

            lanmu += "</div>"
            lanmu += "</div>"
            lanmu += "<div class=""tex_foot""></div>"

        Next


        l_fenlei.Text = lanmu

        allLanmu.Dispose()
        tempres.Dispose()



        my_fun = Nothing


    End Sub

    ''' <summary>
    ''' Splits the top resources into two columns: the first maxH \ 2 rows go to L_ziyuan and the
    ''' rest to R_ziyuan. With 20 rows, left gets 0–9 and right 10–19; with 7 rows, left gets 0–2
    ''' and right 3–6, so an odd extra goes right.
    ''' </summary>
    Public Sub show_res_paihang(ByVal shuliang As Integer)

        Dim star As Integer
        Dim my_fun As New MIRIRIA_FUNCTION

        Dim temprestu As New DataTable

        temprestu = my_fun.Top_res_orderby_tuijiancishu(shuliang, CInt(drop_xueqi.SelectedValue))

        Dim maxH As Integer = temprestu.Rows.Count '最大行数

        Dim leftS As String
        Dim rightS As String

        leftS = ""
        rightS = ""
        For star = 0 To ((maxH \ 2) - 1) Step 1

            ' The bar narrows by 5px per rank: rank 1 is 100px and rank 20 is 5px. Numbering uses
            ' star + 1, so it continues into the right column.
            leftS += "<li><span title=" + temprestu.Rows(star)("推荐").ToString + " style=""width:" & (100 - (star * 5)).ToString & "px;""></span>" & (star + 1).ToString
            leftS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("学科")) + "]"
            leftS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("类别")) + "]"
            leftS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("姓名")) + "]"
            ' Left keeps the first 10 characters of the title before it is HTML-encoded.
            leftS += "<a href=show.aspx?tea=" + temprestu.Rows(star)("姓名") + " target=""_blank"">" + System.Web.HttpUtility.HtmlEncode(Left(temprestu.Rows(star)("标题"), 10))
            leftS += "</a></li>"

        Next


        For star = (maxH \ 2) To maxH - 1 Step 1

            rightS += "<li><span title=" + temprestu.Rows(star)("推荐").ToString + " style=""width:" & (100 - (star * 5)).ToString & "px;""></span>" & (star + 1).ToString
            rightS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("学科")) + "]"
            rightS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("类别")) + "]"
            rightS += "[" + System.Web.HttpUtility.HtmlEncode(temprestu.Rows(star)("姓名")) + "]"
            rightS += "<a href=show.aspx?tea=" + temprestu.Rows(star)("姓名") + " target=""_blank"">" + System.Web.HttpUtility.HtmlEncode(Left(temprestu.Rows(star)("标题"), 10))
            rightS += "</a></li>"

        Next


        L_ziyuan.Text = leftS
        R_ziyuan.Text = rightS


        temprestu.Dispose()

        my_fun = Nothing

    End Sub


    ''' <summary>
    ''' Rebuilds all three panels from the current term and week selections; the lists themselves
    ''' are not rebound here.
    ''' </summary>
    Protected Sub Btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_show.Click


        show_res_paihang(20)
        showData_Zong(10)
        ShowData_lanmu(5)


    End Sub

    ''' <summary>
    ''' Leaves this page for index.aspx.
    ''' </summary>
    Protected Sub btn_back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_back.Click

        Response.Redirect("index.aspx")

    End Sub
End Class
