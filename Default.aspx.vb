Imports System.Web
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web.SessionState
Imports System.Data.OleDb
Imports System.Configuration
''' <summary>
''' Code-behind for the login page; IRequiresSessionState gives it the Session that holds the
''' expected verification code.
''' </summary>
Public Class Default2
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents t_user As System.Web.UI.WebControls.TextBox
    Protected WithEvents t_mm As System.Web.UI.WebControls.TextBox
    Protected WithEvents t_yanzhengma As System.Web.UI.WebControls.TextBox
    Protected WithEvents btn_tijiao As System.Web.UI.WebControls.ImageButton
    Protected WithEvents chk As System.Web.UI.WebControls.CheckBox
    Protected WithEvents L_wrong As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub btn_tijiao_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btn_tijiao.Click
        ' With Option Strict off, the setting string is converted to a number. A missing setting
        ' becomes 0, which skips the code check, and a non-numeric value throws.
        If ConfigurationManager.AppSettings("ifyanzheng") = 1 Then
            Dim MyYanzhengCode As String = Session("MyYanzhengCode")
            ' Only the user's input is trimmed and uppercased, so " ab12 " becomes "AB12"; the
            ' session value is compared as stored.
            Dim UserYanzhengCode As String = t_yanzhengma.Text.Trim.ToUpper()
            ' Nothing equals "" in Visual Basic string comparison, so an expired session fails the
            ' check even when the box is left empty.
            If UserYanzhengCode <> MyYanzhengCode Or MyYanzhengCode = "" Then
                L_wrong.Text = "提示：验证码错误！"
                L_wrong.ForeColor = System.Drawing.Color.Red
                Exit Sub
            Else

                LOGIN()
            End If
        Else
            LOGIN()
            


        End If
    End Sub
    Public Sub LOGIN()
        Dim mima As String
        Dim wf As New MIRIRIA_FUNCTION
        Dim t_user_T As String = t_user.Text.Trim
        mima = t_mm.Text.Trim
        ' The string returned by Login is shown in the label unchanged, whether login succeeds or
        ' fails.
        Dim str_function As String = wf.Login(t_user_T, mima)
        L_wrong.Text = str_function
        wf = Nothing
        ' Show redirects only when the request carries a "mycount" cookie whose "logined" value is
        ' "true".
        Show()
        ' Response.Redirect ends the response, so the red color is applied only when Show does not
        ' redirect.
        L_wrong.ForeColor = System.Drawing.Color.Red

    End Sub
    Public Sub Show()
        '写cookies
        If Not IsNothing(Request.Cookies("mycount")) Then
            If Request.Cookies("mycount")("logined") = "true" Then
                Dim xm As String = ""
                ' The name is URL-decoded first, and the decoded name is what Tea_Style receives.
                xm = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
                SetStylecookies(xm)
                Response.Redirect("index.aspx")
            Else
            End If
        End If
    End Sub
    Public Sub SetStylecookies(ByVal xm As String)
        Dim wf As New MIRIRIA_FUNCTION
        Dim str_style As String = wf.Tea_Style(xm)
        ' Tea_Style's result must have at least three comma-separated fields; for example "a,b,c"
        ' gives Css_js=a, Css_width=b and Css_my=c, and fewer fields throw
        ' IndexOutOfRangeException.
        Dim rows() As String = str_style.Split(",")
        Dim c_js As String = HttpUtility.UrlEncode(rows(0))
        Dim c_width As String = HttpUtility.UrlEncode(rows(1))
        Dim c_css As String = HttpUtility.UrlEncode(rows(2))
        '如果记录密码
        If chk.Checked = True Then
            Response.Cookies("mystyle").Expires = Now.AddDays(1000)
        Else
            Response.Cookies("mystyle").Expires = Now.AddDays(1)
        End If
        Response.Cookies("mystyle")("Css_js") = c_js
        Response.Cookies("mystyle")("Css_width") = c_width
        Response.Cookies("mystyle")("Css_my") = c_css

        wf = Nothing

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim wf As New MIRIRIA_FUNCTION
        ' A missing setting converts to 0 here as well, so the notice shows exactly when the click
        ' handler skips the code check.
        If ConfigurationManager.AppSettings("ifyanzheng") = 0 Then
            L_wrong.Text = "提示：没有启用验证机制，可以不用输入验证码！"
            L_wrong.ForeColor = System.Drawing.Color.White
        End If
        ' Page_Load runs before the click event, so a visitor who already has both cookies is
        ' redirected before any login attempt is processed.
        If Not IsNothing(Request.Cookies("mycount")) And Not IsNothing(Request.Cookies("mystyle")) Then
            Response.Redirect("index.aspx")
        End If
    End Sub

End Class
