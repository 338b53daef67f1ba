Imports MIRIRIA_FUNCTION

Partial Public Class my_style
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Protected WithEvents toolbutton1 As ASP.my_toolbutton_ascx
    Protected WithEvents message As System.Web.UI.WebControls.Label
    Protected WithEvents l_show As System.Web.UI.WebControls.Label

    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return Context.Profile
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' On a first GET the recommended templates are bound; a zhuti query value then still triggers
    ''' update, whose result replaces that listing in l_show.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Page.IsPostBack Then
            show()
        End If
        ' A missing key returns Nothing, which VB compares equal to "", so update runs only for a
        ' non-empty zhuti.
        If Not (Request.QueryString("zhuti") = "") Then
            update(Request.QueryString("zhuti"))
        End If
    End Sub
    Sub update(ByVal zhuti As String)
        Dim MIRIRIA_fun As New MIRIRIA_FUNCTION


        ' Expects the mycount cookie with a xingming key; its decoded value names the user whose
        ' template is changed.
        Dim mycount As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        l_show.Text = MIRIRIA_fun.MuBan_update(zhuti, mycount)
        MIRIRIA_fun = Nothing
        ' Runs after MuBan_update so the style cookie reflects the newly chosen template.
        SetStylecookies(mycount)
    End Sub
    '绑定模板
    Sub show()
        Dim MIRIRIA_fun As New MIRIRIA_FUNCTION
        l_show.Text = MIRIRIA_fun.MuBan_bind_tuijian()
        MIRIRIA_fun = Nothing

    End Sub
    Sub SetStylecookies(ByVal xm As String)
        Dim MIRIRIA_fun As New MIRIRIA_FUNCTION
        Dim str As String
        Dim strArr() As String
        str = MIRIRIA_fun.Tea_Style(xm)
        ' Tea_Style must return at least three comma-separated fields, e.g. "a,b,c" gives
        ' Css_js=a, Css_width=b, Css_my=c.
        strArr = str.Split(","c)
        Dim jsstr As String = HttpUtility.UrlEncode(strArr(0))
        Dim myWidth As String = HttpUtility.UrlEncode(strArr(1))
        Dim cssmy As String = HttpUtility.UrlEncode(strArr(2))
        ' The cookie lasts 1000 days, and each value is URL-encoded before storage.
        Response.Cookies("mystyle").Expires = Now.AddDays(1000)
        Response.Cookies("mystyle")("Css_js") = jsstr
        Response.Cookies("mystyle")("Css_width") = myWidth
        Response.Cookies("mystyle")("Css_my") = cssmy

        MIRIRIA_fun = Nothing
    End Sub
End Class
