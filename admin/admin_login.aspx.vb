Imports System.Web
Imports System.Web.UI

''' <summary>
''' Declares the controls that the derived page fills in and checks the login; IRequiresSessionState
''' gives each request read-write session access.
''' </summary>
Public Class admin_admin_login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents L_wrong As Global.System.Web.UI.WebControls.Label
    Protected WithEvents T_xingming As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents T_mima As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Btn_tijiao As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Btn_tijiao_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles Btn_tijiao.Click
        Dim u, p As String
        u = T_xingming.Text.Trim().ToLower
        p = T_mima.Text.Trim
        ' Both sides of And are evaluated, and each comparison is case-insensitive because both
        ' values are lower-cased; the entered values are trimmed first.
        If (u.ToLower = System.Configuration.ConfigurationManager.AppSettings("SuperUser").ToLower) And (p.ToLower = System.Configuration.ConfigurationManager.AppSettings("SuperPass").ToLower) Then
            ' The cookie expires one day after the current server time.
            Response.Cookies("admin").Expires = Now.AddDays(1)
            Response.Cookies("admin")("logined") = "true"
            ' Sign is called after logined is set, so the cookie it receives already holds that
            ' value.
            Response.Cookies("admin")("sign") = SignInCookieModule.Sign(Response.Cookies("admin"))
            L_wrong.Text = "登陆成功！"
            ' Redirect with a single argument ends the response, so the success text above is
            ' never shown.
            Response.Redirect("init.aspx")
        Else
            L_wrong.Text = "错误：检查用户名和密码是否正确!"
        End If
    End Sub


    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Context.Profile
        End Get
    End Property


    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

End Class
