Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' The teacher back office, ~/my/: each page used by a signed-in teacher as a browser would.
Public Class TeacherTests
    ''' <summary>
    ''' Each name becomes my/&lt;name&gt;.aspx; every page is checked for the menu, and every one
    ''' must send a visitor without a valid sign-in to login.aspx.
    ''' </summary>
    Private Shared ReadOnly MyPages() As String = {"res", "res_guan", "tongji", "basic", "mima", "mypic", "zuoyouming", "style",
        "liuyan", "gonggao", "addlink", "tongzhi", "jihua", "wangluo"}

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Ready runs before every test, but its isReady
    ''' flag lets it lay the data only once.
    ''' </summary>
    Public Sub New()
        SiteData.Ready()
    End Sub

    ''' <summary>
    ''' Returns the inner HTML of the first span with this id, matched lazily across lines, or ""
    ''' when there is none; for example, &lt;span id="Message" class="a"&gt;ok&lt;/span&gt; gives
    ''' "ok", and a nested span would end the match at its own &lt;/span&gt;.
    ''' </summary>
    Private Shared Function Span(b As Browser, id As String) As String
        Return Regex.Match(b.Html, "<span id=""" & id & """[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups(1).Value
    End Function

    ''' <summary>
    ''' The extension is what the site's type check sees and the content is what gets stored; the
    ''' random 8-character name keeps files from colliding, and most of them are left in the temp
    ''' folder.
    ''' </summary>
    Private Shared Function TextFile(content As String, Optional ext As String = ".txt") As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "t" & Guid.NewGuid().ToString("N").Substring(0, 8) & ext)
        IO.File.WriteAllText(path, content)
        Return path
    End Function

    ''' <summary>
    ''' One field name to local path pair, the shape Browser.Post takes for the files it uploads.
    ''' </summary>
    Private Shared Function Files(field As String, path As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{field, path}}
    End Function

    ' A GET that reports the status and Location without following redirects (the outside host is never reached).
    Private Shared Function RawGet(b As Browser, path As String) As HttpResponseMessage
        ' Sharing the browser's CookieContainer carries its sign-in, and turning off redirects
        ' lets the caller read a 302 and its Location; .Result blocks until the response arrives.
        Using client As New HttpClient(New HttpClientHandler With {.CookieContainer = b.Cookies, .AllowAutoRedirect = False})
            Return client.GetAsync(New Uri(New Uri(Browser.BaseUrl), path)).Result
        End Using
    End Function

    <Fact>
    Public Sub ToolbuttonShowsTheMenuAndSendsVisitorsToLogin()
        Dim t = SiteData.Teacher("张三", "pw1")
        For Each p In MyPages
            Dim html = t.Get("my/" & p & ".aspx")
            ' Each page must render without a server error page, whose stack trace would carry
            ' text ending in "Exception]".
            Assert.DoesNotContain("Exception]", html)
            Assert.Contains("<a href=""res_guan.aspx"">资源管理</a>", html)
            Assert.Contains("<a href=""jihua.aspx"">计划总结</a>", html)
        Next
        Dim visitor As New Browser()
        ' A cookie the site did not sign is no sign-in.
        visitor.Cookies.Add(New Uri(Browser.BaseUrl), New Cookie("mycount", Regex.Replace(t.CookieValue("mycount"), "jibie=\d+", "jibie=9")))
        For Each p In MyPages
            visitor.Get("my/" & p & ".aspx")
            ' Browser follows redirects, so Url is the final address after the site's redirect.
            Assert.EndsWith("/login.aspx", visitor.Url)
        Next
    End Sub

    <Fact>
    Public Sub UploadedResourceIsStoredListedCountedAndDeleted()
        Dim t = SiteData.Teacher("张三", "pw1")
        Dim title = Unique("课件资源")
        ' The 课件 counter of row 1 of tongji_1 before the upload; the last step of this test
        ' expects it to return to this value.
        Dim before = Sql("main", "select 课件总数 from tongji_1 where 编号=1")
        t.Get("my/res.aspx")
        ' The file field's posted name is read from the page with Field rather than assumed to be
        ' "up".
        t.Post(New Dictionary(Of String, String) From {{"radio_type", "课件"}, {"t_biaoti", title}, {"btn_add", "x"}}, Files(t.Field("up"), TextFile("lesson " & title)))
        Assert.Contains("信息更新正确！", Span(t, "Message"))
        ' sqlite3 separates columns with "|", and each teacher has a database file named after
        ' them; the row gives the number, category, subject and download path, such as
        ' "n|课件|语文|year/month/n.txt".
        Dim row = Sql("张三", "select 号码, 类别, 学科, 下载地址 from res where 标题='" & title & "'").Split("|"c)
        Assert.Equal({"课件", "语文"}, {row(1), row(2)})
        ' The stored path is year/month/number.txt under uploadfile, built from the server's
        ' current date.
        Assert.Matches("^" & Now.Year & "/" & Now.Month & "/\d+\.txt$", row(3))
        ' A browser with no cookies reads the stored file, so the download needs no sign-in.
        Assert.Equal("lesson " & title, New Browser().Get("uploadfile/" & row(3)))
        ' The upload also writes a row into the subject database's table named after the subject,
        ' a row into temp_top_1, and adds one to the counter of tongji_1.
        Assert.Equal("1", Sql("subject", "select count(*) from 语文 where 号码='" & row(0) & "' and 标题='" & title & "'"))
        Assert.Equal("1", Sql("main", "select count(*) from temp_top_1 where 号码='" & row(0) & "' and 姓名='张三'"))
        Assert.Equal(CInt(before) + 1, CInt(Sql("main", "select 课件总数 from tongji_1 where 编号=1")))

        ' res_guan.aspx lists it; its delete link removes the file and the rows, and the counters go back.
        t.Get("my/res_guan.aspx")
        t.Post("btn_show_res", "x")
        Assert.Contains("<td>" & title & "</td><td>课件</td>", t.Html)
        ' The page HTML-encodes & in the href, so the link is decoded before it is followed; it is
        ' the first res_guan.aspx?haoma= link for this row's number.
        Dim del = WebUtility.HtmlDecode(Regex.Match(t.Html, "href=""(res_guan\.aspx\?haoma=" & row(0) & "[^""]*)""").Groups(1).Value)
        t.Get("my/" & del)
        Assert.Contains("提示：删除成功！", Span(t, "l_message"))
        Assert.DoesNotContain(title, t.Html)
        ' Deleting removes the stored file, the rows in all three databases, and the one added to
        ' the counter.
        Assert.False(IO.File.Exists(IO.Path.Combine(SiteDir(), "uploadfile", row(3))))
        Assert.Equal("0", Sql("张三", "select count(*) from res where 号码='" & row(0) & "'"))
        Assert.Equal("0", Sql("subject", "select count(*) from 语文 where 号码='" & row(0) & "'"))
        Assert.Equal("0", Sql("main", "select count(*) from temp_top_1 where 号码='" & row(0) & "'"))
        Assert.Equal(before, Sql("main", "select 课件总数 from tongji_1 where 编号=1"))
    End Sub

    <Fact>
    Public Sub ResourceDeleteLinkOfAnotherTeacherDeletesNothing()
        Dim owner = SiteData.Teacher("王五", "pw3")
        Dim title = Unique("教案资源")
        owner.Get("my/res.aspx")
        owner.Post(New Dictionary(Of String, String) From {{"radio_type", "教案"}, {"t_biaoti", title}, {"btn_add", "x"}}, Files(owner.Field("up"), TextFile("plan " & title)))
        Assert.Contains("信息更新正确！", Span(owner, "Message"))
        owner.Get("my/res_guan.aspx")
        owner.Post("btn_show_res", "x")
        Dim row = Sql("王五", "select 号码, 学科, 下载地址 from res where 标题='" & title & "'").Split("|"c)
        ' The owner's own delete link for the new row, which the other teacher then replays.
        Dim del = WebUtility.HtmlDecode(Regex.Match(owner.Html, "href=""(res_guan\.aspx\?haoma=" & row(0) & "[^""]*)""").Groups(1).Value)
        ' Without a link the replay would only load res_guan.aspx, and the checks below would
        ' prove nothing.
        Assert.NotEqual("", del)
        Dim t = SiteData.Teacher("张三", "pw1")
        t.Get("my/" & del)
        Assert.DoesNotContain("提示：删除成功！", Span(t, "l_message"))
        Assert.True(IO.File.Exists(IO.Path.Combine(SiteDir(), "uploadfile", row(2))))
        ' row(1) is the owner's subject, which names the table in the subject database.
        Assert.Equal("1", Sql("subject", "select count(*) from " & row(1) & " where 号码='" & row(0) & "'"))
        Assert.Equal("1", Sql("main", "select count(*) from temp_top_1 where 号码='" & row(0) & "'"))
    End Sub

    <Fact>
    Public Sub ResourceUploadRefusesMissingTitleWrongTypeAndTooLargeFile()
        Dim t = SiteData.Teacher("李四", "pw2")
        t.Get("my/res.aspx")
        ' An empty title is refused before the file is looked at.
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", ""}, {"btn_add", "x"}}, Files("up", TextFile("x")))
        Assert.Contains("李四老师：请填写文件标题！", Span(t, "Message"))
        ' A title with no file is refused with its own message.
        t.Post("t_biaoti", Unique("无文件"), "btn_add", "x")
        Assert.Contains("李四老师：没有选择上传文件！", Span(t, "Message"))
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", Unique("图片")}, {"btn_add", "x"}}, Files("up", TextFile("x", ".gif")))
        Assert.Contains("上传文件不符合格式要求", Span(t, "Message"))
        ' A refused type makes l_geshi list the allowed types, .txt among them.
        Assert.Contains("记事本文件[.txt]", Span(t, "l_geshi"))
        ' upfilemaxsize is 10 (MB of 1,024,000 bytes): 10.5 of them are refused.
        Dim big = TextFile(New String("a"c, 10752000))
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", Unique("大文件")}, {"btn_add", "x"}}, Files("up", big))
        ' 10,752,000 / 1,024,000 = 10.5, so the message reports 10.5M against the 10M limit.
        Assert.Contains("李四老师：文件太大(请小于10M)；您的上传：10.5M", Span(t, "Message"))
        IO.File.Delete(big)
        ' None of the refused posts may leave a row; the LIKE patterns match the prefixes that
        ' Unique added to each title.
        Assert.Equal("0", Sql("李四", "select count(*) from res where 标题 like '大文件%' or 标题 like '图片%' or 标题 like '无文件%'"))
    End Sub

    <Fact>
    Public Sub StatisticsShowOwnCountsByWeekAndAllTeachers()
        Dim t = SiteData.Teacher("王五", "pw3")
        t.Get("my/res.aspx")
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", Unique("统计教案")}, {"btn_add", "x"}}, Files("up", TextFile("x")))
        ' The highest week in this teacher's res table is taken as the week given to the upload
        ' just made.
        Dim week = CInt(Sql("王五", "select max(周次) from res"))
        ' In tongji_1, row 编号=3 is read as this teacher's row; its columns are the 教案 count for
        ' that week, the 教案 total and the overall total.
        Dim counts = Sql("main", "select 教案_" & week & ", 教案总数, 总数 from tongji_1 where 编号=3").Split("|"c)
        t.Get("my/tongji.aspx")
        ' Cells of the 教案 row of the teacher's own table, one per week from week 1, with the total
        ' last, so week 5 is cells(4).
        Dim cells = Regex.Matches(Regex.Match(t.Html, "<tr><td>教案</td>(.*?)</tr>").Groups(1).Value, "<td>(\d+)</td>")
        Assert.Equal(counts(0), cells(week - 1).Groups(1).Value)
        Assert.Equal(counts(1), cells(cells.Count - 1).Groups(1).Value)
        Assert.Contains("<tr><td>评论</td>", t.Html)
        t.Post("Btn_All", "x")
        Assert.Contains("<th width=""50"">教案总数</th>", t.Html)
        Assert.Contains("<th width=""50"">评论总数</th>", t.Html)
        ' The all-teachers table lists name, subject, grade 1, overall total, then 教案 total, in
        ' that order.
        Assert.Contains("<tr><td>王五</td><td>数学</td><td>1</td><td>" & counts(2) & "</td><td>" & counts(1) & "</td>", t.Html)
        Assert.Contains("<tr><td>张三</td><td>语文</td>", t.Html)
        ' Choosing a week in drop_zhouci switches the columns to that week's counts.
        t.Post("Btn_All", "x", "drop_zhouci", week.ToString())
        Assert.Contains("<th width=""50"">教案_" & week & "</th>", t.Html)
    End Sub

    <Fact>
    Public Sub BasicShowsDetailsAndChangesTheClass()
        Dim t = SiteData.Teacher("王五", "pw3")
        t.Get("my/basic.aspx")
        Assert.Contains("<b>姓名：</b>王五<br><b>学科：</b>数学<br><b>年级：</b>1<br>", Span(t, "L_basic"))
        ' btn_xiugai opens the class editor, and an empty class is refused.
        t.Post("btn_xiugai", "x")
        t.Post("t_banji", "", "brn_save", "x")
        Assert.Equal("提示：请填写班级！", Span(t, "message"))
        Try
            t.Post("t_banji", "五班", "brn_save", "x")
            Assert.Contains("修改成功！", Span(t, "message"))
            Assert.Contains("<b>班级：</b>五班", Span(t, "L_basic"))
            Assert.Equal("五班", Sql("main", "select 班级 from t_docu where 姓名='王五'"))
        Finally
            ' Finally puts back 一班, the class the assertion after the block expects, even when a
            ' check fails.
            t.Post("t_banji", "一班", "brn_save", "x")
        End Try
        Assert.Contains("<b>班级：</b>一班", Span(t, "L_basic"))
    End Sub

    <Fact>
    Public Sub PasswordChangeNeedsTheOldOneAndTheNewOneSignsIn()
        Dim t = SiteData.Teacher("王五", "pw3")
        t.Get("my/mima.aspx")
        ' A wrong old password is refused.
        t.Post("t_jiu", "wrong", "t_xin", "new3", "Btn_xiugai", "x")
        Assert.Contains("修改失败！", Span(t, "L_sm"))
        Try
            t.Post("t_jiu", "pw3", "t_xin", "new3", "Btn_xiugai", "x")
            Assert.Contains("修改成功！", Span(t, "L_sm"))
            ' Once the password is changed, the old one no longer yields the mycount sign-in
            ' cookie.
            Assert.Null(SiteData.Teacher("王五", "pw3").CookieValue("mycount"))
            Assert.Contains("欢迎您的到来：王五老师", SiteData.Teacher("王五", "new3").Get("login.aspx"))
        Finally
            t.Get("my/mima.aspx")
            ' The page still answers this session after the change; putting pw3 back matters
            ' because every other test signs in with it.
            t.Post("t_jiu", "new3", "t_xin", "pw3", "Btn_xiugai", "x")
        End Try
        Assert.Contains("欢迎您的到来：王五老师", SiteData.Teacher("王五", "pw3").Get("login.aspx"))
    End Sub

    ' Width and height from a JPEG's SOF0 header.
    Private Shared Function JpegSize(bytes() As Byte) As String
        ' Scans for the FF C0 (SOF0) marker, skipping the FF D8 start bytes at 0 and 1; from the
        ' marker come 2 length bytes, 1 precision byte, height at i+5..i+6 and width at i+7..i+8,
        ' all big-endian. The bound keeps i+8 inside the array, and a file without SOF0 gives "".
        For i = 2 To bytes.Length - 9
            If bytes(i) = &HFF AndAlso bytes(i + 1) = &HC0 Then Return (bytes(i + 7) * 256 + bytes(i + 8)) & "x" & (bytes(i + 5) * 256 + bytes(i + 6))
        Next
        Return ""
    End Function

    <Fact>
    Public Sub PhotoUploadMakesPhotoAndThumbnail()
        Dim t = SiteData.Teacher("王五", "pw3")
        For Each folder In {"photo", "photo_small"}
            ' Clears this teacher's photos from earlier runs so the checks see this upload;
            ' File.Delete does not throw when the file is missing.
            IO.File.Delete(IO.Path.Combine(SiteDir(), folder, "王五.jpg"))
        Next
        t.Get("my/mypic.aspx")
        t.Post(New Dictionary(Of String, String) From {{"btn_add", "x"}}, Files("up", TextFile("x", ".gif")))
        Assert.Contains("王五老师：上传文件不符合格式要求！", Span(t, "Message"))
        t.Post(New Dictionary(Of String, String) From {{"btn_add", "x"}}, Files("up", IO.Path.Combine(SiteData.DataDir, "IMG_0042.JPG")))
        ' A successful upload leaves Message empty.
        Assert.Equal("", Span(t, "Message"))
        Assert.Contains("<img src=""../photo/王五.jpg""", t.Html)
        Assert.Equal(HttpStatusCode.OK, RawGet(t, "photo/王五.jpg").StatusCode)
        ' IMG_0042.JPG is 40x30: scaled to 150 and 80 wide, keeping its shape.
        Assert.Equal("150x112", JpegSize(IO.File.ReadAllBytes(IO.Path.Combine(SiteDir(), "photo", "王五.jpg"))))
        Assert.Equal("80x60", JpegSize(IO.File.ReadAllBytes(IO.Path.Combine(SiteDir(), "photo_small", "王五.jpg"))))
    End Sub

    <Fact>
    Public Sub MottoIsSavedAndShownOnThePersonalPage()
        Dim t = SiteData.Teacher("王五", "pw3")
        Dim motto = Unique("学而不厌")
        t.Get("my/zuoyouming.aspx")
        ' An empty motto is refused.
        t.Post("T_zuoyouming", "", "Btn_save", "x")
        Assert.Equal("错误：请填写内容！", Span(t, "message"))
        t.Post("T_zuoyouming", motto, "Btn_save", "x")
        Assert.Contains("提示：保存成功！", Span(t, "message"))
        ' The personal page Show.aspx takes the teacher's name, URL-encoded, in tea.
        Assert.Contains(motto, t.Get("Show.aspx?tea=" & WebUtility.UrlEncode("王五")))
    End Sub

    <Fact>
    Public Sub StyleChoosesATemplateAndRewritesTheCookie()
        Dim t = SiteData.Teacher("张三", "pw1")
        t.Get("my/style.aspx")
        ' No zhuti= link means no templates have been imported yet; the administrator imports them
        ' and the page is loaded again.
        If Not t.Html.Contains("zhuti=") Then
            ' The administrator imports the shipped upload/muban/muban.xls.
            Dim a = SiteData.Admin()
            a.Get("admin/muban.aspx")
            a.Post("Btn_daoru_info", "x")
            Assert.Contains("导入正确", a.Html)
            t.Get("my/style.aspx")
        End If
        ' Group 1 is the whole link with id, zhuti and mm; group 2 is the URL-encoded template
        ' value.
        Dim links = Regex.Matches(t.Html, "<a href=(style\.aspx\?id=\d+&zhuti=([^&]*)&mm=\d+)>")
        Dim current = Sql("张三", "select 模板 from mystyle")
        ' Any template other than the current one, so the choice visibly changes; First throws if
        ' there is none.
        Dim other = links.Cast(Of Match)().First(Function(m) WebUtility.UrlDecode(m.Groups(2).Value) <> current)
        Try
            t.Get("my/" & other.Groups(1).Value)
            Assert.Contains("提示：选择正确完成！", Span(t, "l_show"))
            Dim chosen = WebUtility.UrlDecode(other.Groups(2).Value)
            Assert.Equal(chosen, Sql("张三", "select 模板 from mystyle"))
            Dim parts = chosen.Split(","c)
            ' A template value holds three comma-separated parts that become the mystyle cookie,
            ' so "a,b,c" gives "Css_js=a&Css_width=b&Css_my=c".
            Assert.Equal("Css_js=" & parts(0) & "&Css_width=" & parts(1) & "&Css_my=" & parts(2), t.CookieValue("mystyle"))
        Finally
            ' Puts the template back with a link that carries only zhuti, without id or mm.
            t.Get("my/style.aspx?zhuti=" & WebUtility.UrlEncode(current))
        End Try
        Assert.Equal(current, Sql("张三", "select 模板 from mystyle"))
    End Sub

    <Fact>
    Public Sub MessagesLeftForMeAreReadAndDeleted()
        Dim text = Unique("王老师您好")
        Dim visitor = SiteData.Teacher("张三", "pw1")
        ' Another teacher, signed in, leaves a message on this teacher's tea_liuyan page.
        visitor.Get("tea_liuyan.aspx?tea=" & WebUtility.UrlEncode("王五"))
        visitor.Post("T_liu", text, "btn_liu", "x")
        Dim t = SiteData.Teacher("王五", "pw3")
        t.Get("my/liuyan.aspx")
        ' Each entry shows content, time and author, then a liuyan.aspx?id= delete link; the
        ' span's HTML is the assertion message if no entry matches.
        Dim entry = Regex.Match(Span(t, "L_all"), "<b>\[内容\]</b>" & text & "<br><b>\[时间\]</b>[^<]*<br><b>\[留言人\]</b>张三<br><a href=(liuyan\.aspx\?id=\d+)>")
        Assert.True(entry.Success, Span(t, "L_all"))
        ' Following the delete link removes the message from the page and from the teacher's
        ' liuyan table.
        t.Get("my/" & entry.Groups(1).Value)
        Assert.DoesNotContain(text, t.Html)
        Assert.Equal("0", Sql("王五", "select count(*) from liuyan where 内容='" & text & "'"))
        ' & and < in a message come back HTML-encoded, both on the sender's page and in the
        ' owner's list; this message is left in place.
        visitor.Post("T_liu", text & " A&B 1<2", "btn_liu", "x")
        Assert.Contains(text & " A&amp;B 1&lt;2<br><font", visitor.Html)
        Assert.Contains("<b>[内容]</b>" & text & " A&amp;B 1&lt;2<br>", t.Get("my/liuyan.aspx"))
    End Sub

    <Fact>
    Public Sub AnnouncementsAreAddedAndDeleted()
        Dim t = SiteData.Teacher("王五", "pw3")
        Dim text = Unique("下周一开家长会")
        t.Get("my/gonggao.aspx")
        t.Post("t_neirong", "", "btn_save", "x")
        Assert.Equal("错误：请填写内容，或者内容太短！", Span(t, "Message"))
        ' 49 characters are refused, under the message's limit of 48.
        t.Post("t_neirong", New String("长"c, 49), "btn_save", "x")
        Assert.Equal("错误：内容太长，小于48字！", Span(t, "Message"))
        t.Post("t_neirong", text, "btn_save", "x")
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        ' The delete link follows the announcement's text in L_all.
        Dim del = Regex.Match(Span(t, "L_all"), text & "[^<]*<a href=(gonggao\.aspx\?id=\d+)>")
        Assert.True(del.Success)
        Assert.Contains(text, t.Get("Show.aspx?tea=" & WebUtility.UrlEncode("王五")))
        t.Get("my/" & del.Groups(1).Value)
        Assert.DoesNotContain(text, Span(t, "L_all"))
    End Sub

    <Fact>
    Public Sub LinksAreAddedPrivateOrPublicAndDeleted()
        Dim t = SiteData.Teacher("王五", "pw3")
        Dim mine = Unique("私人链接"), pub = Unique("公共链接")
        t.Get("my/addlink.aspx")
        ' An empty address is refused.
        t.Post("T_title", "x", "T_link", "", "Btn_save", "x")
        Assert.Equal("请检查标题或地址是否正确！", Span(t, "message"))
        Dim bad = Unique("无协议链接")
        t.Post("T_title", bad, "T_link", "www.example.com", "Btn_save", "x")
        Assert.Equal("请检查标题或地址是否正确！", Span(t, "message"))
        ' An address without a protocol is refused and stored nowhere.
        Assert.Equal("0", Sql("王五", "select count(*) from link where 标题='" & bad & "'"))
        ' The box "推荐为公共资源" has no value attribute: a browser posts "on" when it is ticked.
        t.Post("T_title", mine, "T_link", "http://mine.example/", "ch_all", "", "Btn_save", "x")
        Assert.Equal("<font color=blue>提示：影响数据行数1</font>", Span(t, "message"))
        t.Post("T_title", pub, "T_link", "http://pub.example/", "ch_all", "on", "Btn_save", "x")
        ' The message span now carries the notice twice: once left from the private link and once
        ' for the ticked public one.
        Assert.Equal("<font color=blue>提示：影响数据行数1</font><font color=blue>提示：影响数据行数1</font>", Span(t, "message"))
        Assert.Contains("<a href=http://mine.example/ target=_blank>" & mine & "</a>", t.Html)
        ' Another teacher's public link list shows the public link and not the private one.
        Dim all = SiteData.Teacher("张三", "pw1").Get("show_link_index.aspx")
        Assert.Contains(pub, all)
        Assert.DoesNotContain(mine, all)
        t.Get("my/addlink.aspx")
        For Each title In {mine, pub}
            ' Each link title is followed by its [删除] link.
            Dim del = Regex.Match(t.Html, ">" & title & "</a><a href=(addlink\.aspx\?id=\d+)>\[删除\]")
            t.Get("my/" & del.Groups(1).Value)
            Assert.Equal("<font color=blue>提示：影响数据行数1</font>", Span(t, "message"))
            Assert.DoesNotContain(title, t.Html)
        Next
    End Sub

    <Fact>
    Public Sub NoticeIsPostedWithAttachmentAndDeletedByLevel3Only()
        Dim low = SiteData.Teacher("李四", "pw2")
        low.Get("my/tongzhi.aspx")
        ' A teacher without the right level gets the refusal and no form, so no title box is on
        ' the page.
        Assert.Equal("对不起，您没有权限发布通知！", Span(low, "Message"))
        Assert.DoesNotContain("t_biaoti", low.Html)

        Dim t = SiteData.Teacher("张三", "pw1")
        Dim title = Unique("期末考试安排")
        t.Get("my/tongzhi.aspx")
        t.Post("t_biaoti", "", "t_neirong", "内容", "btn_add", "x")
        Assert.Contains("张三老师：请填写标题或内容！", Span(t, "Message"))
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", title}, {"t_neirong", "第二十周"}, {"btn_add", "x"}}, Files("up", TextFile("x", ".gif")))
        Assert.Contains("上传文件不符合格式要求", Span(t, "Message"))
        ' ch_jinji ticked makes the notice urgent, stored as 紧急 = 1.
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", title}, {"t_neirong", "第二十周 考试"}, {"ch_jinji", "on"}, {"btn_add", "x"}}, Files("up", TextFile("notice")))
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        Dim row = Sql("main", "select 内容, 文件地址, 紧急, 发布人 from temp_tongzhi where 标题='" & title & "'").Split("|"c)
        ' The space in the content is stored as &nbsp;; row(1) is the file name under
        ' upload/tongzhi.
        Assert.Equal({"第二十周&nbsp;考试", "1", "张三"}, {row(0), row(2), row(3)})
        Dim file = IO.Path.Combine(SiteDir(), "upload", "tongzhi", row(1))
        Assert.Equal("notice", IO.File.ReadAllText(file))
        ' The delete link carries the stored file name in fname and the row id; Regex.Escape keeps
        ' the dots in the name literal, and the optional </font> lets the entry match with or
        ' without a font tag.
        Dim del = Regex.Match(Span(t, "l_list"), title & "<br>\[张三\][^<]*(?:</font>)?</a><a href=(tongzhi\.aspx\?fname=" & Regex.Escape(row(1)) & "&id=\d+)>\[删除\]")
        Assert.True(del.Success)
        t.Get("my/" & del.Groups(1).Value)
        Assert.DoesNotContain(title, t.Html)
        Assert.False(IO.File.Exists(file))
        Assert.Equal("0", Sql("main", "select count(*) from temp_tongzhi where 标题='" & title & "'"))

        ' An allowed type in upper case, and a notice of another teacher that this one's delete link does not reach.
        Dim upper = Unique("大写扩展名")
        ' An allowed extension in upper case is accepted.
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", upper}, {"t_neirong", "内容"}, {"btn_add", "x"}}, Files("up", TextFile("upper", ".TXT")))
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        Dim upperFile = IO.Path.Combine(SiteDir(), "upload", "tongzhi", Sql("main", "select 文件地址 from temp_tongzhi where 标题='" & upper & "'"))
        Assert.Equal("upper", IO.File.ReadAllText(upperFile))
        Dim other = Unique("他人通知")
        Dim otherFile = IO.Path.Combine(SiteDir(), "upload", "tongzhi", other & ".txt")
        IO.File.WriteAllText(otherFile, "other")
        ' A notice by another teacher is written directly into the table; the insert prints
        ' nothing, so Sql returns the new id printed by last_insert_rowid.
        Dim otherId = Sql("main", "insert into temp_tongzhi(标题,内容,发布人,年级,文件地址,紧急,其他) values('" & other & "','内容','李四',1,'" & other & ".txt',0,'wu'); select last_insert_rowid();")
        ' Posing this teacher's delete link with the other notice's fname and id must leave both
        ' the row and its file.
        t.Get("my/tongzhi.aspx?fname=" & other & ".txt&id=" & otherId)
        Assert.Equal("1", Sql("main", "select count(*) from temp_tongzhi where id=" & otherId))
        Assert.True(IO.File.Exists(otherFile))
    End Sub

    <Fact>
    Public Sub PlanAndSummaryArePostedAndDeletedByLevel3Only()
        Dim low = SiteData.Teacher("李四", "pw2")
        low.Get("my/jihua.aspx")
        ' A teacher without the right level gets the refusal in l_leibie and no form.
        Assert.Equal("对不起，您无法在这儿发布教研计划，个人计划在资源上传部分！", Span(low, "l_leibie"))
        Assert.DoesNotContain("t_biaoti", low.Html)

        Dim t = SiteData.Teacher("张三", "pw1")
        Dim plan = Unique("教研计划"), summary = Unique("学期总结")
        t.Get("my/jihua.aspx")
        Assert.Equal("可以发布校级的计划或总结！", Span(t, "l_leibie"))
        t.Post("t_biaoti", plan, "t_neirong", "", "btn_add", "x")
        Assert.Equal("张三老师：请填写标题或内容！", Span(t, "Message"))
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", plan}, {"t_neirong", "内容"}, {"btn_add", "x"}}, Files("up", TextFile("x", ".gif")))
        Assert.Contains("上传文件不符合格式要求", Span(t, "Message"))
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", plan}, {"t_neirong", "计划内容"}, {"btn_add", "x"}}, Files("up", TextFile("plan")))
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        ' A summary with no file, with 总结 chosen and chk_grade ticked, is stored as 类别 1, 级别 3 and
        ' 文件地址 "wu"; the plan, posted without them, gets 0 and 0.
        t.Post("t_biaoti", summary, "t_neirong", "总结内容", "radio_leixing", "总结", "chk_grade", "on", "btn_add", "x")
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        Dim planRow = Sql("main", "select 类别, 级别, 文件地址 from temp_jihua where 标题='" & plan & "'").Split("|"c)
        Assert.Equal({"0", "0"}, {planRow(0), planRow(1)})
        Assert.Equal("plan", IO.File.ReadAllText(IO.Path.Combine(SiteDir(), "upload", "jihua", planRow(2))))
        Assert.Equal("1|3|wu", Sql("main", "select 类别, 级别, 文件地址 from temp_jihua where 标题='" & summary & "'"))
        For Each title In {plan, summary}
            ' Each title is followed in l_list by the poster's name and a jihua.aspx delete link
            ' carrying fname and id.
            Dim del = Regex.Match(Span(t, "l_list"), title & "<br>\[张三\][^<]*</a><a href=(jihua\.aspx\?fname=[^&]*&id=\d+)>\[删除\]")
            Assert.True(del.Success)
            t.Get("my/" & del.Groups(1).Value)
            Assert.DoesNotContain(title, t.Html)
        Next
        ' Deleting the plan also removes its uploaded file.
        Assert.False(IO.File.Exists(IO.Path.Combine(SiteDir(), "upload", "jihua", planRow(2))))
        Assert.Equal("0", Sql("main", "select count(*) from temp_jihua where 标题 in ('" & plan & "','" & summary & "')"))

        ' An allowed type in upper case, and a plan of another teacher that this one's delete link does not reach.
        Dim upper = Unique("大写扩展名")
        t.Get("my/jihua.aspx")
        t.Post(New Dictionary(Of String, String) From {{"t_biaoti", upper}, {"t_neirong", "内容"}, {"btn_add", "x"}}, Files("up", TextFile("upper", ".TXT")))
        Assert.Contains("影响数据行数1", Span(t, "Message"))
        Assert.Equal("upper", IO.File.ReadAllText(IO.Path.Combine(SiteDir(), "upload", "jihua", Sql("main", "select 文件地址 from temp_jihua where 标题='" & upper & "'"))))
        Dim other = Unique("他人计划")
        Dim otherFile = IO.Path.Combine(SiteDir(), "upload", "jihua", other & ".txt")
        IO.File.WriteAllText(otherFile, "other")
        ' As with notices, a plan by another teacher is inserted directly, and the printed
        ' last_insert_rowid gives its id.
        Dim otherId = Sql("main", "insert into temp_jihua(标题,内容,发布人,年级,学期,周次,文件地址,级别,类别,其他) values('" & other & "','内容','李四',1,1,1,'" & other & ".txt',0,0,'wu'); select last_insert_rowid();")
        t.Get("my/jihua.aspx?fname=" & other & ".txt&id=" & otherId)
        Assert.Equal("1", Sql("main", "select count(*) from temp_jihua where id=" & otherId))
        Assert.True(IO.File.Exists(otherFile))
    End Sub

    <Fact>
    Public Sub OutsideResourceAddressesCarryTheTeachersDetails()
        Dim t = SiteData.Teacher("张三", "pw1")
        ' The teacher's details as the page appends them: school level 3, grade 1, subject and
        ' name percent-encoded as UTF-8, and an empty mima.
        Dim details = "user=user&mm=pass&schooljibie=3&nianji=1&xueke=%e8%af%ad%e6%96%87&xingming=%e5%bc%a0%e4%b8%89&mima="
        Dim frame = Regex.Match(t.Get("my/wangluo.aspx"), "<iframe src=""([^""]*)""").Groups(1).Value
        ' The iframe src is HTML-encoded in the page, so it is decoded before it is compared.
        Assert.StartsWith("http://www.resource-provider.example/get_smallsize.asp?" & details, WebUtility.HtmlDecode(frame))
        Using response = RawGet(t, "my/wangluo2.aspx")
            ' wangluo2.aspx answers with a 302 to the outside address carrying the same details.
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.StartsWith("http://www.resource-portal.example/get_bigsize.asp?" & details, response.Headers.Location.OriginalString)
        End Using
        ' wangluo2.aspx has no menu control: a visitor is sent to sign in there too.
        Using response = RawGet(New Browser(), "my/wangluo2.aspx")
            ' Like the menu pages, wangluo2.aspx sends a visitor to login.aspx with a 302.
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.EndsWith("/login.aspx", response.Headers.Location.OriginalString)
        End Using
    End Sub
End Class
