Imports System.Diagnostics
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The data every job rests on, laid once through the admin pages as an administrator would:
' categories, subjects, grades, the three teachers of teacher.xls, and term 1 with its tables
' (tongji_1 copies the teachers, so they come first).
Public Module SiteData
    Public ReadOnly DataDir As String = IO.Path.Combine(AppContext.BaseDirectory, "data")
    Private isReady As Boolean

    ' The administrator signed in through admin/admin_login.aspx (or refused, with a wrong password).
    Public Function Admin(Optional password As String = "admin888") As Browser
        Dim b As New Browser()
        b.Get("admin/admin_login.aspx")
        b.Post("T_xingming", "admin", "T_mima", password, "Btn_tijiao.x", "5")
        Return b
    End Function

    Public Sub ImportTeachers(b As Browser)
        b.Get("admin/t_docu.aspx")
        b.Post("btn_up", "x")
        b.Post(New Dictionary(Of String, String) From {{"btn_upfile", "x"}}, New Dictionary(Of String, String) From {{b.Field("f_up"), IO.Path.Combine(DataDir, "teacher.xls")}})
        b.Post("Btn_daoru_info", "x")
        Assert.Contains("导入正确：共有3人", b.Html)
        b.Post("Btn_shengcheng", "x")
        Assert.Contains("生成成功", b.Html)
    End Sub

    Public Sub Ready()
        SyncLock DataDir
            If isReady Then Return
            ' Settings files carry ordinary comments; the pages that rewrite web.config pass over them.
            Dim config = IO.Path.Combine(SiteDir(), "web.config")
            Dim text = IO.File.ReadAllText(config)
            If Not text.Contains("<!-- the site's settings -->") Then
                IO.File.WriteAllText(config, text.Replace("<configuration>", "<configuration>" & vbLf & "  <!-- the site's settings -->").
                    Replace("<appSettings>", "<appSettings>" & vbLf & "    <!-- read and rewritten by the admin pages -->"))
            End If
            Dim b = Admin()
            b.Get("admin/ziyuan.aspx")
            b.Post("t_bianhao", "1", "t_mingcheng", "教案", "Btn_add", "添加")
            b.Post("t_bianhao", "2", "t_mingcheng", "课件", "Btn_add", "添加")
            b.Get("admin/xueke.aspx")
            b.Post("t_bianhao", "1", "t_mingcheng", "语文", "Btn_add", "添加")
            b.Post("t_bianhao", "2", "t_mingcheng", "数学", "Btn_add", "添加")
            b.Get("admin/nianji.aspx")
            b.Post("t_bianhao", "1", "t_mingcheng", "一年级", "Btn_add", "添加")
            b.Post("t_bianhao", "2", "t_mingcheng", "二年级", "Btn_add", "添加")
            ImportTeachers(b)
            b.Get("admin/xueqi.aspx")
            b.Post("t_xueqi", "1", "t_mingcheng", "第一学期", "t_zhoushu", "20", "Btn_add", "x")
            b.Post("t_xueqi", "1", "t_mingcheng", "第一学期", "t_zhoushu", "20", "Btn_shengcheng", "x")
            b.Post("t_xueqi", "1", "t_mingcheng", "第一学期", "t_zhoushu", "20", "btn_shengcheng_res_temp_top", "x")
            isReady = True
        End SyncLock
    End Sub

    ' The site folder the tests' site serves (SITE_DIR, as test.sh and start.sh take it, relative to the repository).
    Public Function SiteDir() As String
        Dim root = AppContext.BaseDirectory
        While root IsNot Nothing AndAlso Not IO.File.Exists(IO.Path.Combine(root, "App.vbproj"))
            root = IO.Path.GetDirectoryName(root.TrimEnd(IO.Path.DirectorySeparatorChar))
        End While
        Return IO.Path.Combine(root, If(Environment.GetEnvironmentVariable("SITE_DIR"), "site"))
    End Function

    ' One query on a site database (SQLite files named .mdb) through the sqlite3 tool.
    Public Function Sql(db As String, query As String) As String
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", {IO.Path.Combine(SiteDir(), "app_data", db & ".mdb"), query}) With {.RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text.Trim()
    End Function

    Public Function Unique(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 6)
    End Function

    ' A teacher signed in through login.aspx.
    Public Function Teacher(name As String, password As String) As Browser
        Ready()
        Dim b As New Browser()
        b.Get("login.aspx")
        b.Post("T_xingming", name, "T_mima", password, "Btn_tijiao.x", "5")
        Return b
    End Function
End Module
