' An ASP.NET admin page that lists rows from MIRIRIA_FUNCTION_ADMIN.XueQi_show in a DataGrid and
' lets an operator add, edit and delete them. It can also call the admin object's other operations
' using the three text boxes (t_xueqi, t_mingcheng, t_zhoushu) as input. Each handler creates a
' fresh MIRIRIA_FUNCTION_ADMIN, shows the string it returns in the message label, and drops the
' reference. Add and the two generate buttons first ask MIRIRIA_FUNCTION.show_tab_up for
' permission whenever the entered number is 2 or more. Handlers that change grid rows call
' BindData afterwards so the grid shows the new state.
Imports System.Web.UI.Page
Imports System.Web.Profile.ProfileBase
Imports System.Web.HttpApplication
Imports System.Collections.Specialized.StringDictionary
Imports System.Web.UI.HtmlControls
Imports system.drawing
Imports System.Web.UI.WebControls
Public Class admin_xueqi
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to the controls created from the
    ''' page markup.
    ''' </summary>
    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx
    Protected WithEvents tt1 As Global.ASP.admin_tt_ascx
    Protected WithEvents message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents t_xueqi As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents t_mingcheng As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents t_zhoushu As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Btn_yanzhengcunzai As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_add As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_shengcheng As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btn_shengcheng_res_temp_top As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_Delete_top As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_delete As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_Delete_jihua As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Btn_Delete_tongzhi As Global.System.Web.UI.WebControls.Button
    Protected WithEvents p_add As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents grid As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' Casts the request's profile to DefaultProfile, so this throws if the configured
            ' profile is a different type.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Btn_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_add.Click
        ' Or evaluates every operand, which is harmless here because IsNumeric never throws.
        ' IsNumeric accepts decimals, so "2.5" passes and the Integer conversion below rounds it
        ' to 2.
        If t_xueqi.Text.Trim.Length < 1 Or t_mingcheng.Text.Trim.Length < 1 Or t_zhoushu.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Or Not IsNumeric(t_zhoushu.Text.Trim) Then
            message.Text = "错误提示：请填写学期、说明和周次！"
            Exit Sub
        End If

        ' Implicit String-to-Integer conversion: the check above has sent back empty and
        ' non-numeric fields with its message.
        Dim xueqi_str As Integer = t_xueqi.Text.Trim
        Dim shuoming_str As String = t_mingcheng.Text.Trim
        Dim zhoushu_str As Integer = t_zhoushu.Text.Trim
        Dim x As New MIRIRIA_FUNCTION()
        Dim bl_tab_add As Boolean = x.show_tab_up()
        ' The gate applies only from 2 upward: entering 1 goes ahead even when show_tab_up returns
        ' False, while entering 3 is stopped and shows WrongMsg.
        If bl_tab_add = False And xueqi_str >= 2 Then
            message.Text = x.WrongMsg
            Exit Sub
        End If
        x = Nothing

        Dim x2 As New MIRIRIA_FUNCTION_ADMIN
        message.Text = x2.XueQi_add(xueqi_str, shuoming_str, zhoushu_str)
        x2 = Nothing
        ' Rebinds so the newly added row appears in the grid.
        BindData()
    End Sub
    ''' <summary>
    ''' The grid's only data source; handlers call it after changing data or EditItemIndex so the
    ''' rendered rows match.
    ''' </summary>
    Sub BindData()
        Dim x As New MIRIRIA_FUNCTION_ADMIN()
        grid.DataSource = x.XueQi_show
        grid.DataBind()
        x = Nothing
    End Sub
    Private Sub grid_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.EditCommand
        ' Setting the index and then rebinding makes that row render its edit text boxes.
        grid.EditItemIndex = e.Item.ItemIndex
        BindData()
    End Sub

    Private Sub grid_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.CancelCommand
        ' -1 returns every row to display mode.
        grid.EditItemIndex = -1
        BindData()
    End Sub
    Private Sub grid_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.DeleteCommand
        ' The key is read from the text of cell 1, so the grid's column order must keep it there;
        ' non-numeric text makes CInt throw.
        Dim pid As Integer = CInt(e.Item.Cells(1).Text.Trim)
        Dim x6 As New MIRIRIA_FUNCTION_ADMIN
        message.Text = x6.XueQi_delete(pid)
        x6 = Nothing
        BindData()
    End Sub
    Private Sub grid_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.UpdateCommand
        Dim pid As String = e.Item.Cells(1).Text
        ' In edit mode, cells 3 and 4 each hold a TextBox as their first control; a change in
        ' column layout breaks these casts.
        Dim tb As TextBox = CType(e.Item.Cells(3).Controls(0), TextBox)
        Dim shuoming_str As String = tb.Text.Trim
        tb = CType(e.Item.Cells(4).Controls(0), TextBox)
        Dim zhoushu_str As String = tb.Text
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' The entered week text is appended to the returned message.
        message.Text = x.XueQi_update(CInt(pid), shuoming_str, CInt(zhoushu_str)) & zhoushu_str
        x = Nothing
        ' Leaves edit mode before rebinding so the updated row shows as plain text.
        grid.EditItemIndex = -1
        BindData()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Binding only on the first request lets the grid restore from view state on postback, so
        ' command events still find their rows.
        If Page.IsPostBack = False Then
            BindData()
        End If
    End Sub

    Protected Sub Btn_shengcheng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_shengcheng.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' The description field must be filled even though this handler passes on only the two
        ' numbers.
        If t_xueqi.Text.Trim.Length < 1 Or t_mingcheng.Text.Trim.Length < 1 Or t_zhoushu.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Or Not IsNumeric(t_zhoushu.Text.Trim) Then
            message.Text = "错误提示：请填写学期、说明和周次！"
            Exit Sub
        End If

        Dim xueqi_str As Integer = t_xueqi.Text
        Dim zhoushu_str As Integer = t_zhoushu.Text
        Dim xx As New MIRIRIA_FUNCTION()
        Dim bl_tab_add As Boolean = xx.show_tab_up()
        If bl_tab_add = False And xueqi_str >= 2 Then
            message.Text = xx.WrongMsg
            Exit Sub
        End If
        xx = Nothing

        ' Reached only after both the input check and the show_tab_up gate have passed.
        message.Text = x.Tab_tongji_Create(xueqi_str, zhoushu_str)
        x = Nothing
    End Sub

    Protected Sub Btn_yanzhengcunzai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_yanzhengcunzai.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        If t_xueqi.Text.Trim.Length < 1 Or t_mingcheng.Text.Trim.Length < 1 Or t_zhoushu.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Or Not IsNumeric(t_zhoushu.Text.Trim) Then
            message.Text = "错误提示：请填写学期、说明和周次！"
            Exit Sub
        End If

        Dim xueqi_str As Integer = t_xueqi.Text
        Dim zhoushu_str As Integer = t_zhoushu.Text
        ' Unlike the create path, this check has no show_tab_up gate.
        message.Text = x.Tab_tongji_ifcunzai(xueqi_str, zhoushu_str)
        x = Nothing
    End Sub

    Protected Sub Btn_delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_delete.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' Here only the two numeric fields are required; the description may be empty.
        If t_xueqi.Text.Trim.Length < 1 Or t_zhoushu.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Or Not IsNumeric(t_zhoushu.Text.Trim) Then
            message.Text = "提示：请填写学期和周次！"
            Exit Sub
        End If

        Dim xueqi_str As Integer = t_xueqi.Text
        Dim zhoushu_str As Integer = t_zhoushu.Text
        message.Text = x.Tab_tongji_delete(xueqi_str, zhoushu_str)
        x = Nothing
    End Sub

    Protected Sub Btn_Delete_jihua_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Delete_jihua.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' Takes no input from the form; the returned text is shown as is.
        message.Text = x.Del_temp_jihua
        x = Nothing
    End Sub

    Protected Sub Btn_Delete_tongzhi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Delete_tongzhi.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        message.Text = x.Del_temp_tongzhi
        x = Nothing
    End Sub

    Protected Sub Btn_Delete_top_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Delete_top.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' Only the first field is checked, because it is the only value passed on.
        If t_xueqi.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Then
            message.Text = "提示：请填写学期！"
            Exit Sub
        End If

        Dim xueqi_str As Integer = t_xueqi.Text

        message.Text = x.Del_temp_top(xueqi_str)
        x = Nothing
    End Sub

    Protected Sub btn_shengcheng_res_temp_top_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_shengcheng_res_temp_top.Click
        Dim x As New MIRIRIA_FUNCTION_ADMIN
        ' All three fields are required, though only the first reaches Creat_temp_tab after the
        ' same gate as Btn_add.
        If t_xueqi.Text.Trim.Length < 1 Or t_mingcheng.Text.Trim.Length < 1 Or t_zhoushu.Text.Trim.Length < 1 Or Not IsNumeric(t_xueqi.Text.Trim) Or Not IsNumeric(t_zhoushu.Text.Trim) Then
            message.Text = "错误提示：请填写学期、说明和周次！"
            Exit Sub
        End If

        Dim xueqi_str As Integer = t_xueqi.Text
        Dim xx As New MIRIRIA_FUNCTION()
        Dim bl_tab_add As Boolean = xx.show_tab_up()
        If bl_tab_add = False And xueqi_str >= 2 Then
            message.Text = xx.WrongMsg
            Exit Sub
        End If
        xx = Nothing

        message.Text = x.Creat_temp_tab(xueqi_str)
        x = Nothing
    End Sub
End Class
