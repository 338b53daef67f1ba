' Validates and imports the workbook at upload\muban\muban.xls into the admin data store, and
' shows the stored rows in a grid. Two parallel sets of handlers exist. Sheet1 is checked for 颜色,
' 编号, 名称 and 主题, and goes through Muban_input, Muban_clear and Muban_show. Sheet2 is checked for
' 类别 in place of 颜色, and goes through the _zidingyi variants. Each handler builds its own Jet OLE
' DB connection and a new MIRIRIA_FUNCTION_ADMIN, and validation only reports: the import buttons
' run whether or not the check passed.
Imports System.Web.UI.WebControls
Imports System
Imports System.Data.OleDb
Imports System.Data
Imports System.Web.UI

Partial Public Class admin_muban
    Inherits System.Web.UI.Page
    Protected Sub Btn_yanzheng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_yanzheng.Click
        Dim ds As New DataSet
        ' Jet reads the first sheet row as headers, so each column's Caption holds the header text
        ' the loop below compares. Fill opens and closes the connection itself.
        Dim mycon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Server.MapPath("..\upload\muban\muban.xls") & ";Extended Properties=""Excel 8.0;""")
        Dim myexcelcmd As New OleDbCommand("SELECT * FROM [sheet1$]", mycon)
        Dim mydap As New OleDbDataAdapter(myexcelcmd)
        Try
            ' Any failure here, such as a missing file or one held open in Excel, ends the handler
            ' and shows the provider's message.
            mydap.Fill(ds)
        Catch ee As Exception
            message.Text = "文件没找到或者你已经打开！" & ee.Message
            Exit Sub
        End Try
        message.Text = "数据列提示"
        Dim dc As DataColumn

        Dim i As Integer
        Dim j As Integer = 0
        ' A matched column gets √ appended to its caption, so no later If in the same pass can
        ' match it again, and the listing marks recognized headers. j counts matching columns, not
        ' distinct names: a sheet with 颜色 twice, 编号 and 名称 gives j = 4 and passes.
        For i = 0 To ds.Tables(0).Columns.Count - 1
            If ds.Tables(0).Columns(i).Caption = "颜色" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "编号" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "名称" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "主题" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            ' Every column is listed, matched or not, one per <br> line, in sheet order.
            message.Text = (message.Text + ("<br>" + ds.Tables(0).Columns(i).Caption))
        Next
        ' Four is the number of headers looked for; extra columns do not change the result.
        If j < 4 Then
            message.Text = (message.Text + "<br>【错误提示：不符合字段数目要求！】")
        Else
            message.Text = (message.Text + "<br>【正确提示：验证通过！】")
        End If
    End Sub

    Protected Sub Btn_daoru_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_daoru_info.Click
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        Dim ds As DataSet
        Dim da As OleDbDataAdapter
        ds = New DataSet()
        Dim mycon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Server.MapPath("..\upload\muban\muban.xls") & ";Extended Properties=""Excel 8.0;""")
        ' If the sheet has no 编号 header, this ORDER BY fails during Fill, and the Catch below
        ' reports it.
        Dim myexcelcmd As New OleDbCommand("SELECT * FROM [sheet1$] order by 编号", mycon)
        da = New OleDbDataAdapter(myexcelcmd)
        Try
            da.Fill(ds, "excel")
            ' The string Muban_input returns becomes the page message. BindData then redraws the
            ' grid, which happens only if nothing in the Try threw.
            message.Text = miriria.Muban_input(ds.Tables("excel"))
            ds.Tables.Clear()
            BindData()
        Catch ee As Exception
            message.Text = "错误提示：" & ee.Message
            Exit Sub
        End Try
        miriria = Nothing
    End Sub

    Protected Sub Btn_clear_info_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_clear_info.Click
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        ' The grid is rebound right after clearing, so it shows the store's contents as
        ' Muban_clear left them.
        message.Text = miriria.Muban_clear()
        miriria = Nothing
        BindData()
    End Sub

    ''' <summary>
    ''' BindData and BindData_zidingyi fill the same grid, so whichever ran last decides which set
    ''' of rows is on screen.
    ''' </summary>
    Sub BindData()
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        grid.DataSource = miriria.Muban_show()
        grid.DataBind()
        miriria = Nothing
    End Sub
    Sub BindData_zidingyi()
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        grid.DataSource = miriria.Muban_show_zidingyi()
        grid.DataBind()
        miriria = Nothing
    End Sub

    Protected Sub Btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_show.Click
        BindData()
    End Sub

    ''' <summary>
    ''' Header check like the standard sheet's, applied to sheet2, with 类别 in place of 颜色.
    ''' </summary>
    Protected Sub btn_yanzheng_zidingyi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_yanzheng_zidingyi.Click
        Dim ds As New DataSet
        Dim mycon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Server.MapPath("..\upload\muban\muban.xls") & ";Extended Properties=""Excel 8.0;""")
        Dim myexcelcmd As New OleDbCommand("SELECT * FROM [sheet2$]", mycon)
        Dim mydap As New OleDbDataAdapter(myexcelcmd)
        Try
            mydap.Fill(ds)
        Catch ee As Exception
            message.Text = "文件没找到或者你已经打开！" & ee.Message
            Exit Sub
        End Try
        message.Text = "数据列提示"
        Dim dc As DataColumn

        Dim i As Integer
        Dim j As Integer = 0
        ' This uses the same matching as the sheet1 check: a matched caption gains √, and j counts
        ' matching columns, so a repeated header is counted each time.
        For i = 0 To ds.Tables(0).Columns.Count - 1
            If ds.Tables(0).Columns(i).Caption = "类别" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "名称" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "主题" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            If ds.Tables(0).Columns(i).Caption = "编号" Then
                j = j + 1
                dc = ds.Tables(0).Columns(i)
                dc.Caption = (dc.Caption + "√")
            End If
            message.Text = (message.Text + ("<br>" + ds.Tables(0).Columns(i).Caption))
        Next
        ' The custom sheet needs four matched headers: 编号 too, which its import sorts by.
        If j < 4 Then
            message.Text = (message.Text + "<br>【错误提示：不符合字段数目要求！】")
        Else
            message.Text = (message.Text + "<br>【正确提示：验证通过！】")
        End If
    End Sub

    Protected Sub btn_daoru_info_zidingyi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_daoru_info_zidingyi.Click
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        Dim ds As DataSet
        Dim da As OleDbDataAdapter
        ds = New DataSet()
        Dim mycon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Server.MapPath("..\upload\muban\muban.xls") & ";Extended Properties=""Excel 8.0;""")
        ' This query also sorts by 编号, so sheet2 needs a 编号 header; its check looks for it
        ' beside 类别, 名称 and 主题.
        Dim myexcelcmd As New OleDbCommand("SELECT * FROM [sheet2$] order by 编号", mycon)
        da = New OleDbDataAdapter(myexcelcmd)
        Try
            ' The table name differs from sheet1's, but the DataSet is local, so the name only
            ' matters for the lookup on the next line.
            da.Fill(ds, "excel_zidingyi")
            message.Text = miriria.Muban_input_zidingyi(ds.Tables("excel_zidingyi"))
            ds.Tables.Clear()
            BindData_zidingyi()
        Catch ee As Exception
            message.Text = "错误提示：" & ee.Message
            Exit Sub
        End Try
        miriria = Nothing
    End Sub

    Protected Sub btn_clear_info_zidingyi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_clear_info_zidingyi.Click
        Dim miriria As New MIRIRIA_FUNCTION_ADMIN
        ' Unlike the sheet1 clear, no rebind follows here. The grid keeps its current rows until a
        ' show or import button rebinds it.
        message.Text = miriria.Muban_clear_zidingyi()
        miriria = Nothing
    End Sub

    Protected Sub btn_show_zidingyi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_show_zidingyi.Click
        BindData_zidingyi()
    End Sub

End Class
