''' <summary>
''' Runs data access and builds HTML: each public method writes a Jet SQL statement as text, runs it
''' through a new MIRIRIA_SQL object, and returns a DataTable, a single value, the helper's status
''' text, or HTML built from the rows. Databases are the shared main, subject and print files plus
''' one file per teacher, STR_CON_TEA &amp; name &amp; ".mdb". Most methods stage SQL in the shared
''' Str field, so one instance must not serve two calls at once. Many writes count as successful
''' only when the status text equals the exact one-row message. Login fills a signed "mycount"
''' cookie that IfLogined reads, and the show_tab methods compare the schoolsn setting with digits
''' derived from the schoolname setting.
''' </summary>
Public Class MIRIRIA_FUNCTION
    ''' <summary>
    ''' Every field initializer calls HttpContext.Current.Server, so an instance can be created only
    ''' while a web request is being processed; elsewhere HttpContext.Current is Nothing and
    ''' construction throws.
    ''' </summary>
    Dim ConnString As String = "provider=microsoft.jet.oledb.4.0;data source=" & System.Web.HttpContext.Current.Server.MapPath("App_Data")
    ''' <summary>
    ''' The mapped path of the CON_MAIN file is appended straight after the ConnString setting with
    ''' no separator, so that setting must end exactly where the data source value begins.
    ''' </summary>
    Dim STR_CON_MAIN As String = System.Configuration.ConfigurationManager.AppSettings("ConnString") & System.Web.HttpContext.Current.Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_MAIN"))
    Dim STR_CON_SUBJECT As String = System.Configuration.ConfigurationManager.AppSettings("ConnString") & System.Web.HttpContext.Current.Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_SUBJECT"))
    ''' <summary>
    ''' Holds the common prefix of every teacher's database; callers append the teacher name and
    ''' ".mdb", so a name "Li" yields a data source ending in "Li.mdb" after the mapped CON_TEA
    ''' path. Callers differ in whether they trim the name before appending it.
    ''' </summary>
    Dim STR_CON_TEA As String = System.Configuration.ConfigurationManager.AppSettings("ConnString") & System.Web.HttpContext.Current.Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_TEA"))
    Dim STR_CON_PRINT As String = System.Configuration.ConfigurationManager.AppSettings("ConnString") & System.Web.HttpContext.Current.Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_PRINT"))
    Dim FILE_SAVE_PATH As String = System.Web.HttpContext.Current.Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("FILE_SAVE_PATH"))


    ''' <summary>
    ''' Shared SQL buffer: most methods assign their statement here before running it, so the text
    ''' of one call stays until the next. Some methods, such as TongZhi_delete, JiHua_delete,
    ''' link_delete and link_delete_geren, declare a local Str that hides this field.
    ''' </summary>
    Dim Str As String
    Public WrongMsg As String = "<font color=red>错误提示：程序未授权，请注册！</font>"

    ''' <summary>
    ''' Reads web.config as raw XML rather than through ConfigurationManager: it scans the root's
    ''' child elements for appSettings (name compared case-insensitively), then its add entries, and
    ''' returns the value whose key equals ming exactly. An unmatched key gives an empty string; any
    ''' exception, such as an add entry lacking a key or value attribute, gives the error text
    ''' prefixed with 提示：意外错误！, which callers cannot tell from a stored value by type.
    ''' </summary>
    Public Function show(ByVal ming As String) As String
        Try
            Dim strPath As String
            strPath = System.Web.HttpContext.Current.Server.MapPath("~/") & "\web.config"

            Dim xdc As New Xml.XmlDocument

            xdc.Load(strPath)
            Dim tem As String = ""

            Dim xlst As Xml.XmlNodeList
            Dim xn As Xml.XmlElement
            ' "*" selects only direct children of the root, so an appSettings section nested
            ' deeper, for example inside a location element, is not searched.
            xlst = xdc.DocumentElement.SelectNodes("*")


            For Each xn In xlst
                If xn.Name.ToLower = "appsettings" Then
                    Dim xmlsetlst As Xml.XmlNodeList
                    Dim setn As Xml.XmlElement
                    xmlsetlst = xn.SelectNodes("add")
                    If xmlsetlst.Count > 0 Then
                        For Each setn In xmlsetlst
                            ' The key is read through InnerXml, which keeps entity escapes, so a
                            ' key written as a&amp;b in the file compares as "a&amp;b", not "a&b".
                            If setn.Attributes("key").InnerXml = ming Then
                                tem = setn.Attributes("value").Value
                                ' Exit For leaves only the inner loop; the outer loop keeps going,
                                ' so a match in a second appSettings section would replace this
                                ' one.
                                Exit For

                            End If
                        Next
                    End If
                End If

            Next

            show = tem

        Catch ex As Exception
            show = "提示：意外错误！" & ex.Message
        End Try


    End Function
    ''' <summary>
    ''' Hashes the schoolname setting with SHA-512 and writes each of the 64 hash bytes as a plain
    ''' decimal number with no padding or separator, so bytes 5 and 200 become "5200" and the result
    ''' is 64 to 192 digits long. Encoding.ASCII turns every non-ASCII character into "?", so names
    ''' differing only in such characters at the same positions hash alike. A missing setting makes
    ''' GetBytes throw, and the method returns an empty string.
    ''' </summary>
    Public Function show_tab() As String
        Try
            Dim i As Integer
            Dim ls As String = ""
            Dim bin As Security.Cryptography.SHA512 = New Security.Cryptography.SHA512Managed()
            Dim bins() As Byte = bin.ComputeHash(System.Text.Encoding.ASCII.GetBytes(System.Configuration.ConfigurationManager.AppSettings("schoolname")))

            For i = 0 To bins.Length - 1
                ls += bins(i).ToString
            Next
            show_tab = ls
            bin.Clear()
        Catch ex As Exception
            show_tab = ""
        End Try

    End Function
    ''' <summary>
    ''' Same digit encoding as show_tab but with MD5 over the given text, so the result holds 16
    ''' byte values and is 16 to 48 digits long; a Nothing argument makes GetBytes throw and yields
    ''' an empty string.
    ''' </summary>
    Public Function show_tab2(ByVal str As String) As String
        Try
            Dim i As Integer
            Dim ls As String = ""
            Dim bin As Security.Cryptography.MD5 = New Security.Cryptography.MD5CryptoServiceProvider()
            Dim bins() As Byte = bin.ComputeHash(System.Text.Encoding.ASCII.GetBytes(str))

            For i = 0 To bins.Length - 1
                ls += bins(i).ToString
            Next
            show_tab2 = ls
            bin.Clear()
        Catch ex As Exception
            show_tab2 = ""
        End Try

    End Function
    ''' <summary>
    ''' Parses schoolsn: the first six characters are three two-digit positions and the rest is the
    ''' body. It reads one body character at pos1+1, one at pos2+2 and one at pos3+3, joins them and
    ''' converts to Integer. For "020406" followed by "9876543210" it reads 7, 4 and 1 and returns
    ''' 741. A non-digit in any read, or a setting too short to supply them, ends in the handler and
    ''' returns 0.
    ''' </summary>
    Public Function show_tab_r() As Integer
        Try
            Dim str As String
            Dim i As Integer
            str = System.Configuration.ConfigurationManager.AppSettings("schoolsn")
            Dim pos1 As Integer = Mid(str, 1, 2)
            Dim pos2 As Integer = Mid(str, 3, 2)
            Dim pos3 As Integer = Mid(str, 5, 2)
            str = Mid(str, 7, str.Length - 7 + 1)
            i = Mid(str, pos1 + 1, 1)
            ' i is an Integer, so each step turns it back into text, appends a character and
            ' converts again; a leading 0 is lost, so reads of 0, 4 and 1 give 41.
            i = i & Mid(str, pos2 + 2, 1)
            i = i & Mid(str, pos3 + 3, 1)
            show_tab_r = i
        Catch ex As Exception
            show_tab_r = 0
        End Try


    End Function
    ''' <summary>
    ''' Parses schoolsn as show_tab_r does, but the result is i * 10 + j with i = 1 and j = 8, so
    ''' the success path returns 18, and the handler returns 18 as well.
    ''' </summary>
    Public Function show_tab_wr() As Integer
        Try
            Dim str As String
            Dim i, j, k As Integer
            str = System.Configuration.ConfigurationManager.AppSettings("schoolsn")
            i = 1
            j = 8
            Dim pos1 As Integer = Mid(str, 1, 2)
            Dim pos2 As Integer = Mid(str, 3, 2)
            Dim pos3 As Integer = Mid(str, 5, 2)
            str = Mid(str, 7, str.Length - 7 + 1)
            k = Mid(str, pos1 + 1, 1)
            k = k & Mid(str, pos2 + 2, 1)
            k = k & Mid(str, pos3 + 3, 1)
            show_tab_wr = i * 10 + j
        Catch ex As Exception
            show_tab_wr = 18
        End Try


    End Function
    ''' <summary>
    ''' Returns the schoolsn body with the three characters that show_tab_r reads removed. The body
    ''' is cut into runs of pos1, pos2-pos1 and pos3-pos2 characters plus the remainder, skipping
    ''' one character after each run. With positions 02, 04, 06 and body "9876543210" it keeps "98",
    ''' drops 7, keeps "65", drops 4, keeps "32", drops 1 and keeps "0", giving "9865320". Positions
    ''' that do not increase give a negative Mid length, which throws and returns an empty string.
    ''' </summary>
    Public Function show_tab3() As String
        Try
            Dim one As Integer
            Dim two As Integer
            Dim three As Integer
            Dim four As Integer
            Dim onestr As String
            Dim twostr As String
            Dim threestr As String
            Dim fourstr As String
            Dim str As String = System.Configuration.ConfigurationManager.AppSettings("schoolsn")

            Dim pos1 As Integer = Mid(str, 1, 2)
            Dim pos2 As Integer = Mid(str, 3, 2)
            Dim pos3 As Integer = Mid(str, 5, 2)
            str = Mid(str, 7, str.Length - 7 + 1)
            one = pos1
            two = pos2 - pos1
            three = pos3 - pos2
            four = str.Length - pos3

            onestr = Mid(str, 1, one)
            ' Starting at one+2 skips the character right after the run just taken; the length
            ' str.Length-one reaches past the end, which Mid accepts by returning only what
            ' remains.
            str = Mid(str, one + 2, str.Length - one)
            twostr = Mid(str, 1, two)
            str = Mid(str, two + 2, str.Length - two)
            threestr = Mid(str, 1, three)
            str = Mid(str, three + 2, str.Length - three)
            fourstr = str
            Dim valstr As String
            valstr = onestr & twostr & threestr & fourstr
            show_tab3 = valstr
        Catch ex As Exception
            show_tab3 = ""
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the stripped serial from show_tab3 can be rebuilt from the schoolname
    ''' hash. Its first digit gives a start position and its second digit a count; the last count
    ''' characters give a length; these pick a slice of the show_tab digits, and the expected text
    ''' is the start digit, the count digit, the show_tab2 digits of that slice, then the length.
    ''' Any conversion or Mid failure, such as a start digit of 0, returns False.
    ''' </summary>
    Public Function show_tab_up() As Boolean
        Try
            Dim cc3 As String = show_tab()
            Dim cc4 As String = show_tab3()
            Dim one As Integer
            Dim two As Integer
            Dim three As Integer

            ' two first takes the first two characters so that three can take the second digit,
            ' then is reloaded with the first character alone; a serial starting "35" gives two =
            ' 3 and three = 5.
            two = Left(cc4, 2)
            three = Right(CStr(two), 1)
            two = Left(cc4, 1)
            one = Right(cc4, three)
            cc3 = Mid(cc3, two, one)

            cc3 = two.ToString & three.ToString & show_tab2(cc3) & one.ToString

            If cc3 = cc4 And cc3 <> "" Then
                show_tab_up = True
            Else
                show_tab_up = False

            End If
        Catch ex As Exception
            show_tab_up = False
        End Try

    End Function
    '----------------------------------------------------------绑定输出   print.aspx

    Public Function Print_bind(ByVal xm As String) As String
        ' Lists the print requests whose trimmed 作者 equals the trimmed name xm, newest id first,
        ' each as an HTML block ending in a dotted rule; with no rows the result is an empty
        ' string.
        Dim PL As New MIRIRIA_SQL
        Dim Tem_pl As String
        Dim dt_pl As New DataTable
        Tem_pl = ""
        Str = "select * from print where trim(作者)='" & SqlText(xm.Trim) & "'"
        Str = Str & " order by id desc"
        dt_pl = PL.Com_ExecuteTable(STR_CON_PRINT, Str)
        Tem_pl = ""
        Dim i As Integer
        For i = 0 To dt_pl.Rows.Count - 1
            Tem_pl = Tem_pl + "<b>[作者]</b>" + dt_pl.Rows(i).Item("作者") + "<br><b>[提交时间]</b>" + Convert.ToString(dt_pl.Rows(i).Item("时间"))
            ' The stored 下载地址 goes into the dayin_2.aspx link exactly as stored, whereas
            ' Print_bind_all URL-decodes it first.
            Tem_pl = Tem_pl + "<br><b>[打印文档]</b><a href=dayin_2.aspx?id=" + dt_pl.Rows(i).Item("下载地址") + " target=_blank>" + dt_pl.Rows(i).Item("标题") + "<br>[点此准备打印>>>]</a>"
            Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"

        Next
        Print_bind = Tem_pl
        PL = Nothing
        dt_pl.Dispose()
    End Function
    ''' <summary>
    ''' Lists the newest shuliang print requests of all authors. Only 0 is replaced, by 20; other
    ''' values go into the top clause as given. After the items come one extra dotted rule and a 更多
    ''' link to dayin.aspx carrying the count actually used, so a call with 0 links with num=20.
    ''' </summary>
    Public Function Print_bind_all(ByVal shuliang As Integer) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem_pl As String
        Dim dt_pl As New DataTable
        Tem_pl = ""
        If shuliang = 0 Then
            shuliang = 20
        End If
        Str = "select top " & shuliang.ToString & " * from print "
        Str = Str & " order by id desc"
        dt_pl = PL.Com_ExecuteTable(STR_CON_PRINT, Str)
        Tem_pl = ""
        Dim i As Integer
        For i = 0 To dt_pl.Rows.Count - 1
            Tem_pl = Tem_pl + "<b>[作者]</b>" + dt_pl.Rows(i).Item("作者") + "<br><b>[提交时间]</b>" + Convert.ToString(dt_pl.Rows(i).Item("时间"))

            Tem_pl = Tem_pl + "<br><b>[打印文档]</b><a href=dayin_2.aspx?id=" & System.Web.HttpUtility.UrlDecode(dt_pl.Rows(i).Item("下载地址")) & " target=_blank>" + dt_pl.Rows(i).Item("标题") + "<br>[点此准备打印>>>]</a>"
            Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
        Next
        Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"

        Tem_pl = Tem_pl & "<a href=dayin.aspx?num=" & shuliang.ToString & ">更多……</a>"
        Print_bind_all = Tem_pl
        PL = Nothing
        dt_pl.Dispose()
    End Function
    ''' <summary>
    ''' Returns the helper's status text unchanged; id is an Integer, so only digits follow id= in
    ''' the statement.
    ''' </summary>
    Public Function Print_del(ByVal id As Integer) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "delete from print where id=" & id.ToString
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_PRINT, Str)
        Print_del = Tem
        PL = Nothing
    End Function
    ''' <summary>
    ''' Only 作者, 下载地址 and 标题 are written; other columns take what the table supplies. The status
    ''' text is compared with the exact blue one-row message: anything else, even the same words
    ''' with different spacing, reports 添加错误.
    ''' </summary>
    Public Function Print_add(ByVal xm As String, ByVal dizhi As String, ByVal title As String) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "insert into print(作者,下载地址,标题) values('" & SqlText(xm) & "','" & SqlText(dizhi) & "','" & SqlText(title) & "')"
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_PRINT, Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：添加错误</font>"
        Else
            Tem = "<font color=blue>提示：添加正确</font>"

        End If

        Print_add = Tem
        PL = Nothing
    End Function
    '------------------------------------------------------------模板     style.aspx
    Public Function MuBan_update(ByVal zhuti As String, ByVal xm As String) As String
        ' zhuti arrives URL-encoded, as MuBan_bind_tuijian writes it, and is decoded before
        ' storing. The update has no WHERE, so it sets 模板 on every mystyle row of the teacher's
        ' file, and success needs exactly one affected row.
        Dim mb As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "update mystyle set 模板='" & SqlText(System.Web.HttpUtility.UrlDecode(zhuti)) & "'"
        Tem = mb.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim & ".mdb", Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：选择错误！</font>"
        Else
            Tem = "<font color=blue>提示：选择正确完成！"
            ' The preview link passes xm untrimmed, while the database path above uses the trimmed
            ' name.
            Tem = Tem & "<a href=../show.aspx?tea=" & xm & " target=_parent>【点此预览>>】</a></font>"

        End If
        MuBan_update = Tem
        mb = Nothing

    End Function
    ''' <summary>
    ''' Builds the template gallery from the main muban table in id order: a preview image under
    ''' ../css/muban/&lt;编号&gt;/, the 名称, and a link to style.aspx carrying id, the URL-encoded
    ''' trimmed 主题 and an mm value.
    ''' </summary>
    Public Function MuBan_bind_tuijian() As String
        Dim mb As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Dim mubanlist As New DataTable
        Str = "select * from muban"
        Str = Str & " order by id"
        mubanlist = mb.Com_ExecuteTable(STR_CON_MAIN, Str)

        Dim i As Integer
        For i = 0 To mubanlist.Rows.Count - 1

            Tem = Tem & "<img Height=""100px"" width=""300px"" src=""../css/muban/" _
            & mubanlist.Rows(i).Item("编号").ToString & "/" & "title_image_2.jpg"" border=1 style=""float:left;"">"
            Tem = Tem & "<div style=""float:left;margin-left:30px;"">"
            Tem = Tem + "名称：" + mubanlist.Rows(i).Item("名称") + "<p></p>"
            Tem = Tem & "<a href=style.aspx?id=" & Convert.ToString(mubanlist.Rows(i).Item("编号"))
            Tem = Tem & "&zhuti=" & System.Web.HttpUtility.UrlEncode(Trim(mubanlist.Rows(i).Item("主题")))
            ' mm joins the current minute and millisecond with no separator, so successive clicks
            ' usually build different URLs; minute 1 with millisecond 23 gives "123", and so does
            ' minute 12 with millisecond 3.
            Tem = Tem & "&mm=" & Now.Minute.ToString & Now.Millisecond.ToString

            Tem = Tem & ">[点此选择使用此模板>>>]</a>"
            Tem = Tem & "</div>"
            Tem = Tem & "<div style=""clear:both""></div>"
            Tem = Tem & "<hr size=""1"" style=""border:1px #cccccc dotted;""/>"


        Next

        MuBan_bind_tuijian = Tem
        mb = Nothing
    End Function
    '--------------------------上传Index.aspx
    Public Function MuBan_bind_fenbianlv() As DataTable
        ' Returns the muban_zidingyi rows whose trimmed 类别 is 分辨率, in id order;
        ' MuBan_bind_biankuang and MuBan_bind_neirongfengge run the same query for 边框样式 and 内容风格.
        Dim mb As New MIRIRIA_SQL
        Dim fenbianlv As New DataTable
        Str = "select * from muban_zidingyi"
        Str = Str & " where trim(类别)=""分辨率"""
        Str = Str & " order by id"
        fenbianlv = mb.Com_ExecuteTable(STR_CON_MAIN, Str)
        MuBan_bind_fenbianlv = fenbianlv

    End Function
    Public Function MuBan_bind_biankuang() As DataTable
        Dim mb As New MIRIRIA_SQL
        Dim biankuang As New DataTable
        Str = "select * from muban_zidingyi"
        Str = Str & " where trim(类别)=""边框样式"""
        Str = Str & " order by id"
        biankuang = mb.Com_ExecuteTable(STR_CON_MAIN, Str)
        MuBan_bind_biankuang = biankuang

    End Function
    Public Function MuBan_bind_neirongfengge() As DataTable
        Dim mb As New MIRIRIA_SQL
        Dim neirongfengge As New DataTable
        Str = "select * from muban_zidingyi"
        Str = Str & " where trim(类别)=""内容风格"""
        Str = Str & " order by id"
        neirongfengge = mb.Com_ExecuteTable(STR_CON_MAIN, Str)
        MuBan_bind_neirongfengge = neirongfengge

    End Function
    '---------------------------------------------------资源-评论（res.aspx第一个）
    Public Function PingLun_bind(ByVal haoma As String, ByVal xm As String, ByVal liuyanren As String) As String
        ' Lists the comments on resource haoma from teacher xm's pinglun table, newest first. 内容
        ' is HTML-encoded, while 留言人 goes into the photo path and caption as stored. The delete
        ' link shows only on comments whose 留言人 equals liuyanren, the viewer. With no rows the
        ' result is 暂无！.
        Dim PL As New MIRIRIA_SQL
        Dim Tem_pl As String
        Dim dt_pl As New DataTable
        Tem_pl = ""
        Str = "select * from pinglun where trim(resid)='" & SqlText(haoma) & "'"
        Str = Str & " order by id desc"
        dt_pl = PL.Com_ExecuteTable(STR_CON_TEA & xm.Trim & ".mdb", Str)
        Tem_pl = ""
        Dim i As Integer
        For i = 0 To dt_pl.Rows.Count - 1
            Tem_pl = Tem_pl + "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
            Tem_pl = Tem_pl + System.Web.HttpUtility.HtmlEncode(dt_pl.Rows(i).Item("内容"))
            Tem_pl = Tem_pl + "<br><br>"
            Tem_pl = Tem_pl + "<img width=""50"" height=""50"" class=""photo_small"" src=""photo_small/" + dt_pl.Rows(i).Item("留言人") + ".jpg"">"
            Tem_pl = Tem_pl + "<span style=""font-weight: bold; font-size: 14px; color: #000000"">" + Convert.ToString(dt_pl.Rows(i).Item("留言人")) + "</span>"
            Tem_pl = Tem_pl + "[时间]" + Convert.ToString(dt_pl.Rows(i).Item("时间"))
            If dt_pl.Rows(i).Item("留言人") = liuyanren Then
                ' The link calls DelCommentData with the trimmed teacher name in quotes, the
                ' comment id, the resid and the fixed code 1101.
                Tem_pl = Tem_pl + "<a href=""####"" onclick=DelCommentData(""" + xm.Trim() + """," + dt_pl.Rows(i).Item("id").ToString + "," + dt_pl.Rows(i).Item("resid").ToString + ",1101)>[↑删除]</a>"
            End If
        Next
        If Tem_pl = "" Then
            Tem_pl = "暂无！"

        End If
        PingLun_bind = Tem_pl
        dt_pl.Dispose()
        PL = Nothing

    End Function
    ''' <summary>
    ''' Three separate steps: delete the comment from the owner's file, take one off 总数, 评论总数 and
    ''' the week column 评论_&lt;ZhouCi&gt; in main tongji_&lt;XueQi&gt; for teacher Tea_Bianhao, then
    ''' take one off the resource's 评论次数. The counters change even when the delete reported an
    ''' error. The result is the delete message followed by the raw counter-update text; the 评论次数
    ''' outcome is not returned.
    ''' </summary>
    Public Function PingLun_del(ByVal xm_zuozhe As String, ByVal id As Integer, ByVal resid As String, ByVal Tea_Bianhao As Integer, ByVal XueQi As Integer, ByVal ZhouCi As Integer) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "delete from pinglun where id=" & id.ToString
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_TEA & xm_zuozhe.Trim & ".mdb", Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：删除错误！</font>"
        Else
            Tem = "<font color=blue>提示：删除成功！</font>"
        End If
        Dim shujuku3 As String
        Dim ping3 As String
        shujuku3 = "update tongji_" + XueQi.ToString
        shujuku3 = shujuku3 & " set 总数=总数-1"
        shujuku3 = shujuku3 & ","
        shujuku3 = shujuku3 & "评论总数=评论总数-1"
        shujuku3 = shujuku3 & ","
        ' For XueQi 18 and ZhouCi 3 this builds: update tongji_18 set
        ' 总数=总数-1,评论总数=评论总数-1,评论_3=评论_3-1 where 编号=<Tea_Bianhao>.
        shujuku3 = shujuku3 & "评论_" & ZhouCi.ToString & "=" & "评论_" & ZhouCi.ToString & "-1"
        shujuku3 = shujuku3 & " where 编号=" & Tea_Bianhao.ToString

        ping3 = PL.Com_ExecuteNoquery_String(STR_CON_MAIN, shujuku3)
        Dim ping As String
        ' Only this last update is wrapped, so an exception here becomes text in ping, while
        ' exceptions from the earlier steps are not caught in this method.
        Try
            Dim shujuku As String
            shujuku = "update res set 评论次数=评论次数-1"
            shujuku = shujuku & " where trim(号码)='" & SqlText(resid.Trim) & "'"

            ping = PL.Com_ExecuteNoquery_String(STR_CON_TEA & xm_zuozhe.Trim & ".mdb", shujuku)
        Catch ex As Exception
            ping = ex.Message
        End Try

        PingLun_del = Tem & ping3
        PL = Nothing

    End Function
    ''' <summary>
    ''' Mirror of PingLun_del: inserts the comment into owner zuozhe's file, adds one to the
    ''' commenter's counters in tongji_&lt;XueQi&gt; (keyed by Tea_BianhaoOfpinglunren, not the
    ''' owner), then adds one to the resource's 评论次数. The counters rise even if the insert failed.
    ''' </summary>
    Public Function PingLun_add(ByVal resid As String, ByVal zuozhe As String, ByVal liuyanren As String, ByVal neirong As String, ByVal Tea_BianhaoOfpinglunren As Integer, ByVal XueQi As Integer, ByVal ZhouCi As Integer) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        ' Only resid, 内容 and 留言人 are written; 时间, which PingLun_bind prints, is left to the table.
        Str = "insert into pinglun(resid,内容,留言人) values('" & SqlText(resid) & "','" & SqlText(neirong) & "','" & SqlText(liuyanren) & "')"
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_TEA & zuozhe.Trim & ".mdb", Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：添加错误</font>"
        Else
            Tem = "<font color=blue>提示：添加正确</font>"

        End If
        '----------------------------------更新统计表
        Dim shujuku3 As String
        Dim ping3 As String
        shujuku3 = "update tongji_" + XueQi.ToString
        shujuku3 = shujuku3 & " set 总数=总数+1"
        shujuku3 = shujuku3 & ","
        shujuku3 = shujuku3 & "评论总数=评论总数+1"
        shujuku3 = shujuku3 & ","
        ' The week column must exist in tongji_<XueQi> for every ZhouCi passed; ZhouCi 5 needs a
        ' column 评论_5.
        shujuku3 = shujuku3 & "评论_" & ZhouCi.ToString & "=" & "评论_" & ZhouCi.ToString & "+1"
        shujuku3 = shujuku3 & " where 编号=" & Tea_BianhaoOfpinglunren.ToString

        ping3 = PL.Com_ExecuteNoquery_String(STR_CON_MAIN, shujuku3)
        '-----------------------更新资源次数

        Dim ping As String
        Try
            Dim shujuku As String
            shujuku = "update res set 评论次数=评论次数+1"
            shujuku = shujuku & " where trim(号码)='" & SqlText(resid.Trim) & "'"

            ping = PL.Com_ExecuteNoquery_String(STR_CON_TEA & zuozhe.Trim & ".mdb", shujuku)
        Catch ex As Exception
            ping = ex.Message
        End Try
        PingLun_add = Tem & ping3   '这里的返回信息只是第一个更新的信息
        PL = Nothing
    End Function
    '---------------------------------------------------留言板 tea_liuyan.aspx



    Public Function LiuYan_bind(ByVal xm As String, ByVal liuyanren As String) As String
        ' Lists the messages in teacher xm's liuyan table written by liuyanren, newest first, with
        ' encoded content, author, time and a delete link back to tea_liuyan.aspx carrying tea and
        ' id. A closing rule is always appended, so no rows still return one dotted line.
        Dim PL As New MIRIRIA_SQL
        Dim Tem_pl As String
        Dim dt_pl As New DataTable
        Tem_pl = ""
        Str = "select * from liuyan where trim(留言人)='" & SqlText(liuyanren) & "'"
        Str = Str & " order by id desc"
        dt_pl = PL.Com_ExecuteTable(STR_CON_TEA & xm.Trim & ".mdb", Str)

        Tem_pl = ""
        Dim i As Integer
        For i = 0 To dt_pl.Rows.Count - 1
            Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
            Tem_pl = Tem_pl + System.Web.HttpUtility.HtmlEncode(dt_pl.Rows(i).Item("内容"))
            Tem_pl = Tem_pl + "<br>"
            Tem_pl = Tem_pl + "<font style=""font-weight: bold"">" & Convert.ToString(dt_pl.Rows(i).Item("留言人")) & "</font>" _
          & "       " & Convert.ToString(dt_pl.Rows(i).Item("时间")) & "<a href=tea_liuyan.aspx?tea=" & xm.Trim & "&id=" _
          & Convert.ToString(dt_pl.Rows(i).Item("id")) & ">【×点此删除】</a>"

        Next
        Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"

        LiuYan_bind = Tem_pl
        PL = Nothing
        dt_pl.Dispose()

    End Function
    ''' <summary>
    ''' Lists every message in teacher xm's liuyan table, newest first, each with a delete link to
    ''' liuyan.aspx; an empty table returns [暂无].
    ''' </summary>
    Public Function LiuYan_bind_all(ByVal xm As String) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem_pl As String
        Dim dt_pl As New DataTable
        Tem_pl = ""
        Str = "select * from liuyan "
        Str = Str & " order by id desc"
        dt_pl = PL.Com_ExecuteTable(STR_CON_TEA & xm.Trim & ".mdb", Str)
        Tem_pl = ""
        If dt_pl.Rows.Count = 0 Then
            Tem_pl = "[暂无]"
        Else
            Dim i As Integer
            For i = 0 To dt_pl.Rows.Count - 1
                Tem_pl = Tem_pl + "<b>[内容]</b>" + System.Web.HttpUtility.HtmlEncode(dt_pl.Rows(i).Item("内容")) + "<br><b>[时间]</b>" + Convert.ToString(dt_pl.Rows(i).Item("时间")) + "<br><b>[留言人]</b>" + Convert.ToString(dt_pl.Rows(i).Item("留言人"))
                Tem_pl = Tem_pl & "<br>"
                Tem_pl = Tem_pl + "<a href=liuyan.aspx?id=" + Convert.ToString(dt_pl.Rows(i).Item("id")) + ">【↑删除】</a>"
                Tem_pl = Tem_pl & "<hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
            Next
        End If

        LiuYan_bind_all = Tem_pl
        PL = Nothing
        dt_pl.Dispose()

    End Function
    ''' <summary>
    ''' Returns the helper's status text unchanged, without the one-row check LiuYan_add applies.
    ''' </summary>
    Public Function LiuYan_del(ByVal xm As String, ByVal id As Integer) As String
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "delete from liuyan where id=" & id.ToString
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim & ".mdb", Str)

        LiuYan_del = Tem
        PL = Nothing

    End Function
    '--------------------------------------------------添加留言 tea_houtai.aspx
    Public Function LiuYan_add(ByVal xm As String, ByVal liuyanren As String, ByVal neirong As String) As String
        ' Stores 内容 and 留言人 in the liuyan table of teacher xm's file and reports 添加正确 only on the
        ' exact one-row message.
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "insert into liuyan(内容,留言人) values('" & SqlText(neirong) & "','" & SqlText(liuyanren) & "')"
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim & ".mdb", Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：添加错误</font>"
        Else
            Tem = "<font color=blue>提示：添加正确</font>"

        End If

        LiuYan_add = Tem
        PL = Nothing


    End Function
    '-------------------------------------------------------谈谈座右铭tea_houtai.aspx
    Public Function Tea_Bind_basic_class(ByVal xm As String) As String
        ' Reads 班级 from main t_docu for the teacher whose trimmed 姓名 equals trimmed xm, returning
        ' the helper's single-value text.
        Dim Tea_MySql As New MIRIRIA_SQL
        Str = "select 班级 from t_docu"
        Str = Str & " where trim(姓名)='" & SqlText(xm.Trim) & "'"
        Tea_Bind_basic_class = Tea_MySql.Com_ExecuteStr(STR_CON_MAIN, Str)
        Tea_MySql = Nothing

    End Function
    '----------------------------------                     保存座右铭
    Public Function Tea_zuoyouming_save(ByVal xm As String, ByVal zuoyouming As String) As String
        ' No WHERE clause: 座右铭 is set on every mystyle row, and the one-row check reports 保存成功
        ' only when the table holds exactly one row.
        Dim PL As New MIRIRIA_SQL
        Dim Tem As String
        Tem = ""
        Str = "update mystyle set 座右铭='" & SqlText(zuoyouming) & "'"
        Tem = PL.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim & ".mdb", Str)
        If Tem <> "<font color=blue>提示：影响数据行数1</font>" Then
            Tem = "<font color=red>提示：保存失败！</font>"
        Else
            Tem = "<font color=blue>提示：保存成功！</font>"

        End If

        Tea_zuoyouming_save = Tem
        PL = Nothing
    End Function
    '----------------------------------                     读取座右铭    Index_left.aspx   tea_docu_show.aspx
    Public Function Tea_zuoyouming(ByVal xm As String) As String
        ' Reads 座右铭 from the teacher's mystyle table without a filter; the save methods above
        ' check that the table has one row.
        Dim Tea_MySql As New MIRIRIA_SQL
        Str = "select 座右铭 from mystyle"
        Tea_zuoyouming = Tea_MySql.Com_ExecuteStr(STR_CON_TEA & xm.Trim & ".mdb", Str)
        Tea_MySql = Nothing
    End Function
    '-----------------------------------------------读取同事
    Public Function Tea_tongshi(ByVal xueke As String) As DataTable
        ' Returns every t_docu row whose trimmed 学科 equals trimmed xueke, ordered by grade then
        ' name.
        Dim tongshibind As MIRIRIA_SQL
        tongshibind = New MIRIRIA_SQL
        Dim tongshi As DataTable
        Str = "select * from t_docu where trim(学科)='" & SqlText(xueke.Trim) & "'"
        Str = Str & " order by 年级,姓名"
        tongshi = tongshibind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tea_tongshi = tongshi
        tongshibind = Nothing

    End Function
    '-------------------------------------------------------读取年级
    Public Function Tea_nianji(ByVal xm As String) As Integer
        ' The single-value text is converted to Integer on return, so an empty or non-numeric
        ' result throws InvalidCastException to the caller.
        Dim GR As New MIRIRIA_SQL
        Str = "select 年级 from t_docu where trim(姓名)='" & SqlText(xm.Trim) & "'"
        Tea_nianji = GR.Com_ExecuteStr(STR_CON_MAIN, Str)
        GR = Nothing

    End Function
    '-------------------------------------------------------读取学科
    Public Function Tea_xueke(ByVal xm As String) As String
        ' In VB a Nothing string compares equal to "", so for xm of Nothing Trim is skipped and no
        ' NullReferenceException occurs; SqlText then returns Nothing, which concatenates as empty
        ' text and gives trim(姓名)=''.
        Dim GR As New MIRIRIA_SQL
        If xm <> "" Then
            xm = xm.Trim
        End If

        Str = "select 学科 from t_docu where trim(姓名)='" & SqlText(xm) & "'"
        Tea_xueke = GR.Com_ExecuteStr(STR_CON_MAIN, Str)
        GR = Nothing

    End Function
    '-----------------------------------------------------------修改密码
    Public Function Tea_xiugaimima(ByVal xm As String, ByVal jiumima As String, ByVal xinmima As String) As String
        ' Changes the password only on the row whose trimmed 姓名 and 密码 match the trimmed name and
        ' old password. The result is judged against the red zero-row message: only that exact
        ' text reports 修改失败, and any other text reports 修改成功.
        Dim XG As New MIRIRIA_SQL
        Str = "update t_docu set 密码='" & SqlText(xinmima.Trim) & "'"
        Str = Str & " where trim(姓名)='" & SqlText(xm.Trim) & "'"
        Str = Str & " and trim(密码)='" & SqlText(jiumima.Trim) & "'"
        Dim zhushiXG As String = XG.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        If zhushiXG.Trim() <> "<font color=red>提示：影响数据行数0</font>" Then
            Tea_xiugaimima = "<font color=blue>修改成功！</font>"
        Else
            Tea_xiugaimima = "<font color=red>修改失败！</font>"

        End If
        XG = Nothing
    End Function
    '-----------------------------------------------修改班级
    Public Function Tea_xiugaibanji(ByVal xm As String, ByVal banji As String) As String
        ' Uses the same success rule as Tea_xiugaimima; on failure the SQL text is appended to the
        ' message.
        Dim XG As New MIRIRIA_SQL
        Str = "update t_docu set 班级='" & SqlText(banji.Trim) & "'"
        Str = Str & " where trim(姓名)='" & SqlText(xm.Trim) & "'"
        Dim zhushiXG As String = XG.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        If zhushiXG.Trim() <> "<font color=red>提示：影响数据行数0</font>" Then
            Tea_xiugaibanji = "<font color=blue>修改成功！</font>"
        Else
            Tea_xiugaibanji = "<font color=red>修改失败！</font>" + Str
        End If
        XG = Nothing

    End Function
    '-------------------------------------------------------------获取其他信息
    Public Function Tea_Style(ByVal xm As String) As String
        ' Reads 模板, the value MuBan_update writes, from the teacher's mystyle table.
        Dim style As New MIRIRIA_SQL
        Str = "select 模板 from mystyle "
        Tea_Style = style.Com_ExecuteStr(STR_CON_TEA & xm.Trim & ".mdb", Str)
        style = Nothing
    End Function
    Public Function Tea_fangwencishu(ByVal xm As String) As Integer
        ' Reads the 计数器 counter; the text is converted to Integer on return, so a non-numeric
        ' result throws.
        Dim jishu As New MIRIRIA_SQL
        Str = "select 计数器 from mystyle "
        Tea_fangwencishu = jishu.Com_ExecuteStr(STR_CON_TEA & xm.Trim & ".mdb", Str)
        jishu = Nothing
    End Function
    Public Function Tea_fangwencishu_add(ByVal xm As String) As Integer
        ' The increment has no WHERE, so it applies to every mystyle row; the statement is sent
        ' through Com_ExecuteStr and that result is converted to Integer.
        Dim jishu As New MIRIRIA_SQL
        Str = "update mystyle set 计数器=计数器+1"
        Tea_fangwencishu_add = jishu.Com_ExecuteStr(STR_CON_TEA & xm.Trim & ".mdb", Str)
        jishu = Nothing

    End Function

    '-----------------------------------------------登陆login.aspx

    Public Function Login(ByVal xingming As String, ByVal mima As String) As String
        ' Looks the teacher up by trimmed name and password against trimmed stored values. No row
        ' and several rows each return a message; exactly one row fills the mycount cookie and
        ' returns "", so an empty result means the cookie was written.
        Dim ds_login As DataTable
        Dim denglu As New MIRIRIA_SQL
        Str = "select * from t_docu "
        Str = Str & " where trim(姓名)='" & SqlText(xingming.Trim) & "'"
        Str = Str & " and trim(密码)='" & SqlText(mima.Trim) & "'"
        ds_login = New DataTable
        ds_login = denglu.Com_ExecuteTable(STR_CON_MAIN, Str)

        If ds_login.Rows.Count < 1 Then
            Login = "老师：没找到你的信息呀！确认账户密码是否正确！"
        ElseIf ds_login.Rows.Count > 1 Then
            Login = "老师：是不是有和你重名的啊！"
        Else
            '写入cookie
            System.Web.HttpContext.Current.Response.Cookies("mycount").Expires = Now().AddDays(1000)
            ' 年级, 级别 and 编号 are stored as they come, while 姓名, 学科 and 班级 are trimmed and
            ' URL-encoded, so readers must URL-decode those three.
            System.Web.HttpContext.Current.Response.Cookies("mycount")("nianji") = ds_login.Rows(0).Item("年级")
            System.Web.HttpContext.Current.Response.Cookies("mycount")("xingming") = System.Web.HttpUtility.UrlEncode(Trim(ds_login.Rows(0).Item("姓名")))
            System.Web.HttpContext.Current.Response.Cookies("mycount")("xueke") = System.Web.HttpUtility.UrlEncode(Trim(ds_login.Rows(0).Item("学科")))
            System.Web.HttpContext.Current.Response.Cookies("mycount")("banji") = System.Web.HttpUtility.UrlEncode(Trim(ds_login.Rows(0).Item("班级")))
            System.Web.HttpContext.Current.Response.Cookies("mycount")("jibie") = ds_login.Rows(0).Item("级别")
            System.Web.HttpContext.Current.Response.Cookies("mycount")("bianhao") = ds_login.Rows(0).Item("编号")
            ' zhouci is the teaching week at login time and stays fixed in the cookie until the
            ' next login, though the cookie lasts 1000 days.
            System.Web.HttpContext.Current.Response.Cookies("mycount")("zhouci") = Bind_zhouci_nowweek()
            System.Web.HttpContext.Current.Response.Cookies("mycount")("logined") = "true"
            ' Sign is called only after every other value is set, so it receives the final field
            ' set; a value added after this line would not be part of what it was given.
            System.Web.HttpContext.Current.Response.Cookies("mycount")("sign") = SignInCookieModule.Sign(System.Web.HttpContext.Current.Response.Cookies("mycount"))
            System.Web.HttpContext.Current.Request.Cookies.Set(System.Web.HttpContext.Current.Response.Cookies("mycount")) ' ASP.NET shows a new response cookie in Request.Cookies; Mono does not

            Login = ""
            denglu = Nothing
            ds_login.Dispose()
        End If
    End Function
    '----------------------------------------------------判断是否登录
    Public Function IfLogined() As Boolean
        ' True only when the request carries a mycount cookie whose logined value is exactly
        ' "true"; Login makes this hold within its own request by copying the response cookie into
        ' Request.Cookies.
        If (Not IsNothing(System.Web.HttpContext.Current.Request.Cookies("mycount"))) Then
            If (System.Web.HttpContext.Current.Request.Cookies("mycount")("logined") = "true") Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    '-----------------------------------------------前台index_show.aspx  绑定信息 

    Public Function index_show(ByVal XianShiLeiBie As Integer, ByVal LieShu As Integer, ByVal nianji As Integer, ByVal xueke As String, ByVal zhouci As Integer, ByVal xueqi As Integer) As String
        ' Builds the ranking table from Index_data, with one column per lanmu category from
        ' Fun_Leibie_Tab. XianShiLeiBie 1 draws photo cards, LieShu per row; 2 draws one header
        ' row then a row per teacher; 3 repeats the header above each teacher; any other value
        ' yields an empty table. LieShu 0 in mode 1 makes j Mod 0 throw DivideByZeroException.
        Dim j, p As Integer
        Dim Leibie_Data, Tea_Data As New DataTable
        Dim str_n As String = ""
        Dim str_pd As String = ""
        Tea_Data = Index_data(nianji, xueke, zhouci, xueqi)
        Leibie_Data = Fun_Leibie_Tab()
        j = 0
        p = 0
        str_n = "<table border=0 cellpadding=3 cellspacing=3 width=95% style=""border-bottom: 1 dotted #C0C0C0"">"
        str_n = str_n & "<tr>"
        Select Case XianShiLeiBie
            Case 1
                For j = 0 To Tea_Data.Rows.Count - 1
                    ' A new row starts every LieShu cards; with LieShu 3 rows break before cards
                    ' 0, 3 and 6, and the break at card 0 leaves an empty row after the opening
                    ' <tr>.
                    If j Mod LieShu = 0 Then
                        str_n = str_n + "</tr>"
                        str_n = str_n + "<tr>"
                    End If

                    ' Each cell gets the integer part of 100/LieShu percent, so 3 columns give
                    ' 33%.
                    str_n = str_n + "<td width=" + Int(100 / LieShu).ToString + "%>"
                    str_n = str_n + "<table border=""0"" cellpadding=""0"" cellspacing=""0"" width=""100%"" style=""border-bottom: 1px dotted #C0C0C0"">"
                    str_n = str_n + "<tr>"
                    str_n = str_n + "  <td width=100 valign=""top"" style=""border: 1 solid #C0C0C0"">"
                    str_n = str_n + "  <center>"
                    str_n = str_n + "<div class=""leftbox_color"" style=""float:left;border-style:groove; border-width:0px;"">"
                    str_n = str_n + "    <a href=show.aspx?tea=" + Tea_Data.Rows(j).Item("姓名").trim + ">"
                    str_n = str_n + "    <img src=photo_small/" + Tea_Data.Rows(j).Item("姓名") + ".jpg  height=""80"" width=""80"" class=photo_small><br>" + Tea_Data.Rows(j).Item("姓名") + "</a>"
                    str_n = str_n + "</div>"
                    str_n = str_n + "  </center>"
                    str_n = str_n + "  </td>"
                    str_n = str_n + "  <td valign=""middle"">"
                    str_n = str_n + "     <table width='100%' border=0 cellpadding='0' cellspacing='0'> "
                    str_n = str_n + "<tr>"

                    For p = 0 To Leibie_Data.Rows.Count - 1
                        ' Inside a card the categories sit two per line, again breaking before
                        ' item 0.
                        If p Mod 2 = 0 Then
                            str_n = str_n + "</tr>"
                            str_n = str_n + "<tr>"
                        End If
                        str_pd = Leibie_Data.Rows(p).Item("名称")
                        ' Index_data aliases each category column to the category name, so the
                        ' name read from lanmu indexes the teacher row directly.
                        str_n = str_n + "<td width='50%'>" + str_pd + " :[" + Convert.ToString(Tea_Data.Rows(j).Item(str_pd)) + "]</td>"
                    Next
                    str_n = str_n + "     </table>"
                    str_n = str_n + "  </td> "
                    str_n = str_n + "</tr>"
                    str_n = str_n + "</table> "
                    str_n = str_n + "</td>"
                Next
            Case 2
                str_n = str_n + "<td>姓名</td>"
                For p = 0 To Leibie_Data.Rows.Count - 1
                    str_pd = Leibie_Data.Rows(p).Item("名称")
                    str_n = str_n + "<td>" + str_pd + "</td>"
                Next
                For j = 0 To Tea_Data.Rows.Count - 1
                    str_n = str_n + "</tr>"
                    ' After the header loop p equals the category count, because a For loop leaves
                    ' its counter one past the last value, so the colspan covers the name column
                    ' plus every category; 4 categories give colspan 5.
                    str_n = str_n + "<tr><td colspan=" + (p + 1).ToString + ">"
                    str_n = str_n + " <hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
                    str_n = str_n + "</td>"
                    str_n = str_n + "</tr>"
                    str_n = str_n + "<tr>"

                    str_n = str_n + "<td>"
                    str_n = str_n + "<a href=show.aspx?tea=" + Tea_Data.Rows(j).Item("姓名").trim + " >" + Tea_Data.Rows(j).Item("姓名") + "</a>"
                    str_n = str_n + "</td>"
                    For p = 0 To Leibie_Data.Rows.Count - 1
                        str_pd = Leibie_Data.Rows(p).Item("名称")
                        str_n = str_n + "<td>" + Convert.ToString(Tea_Data.Rows(j).Item(str_pd)) + "</td>"

                    Next

                Next
            Case 3
                ' No loop has run yet in this mode, so p is set to the count directly for the same
                ' colspan.
                p = Leibie_Data.Rows.Count
                For j = 0 To Tea_Data.Rows.Count - 1
                    str_n = str_n + "</tr>"
                    str_n = str_n + "<tr><td colspan=" + (p + 1).ToString + ">"
                    str_n = str_n + " <hr  size=""1"" style=""border:1px #cccccc dotted;width:100%;""/>"
                    str_n = str_n + "</td>"
                    str_n = str_n + "</tr>"
                    str_n = str_n + "<tr>"

                    str_n = str_n + "<td>姓名</td>"
                    For p = 0 To Leibie_Data.Rows.Count - 1
                        str_pd = Leibie_Data.Rows(p).Item("名称")
                        str_n = str_n + "<td>" + str_pd + "</td>"
                    Next


                    str_n = str_n + "</tr>"
                    str_n = str_n + "<tr>"

                    str_n = str_n + "<td><a href=show.aspx?tea=" + Tea_Data.Rows(j).Item("姓名").trim + " >" + Convert.ToString(Tea_Data.Rows(j).Item("姓名")) + "</a>" + "</td>"
                    For p = 0 To Leibie_Data.Rows.Count - 1
                        str_pd = Leibie_Data.Rows(p).Item("名称")
                        str_n = str_n + "<td>" + Convert.ToString(Tea_Data.Rows(j).Item(str_pd)) + "</td>"

                    Next

                Next
        End Select
        str_n = str_n + "</tr>"
        str_n = str_n + "</table>"
        index_show = str_n

    End Function
    '--------------------------------------------------流转级别前台index_show.aspx             
    Public Function Index_data(ByVal nianji As Integer, ByVal xueke As String, ByVal zhouci As Integer, ByVal xueqi As Integer) As DataTable
        ' Builds the ranking query on main tongji_<xueqi>. For each lanmu category it selects the
        ' total column <name>总数 when zhouci is 0, or the week column <name>_<zhouci>, aliased to
        ' the bare name, and sorts by the sum of those columns descending, then by name. With
        ' categories 教案 and 反思 and zhouci 5 it selects 教案_5 as 教案,反思_5 as 反思 and orders by
        ' 教案_5+反思_5 desc,姓名.
        Dim tea As New MIRIRIA_SQL
        Dim ziduan As String = ""
        Dim wherestr As String
        Dim order_str As String = ""
        Dim str_pd As String = ""
        Dim k As Integer
        Dim lm As New DataTable
        lm = Fun_Leibie_Tab()
        If zhouci = 0 Then
            '总数查询
            For k = 0 To lm.Rows.Count - 1
                ' The column stem uses the trimmed category name, while the alias uses it as
                ' stored.
                ziduan = ziduan & Trim(lm.Rows(k).Item("名称")) + "总数" + " as " + lm.Rows(k).Item("名称") + ","
                order_str = order_str + Trim(lm.Rows(k).Item("名称")) + "总数" + "+"
            Next
        Else
            For k = 0 To lm.Rows.Count - 1
                ziduan = ziduan & Trim(lm.Rows(k).Item("名称")) + "_" + zhouci.ToString + " as " + lm.Rows(k).Item("名称") + ","
                order_str = order_str + Trim(lm.Rows(k).Item("名称")) + "_" + zhouci.ToString + "+"
            Next


        End If

        ' Drops the trailing comma and plus; an empty lanmu table leaves both strings empty, and
        ' Left with length -1 throws ArgumentException.
        ziduan = Left(ziduan, ziduan.Length - 1)
        order_str = Left(order_str, order_str.Length - 1)           '得到顺序输出

        lm.Dispose()
        Str = "select 姓名,学科,年级,班级," & ziduan
        Str = Str & " from tongji_" & xueqi.ToString
        ' where true lets each optional filter be appended with a leading and; nianji 0 means
        ' every grade and xueke 全部 means every subject.
        Str = Str & " where true "
        If nianji <> 0 Then
            wherestr = " 年级=" & nianji.ToString
            Str = Str & " and " & wherestr
        End If

        If xueke <> "全部" Then
            str_pd = " trim(学科)='" & SqlText(xueke) & "'"
            Str = Str & " and " & str_pd
        End If
        Str = Str & " order by " & order_str
        Str = Str & " desc,姓名"
        Index_data = tea.Com_ExecuteTable(STR_CON_MAIN, Str)
        tea = Nothing

    End Function
    '-------------------------------------------------------------统计     tongji.aspx
    Public Function Tongji_show_all(ByVal xueqi As Integer, ByVal neirong As String) As DataTable
        ' neirong is placed verbatim as the select list, so callers pass column names such as
        ' 姓名,总数; rows with 年级 0 are left out.
        Dim tongji As New MIRIRIA_SQL
        Str = "select " & neirong & " from " & "tongji_" & xueqi.ToString
        Str = Str + " where 年级<>0"
        Str = Str & " order by 年级,姓名"
        Tongji_show_all = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function
    '-------------------------------------------------------------统计个人tea_tongji.aspx
    Public Function Tongji_show_GeRen(ByVal xueqi As Integer, ByVal Tea_BianHao As String) As DataTable
        ' Tea_BianHao is a String placed without quotes, so it must be numeric text for the 编号
        ' comparison.
        Dim tongji As New MIRIRIA_SQL
        Str = "select * from " & "tongji_" & xueqi.ToString
        Str = Str + " where 编号=" & Tea_BianHao.ToString

        Tongji_show_GeRen = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function
    '-----------------------------------------------------------学科 xueke.aspx
    Public Function Tongji_show_XueKe(ByVal xueqi As Integer, ByVal xueke As String) As DataTable
        ' xueke is appended without quotes, so callers must pass the quoted literal, such as '数学';
        ' Tongji_show_XueKe_top and Tongji_show_NianJi_XueKe follow the same rule.
        Dim tongji As New MIRIRIA_SQL
        Str = "select * from " & "tongji_" & xueqi.ToString
        Str = Str + " where trim(学科)=" & xueke

        Tongji_show_XueKe = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function
    Public Function Tongji_show_XueKe_top(ByVal xueqi As Integer, ByVal xueke As String, ByVal num As Integer, ByVal leibie As String, ByVal zhouci As Integer) As DataTable
        ' The sort column is <leibie>总数 for zhouci 0 and <leibie>_<zhouci> otherwise, the same
        ' columns Index_data sums; leibie 教案 with zhouci 2 sorts on 教案_2.
        Dim tongji As New MIRIRIA_SQL
        Dim order_str As String
        If zhouci = 0 Then
            order_str = leibie + "总数"
        Else
            order_str = leibie + "_" + zhouci.ToString
        End If

        Str = "select top " & num.ToString & " * from " & "tongji_" & xueqi.ToString
        Str = Str + " where trim(学科)=" & xueke
        Str = Str + " order by " & order_str & " DESC"

        Tongji_show_XueKe_top = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function

    Public Function Tongji_show_top(ByVal xueqi As Integer, ByVal num As Integer, ByVal leibie As String, ByVal zhouci As Integer) As DataTable
        ' Same column choice as Tongji_show_XueKe_top over all subjects, with name as the
        ' tie-breaker.
        Dim tongji As New MIRIRIA_SQL
        Dim order_str As String
        If zhouci = 0 Then
            order_str = leibie + "总数"
        Else
            order_str = leibie + "_" + zhouci.ToString
        End If

        Str = "select top " & num.ToString & " * from " & "tongji_" & xueqi.ToString
        Str = Str & " order by " & order_str & " DESC,姓名"
        Tongji_show_top = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function
    Public Function Tongji_show_ZongShu_top(ByVal xueqi As Integer, ByVal num As Integer) As DataTable
        ' Ranks by the overall 总数 column, which Res_add, Res_del and the comment methods adjust.
        Dim tongji As New MIRIRIA_SQL
        Str = "select top " & num.ToString & " * from " & "tongji_" & xueqi.ToString
        Str = Str & " order by 总数 DESC,姓名"
        Tongji_show_ZongShu_top = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing
    End Function

    Public Function Tongji_show_NianJi_XueKe(ByVal xueqi As Integer, ByVal nianji As Integer, ByVal xueke As String) As DataTable
        Dim tongji As New MIRIRIA_SQL
        Str = "select * from " & "tongji_" & xueqi.ToString
        Str = Str + " where trim(学科)=" & xueke
        Str = Str & " and 年级=" & nianji.ToString

        Tongji_show_NianJi_XueKe = tongji.Com_ExecuteTable(STR_CON_MAIN, Str)
        tongji = Nothing

    End Function

    '----------------------------------------------资源删除 tea_res.aspx   
    Public Function Res_Update_LiuLanCiShu(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String) As String
        ' Adds one to 阅读次数 of resource WeiYiHaoMa in the teacher's file, using Tea_XingMing
        ' untrimmed. Results start with 错误: or 正确:, and the error form carries the SQL text or the
        ' exception message.
        Dim resMysql As New MIRIRIA_SQL
        Dim jieguo As String = ""
        Try
            Dim shuju_liulan As String
            Dim liulan1 As String
            shuju_liulan = "update res set 阅读次数=阅读次数+1"
            shuju_liulan = shuju_liulan & "  where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            liulan1 = resMysql.Com_ExecuteNoquery_String(STR_CON_TEA & Tea_XingMing & ".mdb", shuju_liulan)

            If liulan1.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                jieguo = "错误:更新浏览次数错误！" & shuju_liulan
            Else
                jieguo = "正确:更新完成！"
            End If
        Catch ex As Exception
            jieguo = "错误:更新浏览次数错误！" & ex.Message
        End Try
        Res_Update_LiuLanCiShu = jieguo
        resMysql = Nothing
    End Function
    Public Function Res_Update_TuiJianCiShu(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String, ByVal shuzhi As Integer) As String
        ' Adds shuzhi, which may be negative, to 推荐 in the teacher's res row and in the ranking
        ' table temp_top_<XueQi setting>, then reads 推荐 back from the teacher's file and returns
        ' that text. The two update results are not checked.
        Dim resMysql As New MIRIRIA_SQL
        Dim jieguo As String = ""
        Try
            Dim shuju_tuijian As String
            Dim tuijian1 As String
            shuju_tuijian = "update res set 推荐=推荐+" & shuzhi.ToString
            shuju_tuijian = shuju_tuijian & "  where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            tuijian1 = resMysql.Com_ExecuteNoquery_String(STR_CON_TEA & Tea_XingMing & ".mdb", shuju_tuijian)
            Dim temp_xQ As Integer
            ' The ranking table is picked by the configured semester from Bind_xueqi_asinteger,
            ' not by the resource's own semester.
            temp_xQ = Bind_xueqi_asinteger()

            shuju_tuijian = "update temp_top_" & temp_xQ.ToString & " set 推荐=推荐+" & shuzhi.ToString
            shuju_tuijian = shuju_tuijian & "  where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            tuijian1 = resMysql.Com_ExecuteNoquery_String(STR_CON_MAIN, shuju_tuijian)


            ' VB names are case-insensitive, so this local str hides the shared Str field for the
            ' rest of the method.
            Dim str As String
            str = "select 推荐 from res "
            str = str & "  where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            jieguo = resMysql.Com_ExecuteStr(STR_CON_TEA & Tea_XingMing & ".mdb", str)

        Catch ex As Exception
            jieguo = "错误:更新推荐次数错误！" & ex.Message
        End Try
        Res_Update_TuiJianCiShu = jieguo
        resMysql = Nothing
    End Function

    Public Function Res_modify(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String) As String
        ' Adds one to 修改次数 and sets 时间 to Now.ToString, so the stored time text follows the
        ' server's culture format. Only the exact blue zero-row text counts as an error; any other
        ' status reports 正确.
        Dim resMysql As New MIRIRIA_SQL
        Dim jieguo As String = ""
        Dim info As String
        Dim shuju_xiugai As String
        Try
            shuju_xiugai = "update res set 修改次数=修改次数+1,时间='" & Now.ToString & "'"

            shuju_xiugai = shuju_xiugai & "  where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            info = resMysql.Com_ExecuteNoquery_String(STR_CON_TEA & Tea_XingMing & ".mdb", shuju_xiugai)

            If info.Trim = "<font color=blue>提示：影响数据行数0</font>" Then
                jieguo = "错误:更新修改次数错误或者数据重复！"
            Else
                jieguo = "正确:更新完成！"
            End If
        Catch ex As Exception
            jieguo = "错误:更新修改次数错误！" & ex.Message
        End Try
        Res_modify = jieguo
        resMysql = Nothing
    End Function
    Public Function Res_del(ByVal DiZhi As String, ByVal WeiYiHaoMa As String, ByVal xueke As String, ByVal xueqi As Integer, ByVal leibie As String, ByVal zhouci As Integer, ByVal Tea_XingMing As String, ByVal Tea_BianHao As Integer) As String
        ' Deletes resource WeiYiHaoMa from three places in turn: the teacher's res table, the
        ' subject table named xueke in the subject file, and main temp_top_<xueqi>. Each must
        ' report exactly one row, and any miss appends its own error. The statements run
        ' separately, so a later failure leaves earlier deletions in place.
        Dim resMysql As New MIRIRIA_SQL
        Dim jieguo As String = ""
        Try
            Dim shuju_res As String

            shuju_res = "delete from res where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            Dim info As String = resMysql.Com_ExecuteNoquery_String(STR_CON_TEA & Tea_XingMing & ".mdb", shuju_res)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                jieguo = jieguo & "错误:删除资源表！" + info
            End If
            Dim shuju_xueke As String
            shuju_xueke = "delete from " & xueke & " where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"

            info = resMysql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, shuju_xueke)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                jieguo = jieguo & "错误:删除学科表！" + info
            End If

            Dim shuju_pai As String
            shuju_pai = "delete from temp_top_" & xueqi.ToString & " where trim(号码)='" & SqlText(WeiYiHaoMa) & "'"
            info = resMysql.Com_ExecuteNoquery_String(STR_CON_MAIN, shuju_pai)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                jieguo = jieguo & "错误:删除排行表！" + info
            End If


            ' The counters then drop by one in 总数, <leibie>总数 and <leibie>_<zhouci> for teacher
            ' Tea_BianHao.
            If jieguo.Trim.Length = 0 Then '上面三段执行正常的话  jieguo 长度为0  下边开始执行

                Dim shujuku_tongji As String
                shujuku_tongji = "update tongji_" + xueqi.ToString
                shujuku_tongji = shujuku_tongji & " set 总数=总数-1"
                shujuku_tongji = shujuku_tongji & ","
                shujuku_tongji = shujuku_tongji & leibie & "总数=" & leibie & "总数-1"
                shujuku_tongji = shujuku_tongji & ","
                shujuku_tongji = shujuku_tongji & leibie & "_" & zhouci.ToString & "=" & leibie & "_" & zhouci.ToString & "-1"
                shujuku_tongji = shujuku_tongji & " where 编号=" & Tea_BianHao.ToString
                info = resMysql.Com_ExecuteNoquery_String(STR_CON_MAIN, shujuku_tongji)
                If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                    jieguo = jieguo & "错误:更新统计表！" + info
                End If

            End If
            ' Detailed errors are replaced by one generic message, so callers see only 删除成功 or
            ' 删除错误.
            If jieguo.Trim.Length = 0 Then
                jieguo = "<font color=blue>提示：删除成功！</font>"
            Else
                jieguo = "<font color=red>错误：删除错误！</font>"
            End If
            '--------------------以上执行完  再删除文件
            Dim fname As String
            ' The file removal runs whatever the database outcome. MapPath resolves ../uploadfile
            ' against the current request's folder, so the physical folder depends on the calling
            ' page; DiZhi is URL-decoded before it is joined.
            fname = System.Web.HttpContext.Current.Server.MapPath("../uploadfile") & "/" & System.Web.HttpUtility.UrlDecode(DiZhi)
            If System.IO.File.Exists(fname) Then '如果存在，则删除。
                System.IO.File.Delete(fname)

            End If

        Catch ex As Exception
            jieguo = "<font color=red>错误：删除意外错误！</font>" + ex.Message
        End Try
        Res_del = jieguo
        resMysql = Nothing

    End Function
    Public Function Res_add(ByVal WeiYiHaoMa As String, ByVal xueqi As Integer, ByVal nianji As Integer, ByVal leibie As String, ByVal xueke As String, ByVal biaoti As String, ByVal neirong As String, ByVal banben As String, ByVal cehao As String, ByVal zhangjie As String, ByVal zhouci As Integer, ByVal zuozhe As String, ByVal dizhi As String, ByVal jiti As Integer, ByVal qita As String, ByVal Tea_XingMing As String, ByVal Tea_BianHao As Integer) As String

        ' Adds a resource in four steps: an insert into the teacher's res table, the same insert
        ' into the subject table named xueke, a ranking row in main temp_top_<xueqi> with 推荐 0 and
        ' the current time, and, only if all three reported one row, the counter increments in
        ' tongji_<xueqi>. The result is 信息更新正确, the joined plain-text errors, or the exception
        ' text.
        Dim resMysql As New MIRIRIA_SQL
        Dim shujuxinxi As String = ""
        Try
            Dim shuju_res As String
            shuju_res = "insert into res"
            Str = ""
            ' The column list and values are built once in the shared Str and reused after both
            ' insert into res and insert into <xueke>, so the subject table must carry the same
            ' column names.
            Str = "(号码,学期,年级,类别,学科,标题,内容,版本,册号,章节,周次,作者,下载地址,集体,其他) values("
            Str = Str + "'" & SqlText(WeiYiHaoMa) & "',"
            ' 学期, 年级, 周次 and 集体 come from Integer parameters and go in unquoted.
            Str = Str & xueqi.ToString & "," & nianji.ToString
            Str = Str & ","
            Str = Str & "'" & SqlText(leibie) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(xueke) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(biaoti) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(neirong) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(banben) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(cehao) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(zhangjie) & "'"
            Str = Str & ","
            Str = Str & zhouci.ToString
            Str = Str & ","
            Str = Str & "'" & SqlText(zuozhe) & "'"
            Str = Str & ","
            Str = Str & "'" & SqlText(dizhi) & "'"
            Str = Str & ","
            Str = Str & jiti.ToString
            Str = Str & ","
            Str = Str & "'" & SqlText(qita) & "'"
            Str = Str & ")"
            shuju_res = shuju_res & Str
            Dim info As String = resMysql.Com_ExecuteNoquery_String(STR_CON_TEA & Tea_XingMing & ".mdb", shuju_res)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                shujuxinxi = shujuxinxi & "错误:添加到资源表！"
            End If

            Dim shuju_xueke As String
            shuju_xueke = "insert into " & xueke
            shuju_xueke = shuju_xueke & Str

            info = resMysql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, shuju_xueke)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                shujuxinxi = shujuxinxi & "错误:添加到学科表！"
            End If



            Dim shuju_pai As String
            shuju_pai = "insert into temp_top_" & xueqi.ToString & "(号码,标题,姓名,学科,类别,版本,册号,章节,推荐,时间) values("
            shuju_pai = shuju_pai & "'" & SqlText(WeiYiHaoMa) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(biaoti) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(Tea_XingMing) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(xueke) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(leibie) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(banben) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(cehao) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "'" & SqlText(zhangjie) & "'"
            shuju_pai = shuju_pai & ","
            shuju_pai = shuju_pai & "0"
            shuju_pai = shuju_pai & ","
            ' 时间 gets Now.ToString in quotes, so its text form follows the server's culture.
            shuju_pai = shuju_pai & "'" & Now.ToString & "'"
            shuju_pai = shuju_pai & ")"
            info = resMysql.Com_ExecuteNoquery_String(STR_CON_MAIN, shuju_pai)
            If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                shujuxinxi = shujuxinxi & "错误:添加到排行表！"
            End If
            '-----------------------上面三个正常执行length才为0   再执行更新统计表
            If shujuxinxi.Trim.Length = 0 Then
                Dim shujuku_tongji As String
                shujuku_tongji = "update tongji_" + xueqi.ToString
                shujuku_tongji = shujuku_tongji & " set 总数=总数+1"
                shujuku_tongji = shujuku_tongji & ","
                shujuku_tongji = shujuku_tongji & leibie & "总数=" & leibie & "总数+1"
                shujuku_tongji = shujuku_tongji & ","
                ' For leibie 教案, zhouci 3 and xueqi 18 the statement reads update tongji_18 set
                ' 总数=总数+1,教案总数=教案总数+1,教案_3=教案_3+1 where 编号=<Tea_BianHao>.
                shujuku_tongji = shujuku_tongji & leibie & "_" & zhouci.ToString & "=" & leibie & "_" & zhouci.ToString & "+1"
                shujuku_tongji = shujuku_tongji & " where 编号=" & Tea_BianHao.ToString
                info = resMysql.Com_ExecuteNoquery_String(STR_CON_MAIN, shujuku_tongji)
                If info.Trim <> "<font color=blue>提示：影响数据行数1</font>" Then
                    shujuxinxi = shujuxinxi & "错误:更新统计表！"
                End If
            End If
            '--------------------------以上全部执行完毕  开始判断
            If shujuxinxi.Trim.Length = 0 Then
                shujuxinxi = "<font color=blue>信息更新正确！</font>"
            End If

        Catch ex As Exception
            shujuxinxi = "<font color=red>信息更新错误！</font>" + ex.Message
        End Try
        Res_add = shujuxinxi
    End Function
    '-------------------------------------------绑定资源tea_res.aspx
    Public Function Res_bind(ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal leibie As String, ByVal Tea_xingming As String) As DataTable
        ' Queries the teacher's res table with optional filters: xueqi above 0, zhouci above 0,
        ' and leibie other than 全部. The real semester comes back as xueqi, while the column 学期
        ' holds the description text from XueQi_shuoming. xueqi 0, zhouci 5 and leibie 全部 give
        ' where 1=1 and 周次=5 order by id desc.
        Dim tea_res As New MIRIRIA_SQL
        Dim shuoming As String
        Dim where_tj1 As String = " 1=1" '学期为0时为全部学期
        Dim where_tj2 As String = ""
        Dim where_tj3 As String = ""

        shuoming = XueQi_shuoming(xueqi)
        Str = "select 号码,学期 as xueqi,年级,类别,学科,标题,周次,时间,作者,下载地址,反思次数,评论次数,修改次数,阅读次数,"
        Str = Str & "'" & SqlText(shuoming) & "' as 学期"
        Str = Str & " from res "
        If xueqi > 0 Then
            where_tj1 = " 学期=" & xueqi.ToString
        End If
        If zhouci > 0 Then
            where_tj2 = " 周次=" & zhouci.ToString
        End If
        If leibie.Trim <> "全部" Then
            where_tj3 = " trim(类别)=" & "'" + SqlText(leibie) + "'"
        End If
        Str = Str & " where"
        Str = Str & where_tj1
        ' An unused clause is empty and any real clause is longer than 2 characters after
        ' trimming, so the length test tells them apart.
        If where_tj2.Trim.Length > 2 Then
            Str = Str & " and " & where_tj2
        End If
        If where_tj3.Trim.Length > 2 Then
            Str = Str & " and " & where_tj3
        End If
        Str = Str & " order by id desc"
        Res_bind = tea_res.Com_ExecuteTable(STR_CON_TEA & Tea_xingming.Trim & ".mdb", Str)

        tea_res = Nothing

    End Function
    Public Function Res_bind_byShuLiang(ByVal shuliang As Integer, ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal leibie As String, ByVal Tea_xingming As String) As DataTable
        ' Same query as Res_bind, limited to the newest shuliang rows.
        Dim tea_res As New MIRIRIA_SQL
        Dim shuoming As String
        Dim where_tj1 As String = " 1=1" '学期为0时为全部学期
        Dim where_tj2 As String = ""
        Dim where_tj3 As String = ""

        shuoming = XueQi_shuoming(xueqi)
        Str = "select top " & shuliang.ToString & " 号码,学期 as xueqi,年级,类别,学科,标题,周次,时间,作者,下载地址,反思次数,评论次数,修改次数,阅读次数,"
        Str = Str & "'" & SqlText(shuoming) & "' as 学期"
        Str = Str & " from res "
        If xueqi > 0 Then
            where_tj1 = " 学期=" & xueqi.ToString
        End If
        If zhouci > 0 Then
            where_tj2 = " 周次=" & zhouci.ToString
        End If
        If leibie.Trim <> "全部" Then
            where_tj3 = " trim(类别)=" & "'" + SqlText(leibie) + "'"
        End If
        Str = Str & " where"
        Str = Str & where_tj1
        If where_tj2.Trim.Length > 2 Then
            Str = Str & " and " & where_tj2
        End If
        If where_tj3.Trim.Length > 2 Then
            Str = Str & " and " & where_tj3
        End If
        Str = Str & " order by id desc"
        Res_bind_byShuLiang = tea_res.Com_ExecuteTable(STR_CON_TEA & Tea_xingming.Trim & ".mdb", Str)

        tea_res = Nothing

    End Function

    '------------------------------------------绑定集体资源tea_jiti.aspx
    Public Function Res_bind_jiti(ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal leibie As String, ByVal xueke As String, ByVal nianji As Integer) As DataTable
        ' Same filters as Res_bind, but over the subject table named xueke in the subject file,
        ' restricted to 集体=true, with nianji 0 meaning every grade.
        Dim tea_res As New MIRIRIA_SQL
        Dim shuoming As String
        Dim where_tj1 As String = " 1=1" '学期为0时为全部学期
        Dim where_tj2 As String = ""
        Dim where_tj3 As String = ""

        shuoming = XueQi_shuoming(xueqi)
        Str = "select 号码,年级,类别,学科,标题,周次,时间,作者,下载地址,"
        Str = Str & "'" & SqlText(shuoming) & "' as 学期"
        Str = Str & " from " & xueke.Trim
        If xueqi > 0 Then
            where_tj1 = " 学期=" & xueqi.ToString
        End If
        If zhouci > 0 Then
            where_tj2 = " 周次=" & zhouci.ToString
        End If
        If leibie.Trim <> "全部" Then
            where_tj3 = " trim(类别)=" & "'" + SqlText(leibie) + "'"
        End If
        Str = Str & " where"
        Str = Str & where_tj1
        If where_tj2.Trim.Length > 2 Then
            Str = Str & " and " & where_tj2
        End If
        If where_tj3.Trim.Length > 2 Then
            Str = Str & " and " & where_tj3
        End If
        Str = Str & " and 集体=true"
        If nianji <> 0 Then
            Str = Str & " and 年级=" & nianji.ToString
        End If

        Str = Str & " order by id desc"
        Res_bind_jiti = tea_res.Com_ExecuteTable(STR_CON_SUBJECT, Str)
        tea_res = Nothing

    End Function
    Public Function Res_bind_jiti_byShuliang(ByVal shuliang As Integer, ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal leibie As String, ByVal xueke As String, ByVal nianji As Integer) As DataTable
        ' Res_bind_jiti limited to the newest shuliang rows.
        Dim tea_res As New MIRIRIA_SQL
        Dim shuoming As String
        Dim where_tj1 As String = " 1=1" '学期为0时为全部学期
        Dim where_tj2 As String = ""
        Dim where_tj3 As String = ""

        shuoming = XueQi_shuoming(xueqi)
        Str = "select top " & shuliang.ToString & " 号码,年级,类别,学科,标题,周次,时间,作者,下载地址,"
        Str = Str & "'" & SqlText(shuoming) & "' as 学期"
        Str = Str & " from " & xueke.Trim
        If xueqi > 0 Then
            where_tj1 = " 学期=" & xueqi.ToString
        End If
        If zhouci > 0 Then
            where_tj2 = " 周次=" & zhouci.ToString
        End If
        If leibie.Trim <> "全部" Then
            where_tj3 = " trim(类别)=" & "'" + SqlText(leibie) + "'"
        End If
        Str = Str & " where"
        Str = Str & where_tj1
        If where_tj2.Trim.Length > 2 Then
            Str = Str & " and " & where_tj2
        End If
        If where_tj3.Trim.Length > 2 Then
            Str = Str & " and " & where_tj3
        End If
        Str = Str & " and 集体=true"
        If nianji <> 0 Then
            Str = Str & " and 年级=" & nianji.ToString
        End If

        Str = Str & " order by id desc"
        Res_bind_jiti_byShuliang = tea_res.Com_ExecuteTable(STR_CON_SUBJECT, Str)
        tea_res = Nothing

    End Function
    '-------------------------------------------------top.aspx绑定全部
    Public Function Res_bind_top_All_byShuliang(ByVal shuliang As Integer, ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal leibie As String, ByVal xueke As String, ByVal nianji As Integer) As DataTable
        ' Reads the subject table without the 集体 filter; shuliang 0 means no top limit, and
        ' left(标题,18) shortens titles in the query itself.
        Dim tea_res As New MIRIRIA_SQL
        Dim where_tj1 As String = " 1=1" '学期为0时为全部学期
        Dim where_tj2 As String = ""
        Dim where_tj3 As String = ""

        If shuliang <> 0 Then
            Str = "select top " & shuliang.ToString & " 年级,周次,学科,类别,left(标题,18) as 标题,作者,时间,下载地址,号码,集体"

        Else
            Str = "select 年级,周次,学科,类别,left(标题,18)  as 标题,作者,时间,下载地址,号码,集体 "

        End If
        Str = Str & " from " & xueke.Trim
        If xueqi > 0 Then
            where_tj1 = " 学期=" & xueqi.ToString
        End If
        If zhouci > 0 Then
            where_tj2 = " 周次=" & zhouci.ToString
        End If
        If leibie.Trim <> "全部" Then
            where_tj3 = " trim(类别)=" & "'" + SqlText(leibie) + "'"
        End If
        Str = Str & " where"
        Str = Str & where_tj1
        If where_tj2.Trim.Length > 2 Then
            Str = Str & " and " & where_tj2
        End If
        If where_tj3.Trim.Length > 2 Then
            Str = Str & " and " & where_tj3
        End If
        If nianji <> 0 Then
            Str = Str & " and 年级=" & nianji.ToString
        End If
        Str = Str & " order by id desc"

        Res_bind_top_All_byShuliang = tea_res.Com_ExecuteTable(STR_CON_SUBJECT, Str)
        tea_res = Nothing

    End Function


    '-------------------------------------------------------------搜寻标题
    Public Function res_search(ByVal name As String, ByVal xueke As String) As DataTable
        ' Searches the subject table xueke for titles containing name, in id order. The pattern
        ' sits in double quotes, so embedded double quotes are doubled; a % in name still acts as
        ' a wildcard.
        Dim GR As New MIRIRIA_SQL
        Dim shujuku As String = ""
        Dim temp As New DataTable
        shujuku = "Select * from " + xueke
        shujuku = shujuku & " where " & " 标题 Like """ & "%" & name.Trim.Replace("""", """""") & "%" & """"
        shujuku = shujuku & "  order by id"
        temp = GR.Com_ExecuteTable(STR_CON_SUBJECT, shujuku)
        res_search = temp

    End Function
    '-------------------------------------------------------绑定具体标题内容
    Public Function Res_bindByid_quanxinxi(ByVal bh As String, ByVal Tea_xingming As String) As DataTable
        ' Returns every column of the res row whose trimmed 号码 equals trimmed bh.
        Dim tea_res As New MIRIRIA_SQL
        Str = "select * from res where trim(号码)='" & SqlText(bh.Trim) & "'"
        Res_bindByid_quanxinxi = tea_res.Com_ExecuteTable(STR_CON_TEA & Tea_xingming.Trim & ".mdb", Str)
        tea_res = Nothing

    End Function

    '---------------------------读取年级 
    Public Function Bind_Grade_Radio() As DataTable
        ' Grade id and name pairs from t_grade, in the table's own order.
        Dim GR As New MIRIRIA_SQL
        Dim st_GR As New DataTable
        Str = "select 编号,名称 from t_grade"
        st_GR = GR.Com_ExecuteTable(STR_CON_MAIN, Str)
        Bind_Grade_Radio = st_GR

    End Function
    '----------------------------读取学科 xuekeradio
    Public Function Bind_subject_Radio() As DataTable
        ' Subject names ordered by their 顺序 column.
        Dim XK As New MIRIRIA_SQL
        Dim xueke As New DataTable
        Str = "select 名称 from subject order by 顺序"
        xueke = XK.Com_ExecuteTable(STR_CON_MAIN, Str)
        Bind_subject_Radio = xueke

    End Function
    '--------------------------绑定学期

    Public Function Bind_xueqi_drop() As DataTable
        ' Semesters with their descriptions, newest id first.
        Dim xueqi As New MIRIRIA_SQL
        Dim ds_xueqi As New DataTable
        Str = "select 学期,说明 from xueqi order by id desc"
        ds_xueqi = xueqi.Com_ExecuteTable(STR_CON_MAIN, Str)
        Bind_xueqi_drop = ds_xueqi

    End Function
    '----------------------------------全局学期
    Public Function Bind_xueqi_asinteger() As Integer

        ' The appSettings text is converted to Integer on return, so a non-numeric XueQi setting
        ' throws InvalidCastException.
        Bind_xueqi_asinteger = System.Configuration.ConfigurationManager.AppSettings("XueQi")

    End Function
    Public Function XueQi_shuoming(ByVal xueqi As Integer) As String
        ' An empty result becomes 无学期说明, so Res_bind and the other listing methods always get text
        ' for their 学期 column.
        Dim xq As New MIRIRIA_SQL
        Str = "select 说明 from xueqi where 学期=" & xueqi.ToString
        XueQi_shuoming = xq.Com_ExecuteStr(STR_CON_MAIN, Str)
        If XueQi_shuoming = "" Then
            XueQi_shuoming = "无学期说明"
        End If
        xq = Nothing
    End Function
    ''' <summary>
    ''' Returns an empty string without any database work; XueQi_update and XueQi_delete do the
    ''' same.
    ''' </summary>
    Public Function XueQi_add() As String
        Return ""
    End Function
    Public Function XueQi_update() As String
        Return ""
    End Function
    Public Function XueQi_delete() As String
        Return ""
    End Function

    '-------------------------------------------周数
    Public Function Bind_zhoushu_drop(ByVal xueqi As Integer) As Integer
        ' Reads the week count 周数 of semester xueqi through Com_ExecuteInt.
        Dim zhou As New MIRIRIA_SQL
        Dim zhoushu As Integer
        Str = "select 周数 from xueqi where 学期=" & xueqi.ToString
        zhoushu = zhou.Com_ExecuteInt(STR_CON_MAIN, Str)
        Return zhoushu

    End Function
    '---------------------------------------totalweek
    Public Function Bind_Zong_zhoushu() As Integer
        Dim zhou As New MIRIRIA_SQL
        Dim zhoushu As Integer
        ' The configured XueQi text is inserted verbatim after 学期=, so it must be numeric.
        Str = "select 周数 from xueqi where 学期=" & System.Configuration.ConfigurationManager.AppSettings("XueQi")
        zhoushu = zhou.Com_ExecuteInt(STR_CON_MAIN, Str)
        Bind_Zong_zhoushu = zhoushu

    End Function


    '----------------开始时间，结束时间，自动周序 以前的url 为zhouci.aspx?xueqi=18&zhouci=1
    Public Function Bind_zhouci_nowweek() As Integer
        ' Turns today's date into a teaching week counted from the StartTime setting. Weeks come
        ' from GetWeekOfYear with the FirstDay rule and Sunday starts, so week 1 holds January 1
        ' and every week begins on Sunday. In StartTime's year the result is now week minus start
        ' week plus 1: a start in week 36 and today in week 38 give 3.
        Dim Reszhouci As Integer = 0
        Dim rightnowweek As Integer = 0
        rightnowweek = New System.Globalization.GregorianCalendar().GetWeekOfYear(DateTime.Now, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        Dim startweek3 As Integer = 0
        Dim startTime As Date = System.Configuration.ConfigurationManager.AppSettings("StartTime")
        startweek3 = New System.Globalization.GregorianCalendar().GetWeekOfYear(startTime, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        ' YearEndTime is converted on every call, so it must parse as a date or the call throws.
        Dim endtime As Date = System.Configuration.ConfigurationManager.AppSettings("YearEndTime")
        Dim endtimeweek As Integer = 0 '一年最后一周，计算第一年的周次用的
        endtimeweek = New System.Globalization.GregorianCalendar().GetWeekOfYear(endtime, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        Dim pancha As Integer = Year(System.Configuration.ConfigurationManager.AppSettings("StartTime"))
        Dim nowyear As Integer = Year(Now)
        ' In a later year the weeks left in the start year are added: start week 36, December 31
        ' in week 53 on a Wednesday and today in week 2 give 2 + (53 - 36) = 19; had December 31
        ' fallen on a Monday, Saturday or Sunday, one more week is added, giving 20.
        If nowyear <> pancha Then
            Dim modifyyear As Integer = Year(System.Configuration.ConfigurationManager.AppSettings("YearEndTime"))
            ' The date text is built as year/12/31 and parsed by Convert.ToDateTime, which uses
            ' the current culture.
            Dim nianweishichang As String = pancha.ToString & "/12/31"
            Dim nianweishichangDate As Date = Convert.ToDateTime(nianweishichang)
            Dim nianweisichangweek As Integer = New System.Globalization.GregorianCalendar().GetWeekOfYear(nianweishichangDate, System.Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
            If nianweishichangDate.DayOfWeek = DayOfWeek.Monday Or nianweishichangDate.DayOfWeek = DayOfWeek.Saturday Or nianweishichangDate.DayOfWeek = DayOfWeek.Sunday Then
                Reszhouci = rightnowweek + (nianweisichangweek - startweek3) + 1
            Else
                Reszhouci = rightnowweek + (nianweisichangweek - startweek3)
            End If


        Else
            Reszhouci = rightnowweek - startweek3 + 1
        End If
        Return Reszhouci


    End Function
    '------------------------------------------------------返回系统是否自动生成周次
    Public Function Bind_zhoudi_shifouzidong() As Boolean

        ' The setting is compared numerically with 0: "0" returns False, any other number returns
        ' True, and non-numeric text throws.
        If System.Configuration.ConfigurationManager.AppSettings("ZhouciShengcheng") = 0 Then
            Bind_zhoudi_shifouzidong = False
        Else
            Bind_zhoudi_shifouzidong = True

        End If
    End Function

    Private Function Fun_Leibie_Tab() As DataTable
        ' Reads the lanmu category names in 顺序 order; index_show and Index_data use these names
        ' both as labels and as column stems in the tongji tables.
        Dim wenjian As New MIRIRIA_SQL
        Dim LM As New DataTable
        Str = "select 名称 from lanmu order by 顺序"
        LM = wenjian.Com_ExecuteTable(STR_CON_MAIN, Str)
        Fun_Leibie_Tab = LM


    End Function
    Private Function Fun_Leibie_Str() As String
        ' Joins the names with commas, for example 教案,反思; with no categories Left gets length -1
        ' and throws ArgumentException.
        Dim leibiestr As String
        Dim wenjian As New MIRIRIA_SQL
        Dim LM As New DataTable
        Dim j As Integer
        leibiestr = ""
        Str = "select 名称 from lanmu order by 顺序"
        LM = wenjian.Com_ExecuteTable(STR_CON_MAIN, Str)

        For j = 0 To LM.Rows.Count - 1
            leibiestr = leibiestr + LM.Rows(j).Item("名称") + ","
        Next
        leibiestr = Left(leibiestr, leibiestr.Length - 1)
        Fun_Leibie_Str = leibiestr
    End Function
    Public Function Lanmu_Bind() As String
        ' Public access to the comma-joined category list from Fun_Leibie_Str.
        Dim teamstr As String = ""
        teamstr = Fun_Leibie_Str()
        Lanmu_Bind = teamstr
    End Function
    Public Function Lanmu_Bind_tab() As DataTable

        Dim LM As New DataTable
        LM = Fun_Leibie_Tab()
        Lanmu_Bind_tab = LM
    End Function

    '-------------------------------------------------------------------讯息
    Public Function TongZhi_Bind_list_gundong(ByVal shuliang As Integer) As String
        ' Lists notices from temp_tongzhi, newest first, limited to shuliang when above 0. Each
        ' item links to show_tongzhi.aspx; urgent ones (紧急 = 1) are red and keep 12 title
        ' characters, others keep 15. A link to show_tongzhi_all.aspx always closes the list.
        Dim i As Integer


        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim tz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        Else
            Str = "select id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        End If
        tz = tzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To tz.Rows.Count - 1
            Tem = Tem & "<li><a href=show_tongzhi.aspx?id=" + Convert.ToString(tz.Rows(i).Item("id")) + ">"
            If tz.Rows(i).Item("紧急") = 1 Then
                Tem = Tem + "<font color=red>"

                Tem = Tem & Left(Trim(tz.Rows(i).Item("标题")), 12) + "<br>" + "[" + tz.Rows(i).Item("时间") + "]" + tz.Rows(i).Item("发布人")

                Tem = Tem + "</font>"
            Else
                Tem = Tem & Left(Trim(tz.Rows(i).Item("标题")), 15) + "<br>" + "[" + tz.Rows(i).Item("时间") + "]" + tz.Rows(i).Item("发布人")

            End If
            Tem = Tem & "</a></li>"
        Next
        Tem = Tem & "<li><a href=show_tongzhi_all.aspx target=_blank>[查看所有]</a></li>"
        TongZhi_Bind_list_gundong = Tem
        tzbind = Nothing
        tz.Dispose()

    End Function
    Public Function TongZhi_Bind_list(ByVal shuliang As Integer) As String
        ' Same query and urgency styling, but each entry calls show_tongzhi(id) in script, the
        ' poster comes before the time, and the btn_show_tongzhi link is added only when a limit
        ' is set.
        Dim i As Integer


        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim tz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        Else
            Str = "select id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        End If
        tz = tzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To tz.Rows.Count - 1
            Tem = Tem & "<a href=""javascript:void(0)"" onclick=show_tongzhi(" + Convert.ToString(tz.Rows(i).Item("id")) + ")>"
            If tz.Rows(i).Item("紧急") = 1 Then
                Tem = Tem + "<font color=red>"

                Tem = Tem + Left(Trim(tz.Rows(i).Item("标题")), 12) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

                Tem = Tem + "</font>"
            Else
                Tem = Tem + Left(Trim(tz.Rows(i).Item("标题")), 15) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

            End If
            Tem = Tem & "</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"


        Next
        If shuliang > 0 Then
            Tem = Tem & "<p><span width=200px style=""float:Right""><a href=# id=btn_show_tongzhi>[查看所有]</a></span>"

        End If

        TongZhi_Bind_list = Tem
    End Function
    Public Function TongZhi_Bind_list_all(ByVal shuliang As Integer) As String
        ' Numbers each notice (1), (2) and so on. With a limit, titles are cut to 12 or 15
        ' characters as in the lists above; without one, full titles appear with 发布 and 时间 on
        ' separate lines and only the title in red. Every entry ends with a link to
        ' show_tongzhi.aspx.
        Dim i As Integer
        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim tz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        Else
            Str = "select id,标题,发布人,时间,紧急 from temp_tongzhi order by id desc"
        End If
        tz = tzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To tz.Rows.Count - 1
            Tem = Tem & "(" + (i + 1).ToString + ")"
            If shuliang > 0 Then
                If tz.Rows(i).Item("紧急") = 1 Then
                    Tem = Tem + "<font color=red>"

                    Tem = Tem + Left(Trim(tz.Rows(i).Item("标题")), 12) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

                    Tem = Tem + "</font>"
                Else
                    Tem = Tem + Left(Trim(tz.Rows(i).Item("标题")), 15) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

                End If
            Else
                If tz.Rows(i).Item("紧急") = 1 Then
                    Tem = Tem + "<font color=red>"
                    Tem = Tem + Trim(tz.Rows(i).Item("标题")) + "</font>"
                    Tem = Tem + "<br>[发布]：" + tz.Rows(i).Item("发布人") + "<br>[时间]：" + tz.Rows(i).Item("时间")

                    Tem = Tem + ""
                Else
                    Tem = Tem + Trim(tz.Rows(i).Item("标题")) + "<br>[发布]：" + tz.Rows(i).Item("发布人") + "<br>[时间]：" + tz.Rows(i).Item("时间")

                End If
            End If

            Tem = Tem + "<br><br>" + "<a href=show_tongzhi.aspx?id=" + Convert.ToString(tz.Rows(i).Item("id")) + ">"
            Tem = Tem + "<b>点此查看详细内容>></b>"
            Tem = Tem + "</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"


        Next
        If shuliang > 0 Then
            Tem = Tem & "<p><span width=200px style=""float:Right""><a href=show_tongzhi_all.aspx target=_blank>[查看所有]</a></span>"

        End If

        TongZhi_Bind_list_all = Tem
    End Function
    Public Function TongZhi_Bind_By_xingming(ByVal XingMing As String) As String
        ' Lists the notices posted by XingMing for management: view links go up one folder to
        ' show_tongzhi.aspx, and each delete link passes the stored 文件地址 as fname together with
        ' the id to tongzhi.aspx.
        Dim i As Integer
        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim tz As New DataTable
        Str = "select * from temp_tongzhi"
        Str = Str & " where trim(发布人)=" & "'" & SqlText(XingMing.Trim()) & "'"
        Str = Str & " order by id desc"
        tz = tzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To tz.Rows.Count - 1
            Tem = Tem + "<a href=../show_tongzhi.aspx?id=" + Convert.ToString(tz.Rows(i).Item("id")) + ">"
            If tz.Rows(i).Item("紧急") = 1 Then
                Tem = Tem + "<font color=red>"
                Tem = Tem + (i + 1).ToString + ">" + Left(Trim(tz.Rows(i).Item("标题")), 12) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

                Tem = Tem & "</font>"
            Else
                Tem = Tem + (i + 1).ToString + ">" + Left(Trim(tz.Rows(i).Item("标题")), 15) + "<br>" + "[" + tz.Rows(i).Item("发布人") + "]" + "[" + tz.Rows(i).Item("时间") + "]"

            End If
            Tem = Tem & "</a>"
            Tem = Tem + "<a href=tongzhi.aspx?fname=" + tz.Rows(i).Item("文件地址") + "&id=" + Convert.ToString(tz.Rows(i).Item("id")) + ">[删除]</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"

        Next

        TongZhi_Bind_By_xingming = Tem
        tzbind = Nothing
        tz.Dispose()
    End Function
    Public Function TongZhi_Bind_content(ByVal id As Integer) As String
        ' i is never assigned, so it stays 0 and only the first returned row is shown; an id with
        ' no row makes Rows(0) throw. 内容 is inserted as stored, so it renders as HTML.
        Dim i As Integer
        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim tz As New DataTable
        Str = "select * from temp_tongzhi where id=" + Convert.ToString(id)
        tz = tzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        Tem = "<a href=show_tongzhi_all.aspx><b><<返回查看所有通知</b></a>"
        Tem = Tem & "<hr align=""left""  size=""1"" style=""border:1px #cccccc dotted;""/>"
        Tem = Tem + "<b>标题：</b>" + tz.Rows(i).Item("标题") + "<br>"
        Tem = Tem + "<b>发布：</b>" + tz.Rows(i).Item("发布人")
        Tem = Tem + "<br><b>     时间：</b>" + tz.Rows(i).Item("时间")
        ' The download link appears only when 文件地址 is not null and longer than 4 characters, so an
        ' empty or very short value shows no file line.
        If Not IsDBNull(tz.Rows(i).Item("文件地址")) Then
            If Len(tz.Rows(i).Item("文件地址")) > 4 Then
                Tem = Tem + "<br><b>文件：</b><a href=upload/tongzhi/" + tz.Rows(i).Item("文件地址") + "><font color=red>[↓点此下载相关文件]</font></a>"
            End If
        End If


        Tem = Tem & "<hr align=""left""  size=""1"" style=""border:1px #cccccc dotted;""/>"
        Tem = Tem + "&nbsp;&nbsp;" + tz.Rows(i).Item("内容")
        Tem = Tem & "<br>"
        Tem = Tem & "<hr align=""left"" size=""1"" style=""border:1px #cccccc dotted;""/>"
        TongZhi_Bind_content = Tem

    End Function

    '   ------------------------------集体备课 ,文件，讯息
    Public Function TongZhi_insert(ByVal biaoti As String, ByVal Neirong As String, ByVal faburen As String, ByVal nianji As Integer, ByVal wenjiandizhi As String, ByVal jinji As Integer, ByVal qita As String) As String
        ' Inserts a notice with grade, file name, urgency and extra text; 时间, shown by the list
        ' methods, is not supplied here, and the helper's status text is returned unchanged.
        Dim tzbind As New MIRIRIA_SQL
        Dim Tem As String
        Str = "insert into temp_tongzhi(标题,内容,发布人,年级,文件地址,紧急,其他) "
        Str = Str + "values("
        Str = Str + "'" + SqlText(biaoti) + "',"
        Str = Str + "'" + SqlText(Neirong) + "',"
        Str = Str + "'" + SqlText(faburen) + "',"
        Str = Str + nianji.ToString + ","
        Str = Str + "'" + SqlText(wenjiandizhi) + "',"
        Str = Str + jinji.ToString + ","
        Str = Str + "'" + SqlText(qita) + "')"
        Tem = tzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        TongZhi_insert = Tem
        tzbind = Nothing
    End Function
    Public Function TongZhi_delete(ByVal id As Integer) As String
        ' The local Str hides the shared field, so this delete leaves the shared buffer untouched.
        Dim tzbind As New MIRIRIA_SQL
        Dim Str As String
        Str = "delete from temp_tongzhi where id=" + Convert.ToString(id)
        Dim Tem As String
        Tem = tzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        TongZhi_delete = Tem
        tzbind = Nothing
    End Function
    Public Function TongZhi_update(ByVal id As Integer, ByVal biaoti As String, ByVal neirong As String, ByVal nianji As Integer, ByVal wenjiandizhi As String, ByVal jinji As Integer, ByVal qita As String) As String
        ' Rewrites 标题, 内容, 年级, 文件地址 and 其他 for the given id; 发布人 keeps its stored value.
        Dim tzbind As New MIRIRIA_SQL
        Str = "update temp_tongzhi set 标题='" & SqlText(biaoti) & "',内容='" & SqlText(neirong) & "',年级=" + nianji.ToString + ",文件地址='" & SqlText(wenjiandizhi) & "',其他='" & SqlText(qita) & "'"
        Str = Str & " where id=" + id.ToString
        Dim Tem As String
        Tem = tzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        TongZhi_update = Tem
        tzbind = Nothing
    End Function

    '-------------------------------------------------------------------------------------计划总结 jihua.aspx
    Public Function JiHua_Bind_list(ByVal shuliang As Integer, ByVal leibie As Integer, ByVal Jibie As Integer) As String
        ' Lists plans and summaries of one 类别 and 级别, newest first, limited to shuliang when above
        ' 0, as a ul whose entries call show_jihua(id).
        Dim i As Integer


        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间 from temp_jihua "
        Else
            Str = "select id,标题,发布人,时间 from temp_jihua "
        End If
        Str = Str & " where 类别=" & leibie.ToString & " and 级别=" & Jibie.ToString
        Str = Str & " order by id desc"
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        Tem = "<ul  id=indexLinks>"
        For i = 0 To zz.Rows.Count - 1
            Tem = Tem + "<li><a href=""javascript:void(0)"" onclick=show_jihua(" + Convert.ToString(zz.Rows(i).Item("id")) + ")>"
            ' ToLongDateString is called late-bound on the 时间 value, so that column must hold a
            ' date, and the text follows the server's culture.
            Tem = Tem + Left(Trim(zz.Rows(i).Item("标题")), 15) + "<br>" + "[" + zz.Rows(i).Item("发布人") + "]" + "[" + zz.Rows(i).Item("时间").ToLongDateString + "]"

            Tem = Tem & "</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"


            Tem = Tem + "</li>"
        Next
        Tem = Tem + "</ul>"
        If shuliang > 0 Then
            Tem = Tem & "<p><span width=200px style=""float:Right""><a href=# id=btn_show_jihua>[查看所有]</a></span>"
        End If
        JiHua_Bind_list = Tem
    End Function
    Public Function Jihua_Bind_list_all(ByVal shuliang As Integer, ByVal LeiBie As Integer, ByVal JiBie As Integer, ByVal XueQi As Integer) As String
        ' Same as JiHua_Bind_list but also filtered by semester, numbered, and linking to
        ' show_jihua.aspx.
        Dim i As Integer


        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间 from temp_jihua "
        Else
            Str = "select id,标题,发布人,时间 from temp_jihua "
        End If
        Str = Str + " where 类别=" + LeiBie.ToString + " and 级别=" & JiBie.ToString + " and 学期=" + XueQi.ToString
        Str = Str & " order by id desc"
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To zz.Rows.Count - 1
            Tem = Tem & "(" + (i + 1).ToString + ")"
            Tem = Tem + Left(Trim(zz.Rows(i).Item("标题")), 15) + "<br>" + "[" + zz.Rows(i).Item("发布人") + "]" + "[" + zz.Rows(i).Item("时间") + "]"
            Tem = Tem + "<br>"


            Tem = Tem + "<a href=show_jihua.aspx?id=" + Convert.ToString(zz.Rows(i).Item("id")) + ">"
            Tem = Tem + "<b>[点此查看详细内容>>]</b>"
            Tem = Tem + "</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"

        Next
        If shuliang > 0 Then
            Tem = Tem & "<p><span width=200px style=""float:Right""><a href=show_jihua_all.aspx target=_blank>[查看所有]</a></span>"
        End If
        Jihua_Bind_list_all = Tem
    End Function


    '-------------------------------------------------------index.aspx  后台
    Public Function JiHua_bind(ByVal shuliang As Integer) As String
        ' Lists every temp_jihua entry regardless of kind, level or semester, newest first.
        Dim i As Integer
        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " id,标题,发布人,时间 from temp_jihua order by id desc"
        Else
            Str = "select id,标题,发布人,时间 from temp_jihua order by id desc"
        End If
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To zz.Rows.Count - 1
            Tem = Tem & "(" + (i + 1).ToString + ")"
            Tem = Tem + Left(Trim(zz.Rows(i).Item("标题")), 15) + "<br>" + "[" + zz.Rows(i).Item("发布人") + "]" + "[" + zz.Rows(i).Item("时间") + "]"
            Tem = Tem + "<br>"


            Tem = Tem + "<a href=show_jihua.aspx?id=" + Convert.ToString(zz.Rows(i).Item("id")) + ">"
            Tem = Tem + "[点此查看详细内容>>]"
            Tem = Tem + "</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
        Next
        If shuliang > 0 Then
            Tem = Tem & "<p><span width=200px style=""float:Right""><a href=show_jihua_all.aspx target=_blank>[查看所有]</a></span>"
        End If

        JiHua_bind = Tem
    End Function


    '--------------------------------计划总结
    Public Function JiHua_Bind_By_Geren_show(ByVal XingMing As String, ByVal XueQi As Integer, ByVal nianji As Integer) As String
        ' Shows the plans a teacher may read in one semester: their own, any with 级别 above 2, and
        ' any with 级别 above 0 in their grade, ordered by 级别. For nianji 7, another teacher's
        ' grade-8 entry of 级别 1 is left out, while a 级别 3 entry of any grade is shown.
        Dim i, k As Integer
        Dim jibie As Integer
        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        Str = "select * from temp_jihua"
        ' The outer parentheses make the semester filter apply to all three alternatives.
        Str = Str & " where (trim(发布人)=" & "'" & SqlText(XingMing.Trim()) & "'" & " or 级别>2 or (级别>0 and 年级=" & nianji.ToString & "))"
        Str = Str & " and 学期=" & XueQi.ToString
        Str = Str & " order by 级别"
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        If zz.Rows.Count = 0 Then
            Tem = "【暂无】"
        Else
            For i = 0 To zz.Rows.Count - 1
                Tem = Tem + "<b><a href=show_jihua.aspx?id=" + Convert.ToString(zz.Rows(i).Item("id")) + ">"
                Tem = Tem + Left(Trim(zz.Rows(i).Item("标题")), 15) + "</b>"
                Tem = Tem + "<br>"
                jibie = zz.Rows(i).Item("级别")
                ' 级别 1, 2 and 3 label 教研组, 级部 and 学校; any other value, such as 0, labels 个人.
                ' Below, 类别 0 means 计划 and every other value 总结.
                Select Case jibie
                    Case 1
                        Tem = Tem + "[教研组-"
                    Case 2
                        Tem = Tem + "[级部-"
                    Case 3
                        Tem = Tem + "[学校-"
                    Case Else
                        Tem = Tem + "[个人-"

                End Select
                k = zz.Rows(i).Item("类别")
                Select Case k
                    Case 0
                        Tem = Tem + "计划]"
                    Case Else
                        Tem = Tem + "总结]"

                End Select

                Tem = Tem + "[" + zz.Rows(i).Item("发布人") + "]" + "[" + zz.Rows(i).Item("时间") + "]"

                Tem = Tem & "</a>"
                Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"

            Next
        End If

        JiHua_Bind_By_Geren_show = Tem
        zzbind = Nothing
        zz.Dispose()
    End Function


    '-----------------------------------------------------------------------计划总结 后台
    Public Function JiHua_Bind_By_xingming(ByVal XingMing As String) As String
        ' Lists the entries XingMing posted, with delete links to jihua.aspx carrying the stored
        ' 文件地址 and the id.
        Dim i As Integer
        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        Str = "select * from temp_jihua"
        Str = Str & " where trim(发布人)=" & "'" & SqlText(XingMing.Trim()) & "'"
        Str = Str & " order by id desc"
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        For i = 0 To zz.Rows.Count - 1
            Tem = Tem + "<a href=../show_jihua.aspx?id=" + Convert.ToString(zz.Rows(i).Item("id")) + ">"
            Tem = Tem + (i + 1).ToString + ">" + Left(Trim(zz.Rows(i).Item("标题")), 15) + "<br>" + "[" + zz.Rows(i).Item("发布人") + "]" + "[" + zz.Rows(i).Item("时间") + "]"

            Tem = Tem & "</a>"
            Tem = Tem + "<a href=jihua.aspx?fname=" + zz.Rows(i).Item("文件地址") + "&id=" + Convert.ToString(zz.Rows(i).Item("id")) + ">[删除]</a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"


        Next

        JiHua_Bind_By_xingming = Tem
        zzbind = Nothing
        zz.Dispose()

    End Function
    Public Function JiHua_Bind_content(ByVal id As Integer) As String
        ' As in TongZhi_Bind_content, i stays 0, so only the first row is shown and a missing id
        ' throws; 内容 is inserted as stored HTML.
        Dim i As Integer
        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim zz As New DataTable
        Str = "select * from temp_jihua where id=" + Convert.ToString(id)
        zz = zzbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        Tem = "<a href=show_jihua_all.aspx><b>【<<查看所有】</a>&nbsp;&nbsp;&nbsp;&nbsp;<a href=""javascript:history.go(-1);"">【返回】</a></b>"
        Tem = Tem & "<hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>"

        Tem = Tem + "<hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>"

        Tem = Tem + "<b>标题：</b>" + zz.Rows(i).Item("标题")
        Tem = Tem + "<br><b>发布：</b>" + zz.Rows(i).Item("发布人")
        Tem = Tem + "<br><b>时间：</b>" + zz.Rows(i).Item("时间")
        If Not IsDBNull(zz.Rows(i).Item("文件地址")) Then
            If Len(zz.Rows(i).Item("文件地址")) > 4 Then
                Tem = Tem + "<br><b>相关文件：</b><a href=upload\jihua\" + zz.Rows(i).Item("文件地址") + "><font color=red>[↓点此下载相关附件]</font></a>"
            End If
        End If


        Tem = Tem & "<hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>"

        Tem = Tem + zz.Rows(i).Item("内容")
        Tem = Tem & "<br>"

        Tem = Tem & "<hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>"


        JiHua_Bind_content = Tem
    End Function
    Public Function JiHua_insert(ByVal biaoti As String, ByVal neirong As String, ByVal faburen As String, ByVal nianji As Integer, ByVal xueqi As Integer, ByVal zhouci As Integer, ByVal wenjiandizhi As String, ByVal jibie As Integer, ByVal leibie As Integer, ByVal qita As String) As String
        ' Inserts a plan or summary; 级别 and 类别 are the numbers JiHua_Bind_By_Geren_show labels,
        ' and the status text is returned unchanged.
        Dim zzbind As New MIRIRIA_SQL
        Dim Tem As String
        Str = "insert into temp_jihua(标题,内容,发布人,年级,学期,周次,文件地址,级别,类别,其他) values('" + SqlText(biaoti) + "','" + SqlText(neirong) + "','" + SqlText(faburen) + "'," + nianji.ToString + "," + xueqi.ToString + "," + zhouci.ToString + ",'" + SqlText(wenjiandizhi) + "'," + jibie.ToString + "," + leibie.ToString + ",'" + SqlText(qita) + "')"
        Tem = zzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        JiHua_insert = Tem
        zzbind = Nothing
    End Function
    Public Function JiHua_delete(ByVal id As Integer) As String
        ' The local Str hides the shared field, as in TongZhi_delete.
        Dim zzbind As New MIRIRIA_SQL
        Dim Str As String
        Str = "delete from temp_jihua where id=" + id.ToString
        Dim Tem As String
        Tem = zzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        JiHua_delete = Tem
        zzbind = Nothing
    End Function
    Public Function JiHua_update(ByVal id As Integer, ByVal biaoti As String, ByVal neirong As String, ByVal nianji As Integer, ByVal xueqi As Integer, ByVal zhouci As Integer) As String
        ' Only 标题, 内容, 年级, 学期 and 周次 change; 级别, 类别 and 文件地址 keep their stored values.
        Dim zzbind As New MIRIRIA_SQL
        Str = "update temp_jihua set 标题='" & SqlText(biaoti) & "',内容='" & SqlText(neirong) & "',年级=" + nianji.ToString + ",学期=" + xueqi.ToString + ",周次=" + zhouci.ToString
        Str = Str & " where id=" + id.ToString
        Dim Tem As String
        Tem = zzbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        JiHua_update = Tem
        zzbind = Nothing
    End Function

    'lianjie.aspx
    Public Function Link_bind_top(ByVal shuliang As Integer) As String
        ' Lists site links from main link_zong, newest first, limited when shuliang is above 0. 地址
        ' is URL-path-encoded and then HTML-encoded; titles are cut to 8 characters and
        ' HTML-encoded. The divider and the div_link_all link appear only when a limit is set.
        Dim i As Integer
        Dim linkbind As New MIRIRIA_SQL
        Dim links As New DataTable
        Dim Tema As String = "<ul  id=indexLinks>"
        If shuliang > 0 Then
            Str = "select top " & shuliang.ToString & " * from link_zong order by id desc"
        Else
            Str = "select  * from link_zong order by id desc"
        End If
        links = linkbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        For i = 0 To links.Rows.Count - 1
            Tema = Tema + "<li><a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + " target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 8)) + "</a>"
            Tema = Tema + "</li>"
        Next
        Tema = Tema & "</ul>"
        If shuliang > 0 Then
            Tema = Tema & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
            Tema = Tema & "<span width=200px style=""float:Right"" ><a href=# id=div_link_all>[查看所有]</a></span>"


        End If
        Link_bind_top = Tema
    End Function
    '-----------------------------------------------绑定全部后台
    Public Function Link_bind_all() As String
        ' Lists every link grouped by 学科, then newest first, with titles cut to 18 characters and
        ' an ellipsis always added.
        Dim i As Integer
        Dim linkbind As New MIRIRIA_SQL
        Dim links As New DataTable
        Dim Tema As String = ""
        Str = "select  * from link_zong order by 学科,id desc"
        links = linkbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        For i = 0 To links.Rows.Count - 1
            Tema = Tema + "[" + links.Rows(i).Item("学科") + "]"
            Tema = Tema + "[" + System.Web.HttpUtility.HtmlEncode(links.Rows(i).Item("推荐人")) + "]"
            Tema = Tema + "推荐地址：<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + " target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 18)) + "…</a>"
            Tema = Tema + "<br>"
        Next
        Link_bind_all = Tema
        linkbind = Nothing
    End Function


    '---------------------------------依学科绑定
    Public Function Link_bind_ByXueKe(ByVal xueke As String) As String
        ' Lists the links of one trimmed subject, newest first, with titles cut to 28 characters.
        Dim i As Integer
        Dim linkbind As New MIRIRIA_SQL
        Dim links As New DataTable
        Dim Tema As String = ""
        Str = "select  * from link_zong"
        Str = Str & " where trim(学科)=" & "'" & SqlText(xueke.Trim) & "'"
        Str = Str & " order by id desc"
        links = linkbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        For i = 0 To links.Rows.Count - 1
            Tema = Tema + "[" + System.Web.HttpUtility.HtmlEncode(Trim(links.Rows(i).Item("推荐人"))) + "]"
            Tema = Tema + "<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + " target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 28)) + "</a>"
            Tema = Tema + "<br>"
        Next
        Link_bind_ByXueKe = Tema
    End Function


    '后台无论个人链接库，还是总的链接库
    Public Function Link_insert(ByVal biaoti As String, ByVal dizhi As String, ByVal xueke As String, ByVal tuijianren As String, ByVal qita As String) As String
        ' Adds a link to the shared link_zong table in the main file and returns the helper's
        ' status text.
        Dim linkbind As New MIRIRIA_SQL
        Dim Tema As String
        Str = "insert into link_zong(标题,地址,学科,推荐人,其他) values('" + SqlText(biaoti) + "','" + SqlText(dizhi) + "','" + SqlText(xueke) + "','" + SqlText(tuijianren) + "','" + SqlText(qita) + "')"
        Tema = linkbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        Link_insert = Tema
        linkbind = Nothing
    End Function
    Public Function link_delete(ByVal id As Integer) As String
        ' The local Str hides the shared field.
        Dim linkbind As New MIRIRIA_SQL
        Dim Str As String
        Str = "delete from link_zong where id=" + id.ToString
        Dim Tem As String
        Tem = linkbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        link_delete = Tem
        linkbind = Nothing
    End Function
    Public Function Link_update(ByVal id As Integer, ByVal biaoti As String, ByVal dizhi As String, ByVal xueke As String, ByVal tuijianren As String, ByVal qita As String) As String
        ' Rewrites every editable column of link_zong row id.
        Dim linkbind As New MIRIRIA_SQL
        Str = "update link_zong set 标题='" & SqlText(biaoti) & "',地址='" & SqlText(dizhi) & "',学科='" & SqlText(xueke) & "',推荐人='" & SqlText(tuijianren) & "',其他='" + SqlText(qita) + "'"
        Str = Str & " where id=" + id.ToString
        Dim Tem As String
        Tem = linkbind.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        Link_update = Tem
        linkbind = Nothing
    End Function
    '------------------------------------------个人-----------------链接gerenlianjie.aspx,
    Public Function Link_bind_geren(ByVal shuliang As Integer, ByVal xingming As String) As String
        ' Lists the teacher's own links from the link table in their file, using xingming
        ' untrimmed. shuliang 100 means show all without the more icon; otherwise at most shuliang
        ' links appear, followed by the l_link icon either way. With shuliang 5, eight links show
        ' five plus the icon and three links show three plus the icon.
        Dim i As Integer
        Dim linkbind As New MIRIRIA_SQL
        Dim links As New DataTable
        Dim Tema As String = ""
        Str = "select  * from link order by id desc"

        links = linkbind.Com_ExecuteTable(STR_CON_TEA & xingming & ".mdb", Str)
        If shuliang = 100 Then
            For i = 0 To links.Rows.Count - 1
                Tema = Tema + "<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + "  target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 8)) + "</a>"
                Tema = Tema + "<br>"
            Next
        Else
            If links.Rows.Count > shuliang Then
                For i = 0 To shuliang - 1
                    Tema = Tema + "<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + " target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 8)) + "</a>"
                    Tema = Tema + "<br>"
                Next
                Tema = Tema + "<br><span id=""l_link""  class=""ui-icon ui-icon-comment"" style=""float:Right;cursor:hand;cursor:pointer;"" title=""查看链接资源……""></span>"

            Else
                For i = 0 To links.Rows.Count - 1
                    Tema = Tema + "<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + "  target=_blank>" + System.Web.HttpUtility.HtmlEncode(Left(Trim(links.Rows(i).Item("标题")), 8)) + "</a>"
                    Tema = Tema + "<br>"
                Next
                Tema = Tema + "<br><span id=""l_link""  class=""ui-icon ui-icon-comment"" style=""float:Right;cursor:pointer"" title=""查看链接资源……""></span>"

            End If
        End If
        Link_bind_geren = Tema
        linkbind = Nothing
    End Function
    '------------------------------------------个人--------------------后台 linkmore.aspx  链接
    Public Function Link_bind_geren_guanli(ByVal xingming As String) As String
        ' Lists every personal link with its full encoded title and a delete link to
        ' addlink.aspx?id.
        Dim i As Integer
        Dim linkbind As New MIRIRIA_SQL
        Dim links As New DataTable
        Dim Tema As String = ""
        Str = "select  * from link order by id desc"

        links = linkbind.Com_ExecuteTable(STR_CON_TEA & xingming & ".mdb", Str)

        For i = 0 To links.Rows.Count - 1
            Tema = Tema + "<a href=" + System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlPathEncode(links.Rows(i).Item("地址"))) + " target=_blank>" + System.Web.HttpUtility.HtmlEncode(Trim(links.Rows(i).Item("标题"))) + "</a>"
            Tema = Tema & "<a href=addlink.aspx?id=" + Convert.ToString(links.Rows(i).Item("id")) + ">[删除]</a>"
            Tema = Tema + "<br>"
        Next

        Link_bind_geren_guanli = Tema
        linkbind = Nothing
    End Function

    Public Function Link_insert_geren(ByVal xingming As String, ByVal biaoti As String, ByVal dizhi As String, ByVal xueke As String, ByVal tuijianren As String, ByVal qita As String) As String
        ' Same columns as Link_insert, written to the link table of the teacher's own file.
        Dim linkbind As New MIRIRIA_SQL
        Dim Tema As String
        Str = "insert into link(标题,地址,学科,推荐人,其他)"

        Str = Str & " values('" + SqlText(biaoti) + "','" + SqlText(dizhi) + "','" + SqlText(xueke) + "','" + SqlText(tuijianren) + "','" + SqlText(qita) + "')"
        Tema = linkbind.Com_ExecuteNoquery_String(STR_CON_TEA & xingming & ".mdb", Str)
        Link_insert_geren = Tema
        linkbind = Nothing

    End Function
    Public Function link_delete_geren(ByVal xingming As String, ByVal id As Integer) As String
        Dim linkbind As New MIRIRIA_SQL
        Dim Str As String
        Str = "delete from link where id=" + id.ToString

        link_delete_geren = linkbind.Com_ExecuteNoquery_String(STR_CON_TEA & xingming & ".mdb", Str)
        linkbind = Nothing
    End Function

    Public Function Link_update_geren(ByVal xingming As String, ByVal id As Integer, ByVal biaoti As String, ByVal dizhi As String, ByVal xueke As String, ByVal tuijianren As String, ByVal qita As String) As String
        ' Personal counterpart of Link_update, working in the teacher's file.
        Dim linkbind As New MIRIRIA_SQL
        Str = "update link set 标题='" & SqlText(biaoti) & "',地址='" & SqlText(dizhi) & "',学科='" & SqlText(xueke) & "',推荐人='" & SqlText(tuijianren) & "',其他='" + SqlText(qita) + "'"
        Str = Str & " where id=" + id.ToString

        Link_update_geren = linkbind.Com_ExecuteNoquery_String(STR_CON_TEA & xingming & ".mdb", Str)
        linkbind = Nothing
    End Function
    '-----------------------------------------   下面是新加的绑定头信息，可以改进-------tea_houtai.aspx,index.aspx(后台)
    Public Function Gonggao_Bind(ByVal xm As String) As String
        ' Returns the teacher's newest announcement (top 1 by id desc) as stored HTML, followed by
        ' the l_liuyan icon.
        Dim Tem As String
        Dim GG As New MIRIRIA_SQL
        Str = "select top 1 内容 from gonggao order by id desc"
        Tem = GG.Com_ExecuteStr(STR_CON_TEA & xm.Trim() & ".mdb", Str)
        Gonggao_Bind = Tem + "<br><span id=""l_liuyan"" class=""ui-icon ui-icon-comment"" style=""float:Right;cursor:hand;cursor:pointer;"" title=""[给他/她留言]""></span>"
        GG = Nothing

    End Function


    'index_right.aspx

    Public Function Gonggao_Bind_all(ByVal xm As String) As String
        ' Numbers every announcement, newest first, with its time and a delete link to
        ' gonggao.aspx?id.
        Dim i As Integer
        Dim Tem As String
        Dim GG_bind As New MIRIRIA_SQL
        Dim GG As New DataTable
        Tem = ""
        Str = "select * from gonggao order by id desc"
        GG = GG_bind.Com_ExecuteTable(STR_CON_TEA & xm.Trim() & ".mdb", Str)

        For i = 0 To GG.Rows.Count - 1
            Tem = Tem + (i + 1).ToString + ">" + GG.Rows(i).Item("内容")
            Tem = Tem + Convert.ToString(GG.Rows(i).Item("时间"))
            Tem = Tem & "<a href=gonggao.aspx?id=" + Convert.ToString(GG.Rows(i).Item("id")) + ">【删除】<a>"
            Tem = Tem & " <hr size=""1"" style=""border:1px #cccccc dotted;""/>"
        Next
        Gonggao_Bind_all = Tem
        GG_bind = Nothing

    End Function
    Public Function Gonggao_add(ByVal xm As String, ByVal neirong As String) As String
        ' Inserts only 内容; other columns such as 时间 are left to the table.
        Dim Tem As String
        Dim GG_bind As New MIRIRIA_SQL

        Str = " insert into gonggao(内容) values('" + SqlText(neirong) + "')"
        Tem = GG_bind.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim() & ".mdb", Str)
        Gonggao_add = Tem
        GG_bind = Nothing

    End Function
    Public Function Gonggao_delete(ByVal xm As String, ByVal id As Integer) As String
        Dim Tem As String
        Dim GG_bind As New MIRIRIA_SQL

        Str = "delete from gonggao where id=" + id.ToString
        Tem = GG_bind.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim() & ".mdb", Str)
        Gonggao_delete = Tem
        GG_bind = Nothing

    End Function
    Public Function Gonggao_update(ByVal xm As String, ByVal neirong As String, ByVal id As Integer) As String
        ' Replaces 内容 of announcement id in the teacher's file.
        Dim Tem As String
        Dim GG_bind As New MIRIRIA_SQL

        Str = "update gonggao set 内容='" + SqlText(neirong) + "'"
        Str = Str & " where id=" + id.ToString
        Tem = GG_bind.Com_ExecuteNoquery_String(STR_CON_TEA & xm.Trim() & ".mdb", Str)
        Gonggao_update = Tem
        GG_bind = Nothing

    End Function
    '------------------------------------------------总表(此处是依据组建的)
    '-----------------------------------------top_res.aspx
    Public Function Top_res_orderbyxueke(ByVal xueke As String, ByVal shuliang As Integer, ByVal xmhuozhebiaoti As Integer, ByVal xueqi As Integer) As String
        ' Lists the newest shuliang ranking rows of a subject from temp_top_<xueqi>.
        ' xmhuozhebiaoti 1 uses the teacher name as link text and any other value the title; each
        ' link opens show_top_res.aspx with the row id and teacher name.
        Dim j As Integer

        Dim topbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim Top As DataTable
        Str = "select top " + shuliang.ToString + " * from temp_top_" + xueqi.ToString + " where trim(学科)=" + "'" & SqlText(xueke.Trim) & "'"
        Str = Str & " order by id desc"
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        If xmhuozhebiaoti = 1 Then
            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("姓名") & "</a>"
                Tem = Tem & "<br>"
            Next
        Else

            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("标题") & "</a>"
                Tem = Tem & "<br>"
            Next
        End If
        Top_res_orderbyxueke = Tem

    End Function
    '----------------------------------------------------依不同条件top      toppingji.aspx
    '-------------------------------------------按推荐次数排序
    Public Function Top_res_orderby_tuijiancishu(ByVal shuliang As Integer, ByVal xueqi As Integer) As DataTable
        ' Orders by 推荐 descending; equal counts put the older row first because id then sorts
        ' ascending.
        Dim topbind As New MIRIRIA_SQL
        Str = "select top " & shuliang.ToString & " * from temp_top_" + xueqi.ToString
        Str = Str & " order by 推荐 desc,id"
        Dim Top As DataTable
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Top_res_orderby_tuijiancishu = Top
        topbind = Nothing

    End Function
    '---------------------------------------------按类别
    Public Function Top_res_orderbyleibie(ByVal leibie As String, ByVal shuliang As Integer, ByVal xmhuozhebiaoti As Integer, ByVal xueqi As Integer) As String
        ' Same output as Top_res_orderbyxueke, filtered by trimmed category instead of subject.
        Dim j As Integer

        Dim topbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim Top As DataTable
        Str = "select top " + shuliang.ToString + " * from temp_top_" + xueqi.ToString + " where trim(类别)=" + "'" & SqlText(leibie.Trim) & "'"
        Str = Str & " order by id desc"
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        If xmhuozhebiaoti = 1 Then
            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("姓名") & "</a>"
                Tem = Tem & "<br>"
            Next
        Else

            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("标题") & "</a>"
                Tem = Tem & "<br>"
            Next
        End If
        Top_res_orderbyleibie = Tem
    End Function
    Public Function Top_res_ordershijian(ByVal shuliang As Integer, ByVal XianShixm_1orbiaoti_2 As Integer, ByVal xueqi As Integer) As String
        ' Newest ranking rows across all subjects; XianShixm_1orbiaoti_2 1 shows names and any
        ' other value titles.
        Dim j As Integer
        Dim topbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim Top As DataTable
        Str = "select top " + shuliang.ToString + " * from temp_top_" + xueqi.ToString
        Str = Str & " order by id desc"
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = ""
        If XianShixm_1orbiaoti_2 = 1 Then
            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("姓名") & "</a>"
                Tem = Tem & "<br>"
            Next
        Else

            For j = 0 To Top.Rows.Count - 1
                Tem = Tem & "<a href=show_top_res.aspx?id=" + Convert.ToString(Top.Rows(j).Item("id")) & "&tea=" & Top.Rows(j).Item("姓名") & ">" & Top.Rows(j).Item("标题") & "</a>"
                Tem = Tem & "<br>"
            Next
        End If
        Top_res_ordershijian = Tem

    End Function
    Public Function Top_res_ordershijian_PageofIndex(ByVal shuliang As Integer, ByVal xueqi As Integer) As String
        '-----------------------------------------------index.aspx 页面的排序模块
        Dim j As Integer
        ' Builds a single-line list for the index page: 最新资源 followed by name-title links to
        ' show.aspx?tea, separated by non-breaking spaces.
        Dim topbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim Top As DataTable
        Str = "select top " + shuliang.ToString + " * from temp_top_" + xueqi.ToString
        Str = Str & " order by id desc"
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = "<font color=red>最新资源：</font>"
        For j = 0 To Top.Rows.Count - 1

            Tem = Tem & "<a href=show.aspx?tea=" & Top.Rows(j).Item("姓名") & " target=_blank>" & Top.Rows(j).Item("姓名") & "-" & Top.Rows(j).Item("标题") & "</a>" & "&nbsp;&nbsp;&nbsp;"


        Next
        Top_res_ordershijian_PageofIndex = Tem

    End Function
    Public Function Top_res_ordershijian_PageofIndex_youxia(ByVal shuliang As Integer, ByVal xueqi As Integer) As String
        '-----------------------------------------------index.aspx 页面的排序模块
        Dim j As Integer
        ' Same rows as a ul list: each item shows 教师：name, then the category and the first 10
        ' title characters.
        Dim topbind As New MIRIRIA_SQL
        Dim Tem As String
        Dim Top As DataTable
        Str = "select top " + shuliang.ToString + " * from temp_top_" + xueqi.ToString
        Str = Str & " order by id desc"
        Top = topbind.Com_ExecuteTable(STR_CON_MAIN, Str)
        Tem = "<ul  id=indexLinks>"
        For j = 0 To Top.Rows.Count - 1
            Tem = Tem & "<li>"
            Tem = Tem & "<a href=show.aspx?tea=" & Top.Rows(j).Item("姓名") & " target=_blank>" & "教师：" & Top.Rows(j).Item("姓名") & "<br>" & Top.Rows(j).Item("类别") & "：" & Left(Top.Rows(j).Item("标题"), 10) & "</a>" & "&nbsp;&nbsp;&nbsp;"
            Tem = Tem & "</li>"

        Next
        Tem = Tem & "</ul>"
        Top_res_ordershijian_PageofIndex_youxia = Tem

    End Function

    ''' <summary>
    ''' Doubles every single quote so a value can sit between single quotes in Jet SQL: O'Neil
    ''' becomes O''Neil. Nothing is returned as Nothing, which string concatenation treats as empty
    ''' text, so the literal becomes ''.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("'", "''")
    End Function

End Class
