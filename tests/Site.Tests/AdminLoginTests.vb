Imports Xunit

Public Class AdminLoginTests
    <Fact>
    Public Sub AdminSignsInAndLandsOnInit()
        Dim b = SiteData.Admin()
        Assert.EndsWith("/admin/init.aspx", b.Url)
        Assert.Equal("logined=true", b.CookieValue("admin"))
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheError()
        Dim b = SiteData.Admin("nope")
        Assert.Contains("错误：检查用户名和密码是否正确!", b.Html)
        Assert.Null(b.CookieValue("admin"))
    End Sub

    <Fact>
    Public Sub AdminPageWithoutCookieSendsToLogin()
        Dim b As New Browser()
        b.Get("admin/sys.aspx")
        Assert.EndsWith("/admin/admin_login.aspx", b.Url)
    End Sub
End Class
