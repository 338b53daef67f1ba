Imports Xunit

''' <summary>
''' Each fact drives the site's admin sign-in through a Browser and checks the page it lands on and
''' the admin cookie it holds afterwards.
''' </summary>
Public Class AdminLoginTests
    <Fact>
    Public Sub AdminSignsInAndLandsOnInit()
        ' A successful sign-in ends on init.aspx and leaves an admin cookie whose value starts
        ' with the signed flag.
        Dim b = SiteData.Admin()
        Assert.EndsWith("/admin/init.aspx", b.Url)
        Assert.StartsWith("logined=true&sign=", b.CookieValue("admin"))
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheError()
        ' A rejected password must show the error and leave no admin cookie at all.
        Dim b = SiteData.Admin("nope")
        Assert.Contains("错误：检查用户名和密码是否正确!", b.Html)
        Assert.Null(b.CookieValue("admin"))
    End Sub

    <Fact>
    Public Sub AdminPageWithoutCookieSendsToLogin()
        Dim b As New Browser()
        b.Get("admin/sys.aspx")
        Assert.EndsWith("/admin/admin_login.aspx", b.Url)
        ' A cookie the site did not sign is no sign-in.
        b.Cookies.Add(New Uri(Browser.BaseUrl), New Net.Cookie("admin", "logined=true"))
        b.Get("admin/sys.aspx")
        Assert.EndsWith("/admin/admin_login.aspx", b.Url)
    End Sub
End Class
