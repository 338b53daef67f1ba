Imports System.Web.UI.WebControls

Public Class my_res_guan
    Inherits System.Web.UI.Page

    '''<summary>
    '''toolbutton1 控件。
    '''</summary>
    Protected WithEvents toolbutton1 As Global.ASP.my_toolbutton_ascx

    '''<summary>
    '''l_message 控件。
    '''</summary>
    Protected WithEvents l_message As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''drop_xueqi 控件。
    '''</summary>
    Protected WithEvents drop_xueqi As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''drop_zhouci 控件。
    '''</summary>
    Protected WithEvents drop_zhouci As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''btn_show_res 控件。
    '''</summary>
    Protected WithEvents btn_show_res As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''g 控件。
    '''</summary>
    Protected WithEvents g As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''form1 控件。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public str As String

    '''<summary>
    '''Profile 属性。
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' The term and week lists are bound before del_data runs, because del_data ends with
    ''' bind_data, which reads their selected values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        btn_show_res.Attributes.Add("onclick", "ShowWaiting();")
        If Page.IsPostBack = False Then
            Call BindXueQi()
            Call BindZhouCi()
        End If
        ' A missing haoma is Nothing, which VB's string comparison treats as equal to "". So only
        ' a non-empty haoma on a first load triggers the delete.
        If Page.IsPostBack = False And ("" <> Request.QueryString("haoma")) Then
            Call del_data()
        End If
    End Sub

    ''' <summary>
    ''' Lists the signed-in teacher's resources for the chosen term and week in every category; the
    ''' name comes URL-decoded from the mycount cookie. This is also called after each delete and
    ''' each page change, since the grid keeps no data source between requests.
    ''' </summary>
    Sub bind_data()
        '设置参数
        Dim dt As New DataTable
        Dim BLL As New MIRIRIA_FUNCTION

        Dim xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim xueqi As Integer = drop_xueqi.SelectedValue
        Dim zhouci As Integer = drop_zhouci.SelectedValue


        '绑定数据
        dt = BLL.Res_bind(xueqi, zhouci, "全部", xingming)
        g.DataSource = dt.DefaultView
        g.DataBind()
        '-----------------------------------------
        BLL = Nothing

    End Sub
    ''' <summary>
    ''' Deletes a resource named by the query string only if it appears among the teacher's own rows
    ''' for that term, week and category. It must also match number, subject, category, week and
    ''' download address. If nothing matches, the error text in hh is shown. Each matching row calls
    ''' Res_del once.
    ''' </summary>
    Sub del_data()
        Dim BLL As New MIRIRIA_FUNCTION
        Dim haoma As String = Trim(Request.QueryString("haoma"))
        Dim xueke As String = Request.QueryString("xueke")
        ' Implicit conversion: a missing or non-numeric xueqi or zhouci throws
        ' InvalidCastException before any lookup.
        Dim xueqi As Integer = Request.QueryString("xueqi")
        Dim leibie As String = Request.QueryString("leibie")
        Dim zhouci As Integer = Request.QueryString("zhouci")
        Dim dizhi As String = Request.QueryString("dizhi")
        '从COOKIES中获取
        Dim xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim bianhao As Integer = Request.Cookies("mycount")("bianhao")
        Dim hh As String = "<font color=red>错误：删除错误！</font>"
        '只删除本人资源表中与这些值相同的一条
        For Each r As DataRow In BLL.Res_bind(xueqi, zhouci, leibie, xingming).Rows
            ' The week is compared as text, so zhouci 3 matches a stored 3; only the number field
            ' is trimmed before comparing.
            If r("号码").ToString.Trim = haoma And r("学科").ToString = xueke And r("类别").ToString = leibie And r("周次").ToString = zhouci.ToString And r("下载地址").ToString = dizhi Then
                hh = BLL.Res_del(dizhi, haoma, xueke, xueqi, leibie, zhouci, xingming, bianhao)
            End If
        Next
        l_message.Text = hh
        bind_data()
        BLL = Nothing
    End Sub

    '绑定学期下拉列表

    Public Sub BindXueQi()
        ' Term list: text from 说明, value from 学期, with the first term selected, which BindZhouCi
        ' then reads.
        Dim BLL As New MIRIRIA_FUNCTION
        drop_xueqi.DataSource = BLL.Bind_xueqi_drop()
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"
        drop_xueqi.DataBind()
        drop_xueqi.Items.Item(0).Selected = True
        BLL = Nothing
    End Sub
    ''' <summary>
    ''' Week list with 全部 as value 0 and 第n周 as value n; for 2 weeks it holds 全部/0, 第1周/1, 第2周/2. It
    ''' is cleared first because it reruns on each term change.
    ''' </summary>
    Sub BindZhouCi()
        Dim bll As New MIRIRIA_FUNCTION
        Dim xueqi As Integer = drop_xueqi.SelectedValue
        Dim n As Integer = bll.Bind_zhoushu_drop(xueqi)
        drop_zhouci.Items.Clear()
        drop_zhouci.Items.Add(New ListItem("全部", 0))
        Dim x As Integer
        For x = 1 To n
            drop_zhouci.Items.Add(New ListItem("第" & x.ToString & "周", x))
        Next
        drop_zhouci.Items.Item(0).Selected = True
        bll = Nothing
    End Sub

    Protected Sub drop_xueqi_SelectedIndexChanged(ByVal sender As Object,
                ByVal e As System.EventArgs) Handles drop_xueqi.SelectedIndexChanged
        Call BindZhouCi()
    End Sub

    ''' <summary>
    ''' The new page index must be set before rebinding, since the grid is refilled from
    ''' MIRIRIA_FUNCTION on every page change.
    ''' </summary>
    Protected Sub g_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles g.PageIndexChanging
        g.PageIndex = e.NewPageIndex
        bind_data()
    End Sub

    Protected Sub btn_show_res_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show_res.Click
        bind_data()
        Dim zhouci As Integer = drop_zhouci.SelectedValue
        ' Value 0 is the 全部 item, so the message reports the whole term instead of a week number.
        If zhouci = 0 Then
            l_message.Text = drop_xueqi.SelectedItem.Text & "学期   全学期"
        Else
            l_message.Text = drop_xueqi.SelectedItem.Text & "学期   第[" & drop_zhouci.SelectedValue & "]周"
        End If

    End Sub
End Class
