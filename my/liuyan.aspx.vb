Imports System.Web
Imports System.Web.UI

Public Class my_liuyan
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents toolbutton1 As ASP.my_toolbutton_ascx

    Protected WithEvents L_all As System.Web.UI.WebControls.Label

    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' profile
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' context
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' page_load
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Any non-empty id value, such as "12", triggers del first; a missing id compares equal to
        ' "" and skips it. bind always runs afterwards and overwrites L_all.Text.
        If Request.QueryString("id") <> "" Then
            '执行删除操作
            del()
        End If

        '绑定
        bind()

    End Sub

    ''' <summary>
    ''' 删除
    ''' </summary>
    Sub del()
        Dim L_id As String

        Dim fun As New MIRIRIA_FUNCTION

        ' The board owner's name is read URL-decoded from the "xingming" key of the "mycount"
        ' cookie, so a request without that cookie fails here.
        Dim xingming As String
        '本人姓名：留言板的主人
        xingming = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        '留言编号
        L_id = Request.QueryString("id")

        ' CInt turns "12" into 12 but throws on a non-numeric id such as "abc". The owner name is
        ' passed along with the message number.
        L_all.Text = fun.LiuYan_del(xingming, CInt(L_id))

        fun = Nothing
    End Sub

    ''' <summary>
    ''' 查看
    ''' </summary>
    Sub bind()

        Dim fun As New MIRIRIA_FUNCTION

        Dim xingming As String
        '本人姓名：留言板的主人
        xingming = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))

        ' The listing text is looked up only by the cookie's owner name.
        L_all.Text = fun.LiuYan_bind_all(xingming)

        fun = Nothing
    End Sub

End Class
