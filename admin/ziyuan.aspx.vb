Imports System.Web.UI.WebControls

Partial Public Class admin_ziyuan
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' The number is converted from text to Integer implicitly, once the check has refused empty or
    ''' non-numeric input. A checked flag is stored as -1 (VB True), unchecked as 0.
    ''' </summary>
    Protected Sub Btn_add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_add.Click
        '检测提交
        If t_bianhao.Text.Trim.Length < 1 Or t_mingcheng.Text.Trim.Length < 1 Or Not IsNumeric(t_bianhao.Text.Trim) Then
            ' An empty number or name, or a number that is not numeric, stops here, before the conversion and the insert.
            message.Text = "错误提示：请填写完整！" : Exit Sub
        End If
        '定义
        Dim bianhao As Integer = t_bianhao.Text.Trim, mingcheng As String = t_mingcheng.Text.Trim, zhangjie As Integer = ch_zhangjie.Checked
        '实例化一个MIRIRIA_FUNCTION_ADMIN
        Dim MIRIRIA_FUNCTION_ADMIN As New MIRIRIA_FUNCTION_ADMIN
        '添加
        message.Text = MIRIRIA_FUNCTION_ADMIN.LanMu_add(bianhao, mingcheng, zhangjie)
        '回收资源
        MIRIRIA_FUNCTION_ADMIN = Nothing
        Call BindData()
    End Sub
    '数据绑定
    Public Sub BindData()
        Dim MIRIRIA_FUNCTION_ADMIN As New MIRIRIA_FUNCTION_ADMIN
        grid.DataSource = MIRIRIA_FUNCTION_ADMIN.LanMu_show()
        grid.DataBind()
        '回收资源
        MIRIRIA_FUNCTION_ADMIN = Nothing
    End Sub
    Private Sub grid_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.EditCommand
        grid.EditItemIndex = e.Item.ItemIndex
        Call BindData()
    End Sub
    '取消编辑
    Private Sub grid_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.CancelCommand
        grid.EditItemIndex = -1
        Call BindData()
    End Sub
    '删除
    Private Sub grid_DeleteCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.DeleteCommand
        ' Cell 1 holds the number, and non-numeric text throws on conversion.
        Dim bianhao As Integer = e.Item.Cells(1).Text.Trim
        Dim MIRIRIA_FUNCTION_ADMIN As New MIRIRIA_FUNCTION_ADMIN
        message.Text = MIRIRIA_function_admin.LanMu_Type_delete(bianhao)
        MIRIRIA_FUNCTION_ADMIN = Nothing
        Call BindData()
    End Sub

    '修改
    Private Sub grid_UpdateCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.UpdateCommand
        '申明文本框
        Dim tex As New TextBox
        Dim bianhao As String, shunxu As String, mingcheng As String, zhangjie As String

        ' The number is read from the cell text. Cells 2–4 are read from their first control,
        ' which must be a TextBox or the cast throws.
        bianhao = e.Item.Cells(1).Text
        '获取第三列内所包含的控件
        tex = e.Item.Cells(2).Controls(0)
        '取值
        shunxu = tex.Text.Trim()
        tex = e.Item.Cells(3).Controls(0)
        '取值
        mingcheng = tex.Text
        tex = e.Item.Cells(4).Controls(0)
        '取值
        zhangjie = tex.Text

        '实例化一个MIRIRIA_FUNCTION_ADMIN
        Dim MIRIRIA_FUNCTION_ADMIN As New MIRIRIA_FUNCTION_ADMIN

        ' The display order text is HTML-encoded before it goes into the Label.
        message.Text = MIRIRIA_FUNCTION_ADMIN.LanMu_Type_update(bianhao, shunxu, mingcheng, zhangjie) & "<br>" & Server.HtmlEncode(shunxu)
        MIRIRIA_FUNCTION_ADMIN = Nothing
        ' Leave edit mode before rebinding so the grid shows plain rows.
        grid.EditItemIndex = -1
        Call BindData()

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then Call BindData()
    End Sub

    Protected Sub Btn_hide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_hide.Click
        p_add.Visible = False
    End Sub
End Class
