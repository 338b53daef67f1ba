Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Helpers for the administrator's pages: grid rows, their edit boxes, the site folder.
Public MustInherit Class AdminTestBase
    ' The grid row (<tr>) holding the text, or "" when no row holds it.
    Protected Shared Function Row(b As Browser, text As String) As String
        ' Singleline lets the lazy .*? cross line breaks, so each match runs from one <tr> to its
        ' first </tr>. Rows are tried in page order and the first whose inner HTML contains the
        ' text wins. For example, "王五" returns that teacher's row.
        For Each m As Match In Regex.Matches(b.Html, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline)
            ' Only the inner HTML (group 1) is returned, without the <tr> tag itself; Cells and
            ' Click work on that.
            If m.Groups(1).Value.Contains(text) Then Return m.Groups(1).Value
        Next
        ' Callers compare with "" to prove a row is gone, so a missing row must not throw.
        Return ""
    End Function

    ' Clicks the n-th link button (0 = 编辑/更新, 1 = 删除/取消) of the row holding the text.
    Protected Shared Sub Click(b As Browser, text As String, n As Integer, Optional fields As Dictionary(Of String, String) = Nothing)
        ' The row is HTML-decoded first because the link hrefs may carry their quotes as entities.
        ' Each __doPostBack(' call in the row becomes one match, in the order the links appear; an
        ' n past the last link throws.
        Dim targets = Regex.Matches(WebUtility.HtmlDecode(Row(b, text)), "__doPostBack\('([^']*)'")
        ' A caller's dictionary is used as is, so __EVENTTARGET is written into it. With none
        ' given, a fresh one is made.
        Dim values = If(fields, New Dictionary(Of String, String))
        ' __EVENTTARGET names the link the server raises the click for. For example, n = 1 picks
        ' the row's second link: 删除 in view, 取消 in edit mode.
        values("__EVENTTARGET") = targets(n).Groups(1).Value
        ' The reply becomes the browser's page, which Span, Row and Cells then read.
        b.Post(values)
    End Sub

    ' Edits the row holding the text in the grid: the new values go to its edit boxes in order.
    Protected Shared Sub EditRow(b As Browser, text As String, ParamArray newValues() As String)
        ' The first click puts the row in edit mode, so the returned page holds its text boxes.
        Click(b, text, 0)
        ' Only text inputs whose name starts with grid$ are taken, in page order. That order is
        ' all that maps newValues(i) to a box, so the values must follow the grid's column order.
        Dim boxes = Regex.Matches(b.Html, "<input type=""text""[^>]*name=""(grid\$[^""]+)""")
        Dim fields As New Dictionary(Of String, String)
        For i = 0 To newValues.Length - 1
            ' Nothing skips a box, so its field is not added here. For example, Nothing, Nothing,
            ' Nothing, "三班" sets only the fourth box. Names are decoded before use as post keys.
            If newValues(i) IsNot Nothing Then fields(WebUtility.HtmlDecode(boxes(i).Groups(1).Value)) = newValues(i)
        Next
        ' Only the row in edit mode shows 更新, so it is found whatever its text. Its first link is
        ' the update, posted together with the edited boxes.
        Click(b, "更新", 0, fields)
    End Sub

    ''' <summary>
    ''' Splits a row into its &lt;td&gt; texts with every tag removed and whitespace trimmed, so
    ''' link cells read as their caption. For example, 王五's row gives {"编辑", "3", "王五", ..., "删除"},
    ''' and "" gives an empty array.
    ''' </summary>
    Protected Shared Function Cells(rowHtml As String) As String()
        Return Regex.Matches(rowHtml, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match)().
            Select(Function(m) Regex.Replace(m.Groups(1).Value, "<[^>]+>", "").Trim()).ToArray()
    End Function

    ' The value a settings page shows in its text box.
    Protected Shared Function Box(b As Browser, name As String) As String
        ' Regex.Escape keeps the name literal. When no tag matches, tag is "" and so is the value
        ' returned.
        Dim tag = Regex.Match(b.Html, "<input[^>]*name=""" & Regex.Escape(name) & """[^>]*>").Value
        ' The value is HTML-decoded, so it compares equal to what was posted.
        Return WebUtility.HtmlDecode(Regex.Match(tag, "value=""([^""]*)""").Groups(1).Value)
    End Function

    ' admin/index_muban.aspx lists the custom templates (and fails on an empty list): import them if missing.
    Protected Shared Sub EnsureCustomTemplates(b As Browser)
        ' The list is read first so the import runs only when 1280_1024, one of the imported
        ' custom entries, is missing.
        b.Get("admin/index_muban.aspx")
        If b.Html.Contains("value=""1280_1024""") Then Return
        b.Get("admin/muban.aspx")
        ' Clearing before importing, the same order the template facts use, leaves the list with
        ' just the imported rows.
        b.Post("btn_clear_info_zidingyi", "x")
        b.Post("btn_daoru_info_zidingyi", "x")
        ' The reload leaves b on index_muban.aspx with its list filled, ready for the caller's
        ' post.
        b.Get("admin/index_muban.aspx")
    End Sub

    ' A label's text, its markup left out but for line breaks.
    Protected Shared Function Span(b As Browser, id As String) As String
        ' The id goes into the pattern unescaped. A page without the span gives "".
        Dim inner = Regex.Match(b.Html, "<span id=""" & id & """[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups(1).Value
        ' The negative lookahead keeps exact <br> tags and removes every other tag, which is why
        ' multi-line messages are compared with <br> between lines.
        Return Regex.Replace(inner, "<(?!br>)[^>]*>", "")
    End Function
End Class

' Teachers, terms, subjects, categories and grades: the lists the whole site rests on.
Public Class AdminDataTests
    Inherits AdminTestBase
    ''' <summary>
    ''' xUnit builds a new instance for each fact, so SiteData.Ready runs before every test in the
    ''' class.
    ''' </summary>
    Public Sub New()
        SiteData.Ready()
    End Sub

    <Fact>
    Public Sub TeachersAreListedEditedDeletedAndCleared()
        Dim b = SiteData.Admin()
        ' db tells whether a teacher's own app_data\<name>.mdb file exists; deleting a teacher or
        ' clearing the databases must remove it.
        Dim db = Function(name As String) IO.File.Exists(IO.Path.Combine(SiteDir(), "app_data", name & ".mdb"))
        ' The teacher list is emptied below; the Finally re-imports it so later facts still find
        ' 张三, 李四 and 王五.
        Try
            b.Get("admin/t_docu.aspx")
            b.Post("btn_up", "x")
            Dim txt = IO.Path.Combine(IO.Path.GetTempPath(), Unique("t") & ".txt")
            IO.File.WriteAllText(txt, "x")
            ' The second dictionary carries the file input, keyed by the name b.Field gives for
            ' f_up, with the temp file's path as its value.
            b.Post(New Dictionary(Of String, String) From {{"btn_upfile", "x"}}, New Dictionary(Of String, String) From {{b.Field("f_up"), txt}})
            ' A .txt upload is refused with a message naming the .xls spreadsheet the import
            ' expects.
            Assert.Contains("错误：文件类型不正确！(电子表格文件.xls)", Span(b, "message"))

            b.Post("Btn_show", "x")
            ' Cells run 编辑, number, name, password, subject and class, then two more columns and
            ' 删除.
            Assert.Equal({"编辑", "3", "王五", "pw3", "数学", "一班", "1", "1", "删除"}, Cells(Row(b, "王五")))
            Assert.NotEqual("", Row(b, "张三"))
            ' Only the fourth edit box is given a value, and the result shows it holds the class,
            ' 一班 becoming 三班.
            EditRow(b, "王五", Nothing, Nothing, Nothing, "三班")
            Assert.Equal("提示：影响数据行数1", Span(b, "message"))
            Assert.Equal({"编辑", "3", "王五", "pw3", "数学", "三班", "1", "1", "删除"}, Cells(Row(b, "王五")))

            Assert.True(db("王五"))
            ' Deleting the row also deletes 王五's database file.
            Click(b, "王五", 1)
            Assert.Equal("提示：影响数据行数1", Span(b, "message"))
            Assert.Equal("", Row(b, "王五"))
            Assert.False(db("王五"))

            ' Btn_shanchushujuku removes only the databases. With 王五 gone, two teachers remain,
            ' hence 2 people and 2 databases; their rows stay until Btn_clear_info.
            b.Post("Btn_shanchushujuku", "x")
            Assert.Contains("提示：删除成功!共2人，删除数据库2个", Span(b, "message"))
            Assert.False(db("张三") OrElse db("李四"))
            b.Post("Btn_clear_info", "x")
            Assert.Equal("删除正确：共删除2人", Span(b, "message"))
            Assert.Equal("", Row(b, "张三"))
            ' A second clear finds no rows and reports 0 as an error.
            b.Post("Btn_clear_info", "x")
            Assert.Equal("删除错误：共删除0人", Span(b, "message"))

            ' Both at once: the databases, then the rows.
            SiteData.ImportTeachers(b)
            ' After the re-import, all three teachers are back, hence 3 in both of btn_clear's
            ' counts.
            b.Post("btn_clear", "x")
            Assert.Contains("提示：删除成功!共3人，删除数据库3个", Span(b, "message"))
            Assert.Contains("删除正确：共删除3人", Span(b, "message"))
            Assert.False(db("张三"))
        Finally
            SiteData.ImportTeachers(b)
        End Try
        b.Post("Btn_show", "x")
        ' The re-import brings back 王五's original class, undoing the edit above.
        Assert.Contains("一班", Row(b, "王五"))
    End Sub

    <Fact>
    Public Sub TermTablesAreCheckedMadeAndDropped()
        Dim b = SiteData.Admin()
        b.Get("admin/xueqi.aspx")
        ' Term 1's tables are everyone's: they are only checked. Term 0 is made and dropped.
        b.Post("t_xueqi", "1", "t_mingcheng", "第一学期", "t_zhoushu", "20", "Btn_yanzhengcunzai", "x")
        Assert.Equal("学期-1-统计表已经存在(TongJi_1)！", Span(b, "message"))
        ' term0 posts the whole term form for term 0 with the given button; Post takes name, value
        ' pairs.
        Dim term0 = Function(button As String) b.Post("t_xueqi", "0", "t_mingcheng", "测试", "t_zhoushu", "3", button, "x")
        ' Dropping both tables first means the checks below start from missing tables whatever an
        ' earlier run left.
        term0("Btn_delete")
        term0("Btn_Delete_top")
        term0("Btn_yanzhengcunzai")
        Assert.Equal("学期-0-统计表不存在(TongJi_0),可以创建新表！", Span(b, "message"))
        term0("Btn_shengcheng")
        Assert.Equal("创建成功！", Span(b, "message"))
        term0("Btn_yanzhengcunzai")
        Assert.Equal("学期-0-统计表已经存在(TongJi_0)！", Span(b, "message"))
        term0("btn_shengcheng_res_temp_top")
        Assert.Equal("创建成功！", Span(b, "message"))
        ' A second top-table build is refused, and its message names temp_top_0.
        term0("btn_shengcheng_res_temp_top")
        Assert.Contains("temp_top_0", Span(b, "message"))
        term0("Btn_delete")
        Assert.Equal("统计表已删除(TongJi_0)", Span(b, "message"))
        term0("Btn_yanzhengcunzai")
        Assert.Contains("统计表不存在", Span(b, "message"))
        ' Deleting a table that is already gone gives the not-found message.
        term0("Btn_delete")
        Assert.Equal("统计表不存在或者已经打开(TongJi_0)", Span(b, "message"))
        term0("Btn_Delete_top")
        Assert.Equal("删除成功!temp_top_0", Span(b, "message"))

        ' Unregistered: no term above 1.
        For Each button In {"Btn_add", "Btn_shengcheng", "btn_shengcheng_res_temp_top"}
            ' Each button is refused for term 2, and no 第二学期 row may appear.
            b.Post("t_xueqi", "2", "t_mingcheng", "第二学期", "t_zhoushu", "20", button, "x")
            Assert.Contains("错误提示：程序未授权，请注册！", Span(b, "message"))
        Next
        Assert.Equal("", Row(b, "第二学期"))
        ' Required fields: Btn_add needs all three, Btn_delete the term and weeks, and
        ' Btn_Delete_top only the term.
        b.Post("t_xueqi", "1", "t_mingcheng", "", "t_zhoushu", "20", "Btn_add", "x")
        Assert.Equal("错误提示：请填写学期、说明和周次！", Span(b, "message"))
        b.Post("t_xueqi", "1", "t_mingcheng", "", "t_zhoushu", "", "Btn_delete", "x")
        Assert.Equal("提示：请填写学期和周次！", Span(b, "message"))
        b.Post("t_xueqi", "", "t_mingcheng", "", "t_zhoushu", "", "Btn_Delete_top", "x")
        Assert.Equal("提示：请填写学期！", Span(b, "message"))
        ' Chinese numerals count as not filled in: 二十 weeks fails like an empty field, and so does
        ' the term 一 below.
        b.Post("t_xueqi", "1", "t_mingcheng", "第一学期", "t_zhoushu", "二十", "Btn_add", "x")
        Assert.Equal("错误提示：请填写学期、说明和周次！", Span(b, "message"))
        b.Post("t_xueqi", "一", "t_mingcheng", "", "t_zhoushu", "", "Btn_Delete_top", "x")
        Assert.Equal("提示：请填写学期！", Span(b, "message"))
    End Sub

    <Fact>
    Public Sub TermRowIsAddedEditedAndDeleted()
        Dim b = SiteData.Admin()
        Dim name = Unique("测试学期"), renamed = Unique("改名学期")
        b.Get("admin/xueqi.aspx")
        b.Post("t_xueqi", "1", "t_mingcheng", name, "t_zhoushu", "18", "Btn_add", "x")
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        ' The first two cells are skipped; the rest are term, name, weeks and the 删除 link.
        Assert.Equal({"1", name, "18", "删除"}, Cells(Row(b, name)).Skip(2))
        ' Nothing leaves the term box as it is, while the name and weeks change.
        EditRow(b, name, Nothing, renamed, "16")
        ' The expected message ends in 16, the weeks just saved.
        Assert.Equal("提示：影响数据行数116", Span(b, "message"))
        Assert.Equal({"1", renamed, "16", "删除"}, Cells(Row(b, renamed)).Skip(2))
        Click(b, renamed, 1)
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal("", Row(b, renamed))
        ' ">1<" matches the row with a cell holding exactly 1, the shipped 第一学期 term, which must
        ' survive.
        Assert.Contains("第一学期", Row(b, ">1<"))
    End Sub

    <Fact>
    Public Sub PlansAndNoticesAreCleared()
        ' The teacher posts a notice and a plan so each clear below has at least one row.
        Dim t = SiteData.Teacher("张三", "pw1")
        t.Get("my/tongzhi.aspx")
        t.Post("t_biaoti", Unique("通知"), "t_neirong", "内容", "btn_add", "x")
        t.Get("my/jihua.aspx")
        t.Post("t_biaoti", Unique("计划"), "t_neirong", "内容", "btn_add", "x")
        Dim b = SiteData.Admin()
        b.Get("admin/xueqi.aspx")
        For Each button In {"Btn_Delete_jihua", "Btn_Delete_tongzhi"}
            b.Post(button, "x")
            ' The first press deletes at least one row, hence \d+; the second finds none.
            Assert.Matches("^删除正确：共删除\d+条$", Span(b, "message"))
            b.Post(button, "x")
            Assert.Equal("删除错误：共删除0条", Span(b, "message"))
        Next
        ' After the clear, the teacher's notice page contains no 删除] text.
        Assert.DoesNotContain("删除]", t.Get("my/tongzhi.aspx"))
    End Sub

    <Fact>
    Public Sub SubjectIsAddedEditedAndDeleted()
        Dim b = SiteData.Admin()
        Dim name = Unique("测试学科")
        b.Get("admin/xueke.aspx")
        ' An empty name and the non-numeric number 九 are both refused with the same message.
        b.Post("t_bianhao", "9", "t_mingcheng", "", "Btn_add", "添加")
        Assert.Equal("错误提示：请填写完整！", Span(b, "message"))
        b.Post("t_bianhao", "九", "t_mingcheng", name, "Btn_add", "添加")
        Assert.Equal("错误提示：请填写完整！", Span(b, "message"))
        b.Post("t_bianhao", "9", "t_mingcheng", name, "Btn_add", "添加")
        ' Adding a subject also creates its resource table, reported right after the row count.
        Assert.StartsWith("提示：影响数据行数1创建学科资源表成功！", Span(b, "message"))
        Assert.Equal({"9", name}, Cells(Row(b, name)).Skip(2).Take(2))
        ' Only the first edit box, the number, is given a value.
        EditRow(b, name, "8")
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal({"8", name}, Cells(Row(b, name)).Skip(2).Take(2))
        Click(b, name, 1)
        ' Deleting the subject also drops its table, named in the message.
        Assert.Equal("提示：影响数据行数1学科表已删除(" & name & ")", Span(b, "message"))
        Assert.Equal("", Row(b, name))
        ' The shipped subject 语文 must be untouched.
        Assert.NotEqual("", Row(b, "语文"))
    End Sub

    <Fact>
    Public Sub CategoryIsAddedEditedAndDeleted()
        Dim b = SiteData.Admin()
        Dim name = Unique("测试栏目"), renamed = Unique("改名栏目")
        b.Get("admin/ziyuan.aspx")
        b.Post("t_bianhao", "", "t_mingcheng", name, "Btn_add", "添加")
        Assert.Equal("错误提示：请填写完整！", Span(b, "message"))
        b.Post("t_bianhao", "九", "t_mingcheng", name, "Btn_add", "添加")
        Assert.Equal("错误提示：请填写完整！", Span(b, "message"))
        ' ch_zhangjie on ticks the checkbox, shown as True in the third cell.
        b.Post("t_bianhao", "9", "t_mingcheng", name, "ch_zhangjie", "on", "Btn_add", "添加")
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal({"9", name, "True"}, Cells(Row(b, name)).Skip(2).Take(3))
        ' In edit mode the flag is a plain text box, so False is typed into it like the other
        ' values.
        EditRow(b, name, "8", renamed, "False")
        Assert.StartsWith("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal({"8", renamed, "False"}, Cells(Row(b, renamed)).Skip(2).Take(3))
        Click(b, renamed, 1)
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal("", Row(b, renamed))
        ' The shipped category 教案 must remain.
        Assert.NotEqual("", Row(b, "教案"))
    End Sub

    <Fact>
    Public Sub GradeIsListedAddedEditedAndDeleted()
        Dim b = SiteData.Admin()
        Dim name = Unique("测试年级"), renamed = Unique("改名年级")
        b.Get("admin/nianji.aspx")
        Assert.Equal({"1", "一年级"}, Cells(Row(b, "一年级")).Skip(2).Take(2))
        b.Post("t_bianhao", "9", "t_mingcheng", "", "Btn_add", "添加")
        Assert.Equal("错误提示：请填写完整！", Span(b, "message"))
        b.Post("t_bianhao", "9", "t_mingcheng", name, "Btn_add", "添加")
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal({"9", name}, Cells(Row(b, name)).Skip(2).Take(2))
        ' A teacher's index.aspx lists the new grade as an input with value 9 followed by a label
        ' with its name.
        Assert.Matches("<input[^>]*value=""9""[^>]*/><label[^>]*>" & name & "<", SiteData.Teacher("李四", "pw2").Get("index.aspx"))
        EditRow(b, name, "8", renamed)
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal({"8", renamed}, Cells(Row(b, renamed)).Skip(2).Take(2))
        Click(b, renamed, 1)
        Assert.Equal("提示：影响数据行数1", Span(b, "message"))
        Assert.Equal("", Row(b, renamed))
    End Sub

    <Fact>
    Public Sub RecommendedLinksAreListedAndDeleted()
        Dim t = SiteData.Teacher("王五", "pw3")
        Dim first = Unique("推荐甲"), second = Unique("推荐乙")
        t.Get("my/addlink.aspx")
        ' Both links are saved with ch_all on, so the admin's list shows them.
        t.Post("T_title", first, "T_link", "http://a.example/", "ch_all", "on", "Btn_save", "x")
        t.Post("T_title", second, "T_link", "http://b.example/", "ch_all", "on", "Btn_save", "x")
        Dim b = SiteData.Admin()
        b.Get("admin/link.aspx")
        ' The admin list shows subject and teacher in brackets before each link, with the spaces
        ' between them exactly as given.
        Assert.Contains("[数学]       [王五]<a href=http://a.example/ target=_blank>[点此浏览查看]" & first & "</a>", b.Html)
        ' The link after each title carries the row's id as link.aspx?id=N.
        Dim id = Regex.Match(b.Html, Regex.Escape(first) & "</a><a href=link.aspx\?id=(\d+)>").Groups(1).Value
        ' Requesting the page with that id deletes just that link.
        b.Get("admin/link.aspx?id=" & id)
        Assert.DoesNotContain(first, b.Html)
        Assert.Contains(second, b.Html)
        ' Btn_del removes every remaining link, so no 【点此删除】 is left.
        b.Post("Btn_del", "x")
        Assert.DoesNotContain(second, b.Html)
        Assert.DoesNotContain("【点此删除】", b.Get("admin/link.aspx"))
        t.Post("T_title", first & "&1<2", "T_link", "http://a.example/?a=1&b=2", "ch_all", "on", "Btn_save", "x")
        ' The & and < in the title and address are listed HTML-encoded as &amp; and &lt;.
        Assert.Contains("<a href=http://a.example/?a=1&amp;b=2 target=_blank>[点此浏览查看]" & first & "&amp;1&lt;2</a>", b.Get("admin/link.aspx"))
    End Sub
End Class

' Templates, themes and the settings the site keeps in web.config; each test puts back what it changed.
Public Class AdminSettingsTests
    Inherits AdminTestBase
    Public Sub New()
        SiteData.Ready()
    End Sub

    <Fact>
    Public Sub TemplatesAreCheckedImportedShownAndCleared()
        Dim sheet = IO.Path.Combine(SiteDir(), "upload", "muban", "muban.xls")
        Dim b = SiteData.Admin()
        b.Get("admin/muban.aspx")
        ' With muban.xls moved aside, the check must fail. The Finally puts the file back before
        ' the assert, so a failure cannot leave the sheet missing.
        IO.File.Move(sheet, sheet & ".away")
        Try
            b.Post("Btn_yanzheng", "x")
        Finally
            IO.File.Move(sheet & ".away", sheet)
        End Try
        Assert.StartsWith("文件没找到或者你已经打开！", Span(b, "message"))
        b.Post("Btn_yanzheng", "x")
        ' Each expected column gets a √ line, then the pass message.
        Assert.Equal("数据列提示<br>颜色√<br>编号√<br>名称√<br>主题√<br>【正确提示：验证通过！】", Span(b, "message"))
        b.Post("btn_yanzheng_zidingyi", "x")
        Assert.Equal("数据列提示<br>类别√<br>名称√<br>主题√<br>编号√<br>【正确提示：验证通过！】", Span(b, "message"))
        ' Both lists are cleared so the imports count from zero: 2 templates and 6 custom entries.
        b.Post("Btn_clear_info", "x")
        b.Post("btn_clear_info_zidingyi", "x")
        Try
            b.Post("Btn_daoru_info", "x")
            Assert.Equal("导入正确：共有2个", Span(b, "message"))
            Assert.Equal({"绿色", "1", "草地", "start,1024_768,0"}, Cells(Row(b, "草地")).Skip(1))
            b.Post("btn_daoru_info_zidingyi", "x")
            Assert.Equal("导入正确：共有6个", Span(b, "message"))
            Assert.Equal({"分辨率", "宽屏", "1280_1024"}, Cells(Row(b, "宽屏")).Skip(1))
            ' After the custom import the grid shows the custom list, so 草地 is not in it.
            Assert.Equal("", Row(b, "草地"))
            b.Post("Btn_show", "x")
            Assert.NotEqual("", Row(b, "蓝天"))
            b.Post("btn_show_zidingyi", "x")
            Assert.NotEqual("", Row(b, "圆角"))

            b.Post("Btn_clear_info", "x")
            Assert.Equal("删除正确：共删除2个", Span(b, "message"))
            Assert.Equal("", Row(b, "草地"))
            b.Post("Btn_clear_info", "x")
            ' An empty second clear reports 0 as an error.
            Assert.Equal("删除错误：共删除0人", Span(b, "message"))
            b.Post("btn_clear_info_zidingyi", "x")
            Assert.Equal("删除正确：共删除6个", Span(b, "message"))
            b.Post("btn_show_zidingyi", "x")
            Assert.Equal("", Row(b, "圆角"))
        Finally
            ' The lists stay filled for the template pages.
            b.Post("Btn_daoru_info", "x")
            b.Post("btn_daoru_info_zidingyi", "x")
        End Try
    End Sub

    <Fact>
    Public Sub HomePageTemplateIsSavedToWebConfigWithItsBanner()
        Dim b = SiteData.Admin()
        ' This leaves b on index_muban.aspx, the page the save below posts to.
        EnsureCustomTemplates(b)
        Dim banner = IO.Path.Combine(SiteDir(), "images", "index", "diwen.jpg")
        ' Deleting the banner first proves the save writes it; afterwards it must be byte-equal to
        ' images/index/src/banner1.jpg.
        If IO.File.Exists(banner) Then IO.File.Delete(banner)
        Dim t = SiteData.Teacher("张三", "pw1")
        Try
            b.Post("radio_fenbianlv", "1280_1024", "drop_biankuang", "redmond", "drop_neirong", "1", "drop_banner", "banner1.jpg", "btn_zidingyi_save", "x")
            Assert.Equal("提示：保存成功！", Span(b, "l_show"))
            Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(SiteDir(), "images", "index", "src", "banner1.jpg")), IO.File.ReadAllBytes(banner))
            t.Get("index.aspx")
            ' index.aspx must link the chosen theme, resolution and content style as stylesheets.
            Assert.Contains("href=""css/jq/redmond/custom.css""", t.Html)
            Assert.Contains("href=""css/my/1280_1024.css""", t.Html)
            Assert.Contains("href=""css/muban/1/css.css""", t.Html)
        Finally
            ' The first choice of each list is the shipped setting.
            b.Get("admin/index_muban.aspx")
            b.Post("btn_zidingyi_save", "x")
        End Try
        Assert.Equal("提示：保存成功！", Span(b, "l_show"))
        t.Get("index.aspx")
        ' The restored first choices link start, 1024_768 and style 0.
        Assert.Contains("href=""css/jq/start/custom.css""", t.Html)
        Assert.Contains("href=""css/my/1024_768.css""", t.Html)
        Assert.Contains("href=""css/muban/0/css.css""", t.Html)
    End Sub

    <Fact>
    Public Sub LoginThemeCopiesItsFourFiles()
        ' These are the four files the login theme save must write into css/login.
        Dim files = {"bk.jpg", "bk_di.jpg", "btn_login.jpg", "css.css"}.Select(Function(f) IO.Path.Combine(SiteDir(), "css", "login", f)).ToArray()
        Dim button As New Browser()
        button.Get("css/login/btn_login.jpg")
        Assert.Equal("image/jpeg", button.ContentType)          ' Default.aspx's button, shipped before any theme
        For Each f In files
            ' They are deleted so the save has to write all four.
            If IO.File.Exists(f) Then IO.File.Delete(f)
        Next
        Dim b = SiteData.Admin()
        b.Get("admin/default_muban.aspx")
        ' blue.jpg comes preselected in the banner list.
        Assert.Contains("<option selected=""selected"" value=""blue.jpg"">blue.jpg</option>", b.Html)
        b.Post("drop_banner", "blue.jpg", "btn_zidingyi_save", "x")
        Assert.Equal("提示：保存成功！", Span(b, "l_show"))
        ' Every file must exist; the path is the failure message.
        Assert.All(files, Sub(f) Assert.True(IO.File.Exists(f), f))
        button.Get("css/login/btn_login.jpg")
        Assert.Equal("image/jpeg", button.ContentType)
    End Sub

    <Fact>
    Public Sub TermDatesAndCurrentTermAreShownAndSaved()
        Dim b = SiteData.Admin()
        b.Get("admin/xueqi_2.aspx")
        ' The shown dates are kept so the Finally can put them back.
        Dim start = Box(b, "t_kaishi"), yearEnd = Box(b, "t_jieshu")
        Assert.Matches("^\d{4}/\d+/\d+$", start)
        Assert.Matches("^\d{4}/\d+/\d+$", yearEnd)
        Assert.Equal("1", Box(b, "t_dangqian"))
        Assert.Contains("第一学期", Row(b, "第一学期"))
        Try
            b.Post("t_kaishi", "2026/9/2", "t_jieshu", "2027/1/20", "t_dangqian", "1", "btn_save", "x")
            ' A single save shows the confirmation three times.
            Assert.Equal("提示：修改完成！提示：修改完成！提示：修改完成！", Span(b, "l_msg"))
            b.Get("admin/xueqi_2.aspx")
            Assert.Equal("2026/9/2", Box(b, "t_kaishi"))
            Assert.Equal("2027/1/20", Box(b, "t_jieshu"))
        Finally
            b.Get("admin/xueqi_2.aspx")
            ' The page is reloaded first so the restore posts to a fresh form with the original
            ' dates.
            b.Post("t_kaishi", start, "t_jieshu", yearEnd, "t_dangqian", "1", "btn_save", "x")
        End Try
        b.Get("admin/xueqi_2.aspx")
        Assert.Equal(start, Box(b, "t_kaishi"))
    End Sub

    <Fact>
    Public Sub SchoolNameIsShownAndSaved()
        Dim b = SiteData.Admin()
        b.Get("admin/school.aspx")
        ' The current name and serial are kept; the serial is posted back unchanged each time.
        Dim name = Span(b, "l_mch"), serial = Span(b, "l_sn")
        Assert.Equal("实验学校", name)
        b.Post("t_mch", "ab", "t_sn", serial, "btn_save", "x")
        ' A two-character name is refused.
        Assert.Equal("提示：名称请大于3位！", Span(b, "l_msg"))
        Dim other = Unique("测试学校")
        Try
            ' The serial stays as it is: the site runs unregistered.
            b.Post("t_mch", other, "t_sn", serial, "btn_save", "x")
            Assert.Equal("提示：修改完成！提示：修改完成！", Span(b, "l_msg"))
            b.Get("admin/school.aspx")
            Assert.Equal(other, Span(b, "l_mch"))
            Assert.Equal(serial, Span(b, "l_sn"))
            ' The saved name also appears in the page's heading text.
            Assert.Contains(other & "-基本信息", b.Html)
        Finally
            b.Post("t_mch", name, "t_sn", serial, "btn_save", "x")
        End Try
        b.Get("admin/school.aspx")
        Assert.Equal(name, Span(b, "l_mch"))
    End Sub

    <Fact>
    Public Sub AdminPasswordIsChanged()
        Dim b = SiteData.Admin()
        ' signIn makes a fresh admin sign-in with the password and tells whether it reached
        ' init.aspx.
        Dim signIn = Function(password As String) SiteData.Admin(password).Url.EndsWith("/admin/init.aspx")
        b.Get("admin/mima.aspx")
        Assert.Equal("用户名：admin", Span(b, "l_user"))
        ' Passwords under four characters, and two entries that differ, are both refused.
        b.Post("t_xin", "abc", "t_xin2", "abc", "btn_save", "x")
        Assert.Equal("提示：密码最少4位数！", Span(b, "l_msg"))
        b.Post("t_xin", "abcd1", "t_xin2", "abcd2", "btn_save", "x")
        Assert.Equal("错误：两次密码不同！", Span(b, "l_msg"))
        Try
            b.Post("t_xin", "NewPass7", "t_xin2", "NewPass7", "btn_save", "x")
            Assert.Equal("提示：修改完成！", Span(b, "l_msg"))
            Assert.True(signIn("NewPass7"))
            ' The old password must stop working once the new one is saved.
            Assert.False(signIn("admin888"))
        Finally
            b.Get("admin/mima.aspx")
            ' admin888 is put back, and a fresh sign-in below checks it works.
            b.Post("t_xin", "admin888", "t_xin2", "admin888", "btn_save", "x")
        End Try
        Assert.True(signIn("admin888"))
    End Sub

    <Fact>
    Public Sub SystemSettingsAreShownAndSaved()
        Dim b = SiteData.Admin()
        b.Get("admin/sys.aspx")
        ' The notice level, plan level and captcha setting are read as seeded.
        Assert.Equal("3", Box(b, "T_TongZhiJiBie"))
        Assert.Equal("3", Box(b, "T_JiHuaJiBie"))
        Assert.Equal("0", Box(b, "t_yanzhengma"))
        ' Originals are kept for the restore; the upload size is checked later as unchanged.
        Dim user = Box(b, "T_url_zhanghao"), rows = Box(b, "T_RowsCount"), size = Box(b, "T_upfilemaxsize")
        Dim other = Unique("user")
        Try
            ' Only two fields are posted, so the others must keep their values afterwards.
            b.Post("T_url_zhanghao", other, "T_RowsCount", "12", "btn_save_ziyuan", "x")
            Assert.Equal("提示：保存完成！", Span(b, "l_msg"))
            b.Get("admin/sys.aspx")
            Assert.Equal(other, Box(b, "T_url_zhanghao"))
            Assert.Equal("12", Box(b, "T_RowsCount"))
            Assert.Equal(size, Box(b, "T_upfilemaxsize"))
            Assert.Equal("3", Box(b, "T_TongZhiJiBie"))
        Finally
            b.Get("admin/sys.aspx")
            b.Post("T_url_zhanghao", user, "T_RowsCount", rows, "btn_save_ziyuan", "x")
        End Try
        b.Get("admin/sys.aspx")
        Assert.Equal(user, Box(b, "T_url_zhanghao"))
        Assert.Equal(rows, Box(b, "T_RowsCount"))
    End Sub
End Class

' The admin home, signing out, and the toolbar's sign-in check.
Public Class AdminSessionTests
    Inherits AdminTestBase
    ''' <summary>
    ''' Every admin page, including sign-out, must send a visitor without a valid admin cookie to
    ''' admin_login.aspx.
    ''' </summary>
    Private Shared ReadOnly Pages() As String = {"init", "t_docu", "xueqi", "xueqi_2", "xueke", "ziyuan", "nianji", "link",
        "muban", "index_muban", "default_muban", "school", "mima", "sys", "admin_loginout"}

    <Fact>
    Public Sub AdminHomeThenSignOutClearsTheCookie()
        Dim b = SiteData.Admin()
        Assert.EndsWith("/admin/init.aspx", b.Url)
        ' Whitespace is removed first so line breaks inside the title markup do not matter.
        Assert.Contains("-管理页面</title>", Regex.Replace(b.Html, "\s+", ""))
        b.Get("admin/admin_loginout.aspx")
        Assert.StartsWith("提示：成功退出", Span(b, "message"))
        ' Signing out removes the admin cookie, so init.aspx redirects to the login again.
        Assert.Null(b.CookieValue("admin"))
        b.Get("admin/init.aspx")
        Assert.EndsWith("/admin/admin_login.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub EveryAdminPageSendsAVisitorWithoutTheCookieToTheLogin()
        SiteData.Ready()
        ' index_muban is among the pages, so its list is filled first.
        EnsureCustomTemplates(SiteData.Admin())
        For Each page In Pages
            ' A fresh browser with no cookie is sent to the login.
            Dim visitor As New Browser()
            visitor.Get("admin/" & page & ".aspx")
            Assert.EndsWith("/admin/admin_login.aspx", visitor.Url)
            Dim signedOut As New Browser()
            ' A cookie claiming logined=false must be treated the same as no cookie.
            signedOut.Cookies.Add(New Uri(Browser.BaseUrl), New Cookie("admin", "logined=false"))
            signedOut.Get("admin/" & page & ".aspx")
            Assert.EndsWith("/admin/admin_login.aspx", signedOut.Url)
        Next
    End Sub
End Class
