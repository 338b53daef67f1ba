Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' The public pages at ~/, used as a visitor or a signed-in teacher would. The data they show
' (resources, notices, plans, links, comments) is made through the site's own pages first.
Public Class FrontTests

    ' ---- shared steps ----

    Private Shared Function Enc(s As String) As String
        ' Query values are percent-encoded so that Chinese names and characters such as "&"
        ' survive as one parameter.
        Return Uri.EscapeDataString(s)
    End Function

    ' Uploads a resource on my/res.aspx and returns its link (show_myres.aspx?...) as the
    ' teacher's resource list on tea_content.aspx gives it.
    Private Shared Function Upload(b As Browser, teacher As String, title As String, Optional category As String = "教案", Optional group As Boolean = False) As String
        ' A unique temporary file holds the upload; it is deleted in Finally even when the success
        ' assertion fails.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "front_" & Unique("") & ".txt")
        IO.File.WriteAllText(file, "lesson " & title)
        Try
            ' Loading the page first gives Post the form's hidden fields and lets Field find the
            ' real name of the "up" file input.
            b.Get("my/res.aspx")
            ' r_jiti "1" uploads the resource as a group one, "0" as the teacher's own.
            b.Post(New Dictionary(Of String, String) From {{"radio_type", category}, {"t_biaoti", title}, {"r_jiti", If(group, "1", "0")}, {"btn_add", "x"}},
                   New Dictionary(Of String, String) From {{b.Field("up"), file}})
            Assert.Contains("信息更新正确！", b.Html)
        Finally
            IO.File.Delete(file)
        End Try
        ' The link is read back from the teacher's list rather than from the upload answer.
        Return ResourceLink(b, teacher, title)
    End Function

    Private Shared Function ResourceLink(b As Browser, teacher As String, title As String) As String
        b.Get("tea_content.aspx?xueqi=1&zhouci=0&jiti=0&tea=" & Enc(teacher) & "&leibie=" & Enc("全部"))
        ' The list shows titles HTML-encoded, so the title is encoded and then escaped to match it
        ' literally; the link is returned exactly as it stands in the page.
        Dim m = Regex.Match(b.Html, "href=""(show_myres\.aspx\?id=[^""]*)""[^>]*>" & Regex.Escape(WebUtility.HtmlEncode(title)) & "</a>")
        Assert.True(m.Success, "resource not listed: " & title)
        Return m.Groups(1).Value
    End Function

    Private Shared Function ResId(link As String) As String
        ' The first run of digits after "id="; empty when the link has none.
        Return Regex.Match(link, "id=(\d+)").Groups(1).Value
    End Function

    Private Shared Function PostNotice(b As Browser, title As String, content As String) As String
        b.Get("my/tongzhi.aspx")
        b.Post("t_biaoti", title, "t_neirong", content, "btn_add", "x")
        ' The answer lists each notice as a link whose id precedes the title; the captured id is
        ' what show_tongzhi.aspx takes.
        Dim m = Regex.Match(b.Html, "show_tongzhi\.aspx\?id=(\d+)>\d+>" & Regex.Escape(title))
        Assert.True(m.Success, "notice not posted")
        Return m.Groups(1).Value
    End Function

    Private Shared Function PostPlan(b As Browser, title As String, content As String, schoolLevel As Boolean) As String
        b.Get("my/jihua.aspx")
        ' A dictionary is built instead of the ParamArray form so the school-level box can be
        ' added only when asked.
        Dim f = Browser.Pairs2({"t_biaoti", title, "t_neirong", content, "radio_leixing", "计划", "btn_add", "x"})
        ' "on" is what a browser sends for a ticked checkbox without a value.
        If schoolLevel Then f("chk_grade") = "on"
        b.Post(f)
        Dim m = Regex.Match(b.Html, "show_jihua\.aspx\?id=(\d+)>\d+>" & Regex.Escape(title))
        Assert.True(m.Success, "plan not posted")
        Return m.Groups(1).Value
    End Function

    Private Shared Sub AddLink(b As Browser, title As String, url As String)
        b.Get("my/addlink.aspx")
        b.Post("T_title", title, "T_link", url, "Btn_save", "x")   ' "推荐为公共资源" is ticked by default
        Assert.Contains("影响数据行数1", b.Html)
    End Sub

    ' Sets one web.config appSetting through XML.aspx, then waits until the given page shows it in
    ' force.
    Private Shared Sub SetConfig(key As String, value As String, b As Browser, path As String, ready As Func(Of String, Boolean))
        ' A fresh cookie-less browser posts the setting; b is used only to poll the page.
        Dim x As New Browser()
        x.Get("XML.aspx")
        x.Post("xiangmu", key, "TextBox1", value, "Button1", "Button")
        ' Polls up to 40 times one second apart, returning as soon as ready accepts the page, so a
        ' new setting has about forty seconds to take effect.
        For i = 1 To 40
            Threading.Thread.Sleep(1000)
            If ready(b.Get(path)) Then Return
        Next
        Assert.Fail(key & " did not become " & value)
    End Sub

    Private Shared Function Visits(html As String) As Integer
        ' CInt of an empty match throws, so a page without the visit counter fails the test.
        Return CInt(Regex.Match(html, "访问次数:(\d+)").Groups(1).Value)
    End Function

    Private Shared Function DocField(html As String, name As String) As String
        ' Matches the label and a full-width colon, skips one optional opening span, and captures
        ' text up to the next "<", e.g. "标题：<span id=a>x</span>" gives "x".
        Return Regex.Match(html, name & "：(?:<span[^>]*>)?([^<]*)<").Groups(1).Value
    End Function

    ' The comment total of the signed-in teacher, from the statistics page my/tongji.aspx.
    Private Shared Function MyCommentTotal(b As Browser) As Integer
        b.Get("my/tongji.aspx")
        ' Takes the row labelled for comments and captures its run of numeric cells.
        Dim cells = Regex.Match(b.Html, "<td>评论</td>((?:<td>-?\d+</td>)+)").Groups(1).Value
        Dim nums = Regex.Matches(cells, "-?\d+")
        ' The last cell is read as the total, e.g. "<td>2</td><td>5</td>" gives 5; a missing row
        ' leaves no numbers and indexing throws.
        Return CInt(nums(nums.Count - 1).Value)
    End Function

    ' The statistics table of index.aspx (the marquee above it links teachers too).
    Private Shared Function IndexTable(html As String) As String
        ' Singleline lets the lazy match cross lines; it stops at the first closing table tag
        ' after the container.
        Return Regex.Match(html, "index_of_Content_NeiRong"">.*?</table>", RegexOptions.Singleline).Value
    End Function

    ' A teacher's first category count (教案) in that table, display mode 2.
    Private Shared Function IndexCount(html As String, teacher As String) As Integer
        ' The cell right after a teacher's link is taken as the count; CInt throws when the
        ' teacher is not listed.
        Return CInt(Regex.Match(IndexTable(html), ">" & teacher & "</a></td><td>(\d+)</td>").Groups(1).Value)
    End Function

    Private Shared Function Grid(html As String, id As String) As String
        ' Lazy up to the first closing table tag, so a table nested in the grid would end the
        ' match early.
        Return Regex.Match(html, "<table[^>]*id=""" & id & """.*?</table>", RegexOptions.Singleline).Value
    End Function

    ' ---- sign-in ----

    <Fact>
    Public Sub DefaultSignsInToIndexAndWrongPasswordShowsError()
        SiteData.Ready()
        Dim b As New Browser()
        b.Get("Default.aspx")
        Assert.Contains("提示：没有启用验证机制，可以不用输入验证码！", b.Html)
        ' A wrong password must leave no sign-in cookie; the ".x" key makes Post also send the
        ' ImageButton's ".y".
        b.Post("t_user", "张三", "t_mm", "wrong", "btn_tijiao.x", "3")
        Assert.Contains("老师：没找到你的信息呀！确认账户密码是否正确！", b.Html)
        Assert.Null(b.CookieValue("mycount"))
        b.Post("t_user", "张三", "t_mm", "pw1", "btn_tijiao.x", "3")
        ' Url holds the address after redirects, so this checks where the sign-in landed.
        Assert.EndsWith("/index.aspx", b.Url)
        Assert.Contains("logined=true", b.CookieValue("mycount"))
        Assert.Contains("Css_js=start", b.CookieValue("mystyle"))
        Assert.Contains("[我的主页]", b.Html)
    End Sub

    <Fact>
    Public Sub LoginPanelWelcomesAndSignsOut()
        Dim b = SiteData.Teacher("李四", "pw2")
        Assert.Contains("欢迎您的到来：李四老师", b.Html)
        Assert.Equal("text/html; charset=utf-8", b.ContentType)
        Assert.Contains("【进入我的备课簿】", b.Html)
        ' The sign-out ImageButton, posted with its coordinates.
        b.Post("ImageButton1.x", "3")
        Assert.Contains("成功退出！", b.Html)
        Assert.Null(b.CookieValue("mycount"))
        b.Get("login.aspx")
        Assert.Contains("name=""T_xingming""", b.Html)
        Assert.DoesNotContain("欢迎您的到来", b.Html)
    End Sub

    ' ---- home page ----

    <Fact>
    Public Sub IndexFiltersStatisticsNoticesAndMarquee()
        Dim b = SiteData.Teacher("张三", "pw1")
        ' The current week is read from the sign-in cookie so the filter matches where the new
        ' upload will be counted.
        Dim week = Regex.Match(b.CookieValue("mycount"), "zhouci=(\d+)").Groups(1).Value
        b.Get("index.aspx")
        ' The baseline count is taken under the same filter that is posted again after the upload.
        b.Post("r_xianshileibie", "2", "r_grade", "1", "r_subject", "语文", "drop_zhouci", week, "Btn_show", "x")
        Dim before = IndexCount(b.Html, "张三")
        Dim title = "首页" & Unique(""), notice = "通知" & Unique("")
        Upload(b, "张三", title)
        PostNotice(b, notice, "请各位老师准时参加")

        b.Get("index.aspx")
        Assert.Contains("[年级]二年级", b.Html)                                   ' grade 2 preselected
        Assert.Matches("<marquee[^>]*>\s*<a href=""ph.aspx""[^>]*>\s*<span[^>]*><font color=red>最新资源：</font>.*?张三-" & title, b.Html)
        Assert.Contains(notice, Regex.Match(b.Html, "<span id=""L_news"">.*?</span>", RegexOptions.Singleline).Value)
        Assert.Contains("协作式电子备课系统", b.Html)                              ' foot.ascx
        Assert.Contains("实验学校", b.Html)

        b.Post("r_xianshileibie", "2", "r_grade", "1", "r_subject", "语文", "drop_zhouci", week, "Btn_show", "x")
        Assert.Contains("[学期]第一学期   [年级]一年级   [学科]语文  [周次]" & week, b.Html)
        Assert.Contains("<td>姓名</td><td>教案</td>", IndexTable(b.Html))
        ' Exactly one more resource is expected under the same filter.
        Assert.Equal(before + 1, IndexCount(b.Html, "张三"))
        Assert.Contains("show.aspx?tea=李四", IndexTable(b.Html))
        Assert.DoesNotContain("show.aspx?tea=王五", IndexTable(b.Html))

        ' Display mode 1 with week "0" switches both the table and the header to the other
        ' subject.
        b.Post("r_xianshileibie", "1", "r_grade", "1", "r_subject", "数学", "drop_zhouci", "0", "Btn_show", "x")
        Assert.Contains("[学科]数学  [周次]周次", b.Html)
        Assert.Contains("show.aspx?tea=王五>", IndexTable(b.Html))
        Assert.DoesNotContain("show.aspx?tea=张三", IndexTable(b.Html))
    End Sub

    ' XML.aspx rewrites one setting; the corner box of index.aspx shows plans of the level set there.
    <Fact>
    Public Sub XmlPageChangesASettingAndTheIndexCornerBoxFollows()
        Dim b = SiteData.Teacher("张三", "pw1")
        Dim plan = "个人计划" & Unique("")
        ' The plan is made with the personal level so it is absent while the box shows level 1.
        PostPlan(b, plan, "第一周备课安排", False)                    ' level 0: a personal plan
        b.Get("index.aspx")
        Assert.Contains("<span id=""L_youxia_title"">教学计划</span>", b.Html)
        Assert.DoesNotContain(plan, b.Html)                            ' the box shows level 1
        Try
            ' The poll succeeds once the lowered level lets the personal plan appear on the page b
            ' fetched.
            SetConfig("ShouYeXianShi_youxiajiao_jibie", "0", b, "index.aspx", Function(h) h.Contains(plan))
            Dim box = Regex.Match(b.Html, "<span id=""L_youxia_content"">.*?</ul>", RegexOptions.Singleline).Value
            Assert.Contains(plan & "<br>[张三]", box)
        Finally
            ' Restoring level 1 and waiting until the plan is gone keeps the setting unchanged for
            ' other tests.
            SetConfig("ShouYeXianShi_youxiajiao_jibie", "1", b, "index.aspx", Function(h) Not h.Contains(plan))
        End Try
    End Sub

    ' The marquee links to ph.aspx, the ranking page; it lists fewer than 10 teachers without fault.
    <Fact>
    Public Sub MarqueeLeadsToTheRankingPage()
        Dim b = SiteData.Teacher("王五", "pw3")
        Dim title = "排" & Unique("")
        Dim link = Upload(b, "王五", title, "课件")
        ' The new resource is rated with a large score before the ranking page is read.
        b.Get("doc.aspx?type=3&zh=" & Enc("王五") & "&bh=" & ResId(link) & "&score=1000")
        b.Get("index.aspx")
        ' The first link inside the marquee is taken as its target.
        Dim href = Regex.Match(b.Html, "<marquee[^>]*>\s*<a href=""([^""]*)""").Groups(1).Value
        Assert.Equal("ph.aspx", href)
        b.Get(href)
        Assert.Contains("教案总数排行榜", b.Html)
        Assert.Contains("课件总数排行榜", b.Html)
        For Each t In {"张三", "李四", "王五"}
            ' Every teacher appears in the ranking even though fewer than ten are listed.
            Assert.Matches("<strong>" & t & "</strong>\[[^\]]+\]<br>\[年级：1\]<br>\[资源总数：\d+\]", b.Html)
        Next
        Assert.Contains("[数学][课件][王五]<a href=show.aspx?tea=王五 target=""_blank"">" & title & "</a>", b.Html)
        ' Posting a week switches the ranking headings to that week.
        b.Post("drop_zhouci", "1", "Btn_show", "x")
        Assert.Contains("教案数排行榜[第1周]", b.Html)
    End Sub

    ' The ranking list shows a title with markup characters as text.
    <Fact>
    Public Sub RankingPageShowsATitleAsText()
        Dim b = SiteData.Teacher("王五", "pw3")
        ' Three unique characters plus markup characters; the assertion expects them HTML-encoded.
        Dim title = Unique("").Substring(0, 3) & "A&B<1>"
        Dim link = Upload(b, "王五", title, "课件")
        b.Get("doc.aspx?type=3&zh=" & Enc("王五") & "&bh=" & ResId(link) & "&score=5000")
        b.Get("ph.aspx")
        Assert.Contains("[数学][课件][王五]<a href=show.aspx?tea=王五 target=""_blank"">" & WebUtility.HtmlEncode(title) & "</a>", b.Html)
    End Sub

    ' ---- a teacher's page ----

    <Fact>
    Public Sub ShowPageHasMottoAnnouncementLinksTabsAndCountsVisits()
        Dim z = SiteData.Teacher("张三", "pw1")
        ' Unique values keep the assertions from matching data left by earlier runs.
        Dim motto = "学而不厌" & Unique(""), notice = "公告" & Unique(""), linkTitle = "L" & Unique("")
        z.Get("my/zuoyouming.aspx")
        z.Post("T_zuoyouming", motto, "Btn_save", "x")
        z.Get("my/gonggao.aspx")
        z.Post("t_neirong", notice, "btn_save", "x")
        AddLink(z, linkTitle, "http://example.com/" & linkTitle)

        ' The page is viewed as another signed-in teacher.
        Dim v = SiteData.Teacher("李四", "pw2")
        v.Get("Show.aspx?tea=" & Enc("张三"))
        Assert.Contains("张三老师&nbsp&nbsp简介：座右铭：" & motto, v.Html)
        Assert.Contains(notice & "<br>", v.Html)
        Assert.Matches("<a href=http://example.com/" & linkTitle & " +target=_blank>" & linkTitle & "</a>", v.Html)
        Assert.Contains("学科:语文", v.Html)
        ' The link to the visitor's own page carries the visitor's name URL-encoded with lowercase
        ' hex.
        Assert.Contains("<a href=show.aspx?&tea=" & WebUtility.UrlEncode("李四").ToLower() & " target=_parent>我的备课簿</a>", v.Html)
        For Each q In {"jiti=0&tea=张三&xueke=语文&leibie=全部", "jiti=1&tea=张三&xueke=语文&leibie=全部&nianji=1",
                         "jiti=0&tea=张三&xueke=语文&leibie=教案", "jiti=0&tea=张三&xueke=语文&leibie=课件"}
            Assert.Contains("value=""tea_content.aspx?xueqi=1&zhouci=0&" & q & """", v.Html)
        Next
        ' Each view of the page adds one to the counter, so a second view must read one more.
        Dim first = Visits(v.Html)
        v.Get("Show.aspx?tea=" & Enc("张三"))
        Assert.Equal(first + 1, Visits(v.Html))

        v.Get("Show.aspx")                                            ' no teacher: back to the home page
        Assert.EndsWith("/index.aspx", v.Url)
    End Sub

    <Fact>
    Public Sub TeaContentListsATeachersAndTheGroupsResourcesPaged()
        Dim b = SiteData.Teacher("王五", "pw3")
        Dim tag = Unique("")
        Dim groupTitle = "集体" & tag
        Upload(b, "王五", groupTitle, "课件", True)
        ' Ten own uploads plus the group one give at least 11, more than one page of ten.
        For i = 1 To 10
            Upload(b, "王五", "页" & tag & "-" & i, "课件")
        Next
        b.Get("tea_content.aspx?xueqi=1&zhouci=0&jiti=0&tea=" & Enc("王五") & "&xueke=" & Enc("数学") & "&leibie=" & Enc("课件"))
        Dim total = CInt(Regex.Match(b.Html, "<h3>课件--\[共(\d+)条\]</h3>").Groups(1).Value)
        Assert.True(total >= 11)
        ' Ceiling division into pages of ten, e.g. total 11 gives (11 + 9) \ 10 = 2; each page
        ' needs one content div and one tab.
        Dim pages = (total + 9) \ 10
        Assert.Equal(pages, Regex.Matches(b.Html, "<div id=con_neirong_\d+").Count)
        Assert.Equal(pages, Regex.Matches(b.Html, "onClick=""setTab\('neirong',\d+,\d+\)""").Count)
        ' The first page holds a full ten items.
        Assert.Equal(10, Regex.Matches(Regex.Match(b.Html, "<div id=con_neirong_1>.*?</div>", RegexOptions.Singleline).Value, "<li>").Count)
        For i = 1 To 10
            Assert.Contains(">页" & tag & "-" & i & "</a>", b.Html)
        Next
        Assert.Contains(">" & groupTitle & "</a>", b.Html)

        ' The group list must show the group upload and none of the own ones.
        b.Get("tea_content.aspx?xueqi=1&zhouci=0&jiti=1&tea=" & Enc("王五") & "&xueke=" & Enc("数学") & "&leibie=" & Enc("全部") & "&nianji=1")
        Assert.Matches("<h3>集体备课--\[共\d+条\]</h3>", b.Html)
        Assert.Contains(">" & groupTitle & "</a></span><span class=""rightbox_content_right"">[课件]", b.Html)
        Assert.DoesNotContain("页" & tag, b.Html)

        b.Get("tea_content.aspx?xueqi=0&zhouci=0&jiti=0&tea=" & Enc("王五") & "&xueke=" & Enc("数学") & "&leibie=" & Enc("课件"))   ' term 0: all terms
        Assert.Contains(">页" & tag & "-1</a>", b.Html)
        b.Get("tea_content.aspx?xueqi=0&zhouci=0&jiti=1&tea=" & Enc("王五") & "&xueke=" & Enc("数学") & "&leibie=" & Enc("全部") & "&nianji=1")
        Assert.Contains(">" & groupTitle & "</a>", b.Html)
    End Sub

    ' ---- a resource: open, edit, details, comments ----

    <Fact>
    Public Sub ShowMyresOpensAResourceAndCountsTheRead()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "阅读" & Unique("")
        Dim link = Upload(z, "张三", title)
        Dim v = SiteData.Teacher("李四", "pw2")
        ' With shareone at TRUE, the value the other tests restore, a visitor opening the link
        ' gets the group-editing view.
        v.Get(link)
        Assert.Contains("李四老师正在编辑修改集体备课：==教案资源==《" & title & "》", v.Html)
        Assert.Contains("id=""t_url_open"" value=""", v.Html)
        Assert.Contains("id=""t_zuozhe"" value=""张三""", v.Html)
        ' Two opens must leave a read count of 2.
        v.Get(link)
        v.Get("doc.aspx?type=1&zh=" & Enc("张三") & "&bh=" & ResId(link))
        Assert.Equal("2", DocField(v.Html, "阅读次数"))
    End Sub

    ' savemyres.aspx takes what the online editor posts: the file and the fields show_myres.aspx
    ' built in t_url_save (shareone off: another teacher saves a copy, the author an edit).
    <Fact>
    Public Sub SavemyresSavesANewCopyOrAnEdit()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "编辑" & Unique("")
        Dim link = Upload(z, "张三", title)
        Dim v = SiteData.Teacher("李四", "pw2")
        Try
            ' The poll waits until the visitor's view of the link switches to plain browsing.
            SetConfig("shareone", "FALSE", v, link, Function(h) h.Contains("老师正在浏览："))
            Assert.Contains("李四老师正在浏览：张三老师的教案中的文件：《" & title & "》", v.Html)
            ' The save path is HTML-decoded from the field; its backslash-separated parts tell a
            ' visitor's copy (ADD) from an author's edit (EDIT).
            Dim save = WebUtility.HtmlDecode(Regex.Match(v.Html, "id=""t_url_save"" value=""([^""]*)""").Groups(1).Value)
            Assert.Contains("\ADD\", save)
            Dim answer = PostEditor(v, save, "copy by 李四")
            Assert.Equal("成功保存文件[" & title & "]！正确：更新添加信息！", answer)
            Dim copy = ResourceLink(v, "李四", title)
            ' The copy's dizhi parameter names the stored file, which is fetched from uploadfile/
            ' to check its content.
            Dim dizhi = WebUtility.UrlDecode(Regex.Match(copy, "dizhi=([^&]*)").Groups(1).Value)
            Assert.Equal("copy by 李四", v.Get("uploadfile/" & dizhi))

            z.Get(link)
            Assert.Contains("张三老师正在编辑修改：教案中的文件：《" & title & "》", z.Html)
            save = WebUtility.HtmlDecode(Regex.Match(z.Html, "id=""t_url_save"" value=""([^""]*)""").Groups(1).Value)
            ' The author's path carries the resource id after EDIT.
            Assert.Contains("\EDIT\" & ResId(link) & "\", save)
            Assert.Equal("成功保存文件[" & title & "]！正确:更新完成！", PostEditor(z, save, "edited by 张三"))
            z.Get("doc.aspx?type=1&zh=" & Enc("张三") & "&bh=" & ResId(link))
            Assert.Equal("1", DocField(z.Html, "修改次数"))
            Assert.Equal("edited by 张三", z.Get("uploadfile/" & WebUtility.UrlDecode(Regex.Match(link, "dizhi=([^&]*)").Groups(1).Value)))
        Finally
            ' TRUE is restored and the poll waits until the group-editing view is back.
            SetConfig("shareone", "TRUE", v, link, Function(h) h.Contains("老师正在编辑修改集体备课"))
        End Try
    End Sub

    ' The editor's post: the document and SaveFilename, with the teacher's cookies.
    Private Shared Function PostEditor(b As Browser, saveFilename As String, content As String) As String
        ' A separate client sharing the browser's cookies posts as that teacher while leaving the
        ' browser's page state untouched.
        Using client As New HttpClient(New HttpClientHandler With {.CookieContainer = b.Cookies})
            Dim multi As New MultipartFormDataContent()
            multi.Add(New StringContent(saveFilename), "SaveFilename")
            ' The document goes as a UTF-8 part named "file".
            multi.Add(New ByteArrayContent(Text.Encoding.UTF8.GetBytes(content)), "file", "doc.txt")
            Return client.PostAsync(New Uri(New Uri(Browser.BaseUrl), "savemyres.aspx"), multi).Result.Content.ReadAsStringAsync().Result
        End Using
    End Function

    ' A teacher who puts his own name in the link of another teacher's resource still only saves a
    ' copy; savemyres.aspx stores only the resource formats of my/res.aspx and shows the title as text.
    <Fact>
    Public Sub SavemyresEditsOnlyOwnResourcesAndStoresOnlyResourceFormats()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "A&B <1>" & Unique("")
        Dim link = Upload(z, "张三", title)
        Dim v = SiteData.Teacher("李四", "pw2")
        Try
            SetConfig("shareone", "FALSE", v, link, Function(h) h.Contains("老师正在浏览："))
            ' Putting the visitor's own name in the tea parameter must still yield a copy path,
            ' not an edit.
            v.Get(Regex.Replace(link, "&tea=[^&]*", "&tea=" & Enc("李四")))
            Assert.DoesNotContain("李四老师正在编辑修改：", v.Html)
            Dim save = WebUtility.HtmlDecode(Regex.Match(v.Html, "id=""t_url_save"" value=""([^""]*)""").Groups(1).Value)
            Assert.Contains("\ADD\", save)

            ' The fifth backslash-separated part holds the stored file name; changing its .txt to
            ' .aspx must be refused and nothing stored under that name.
            Dim parts = save.Split("\"c)
            parts(4) = parts(4).Replace(".txt", ".aspx")
            Assert.StartsWith("错误：无法保存文件", PostEditor(v, String.Join("\", parts), "copy by 李四"))
            Assert.DoesNotContain("copy by 李四", v.Get("uploadfile/" & WebUtility.UrlDecode(parts(4))))

            ' The unchanged path still succeeds, with the title shown HTML-encoded.
            Assert.Equal("成功保存文件[" & WebUtility.HtmlEncode(title) & "]！正确：更新添加信息！", PostEditor(v, save, "copy by 李四"))
        Finally
            SetConfig("shareone", "TRUE", v, link, Function(h) h.Contains("老师正在编辑修改集体备课"))
        End Try
    End Sub

    <Fact>
    Public Sub DocShowsDetailsCommentsAndTakesARating()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "详情" & Unique("")
        ' The resource is uploaded as a group one, which the details page reports in its
        ' main-preparation field.
        Dim id = ResId(Upload(z, "张三", title, "课件", True))
        Dim v = SiteData.Teacher("王五", "pw3")
        Dim q = "&zh=" & Enc("张三") & "&bh=" & id
        v.Get("doc.aspx?type=1" & q)
        Assert.Equal(title, DocField(v.Html, "标题"))
        Assert.Equal("课件", DocField(v.Html, "类别"))
        Assert.Equal("是", DocField(v.Html, "主备课"))
        Assert.Equal("0", DocField(v.Html, "推荐级别"))
        ' type=3 records the score and answers starting with it; the details then show it as the
        ' level.
        Assert.StartsWith("3", v.Get("doc.aspx?type=3" & q & "&score=3"))
        v.Get("doc.aspx?type=1" & q)
        Assert.Equal("3", DocField(v.Html, "推荐级别"))
        ' type=2 lists comments; with none it shows the empty placeholder.
        Assert.StartsWith("暂无！", v.Get("doc.aspx?type=2" & q))
        v.Get("pinglun_add_del.aspx?type=1010&name=" & Enc("张三") & "&ID=" & id & "&comment=" & Enc("条理清楚的课件"))
        Assert.Contains("条理清楚的课件<br><br>", v.Get("doc.aspx?type=2" & q))
        v.Get("pinglun_add_del.aspx?type=1010&name=" & Enc("张三") & "&ID=" & id & "&comment=" & Enc("A&B 1<2 3>2"))
        ' A comment with markup characters must come back HTML-encoded.
        Assert.Contains("A&amp;B 1&lt;2 3&gt;2<br><br>", v.Get("doc.aspx?type=2" & q))
        Assert.StartsWith("暂无", v.Get("doc.aspx?type=1&zh=" & Enc("张三") & "&bh=0"))   ' unknown resource
    End Sub

    <Fact>
    Public Sub DocShowsATitleAsText()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "A&B <1>" & Unique("")
        Dim id = ResId(Upload(z, "张三", title))
        z.Get("doc.aspx?type=1&zh=" & Enc("张三") & "&bh=" & id)
        Assert.Equal(WebUtility.HtmlEncode(title), DocField(z.Html, "标题"))
    End Sub

    <Fact>
    Public Sub PinglunAddsAndDeletesACommentWithItsCounters()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim id = ResId(Upload(z, "张三", "评论" & Unique("")))
        Dim v = SiteData.Teacher("李四", "pw2")
        ' The statistics total is read before and after so the check does not depend on earlier
        ' comments.
        Dim total = MyCommentTotal(v)
        Dim q = "&zh=" & Enc("张三") & "&bh=" & id
        Dim text = "评" & Unique("") & "写得很好"
        Assert.StartsWith("OK", v.Get("pinglun_add_del.aspx?type=1010&name=" & Enc("张三") & "&ID=" & id & "&comment=" & Enc(text)))
        v.Get("doc.aspx?type=1" & q)
        Assert.Equal("1", DocField(v.Html, "评论次数"))
        Assert.Equal(total + 1, MyCommentTotal(v))
        ' The delete call in the comment list carries the comment id after the author's name,
        ' followed by the resource id and type 1101.
        Dim del = Regex.Match(v.Get("doc.aspx?type=2" & q), "DelCommentData\(""张三"",(\d+)," & id & ",1101\)")
        Assert.True(del.Success)
        ' Deleting with type 1101 takes the comment id as ID and the resource as resid.
        Assert.StartsWith("OK", v.Get("pinglun_add_del.aspx?type=1101&name=" & Enc("张三") & "&ID=" & del.Groups(1).Value & "&resid=" & id))
        v.Get("doc.aspx?type=1" & q)
        Assert.Equal("0", DocField(v.Html, "评论次数"))
        Assert.Equal(total, MyCommentTotal(v))
        Assert.StartsWith("暂无！", v.Get("doc.aspx?type=2" & q))

        ' A one-character comment is refused and must not change the total.
        Assert.StartsWith("错误提示：未填写留言内容或者留言内容太短", v.Get("pinglun_add_del.aspx?type=1010&name=" & Enc("张三") & "&ID=" & id & "&comment=" & Enc("好")))
        Assert.Equal(total, MyCommentTotal(v))
    End Sub

    ' Only the one who wrote a comment deletes it.
    <Fact>
    Public Sub PinglunDeletesOnlyOwnComments()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim id = ResId(Upload(z, "张三", "评论" & Unique("")))
        Dim v = SiteData.Teacher("李四", "pw2")
        Dim q = "&zh=" & Enc("张三") & "&bh=" & id
        Dim text = "评" & Unique("") & "例题很好"
        Assert.StartsWith("OK", v.Get("pinglun_add_del.aspx?type=1010&name=" & Enc("张三") & "&ID=" & id & "&comment=" & Enc(text)))
        Dim del = Regex.Match(v.Get("doc.aspx?type=2" & q), "DelCommentData\(""张三"",(\d+)," & id & ",1101\)")
        Assert.True(del.Success)
        Dim w = SiteData.Teacher("王五", "pw3")
        ' A third teacher's delete must be refused, leaving the comment and its count of 1.
        Assert.DoesNotContain("OK", w.Get("pinglun_add_del.aspx?type=1101&name=" & Enc("张三") & "&ID=" & del.Groups(1).Value & "&resid=" & id))
        Assert.Contains(text, w.Get("doc.aspx?type=2" & q))
        w.Get("doc.aspx?type=1" & q)
        Assert.Equal("1", DocField(w.Html, "评论次数"))
    End Sub

    ' ---- messages, colleagues, terms ----

    <Fact>
    Public Sub TeaLiuyanLeavesAndDeletesAMessage()
        Dim v = SiteData.Teacher("王五", "pw3")
        v.Get("tea_liuyan.aspx?tea=" & Enc("张三"))
        Dim text = "留言" & Unique("") & "周五教研"
        ' The message is left on the other teacher's message page.
        v.Post("T_liu", text, "btn_liu", "x")
        Assert.Contains("提示：添加正确", v.Html)
        ' Only a delete link next to the poster's own name is captured.
        Dim del = Regex.Match(v.Html, text & "<br><font style=""font-weight: bold"">王五</font>[^<]*<a href=(tea_liuyan\.aspx\?tea=张三&id=\d+)>")
        Assert.True(del.Success)
        ' Short text is rejected with its own message.
        v.Post("T_liu", "太短了", "btn_liu", "x")
        Assert.Contains("请填写内容，或内容太短！", v.Html)
        v.Get(del.Groups(1).Value)
        Assert.Contains("提示：影响数据行数1", v.Html)
        Assert.DoesNotContain(text, v.Html)
    End Sub

    ' Only the one who left a message deletes it there.
    <Fact>
    Public Sub TeaLiuyanDeletesOnlyOwnMessages()
        Dim v = SiteData.Teacher("王五", "pw3")
        v.Get("tea_liuyan.aspx?tea=" & Enc("张三"))
        Dim text = "留言" & Unique("") & "周四听课"
        v.Post("T_liu", text, "btn_liu", "x")
        Dim del = Regex.Match(v.Html, text & "<br><font style=""font-weight: bold"">王五</font>[^<]*<a href=(tea_liuyan\.aspx\?tea=张三&id=\d+)>")
        Assert.True(del.Success)
        Dim l = SiteData.Teacher("李四", "pw2")
        ' Another teacher following the same delete link must affect no row, and the message
        ' stays.
        l.Get(del.Groups(1).Value)
        Assert.DoesNotContain("提示：影响数据行数1", l.Html)
        v.Get("tea_liuyan.aspx?tea=" & Enc("张三"))
        Assert.Contains(text, v.Html)
    End Sub

    <Fact>
    Public Sub TeaSamesubjectListsColleaguesAndChooseXueqiListsTerms()
        Dim b = SiteData.Teacher("王五", "pw3")
        b.Get("tea_samesubject.aspx?tea=" & Enc("张三"))
        Assert.Contains("姓名：张三</a>", b.Html)
        Assert.Contains("班级：二班<br>姓名：李四</a>", b.Html)
        ' The viewing teacher teaches another subject and must not be listed.
        Assert.DoesNotContain("王五", b.Html)
        b.Get("choose_xueqi.aspx?tea=" & Enc("张三"))
        Dim term = Regex.Match(b.Html, "<li><a href=""([^""]*)"" class=""xg"" rel=""nofollow"" target=_parent>第一学期</a></li>")
        Assert.True(term.Success)
        ' The term link is HTML-decoded and carries the name URL-encoded with lowercase hex.
        Assert.Equal("show.aspx?tea=" & WebUtility.UrlEncode("张三").ToLower() & "&xueqi=1", WebUtility.HtmlDecode(term.Groups(1).Value))
        b.Get(WebUtility.HtmlDecode(term.Groups(1).Value))
        Assert.Contains("张三老师&nbsp&nbsp简介：", b.Html)
    End Sub

    ' ---- notices, plans, links ----

    <Fact>
    Public Sub NoticesShowOneAndAll()
        Dim b = SiteData.Teacher("张三", "pw1")
        Dim title = "通知" & Unique("")
        Dim id = PostNotice(b, title, "周三下午开会")
        b.Get("show_tongzhi.aspx?id=" & id)
        Assert.Contains("<b>标题：</b>" & title & "<br><b>发布：</b>张三", b.Html)
        Assert.Contains("周三下午开会", b.Html)
        Assert.Contains("<a href=show_tongzhi_all.aspx>", b.Html)
        b.Get("show_tongzhi_all.aspx")
        ' The list entry links back to the same notice id.
        Assert.Matches("\(\d+\)" & title & "<br>\[发布\]：张三<br>\[时间\]：[^<]+<br><br><a href=show_tongzhi.aspx\?id=" & id & ">", b.Html)
    End Sub

    <Fact>
    Public Sub PlansListedByTypeLevelTermAndShownOne()
        Dim b = SiteData.Teacher("张三", "pw1")
        Dim title = "校计划" & Unique("")
        Dim id = PostPlan(b, title, "学校教学工作安排", True)      ' level 3: school
        b.Get("show_jihua_all.aspx")
        ' Listing by type and level; the school plan shows only for this combination of the three
        ' posted.
        b.Post("radio_leibie", "计划", "radio_jibie", "学校", "btn_show", "x")
        Assert.Matches("\(\d+\)" & title & "<br>\[张三\]\[[^\]]+\]<br><a href=show_jihua.aspx\?id=" & id & ">", b.Html)
        b.Post("radio_leibie", "计划", "radio_jibie", "教师", "btn_show", "x")
        Assert.DoesNotContain(title, b.Html)
        b.Post("radio_leibie", "总结", "radio_jibie", "学校", "btn_show", "x")
        Assert.DoesNotContain(title, b.Html)
        b.Get("show_jihua.aspx?id=" & id)
        Assert.Contains("<b>标题：</b>" & title & "<br><b>发布：</b>张三", b.Html)
        Assert.Contains("学校教学工作安排", b.Html)
    End Sub

    <Fact>
    Public Sub LinksShowOwnSubjectAndAll()
        Dim z = SiteData.Teacher("张三", "pw1")
        Dim title = "L" & Unique("")
        AddLink(z, title, "http://example.org/" & title)
        z.Get("show_link.aspx")
        Assert.Contains("张三老师提供的资源链接：", z.Html)
        Assert.Contains("所有语文学科教师提供的资源链接：", z.Html)
        Assert.Contains("[张三]<a href=http://example.org/" & title & " target=_blank>" & title & "</a>", z.Html)
        Dim w = SiteData.Teacher("王五", "pw3")
        w.Get("show_link.aspx")
        Assert.Contains("所有数学学科教师提供的资源链接：", w.Html)
        Assert.DoesNotContain(title, w.Html)
        w.Get("show_link_index.aspx")
        ' The index list adds subject and teacher and ends the title with an ellipsis.
        Assert.Contains("[语文][张三]推荐地址：<a href=http://example.org/" & title & " target=_blank>" & title & "…</a>", w.Html)
        AddLink(z, title & "&1<2", "http://example.org/?a=1&b=" & title)
        ' Both the "&" in the address and the markup in the title must be HTML-encoded.
        Assert.Contains("[张三]<a href=http://example.org/?a=1&amp;b=" & title & " target=_blank>" & title & "&amp;1&lt;2</a>", z.Get("show_link.aspx"))
    End Sub

    ' ---- browsing, search, print ----

    <Fact>
    Public Sub ResMainListsAndSearchesTitles()
        Dim b = SiteData.Teacher("张三", "pw1")
        Dim title = "浏览" & Unique("")
        Upload(b, "张三", title)
        b.Get("res_main.aspx")
        ' Before any post the filter shows its preselected grade.
        Assert.Matches("<span id=""l_sm"">\[第一学期\]\[二年级\]\[语文\]\[全学期\]\[共\d+条\]", b.Html)
        b.Post("r_grade", "1", "r_subject", "语文", "Btn_show", "显示")
        Assert.Matches("<span id=""l_sm"">\[第一学期\]\[一年级\]\[语文\]\[全学期\]\[共\d+条\]", b.Html)
        Assert.Contains("<td>" & title & "</td><td>张三</td>", Grid(b.Html, "g"))
        b.Post("r_grade", "1", "r_subject", "数学", "Btn_show", "显示")
        Assert.DoesNotContain(title, Grid(b.Html, "g"))
        b.Post("r_subject", "语文", "t_key", title, "btn_search", "查询")
        ' The unique title makes the search find exactly one row.
        Assert.Contains("查询关键词：" & title & "  共找到：1条", b.Html)
        Assert.Contains("<td>" & title & "</td>", Grid(b.Html, "g_search"))
        b.Post("t_key", "", "btn_search", "查询")
        Assert.Contains("请输入要查询的关键词！", b.Html)
    End Sub

    <Fact>
    Public Sub TestPageListsTitlesContainingOne()
        Dim b = SiteData.Teacher("李四", "pw2")
        Dim title = "T1" & Unique("")
        ' The title begins with "T1", so it contains the "1" the page lists by.
        Upload(b, "李四", title)
        b.Get("test.aspx")
        Assert.Contains("<td>" & title & "</td>", b.Html)
    End Sub

    <Fact>
    Public Sub DayinAddsToThePrintListAndShowsIt()
        Dim b = SiteData.Teacher("李四", "pw2")
        ' A unique .doc address keeps the print entry distinct from earlier runs.
        Dim title = "打印" & Unique(""), addr = "2026/1/" & Unique("") & ".doc"
        Assert.StartsWith("OK", b.Get("dayin_1.aspx?name=" & Enc("李四") & "&url=" & Enc(addr) & "&title=" & Enc(title)))
        b.Get("dayin.aspx")
        Assert.Contains("<a href=dayin_2.aspx?id=" & addr & " target=_blank>" & title & "<br>[点此准备打印>>>]</a>", b.Html)
        ' Filtering the print list by author shows the entry only for its own author.
        b.Post("t_xm", "李四", "btn_show", "x")
        Assert.Contains("<b>[作者]</b>李四<br>", b.Html)
        Assert.Contains(title, b.Html)
        b.Post("t_xm", "王五", "btn_show", "x")
        Assert.DoesNotContain(title, b.Html)
        b.Get("dayin_2.aspx?id=" & addr)
        Assert.Contains(addr & """/>", b.Html)
    End Sub

    ' ---- the remaining pages ----

    <Fact>
    Public Sub ShowTopResRendersAsItIs()
        ' A browser with no cookies, so the page is rendered for an anonymous visitor.
        Dim b As New Browser()
        b.Get("show_top_res.aspx")
        Assert.Contains("<form method=""post"" action=""show_top_res.aspx"" id=""form1"">", b.Html)
        Assert.DoesNotContain("Exception", b.Html)
    End Sub

    ' nginx refuses a body over client_max_body_size (20m) with NeatUpload/Error413.aspx.
    <Fact>
    Public Sub UploadOverTheLimitShowsError413Page()
        Dim b = SiteData.Teacher("张三", "pw1")
        b.Get("my/res.aspx")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "front_big_" & Unique("") & ".txt")
        ' 21 × 1024 × 1024 = 22,020,096 zero bytes, just over the 20 MiB limit.
        IO.File.WriteAllBytes(file, New Byte(21 * 1024 * 1024 - 1) {})
        Try
            ' The form is posted with the oversized file so that the limit page is returned
            ' instead of the resource page.
            b.Post(New Dictionary(Of String, String) From {{"t_biaoti", "太大的文件"}, {"btn_add", "x"}}, New Dictionary(Of String, String) From {{b.Field("up"), file}})
        Finally
            IO.File.Delete(file)
        End Try
        Assert.Contains("<h1>Upload Too Large</h1>", b.Html)
        Assert.Contains("You are attempting an upload which is too large.", b.Html)
    End Sub
End Class
