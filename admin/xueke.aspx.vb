Imports System.Web.UI.WebControls

Public Class admin_xueke
    Inherits System.Web.UI.Page

    Protected Sub Btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_add.Click
        ' Whitespace-only input counts as empty; a number that is not numeric gets the same message.
        If (t_bianhao.Text.Trim.Length < 1) Or (t_mingcheng.Text.Trim.Length < 1) Or Not IsNumeric(t_bianhao.Text.Trim) Then
            message.Text = "错误提示：请填写完整！"
            Exit Sub
        End If

        ' The text is converted to Integer implicitly; the check above has refused non-numeric input.
        Dim bianhao As Integer = t_bianhao.Text.Trim
        Dim mingcheng As String = t_mingcheng.Text.Trim

        Dim myDatabase As New MIRIRIA_FUNCTION_ADMIN
        message.Text = myDatabase.Subject_add(bianhao, mingcheng)
        message.Text &= myDatabase.Tab_xueke_Create(mingcheng)
        myDatabase = Nothing

        BindData()
    End Sub

    '-----------------执行数据绑定---------------------
    Public Sub BindData()
        Dim myDatabase As New MIRIRIA_FUNCTION_ADMIN
        grid.DataSource = myDatabase.Subject_show
        grid.DataBind()
        myDatabase = Nothing
    End Sub
    '--------------------------------------------------
    Private Sub grid_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.EditCommand
        grid.EditItemIndex = e.Item.ItemIndex
        BindData()
    End Sub

    '-----------------取消编辑---------------------------
    Private Sub grid_CancelCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.CancelCommand
        grid.EditItemIndex = -1
        BindData()
    End Sub

    Private Sub grid_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.DeleteCommand
        ' Cell 1 holds the id and cell 3 the name, so these indexes must match the grid's column
        ' order.
        Dim id As Integer = e.Item.Cells(1).Text.Trim
        '取得要删除的专业的名称
        Dim Mingcheng As String = e.Item.Cells(3).Text.Trim

        Dim myDatabase As New MIRIRIA_FUNCTION_ADMIN
        message.Text = myDatabase.Subject_delete(id)
        ' The subject's own table is found by name, so the name cell must match the table's name.
        message.Text &= myDatabase.Tab_xueke_delete(Mingcheng)
        myDatabase = Nothing
        BindData()
    End Sub

    ''' <summary>
    ''' Cell 1 is read-only, so in edit mode it still holds the record id as plain text, while cells
    ''' 2 and 3 hold edit text boxes.
    ''' </summary>
    Private Sub grid_UpdateCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles grid.UpdateCommand
        '取得专业的原编号
        Dim yuanid As String = e.Item.Cells(1).Text
        '取得要编辑的专业的新编号
        Dim bianhao As String = CType(e.Item.Cells(2).Controls(0), TextBox).Text.Trim
        '取得要编辑的专业新名称
        Dim mingcheng As String = CType(e.Item.Cells(3).Controls(0), TextBox).Text

        Dim myDatabase As New MIRIRIA_FUNCTION_ADMIN
        message.Text = myDatabase.Subject_update(yuanid, bianhao, mingcheng)
        myDatabase = Nothing

        grid.EditItemIndex = -1
        BindData()
    End Sub

    ''' <summary>
    ''' This binds on the first request only; the click and grid handlers bind again after their changes.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        If Not IsPostBack Then BindData()
    End Sub

    Protected Sub Btn_hide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_hide.Click
        p_add.Visible = False
    End Sub
End Class
