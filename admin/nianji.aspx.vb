Imports System.Web.UI.WebControls

' ~/admin/nianji.aspx: the grades (t_grade), listed, added, edited and deleted as admin/xueke.aspx does subjects.
Partial Public Class admin_nianji
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shows the string each admin call returns, or the prompt for missing fields.
    ''' </summary>
    Protected WithEvents message As Label
    Protected WithEvents t_bianhao As TextBox
    Protected WithEvents t_mingcheng As TextBox
    Protected WithEvents Btn_add As Button
    Protected WithEvents grid As DataGrid

    Protected Sub Btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_add.Click
        ' Or evaluates both sides, and either blank box ends the add with the prompt, so number
        ' "01" with an empty name writes nothing.
        If (t_bianhao.Text.Trim.Length < 1) Or (t_mingcheng.Text.Trim.Length < 1) Then
            message.Text = "错误提示：请填写完整！"
            Exit Sub
        End If
        ' The string Grade_Type_add returns is shown as it is, then the grid is rebuilt so a new
        ' row appears.
        message.Text = New MIRIRIA_FUNCTION_ADMIN().Grade_Type_add(t_bianhao.Text.Trim, t_mingcheng.Text.Trim)
        BindData()
    End Sub

    ''' <summary>
    ''' Every handler below ends here, so the grid always reflects Grade_show after a change.
    ''' </summary>
    Public Sub BindData()
        grid.DataSource = New MIRIRIA_FUNCTION_ADMIN().Grade_show
        grid.DataBind()
    End Sub

    Private Sub grid_EditCommand(ByVal source As System.Object, ByVal e As DataGridCommandEventArgs) Handles grid.EditCommand
        ' Setting the index before rebinding makes that row render with edit boxes.
        grid.EditItemIndex = e.Item.ItemIndex
        BindData()
    End Sub

    Private Sub grid_CancelCommand(ByVal source As System.Object, ByVal e As DataGridCommandEventArgs) Handles grid.CancelCommand
        grid.EditItemIndex = -1
        BindData()
    End Sub

    Private Sub grid_DeleteCommand(ByVal source As System.Object, ByVal e As DataGridCommandEventArgs) Handles grid.DeleteCommand
        ' The id comes from cell 1, so moving the grid columns sends a different value.
        message.Text = New MIRIRIA_FUNCTION_ADMIN().Grade_Type_delete(e.Item.Cells(1).Text.Trim)
        BindData()
    End Sub

    ' Cell 1 holds the id; cells 2 and 3 hold the edit boxes of number and name.
    Private Sub grid_UpdateCommand(ByVal source As System.Object, ByVal e As DataGridCommandEventArgs) Handles grid.UpdateCommand
        ' Controls(0) is a TextBox only while the row is in edit mode.
        Dim bianhao As String = CType(e.Item.Cells(2).Controls(0), TextBox).Text.Trim
        Dim mingcheng As String = CType(e.Item.Cells(3).Controls(0), TextBox).Text.Trim
        message.Text = New MIRIRIA_FUNCTION_ADMIN().Grade_Type_update(e.Item.Cells(1).Text, bianhao, mingcheng)
        ' Cleared before rebinding, or the row would render in edit mode again.
        grid.EditItemIndex = -1
        BindData()
    End Sub

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Postbacks skip binding, so edited text survives until UpdateCommand reads it.
        If Not IsPostBack Then BindData()
    End Sub
End Class
