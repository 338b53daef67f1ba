Imports system
Imports System.Data
Imports system.IO
Imports System.Data.oledb
Imports System.Web.UI.WebControls

''' <summary>
''' Manages teacher records: a spreadsheet uploaded to ../upload/teacher/teacher.xls is checked and
''' imported, and the stored records are listed and edited in a DataGrid. Every data operation is
''' passed to a new MIRIRIA_FUNCTION_ADMIN instance, and the string it returns is shown in message.
''' </summary>
Public Class admin_t_docu
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses below can attach their
    ''' click and grid events.
    ''' </summary>
    Protected WithEvents toolbar1 As ASP.admin_toolbar_ascx
    Protected WithEvents tt1 As ASP.admin_tt_ascx
    Protected WithEvents message As System.Web.UI.WebControls.Label
    Protected WithEvents Btn_show As System.Web.UI.WebControls.Button
    Protected WithEvents btn_up As System.Web.UI.WebControls.Button
    Protected WithEvents Btn_yanzheng As System.Web.UI.WebControls.Button
    Protected WithEvents Btn_daoru_info As System.Web.UI.WebControls.Button
    Protected WithEvents Btn_shengcheng As System.Web.UI.WebControls.Button
    Protected WithEvents Btn_clear_info As System.Web.UI.WebControls.Button
    Protected WithEvents Btn_shanchushujuku As System.Web.UI.WebControls.Button
    Protected WithEvents btn_clear As System.Web.UI.WebControls.Button
    Protected WithEvents f_up As System.Web.UI.WebControls.FileUpload
    Protected WithEvents btn_upfile As System.Web.UI.WebControls.Button
    Protected WithEvents btn_hide As System.Web.UI.WebControls.Button
    Protected WithEvents p_up As System.Web.UI.WebControls.Panel
    Protected WithEvents grid As System.Web.UI.WebControls.DataGrid
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Runs Tea_mdb_shanchu and then Tea_clear on one instance and shows both returned messages
    ''' together. It then rebinds so the grid shows the state after both calls.
    ''' </summary>
    Protected Sub btn_clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_clear.Click
        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。 
        message.Text = lesson.Tea_mdb_shanchu()
        message.Text &= lesson.Tea_clear()
        lesson = Nothing '销毁类实例

        '重新绑定数据
        BindData()

    End Sub

    ''' <summary>
    ''' Reads the uploaded sheet through Jet OLEDB as an Excel 8.0 workbook. If the file is missing
    ''' or locked open, Fill throws, and the handler shows the exception text and stops before
    ''' checking any headers.
    ''' </summary>
    Protected Sub Btn_yanzheng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_yanzheng.Click

        Dim i, col As Integer
        Dim dt As New DataSet()
        Dim ds_dtscore As DataTable
        Dim oCnn As New OleDbConnection( _
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Server.MapPath("..\upload\teacher\teacher.xls") + ";Extended Properties=""Excel 8.0;""")
        '如果成绩表名sheet1中的1为等级制，那么改成2即可
        Dim oCmd As New OleDbCommand("SELECT * FROM [sheet1$]", oCnn)
        Dim oDa As New OleDbDataAdapter(oCmd)

        ''从excel中读取数据到DataSet中
        Try
            oDa.Fill(dt)
        Catch ex As Exception
            message.Text = "文件没找到或者你已经打开！" + ex.Message
            Exit Sub
        End Try
        '验证表头
        message.Text = "数据列提示"
        ' Counts the recognised header captions and appends a check mark to each one. The changed
        ' caption no longer matches any later test, so each column adds at most one to the count,
        ' and the listing shows which headers were recognised.
        Dim liecount As Integer = 0 '列的计数器
        For i = 0 To dt.Tables(0).Columns.Count - 1
            If dt.Tables(0).Columns(i).Caption = "编号" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            If dt.Tables(0).Columns(i).Caption = "姓名" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            If dt.Tables(0).Columns(i).Caption = "学科" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            If dt.Tables(0).Columns(i).Caption = "班级" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            If dt.Tables(0).Columns(i).Caption = "年级" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            If dt.Tables(0).Columns(i).Caption = "级别" Then liecount = liecount + 1 : dt.Tables(0).Columns(i).Caption &= "√"
            message.Text &= "<br>" + Server.HtmlEncode(dt.Tables(0).Columns(i).Caption)
        Next
        ' The check passes when five or more of the six expected headers are found. For example, a
        ' sheet that has every header except 级别 gives a count of 5 and passes, while one missing
        ' two headers gives 4 and fails.
        If liecount < 5 Then
            message.Text &= "<br>【错误提示：不符合字段数目要求！】"
            Exit Sub
        Else
            message.Text &= "<br>【正确提示：验证通过！】"
        End If
        '验证表头结束
    End Sub

    ''' <summary>
    ''' Only shows the returned string; the grid is not rebound here.
    ''' </summary>
    Protected Sub Btn_shengcheng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_shengcheng.Click
        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。 
        message.Text = lesson.Tea_mdb_shengcheng()
        lesson = Nothing '销毁类实例
    End Sub

    ''' <summary>
    ''' Imports the uploaded sheet ordered by 编号. The sheet must have a 编号 column, or the query
    ''' fails inside the Try and the error is shown.
    ''' </summary>
    Protected Sub Btn_daoru_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_daoru_info.Click

        Dim dt As DataSet
        Dim oCnn As OleDbConnection
        Dim oCmd As OleDbCommand
        Dim oDa As OleDbDataAdapter
        Dim Lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。 

        dt = New DataSet()
        oCnn = New OleDbConnection( _
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Server.MapPath("..\upload\teacher\teacher.xls") + ";Extended Properties=""Excel 8.0;""")
        '如果成绩表名sheet1中的1为等级制，那么改成2即可
        oCmd = New OleDbCommand("SELECT * FROM [sheet1$] order by 编号", oCnn)
        oDa = New OleDbDataAdapter(oCmd)
        Try
            ' Loads the rows into a table named "excel" so they can be fetched by that name for
            ' Tea_input.
            oDa.Fill(dt, "excel")



            message.Text = Lesson.Tea_input(dt.Tables("excel"))

            '清除对象
            dt.Tables.Clear()
            '重新绑定数据
            BindData()

        Catch ex As Exception '添加失败
            message.Text = "错误提示：" + ex.Message
            Exit Sub
        End Try

        ' When an exception is caught, Exit Sub skips this line.
        Lesson = Nothing '销毁类实例

    End Sub

    ''' <summary>
    ''' Clears the information and then rebinds so the grid shows the result.
    ''' </summary>
    Protected Sub Btn_clear_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_clear_info.Click
        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。
        message.Text = lesson.Tea_clear() '清空信息
        lesson = Nothing '销毁类实例
        '重新绑定数据
        BindData()
    End Sub

    ''' <summary>
    ''' Unlike btn_clear, this calls only Tea_mdb_shanchu and does not rebind the grid.
    ''' </summary>
    Protected Sub Btn_shanchushujuku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_shanchushujuku.Click
        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。 
        message.Text = lesson.Tea_mdb_shanchu() '删除mdb文件
        lesson = Nothing '销毁类实例

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Tea_show on every call. Each handler that changes data or
    ''' EditItemIndex calls this so the change is rendered.
    ''' </summary>
    Sub BindData()
        '绑定数据库中的数据beg----------------------------------
        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。
        grid.DataSource = lesson.Tea_show()
        grid.DataBind()
        lesson = Nothing '销毁类实例
        '绑定数据库中的数据end------------------------------------
    End Sub
    Protected Sub Btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_show.Click
        '绑定数据库中的数据发现更新----------------------------------
        BindData()
        ' Clears any message left over from an earlier action after the refresh.
        message.Text = ""
    End Sub

    Private Sub grid_EditCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.EditCommand
        ' Puts the clicked row into edit mode; the rebind is needed for the grid to render that
        ' row's text boxes.
        grid.EditItemIndex = e.Item.ItemIndex
        BindData()
    End Sub
    Private Sub grid_CancelCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.CancelCommand
        ' Setting the index to -1 leaves edit mode without saving anything.
        grid.EditItemIndex = -1
        BindData()
    End Sub
    Private Sub grid_DeleteCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.DeleteCommand

        ' The id and name are read from the display text of cells 1 and 2, so CInt throws if cell
        ' 1 is not numeric.
        Dim id As Integer = CInt(e.Item.Cells(1).Text.Trim())
        Dim name As String = e.Item.Cells(2).Text.Trim()
        '删除文件sno.mdb
        Dim s_file_mdb As String = name + ".mdb"


        '判断文件
        Dim path_mdb As String = Server.MapPath("../app_data/") + s_file_mdb

        '如果存在文件夹和文件，就删除
        If s_file_mdb.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso File.Exists(path_mdb) Then
            File.Delete(path_mdb)
        End If


        Dim lesson As New MIRIRIA_FUNCTION_ADMIN '新建一个课程类。

        ' The record is deleted whether or not a matching .mdb file existed.
        message.Text = lesson.Tea_del(id)

        lesson = Nothing '销毁类实例
        BindData()
    End Sub


    Private Sub grid_UpdateCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles grid.UpdateCommand
        Dim tb As New TextBox
        Dim number As String
        number = e.Item.Cells(1).Text.Trim '不可更改项

        Dim name, password, lesson, clazz, grade, level As String


        ' Each editable cell from 2 to 7 is assumed to hold a TextBox as its first control while
        ' in edit mode; any other control type fails this conversion.
        tb = e.Item.Cells(2).Controls(0)
        name = tb.Text.Trim

        tb = e.Item.Cells(3).Controls(0)
        password = tb.Text.Trim

        tb = e.Item.Cells(4).Controls(0)
        lesson = tb.Text.Trim

        tb = e.Item.Cells(5).Controls(0)
        clazz = tb.Text.Trim

        tb = e.Item.Cells(6).Controls(0)
        grade = tb.Text.Trim

        tb = e.Item.Cells(7).Controls(0)
        level = tb.Text.Trim
        ' Grade and level must pass IsNumeric before CInt is applied. On failure, the row stays in
        ' edit mode. A value such as "2.5" passes the check, and CInt rounds it to 2.
        If Not IsNumeric(grade) Or Not IsNumeric(level) Then message.Text = "错误提示：年级和级别请填数字！" : Exit Sub

        '更新到数据库
        Dim lesson_up As New MIRIRIA_FUNCTION_ADMIN
        message.Text = lesson_up.Tea_update( _
            CInt(number), name, password, lesson, clazz, CInt(grade), CInt(level))
        lesson_up = Nothing

        ' The row leaves edit mode only after a successful update call.
        grid.EditItemIndex = -1

        '重新绑定数据
        BindData()
    End Sub

    ''' <summary>
    ''' Does nothing and shows no message when no file is chosen. The extension test is
    ''' case-sensitive, so ".XLS" is rejected. A valid upload overwrites the single fixed file that
    ''' the check and import handlers read.
    ''' </summary>
    Protected Sub btn_upfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_upfile.Click

        If f_up.HasFile Then

            Dim extension As String = Path.GetExtension(f_up.FileName)

            '只能上传xls文件
            If extension <> ".xls" Then
                message.Text = "错误：文件类型不正确！(电子表格文件.xls)"
                Exit Sub
            End If

            '上传
            Try
                f_up.SaveAs(Server.MapPath("../upload/teacher/teacher.xls"))
                message.Text = "提示：上传成功！"
            Catch ex As Exception
                message.Text = "错误：上传错误！" + ex.Message
            End Try

        End If
    End Sub

    Protected Sub btn_hide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_hide.Click
        ' Hides the upload panel; btn_up shows it again.
        p_up.Visible = False
    End Sub

    Protected Sub btn_up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_up.Click
        p_up.Visible = True
    End Sub


End Class
