''' <summary>
''' Logs an administrator out on each load by expiring the "admin" cookie and showing a message that
''' links back to the login page.
''' </summary>
Public Class admin_admin_loginout
    Inherits System.Web.UI.Page

    Protected WithEvents toolbar1 As ASP.admin_toolbar_ascx
    Protected WithEvents message As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' A past expiry date makes the browser drop the cookie, and the Label renders the message's
    ''' anchor tag as HTML.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 清除admin
        Response.Cookies("admin").Expires = Now.AddDays(-1R)
        ' 提示成功退出
        message.Text = "提示：成功退出<a href=admin_login.aspx>【点此重新登陆】</a>"
    End Sub

End Class
