Imports Xunit

Public Class TeacherImportTests
    <Fact>
    Public Sub AdminImportsTeachersAndATeacherSignsIn()
        ' Admin signs in with the default password; ImportTeachers uploads, imports and generates
        ' teacher.xls, and Btn_yanzheng then checks the uploaded sheet again.
        Dim b = SiteData.Admin()
        SiteData.ImportTeachers(b)
        b.Post("Btn_yanzheng", "x")
        Assert.Contains("【正确提示：验证通过！】", b.Html)
        ' Teacher calls Ready first, so the base data is in place before this sign-in.
        Dim t = SiteData.Teacher("张三", "pw1")
        Assert.Contains("欢迎您的到来：张三老师", t.Get("login.aspx"))
    End Sub

    <Fact>
    Public Sub SheetWithoutTheHeadersIsRefused()
        Dim b = SiteData.Admin()
        b.Get("admin/t_docu.aspx")
        b.Post("btn_up", "x")
        b.Post(New Dictionary(Of String, String) From {{"btn_upfile", "x"}}, New Dictionary(Of String, String) From {{b.Field("f_up"), IO.Path.Combine(SiteData.DataDir, "bad.xls")}})
        b.Post("Btn_yanzheng", "x")
        Assert.Contains("【错误提示：不符合字段数目要求！】", b.Html)
        b.Post("Btn_daoru_info", "x")
        Assert.Contains("错误提示：", b.Html)
        ' Importing teacher.xls again leaves the site with the three teachers the other tests sign
        ' in as.
        SiteData.ImportTeachers(b)
    End Sub

    <Fact>
    Public Sub WrongTeacherPasswordShowsItsMessage()
        Dim t = SiteData.Teacher("张三", "wrong")
        Assert.DoesNotContain("欢迎您的到来", t.Html)
        ' A refused sign-in sets no mycount, the cookie the other tests treat as the sign-in.
        Assert.Null(t.CookieValue("mycount"))
    End Sub
End Class
