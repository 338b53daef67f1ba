Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web
Imports System.Web.HttpContext


Public Class MIRIRIA_FUNCTION_ADMIN
    ''' <summary>
    ''' Each connection string joins the ConnString app setting with a physical path from
    ''' Server.MapPath. These fields are set when an instance is created, so creation needs a live
    ''' HTTP request; outside one, HttpContext.Current is Nothing and the constructor throws.
    ''' </summary>
    Private STR_CON_MAIN As String = ConfigurationManager.AppSettings("ConnString") & Current.Server.MapPath(ConfigurationManager.AppSettings("CON_MAIN"))
    Private STR_CON_TEA As String = ConfigurationManager.AppSettings("ConnString") & Current.Server.MapPath(ConfigurationManager.AppSettings("CON_TEA"))
    Private STR_CON_SUBJECT As String = ConfigurationManager.AppSettings("ConnString") & Current.Server.MapPath(ConfigurationManager.AppSettings("CON_SUBJECT"))
    ''' <summary>
    ''' Shared scratch field for the statement text. Every method overwrites it before use, so its
    ''' value only matters inside a single call.
    ''' </summary>
    Private Str As String
    '文本值中的单引号加倍
    Private Function SqlText(ByVal s As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Brien
        ' becomes O''Brien; the caller still adds the outer quotes.
        Return Replace(s, "'", "''")
    End Function
    '表名加方括号
    Private Function SqlName(ByVal s As String) As String
        ' Trims, doubles any closing bracket and wraps the result in brackets, e.g. " a]b "
        ' becomes [a]]b].
        Return "[" & Replace(Trim(s), "]", "]]") & "]"
    End Function
    '数值或是否值写成字面量，其他按文本写入
    Private Function SqlValue(ByVal s As String) As String
        Dim t As String = Trim(s)
        Dim d As Double
        ' The match ignores case, so "yes", "Yes" and "TRUE" all give the bare literal True; "no"
        ' and "false" give False.
        Select Case UCase(t)
            Case "TRUE", "YES"
                Return "True"
            Case "FALSE", "NO"
                Return "False"
        End Select
        ' NumberStyles.Float allows surrounding spaces, a sign, a decimal point and an exponent
        ' but no thousands separator, so "1,000" is not parsed and is quoted as text. The
        ' invariant culture keeps "." as the decimal mark whatever the server locale is.
        If Double.TryParse(t, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            ' The "R" format writes a form that parses back to the same Double, e.g. " 3.50 "
            ' gives 3.5 and "1e3" gives 1000.
            Return d.ToString("R", System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' The fallback quotes the untrimmed s, so surrounding spaces stay in the stored text. An
        ' empty input also ends up here, as ''.
        Return "'" & SqlText(s) & "'"
    End Function
    '教师信息表
    '****************************************************************************
    Public Function Tea_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from t_docu "
        Tea_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    Public Function Tea_del(ByVal bh As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        ' bh is an Integer, so the key part of the statement is always digits.
        Str = "delete from t_docu where 编号=" & bh.ToString
        Tea_del = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Rewrites all six data columns of the row whose 编号 equals bh. The text fields are quoted
    ''' through SqlText, and the integers are written bare. The string returned by
    ''' Com_ExecuteNoquery_String is passed back unchanged.
    ''' </summary>
    Public Function Tea_update(ByVal bh As Integer, ByVal xingming As String, ByVal mima As String, ByVal xueke As String, ByVal banji As String, ByVal nianji As Integer, ByVal jibie As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "update t_docu "
        Str += " set "
        Str += " 姓名=" & "'" & SqlText(xingming) & "'"
        Str += ",密码=" & "'" & SqlText(mima) & "'"
        Str += ",学科=" & "'" & SqlText(xueke) & "'"
        Str += ",班级=" & "'" & SqlText(banji) & "'"
        Str += ",年级=" & nianji.ToString
        Str += ",级别=" & jibie.ToString
        Str += " where 编号=" & bh.ToString
        Tea_update = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Deletes every t_docu row and reports the count from Com_ExecuteNoquery. A table that was
    ''' already empty gives a count of 0, so it also gets the 删除错误 message.
    ''' </summary>
    Public Function Tea_clear() As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from t_docu "
        j = wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Dim tishi As String
        If j <> 0 Then
            tishi = "删除正确：共删除" & j.ToString & "人"
        Else
            tishi = "删除错误：共删除0人"
        End If
        Tea_clear = tishi
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Replaces the t_docu table with rows from tab. All old rows are deleted first, then the first
    ''' n rows are inserted one statement at a time, with n capped by settings read from
    ''' MIRIRIA_FUNCTION.
    ''' </summary>
    Public Function Tea_input(ByVal tab As DataTable) As String
        Dim i As Integer
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Dim tishi = ""
        ' This starting value is overwritten in both branches below.
        Dim n = tab.Rows.Count - 1
        Dim daoru As Integer
        With New MIRIRIA_FUNCTION
            ' When show_tab_up is False the cap is show_tab_wr, otherwise show_tab_r; either way n
            ' never exceeds the row count. Example: 50 rows and show_tab_wr = 30 give n = 30.
            If .show_tab_up = False Then
                n = Math.Min(.show_tab_wr, tab.Rows.Count)
            Else
                daoru = .show_tab_r
                n = tab.Rows.Count
                If n > daoru Then n = daoru
            End If
        End With
        Str = "delete from t_docu"
        wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        For i = 0 To n - 1
            Str = "insert into t_docu(编号,姓名,密码,学科,班级,年级,级别) values("
            ' 编号, 年级 and 级别 go in as bare literals through Convert.ToString, so those cells must
            ' hold numbers. The text columns are trimmed and quoted.
            Str += Convert.ToString(tab.Rows(i)("编号"))
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("姓名"))) & "'"
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("密码"))) & "'"
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("学科"))) & "'"
            Str += ","
            Str += "'" & SqlText(Convert.ToString(Trim(tab.Rows(i)("班级")))) & "'"
            Str += ","
            Str += Convert.ToString(tab.Rows(i)("年级"))
            Str += ","
            Str += Convert.ToString(tab.Rows(i)("级别"))
            Str += ")"
            ' Sums the counts returned for each insert.
            j += wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Next
        ' The sum is compared with the full row count, not with n. In the example above, j = 30
        ' against 50 gives the error message that asks about registration.
        If j = tab.Rows.Count Then
            tishi = "导入正确：共有" & j.ToString & "人"
        Else
            tishi = "导入错误：共导入" & j.ToString & "人；应导入" & tab.Rows.Count.ToString & "人；是否已经注册授权？"
        End If
        Tea_input = tishi
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Gives each teacher a database file named after them, a copy of the template tea.mdb. The
    ''' files go in the folder mapped from the CON_TEA setting. Teachers are read in id order and
    ''' capped by the same settings as Tea_input.
    ''' </summary>
    Public Function Tea_mdb_shengcheng() As String
        Dim i As Integer
        Dim tea_ziti_mdb As String
        Dim tea_ziti As String
        Dim wsql As New MIRIRIA_SQL
        tea_ziti = Current.Server.MapPath(ConfigurationManager.AppSettings("CON_TEA"))
        ' Names are appended straight to the mapped path with no separator added, so that path
        ' must end in one.
        Dim mubanlj As String = tea_ziti & "tea.mdb"
        Str = "select 姓名 from t_docu order by id"
        Dim tab As New DataTable
        Try
            tab = wsql.Com_ExecuteTable(STR_CON_MAIN, Str)
            Dim n = tab.Rows.Count - 1
            Dim daoru As Integer
            With New MIRIRIA_FUNCTION
                If .show_tab_up = False Then
                    n = Math.Min(.show_tab_wr, tab.Rows.Count)
                Else
                    daoru = .show_tab_r
                    n = tab.Rows.Count
                    If n > daoru Then n = daoru
                End If
            End With


            For i = 0 To n - 1
                tea_ziti_mdb = tea_ziti + tab.Rows(i)("姓名") + ".mdb"
                ' File.Copy without the overwrite flag throws if the target exists, so an existing
                ' file is deleted first.
                If System.IO.File.Exists(tea_ziti_mdb) Then
                    System.IO.File.Delete(tea_ziti_mdb)
                    System.IO.File.Copy(mubanlj, tea_ziti_mdb)
                Else
                    System.IO.File.Copy(mubanlj, tea_ziti_mdb)
                End If
            Next
            ' The reported count is the total number of teachers read, even when the cap made
            ' fewer files. Rows.Count is still read after Dispose.
            tab.Dispose()
            Tea_mdb_shengcheng = "<font color=blue>提示：生成成功!共" + tab.Rows.Count.ToString + "人</font>"
        Catch ex As Exception
            Tea_mdb_shengcheng = "<font color=red>提示：生成失败！共" + tab.Rows.Count.ToString + "人</font>"
        Finally

        End Try
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Removes the per-teacher files for every t_docu row, with no cap. shanchu counts only the
    ''' files that existed, so the message can show fewer databases than teachers.
    ''' </summary>
    Public Function Tea_mdb_shanchu() As String
        Dim i As Integer
        Dim tea_ziti_mdb As String
        Dim tea_ziti As String
        Dim wsql As New MIRIRIA_SQL
        Dim shanchu As Integer
        tea_ziti = Current.Server.MapPath(ConfigurationManager.AppSettings("CON_TEA"))
        Dim mubanlj As String = tea_ziti & "tea.mdb"
        Str = "select 姓名 from t_docu order by id"
        Dim tab As New DataTable
        shanchu = 0
        Try
            tab = wsql.Com_ExecuteTable(STR_CON_MAIN, Str)
            For i = 0 To tab.Rows.Count - 1
                tea_ziti_mdb = tea_ziti + tab.Rows(i)("姓名") + ".mdb"
                If System.IO.File.Exists(tea_ziti_mdb) Then
                    shanchu = shanchu + 1
                    System.IO.File.Delete(tea_ziti_mdb)
                End If
            Next
            tab.Dispose()
            Tea_mdb_shanchu = "<font color=blue>提示：删除成功!共" + tab.Rows.Count.ToString + "人，删除数据库" + shanchu.ToString + "个</font>"
        Catch ex As Exception
            Tea_mdb_shanchu = "<font color=red>提示：删除失败！共" + tab.Rows.Count.ToString + "人，删除数据库" + shanchu.ToString + "个</font>"
        Finally

        End Try
        wsql = Nothing
    End Function
    '学期信息表
    '****************************************************************************
    Public Function XueQi_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from xueqi "
        XueQi_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    Public Function XueQi_add(ByVal xueqi As Integer, ByVal shuoming As String, ByVal zhoushu As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        ' The 其他 column is always set to an empty string.
        Str = "insert into xueqi(学期,说明,周数,其他) values(" + _
                    xueqi.ToString + _
                    ",'" + SqlText(shuoming) + "'," + zhoushu.ToString + _
                    ",'')"
        XueQi_add = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Changes only 说明 and 周数 of the row with this id; the 学期 number stays as it is.
    ''' </summary>
    Public Function XueQi_update(ByVal id As Integer, ByVal shuoming As String, ByVal zhoushu As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "update xueqi set 说明=" & "'" & SqlText(shuoming) & "',周数=" & zhoushu.ToString
        Str += " where id=" & id.ToString
        XueQi_update = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function XueQi_delete(ByVal id As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from xueqi"
        Str += " where id=" & id.ToString
        XueQi_delete = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    '年级类别信息表
    '****************************************************************************
    Public Function Grade_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from t_grade "
        Grade_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    Public Function Grade_Type_add(ByVal bh As Integer, ByVal mch As String) As String
        Dim wsql As New MIRIRIA_SQL
        ' 其他 is filled with an empty string, as in XueQi_add.
        Str = "insert into t_grade(编号,名称,其他) values(" + bh.ToString + ",'" + SqlText(mch) + "','')"
        Grade_Type_add = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function Grade_Type_update(ByVal id As Integer, ByVal bh As Integer, ByVal mch As String) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "update t_grade set 编号=" + bh.ToString + ",名称='" + SqlText(mch) + "'"
        Str += " where id=" & id.ToString
        Grade_Type_update = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function Grade_Type_delete(ByVal id As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from t_grade "
        Str += " where id=" & id.ToString
        Grade_Type_delete = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    '学科信息表
    '****************************************************************************
    Public Function Subject_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from subject "
        Subject_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    Public Function Subject_add(ByVal shunxu As Integer, ByVal mch As String) As String
        Dim wsql As New MIRIRIA_SQL
        ' 顺序 holds the position used when listing subjects; it is written bare from the integer.
        Str = "insert into subject(顺序,名称,其他) values(" + shunxu.ToString + ",'" + SqlText(mch) + "','')"
        Subject_add = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function Subject_update(ByVal id As Integer, ByVal bh As Integer, ByVal mch As String) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "update subject set 顺序=" + bh.ToString + ",名称='" + SqlText(mch) + "'"
        Str += " where id=" & id.ToString
        Subject_update = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function Subject_delete(ByVal id As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from subject "
        Str += " where id=" & id.ToString
        Subject_delete = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    '栏目类别信息表
    '****************************************************************************
    Public Function LanMu_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from lanmu "
        LanMu_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    ''' <summary>
    ''' 章节 passes through SqlValue, so "yes" is stored as True, "12" as 12 and "abc" as 'abc'.
    ''' </summary>
    Public Function LanMu_add(ByVal shunxu As Integer, ByVal mch As String, ByVal zhangjie As String) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "insert into lanmu(顺序,名称,章节) values(" + shunxu.ToString + ",'" + SqlText(mch) + "'," + SqlValue(zhangjie) + ")"
        LanMu_add = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function LanMu_Type_update(ByVal id As Integer, ByVal bh As Integer, ByVal mch As String, ByVal zhangjie As String) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "update lanmu set 顺序=" + bh.ToString + ",名称='" + SqlText(mch) + "',章节=" + SqlValue(zhangjie)
        Str += " where id=" & id.ToString
        ' The result returned here is the executor's string followed by the statement text itself.
        LanMu_Type_update = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str) & Str
        wsql = Nothing
    End Function
    Public Function LanMu_Type_delete(ByVal id As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from lanmu "
        Str += " where id=" & id.ToString
        LanMu_Type_delete = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    '统计库表系列建表
    '****************************************************************************
    Public Function Tab_tongji_ifcunzai(ByVal xueqi As Integer, ByVal zhoushu As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = "TongJi_" + xueqi.ToString
        Dim tishi As String
        Try
            Str = "select top 1 * from " + tab_name
            tishi = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            tishi = "学期-" + xueqi.ToString + "-统计表已经存在(" + tab_name + ")！"
        Catch ex As Exception
            tishi = "学期-" + xueqi.ToString + "-统计表不存在(" + tab_name + "),可以创建新表！"
        End Try
        wsql = Nothing
        Tab_tongji_ifcunzai = tishi
    End Function
    ''' <summary>
    ''' Drops TongJi_&lt;xueqi&gt;. One failure message covers both a missing table and one that is
    ''' open elsewhere.
    ''' </summary>
    Public Function Tab_tongji_delete(ByVal xueqi As Integer, ByVal zhoushu As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = "TongJi_" + xueqi.ToString
        Dim tishi As String
        Try
            Str = "drop table " + tab_name
            tishi = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            tishi = "统计表已删除(" + tab_name + ")"
        Catch ex As Exception
            tishi = "统计表不存在或者已经打开(" + tab_name + ")"
        End Try
        Return tishi
    End Function
    ''' <summary>
    ''' Builds the statistics table tongji_&lt;xueqi&gt; in several steps. It first copies t_docu
    ''' with select into. It then adds integer columns: 总数, then &lt;name&gt;总数 and &lt;name&gt;_1
    ''' to &lt;name&gt;_&lt;zhoushu&gt; for each lanmu name in 顺序 order, then 评论总数 and 评论_1 to
    ''' 评论_&lt;zhoushu&gt;. Finally, update statements set those columns to 0 on the copied rows.
    ''' </summary>
    Public Function Tab_tongji_Create(ByVal xueqi As Integer, ByVal zhoushu As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tishi = ""
        Dim tab_name = "tongji_" + xueqi.ToString
        ' With L lanmu rows, the added column count is 2 + L*(zhoushu+1) + zhoushu. For example, L
        ' = 2 and zhoushu = 3 give 13 columns on top of those copied from t_docu.
        Try '如果列>255，在这里捕获
            Str = "select * into " + tab_name + " from t_docu"
            tishi += wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            Dim tab As New DataTable
            Str = "select 名称 from lanmu order by 顺序"
            tab = wsql.Com_ExecuteTable(STR_CON_MAIN, Str)
            Dim n = tab.Rows.Count - 1
            Dim i As Integer
            Dim j As Integer
            Dim strtem As String = ""
            Dim strtems As String = ""
            ' a_lanmu gets one entry per lanmu row, each holding that row's weekly "=0"
            ' assignments. With no lanmu rows, n is -1 and the array is empty.
            Dim a_lanmu(n) As String
            For i = 0 To n
                a_lanmu(i) = ""
            Next
            strtem = "总数 integer DEFAULT 0,"
            strtems = "总数=0,"
            For i = 0 To tab.Rows.Count - 1
                strtem = strtem + tab.Rows(i)("名称") + "总数 integer DEFAULT 0,"
                strtems = strtems + tab.Rows(i)("名称") + "总数=0,"
                For j = 1 To zhoushu
                    strtem = strtem + tab.Rows(i)("名称") + "_" + j.ToString + " integer DEFAULT 0,"
                    a_lanmu(i) = a_lanmu(i) + tab.Rows(i)("名称") + "_" + j.ToString + "=0,"
                Next
            Next
            strtem = strtem + "评论总数 integer DEFAULT 0,"
            Dim strtemp As String = ""
            strtemp = "评论总数=0,"
            For j = 1 To zhoushu
                strtem = strtem + "评论_" + j.ToString + " integer DEFAULT 0,"
                strtemp = strtemp + "评论_" + j.ToString + "=0,"
            Next
            ' Strips the trailing comma that the loops above leave behind.
            strtem = Left(strtem, Len(strtem) - 1)
            Str = "alter table " + tab_name + " add "
            Str += strtem
            tishi += wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            strtems = Left(strtems, Len(strtems) - 1)
            ' strtems resets only the overall and per-lanmu 总数 columns; the comment columns and
            ' the weekly columns are reset by the statements that follow.
            Str = "update " + tab_name + " set " + strtems
            tishi += wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)

            strtemp = Left(strtemp, Len(strtemp) - 1)
            Str = "update " + tab_name + " set " + strtemp
            tishi += wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            ' Runs one update per lanmu for its weekly columns, instead of adding them to the 总数
            ' update.
            For i = 0 To n
                a_lanmu(i) = Left(a_lanmu(i), Len(a_lanmu(i)) - 1)
                Str = "update " + tab_name + " set " + a_lanmu(i)
                tishi += wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            Next
            ' The strings returned by each step are collected but replaced here, so success shows
            ' only this text.
            tishi = "创建成功！"
        Catch ex As Exception
            tishi = "创建失败！最大255列！（周次X栏目数）"
        End Try
        Tab_tongji_Create = tishi
    End Function
    '学科建表
    '****************************************************************************
    Public Function Tab_xueke_ifcunzai(ByVal xueke As String) As Boolean
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = xueke
        ' Checks whether the subject table exists in the subject database by selecting one row
        ' from it. Any exception, whatever its cause, gives False.
        Try
            Str = "select top 1 * from " + SqlName(tab_name)
            Tab_xueke_ifcunzai = wsql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, Str)
            Tab_xueke_ifcunzai = True
        Catch ex As Exception
            Tab_xueke_ifcunzai = False
        End Try

    End Function
    ''' <summary>
    ''' Drops the named subject table. Any failure is reported as the table not existing.
    ''' </summary>
    Public Function Tab_xueke_delete(ByVal xueke As String) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = xueke
        Dim tishi As String
        Try
            Str = "drop table " + SqlName(tab_name)
            tishi = wsql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, Str)
            tishi = "学科表已删除(" + tab_name + ")"
        Catch ex As Exception
            tishi = "学科表不存在(" + tab_name + ")"
        End Try
        Tab_xueke_delete = tishi
    End Function
    ''' <summary>
    ''' Makes a new table in the subject database by copying its subject table with select into. It
    ''' then sets the default of that table's 时间 column to now().
    ''' </summary>
    Public Function Tab_xueke_Create(ByVal xueke As String) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tishi = ""
        Dim tab_name = xueke
        Str = "select * into " + SqlName(tab_name) + " from subject"
        Try
            tishi = wsql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, Str)
            tishi = "创建学科资源表成功！" & tishi
            '下行修改时间字段默认值为当前时间
            Str = "alter table " + SqlName(xueke) + " alter column [时间] date default now()"
            tishi += wsql.Com_ExecuteNoquery_String(STR_CON_SUBJECT, Str)
        Catch ex As Exception
            tishi = "创建学科资源表失败！"
        Finally

        End Try
        Tab_xueke_Create = tishi
    End Function
    '明星网站管理链接
    '****************************************************************************
    Public Function Link_bind_all() As String
        Dim wsql As New MIRIRIA_SQL
        Dim tab As New DataTable
        Dim i As Integer
        Dim strout As String = ""
        Str = "select  * from link_zong order by 学科,id desc"
        tab = wsql.Com_ExecuteTable(STR_CON_MAIN, Str)
        For i = 0 To tab.Rows.Count - 1
            strout += Convert.ToString(tab.Rows(i)("id")) + "、"
            strout += "[" + tab.Rows(i)("学科") + "]"
            strout += "       [" + HttpUtility.HtmlEncode(tab.Rows(i)("推荐人")) + "]"
            ' 地址 is path-encoded first and then HTML-encoded, because it goes into an unquoted
            ' href. The 标题 is trimmed and HTML-encoded.
            strout += "<a href=" + HttpUtility.HtmlEncode(HttpUtility.UrlPathEncode(tab.Rows(i)("地址"))) + " target=_blank>" + "[点此浏览查看]" + HttpUtility.HtmlEncode(Trim(tab.Rows(i)("标题"))) + "</a>"
            strout += "<a href=link.aspx?id=" + Convert.ToString(tab.Rows(i)("id")) + ">【点此删除】</a>"
            strout += "<br>"
        Next
        Link_bind_all = strout
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Deletes one link_zong row by id; Link_del_all clears the whole table.
    ''' </summary>
    Public Function Link_del(ByVal id As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from link_zong where id=" + id.ToString
        Link_del = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    Public Function Link_del_all() As String
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from link_zong "
        Link_del_all = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
        wsql = Nothing
    End Function
    '主页中部皮肤静态资源
    Public Function Muban_input(ByVal tab As DataTable) As String
        Dim i As Integer
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Dim tishi = ""

        For i = 0 To tab.Rows.Count - 1
            Str = "insert into muban(颜色,编号,名称,主题) values("
            Str += "'" & SqlText(Trim(tab.Rows(i)("颜色"))) & "'"
            Str += ","
            Str += Convert.ToString(tab.Rows(i)("编号"))
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("名称"))) & "'"
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("主题"))) & "'"
            Str += ")"
            j += wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Next
        ' The success message requires the summed insert counts to equal the row count; any
        ' shortfall gives the error text with both numbers.
        If j = tab.Rows.Count Then
            tishi = "导入正确：共有" & j.ToString & "个"
        Else
            tishi = "导入错误：共导入" & j.ToString & "个；应导入" & tab.Rows.Count.ToString & "个"
        End If
        Muban_input = tishi
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Works like Muban_input but for muban_zidingyi, which has 类别 in place of 颜色 and 编号.
    ''' </summary>
    Public Function Muban_input_zidingyi(ByVal tab As DataTable) As String
        Dim i As Integer
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Dim tishi = ""

        For i = 0 To tab.Rows.Count - 1
            Str = "insert into muban_zidingyi(类别,名称,主题) values("
            Str += "'" & SqlText(Trim(tab.Rows(i)("类别"))) & "'"
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("名称"))) & "'"
            Str += ","
            Str += "'" & SqlText(Trim(tab.Rows(i)("主题"))) & "'"
            Str += ")"
            j += wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Next
        If j = tab.Rows.Count Then
            tishi = "导入正确：共有" & j.ToString & "个"
        Else
            tishi = "导入错误：共导入" & j.ToString & "个；应导入" & tab.Rows.Count.ToString & "个"
        End If
        Muban_input_zidingyi = tishi
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Lists muban sorted by 颜色 and then 名称.
    ''' </summary>
    Public Function Muban_show() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from muban order by 颜色,名称"
        Muban_show = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    Public Function Muban_show_zidingyi() As DataView
        Dim wsql As New MIRIRIA_SQL
        Str = "select * from muban_zidingyi order by id"
        Muban_show_zidingyi = wsql.Com_ExecuteTable(STR_CON_MAIN, Str).DefaultView
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Uses the same count test as Tea_clear, so an already empty muban table also gets the error
    ''' text.
    ''' </summary>
    Public Function Muban_clear() As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from muban"
        j = wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Dim tishi As String
        If j <> 0 Then
            tishi = "删除正确：共删除" & j.ToString & "个"
        Else
            tishi = "删除错误：共删除0人"
        End If
        Muban_clear = tishi
        wsql = Nothing
    End Function
    Public Function Muban_clear_zidingyi() As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from muban_zidingyi"
        j = wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Dim tishi As String
        If j <> 0 Then
            tishi = "删除正确：共删除" & j.ToString & "个"
        Else
            tishi = "删除错误：共删除0人"
        End If
        Muban_clear_zidingyi = tishi
        wsql = Nothing
    End Function
    '简化临时表
    '****************************************************************************
    '生成临时表
    Public Function Creat_temp_tab(ByVal xueqi As Integer) As String
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = "temp_top_" & xueqi.ToString
        Dim tishi = ""
        Try
            Str = "select * into " & tab_name & " from temp_top"
            Creat_temp_tab = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            Str = "alter table [" & tab_name & "] alter column [时间] date default now()"
            tishi = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            ' Exit Function inside Try skips the code after End Try. On failure, the exception
            ' message itself is returned.
            Creat_temp_tab = "创建成功！"
            Exit Function
        Catch ex As Exception
            Creat_temp_tab = ex.Message
        Finally

        End Try
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Drops temp_top_&lt;xueqi&gt; and returns either the success text with the table name or the
    ''' exception message.
    ''' </summary>
    Public Function Del_temp_top(ByVal xueqi As Integer) As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Dim tab_name = "temp_top_" & xueqi.ToString
        Dim tishi As String

        Try
            Str = "drop table " & tab_name
            Del_temp_top = wsql.Com_ExecuteNoquery_String(STR_CON_MAIN, Str)
            Del_temp_top = "删除成功!" & tab_name
        Catch ex As Exception
            Del_temp_top = ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Empties temp_tongzhi. As with the other clear methods, a count of 0 gives the error message.
    ''' </summary>
    Public Function Del_temp_tongzhi() As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from temp_tongzhi"
        j = wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Dim tishi As String
        If j <> 0 Then
            tishi = "删除正确：共删除" & j.ToString & "条"
        Else
            tishi = "删除错误：共删除0条"
        End If
        Del_temp_tongzhi = tishi
        wsql = Nothing
    End Function
    ''' <summary>
    ''' Empties temp_jihua, using the same zero-count rule as Del_temp_tongzhi.
    ''' </summary>
    Public Function Del_temp_jihua() As String
        Dim j As Integer = 0
        Dim wsql As New MIRIRIA_SQL
        Str = "delete from temp_jihua"
        j = wsql.Com_ExecuteNoquery(STR_CON_MAIN, Str)
        Dim tishi As String
        If j <> 0 Then
            tishi = "删除正确：共删除" & j.ToString & "条"
        Else
            tishi = "删除错误：共删除0条"
        End If
        Del_temp_jihua = tishi
        wsql = Nothing
    End Function
End Class
