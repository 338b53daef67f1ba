' The sign-in cookies, mycount (a teacher, set by MIRIRIA_FUNCTION.Login) and admin (set by
' admin/admin_login.aspx), carry a "sign" value made when they are set: a keyed hash, with the
' site's machineKey, of their other values. At the start of each request this module (web.config
' httpModules) drops such a cookie when its sign does not match, so a page that reads it finds
' no sign-in, as it does for a visitor.
Public Class SignInCookieModule
    Implements System.Web.IHttpModule

    Public Sub Init(ByVal app As System.Web.HttpApplication) Implements System.Web.IHttpModule.Init
        AddHandler app.BeginRequest, AddressOf Check
    End Sub

    Public Sub Dispose() Implements System.Web.IHttpModule.Dispose
    End Sub

    Private Shared Sub Check(ByVal sender As Object, ByVal e As EventArgs)
        Dim cookies As HttpCookieCollection = HttpContext.Current.Request.Cookies
        For Each name As String In New String() {"mycount", "admin"}
            Dim c As HttpCookie = cookies.Get(name)
            If c IsNot Nothing AndAlso c("sign") <> Sign(c) Then cookies.Remove(name)
        Next
    End Sub

    ' The hash of the cookie's name and its values but sign.
    Public Shared Function Sign(ByVal c As HttpCookie) As String
        Dim text As String = c.Name
        For Each key As String In c.Values.AllKeys
            If key <> "sign" Then text &= "&" & key & "=" & HttpUtility.UrlDecode(c.Values(key))
        Next
        Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(text)
        Return System.Web.Security.MachineKey.Encode(data, System.Web.Security.MachineKeyProtection.Validation).Substring(data.Length * 2)
    End Function
End Class
