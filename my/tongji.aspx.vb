Imports System.Data
Imports System.Web.UI

Imports System.Web
Imports System.Web.UI.WebControls

''' <summary>
''' 教师端统计
''' </summary>
Partial Public Class my_tongji
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On every request, a missing "mycount" cookie sends the visitor to the login page. Only the
    ''' first load binds the dropdowns and draws the personal table; postbacks redraw it from their
    ''' own handlers.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        If IsNothing(Request.Cookies("mycount")) Then
            Response.Redirect("../login.aspx")
        End If


        ' The term list must be bound before the week list and the table, because both read
        ' drop_xueqi.SelectedValue.
        If Not Page.IsPostBack Then

            Call BindXueqi()
            Call BindZhouCi()
            Call ShowTongji(drop_xueqi.SelectedValue)

        End If

    End Sub

    ''' <summary>
    ''' Refills the week dropdown for the selected term with an "all" entry of value 0 and then one
    ''' entry per week. With 18 weeks, the values run from 0 to 18.
    ''' </summary>
    Public Sub BindZhouCi()
        Dim mydb As New MIRIRIA_FUNCTION
        Dim xueqi As Integer
        Dim i As Integer
        xueqi = drop_xueqi.SelectedValue

        ' If the returned count is zero or less, the loop adds nothing and only the "all" entry
        ' remains.
        Dim zhou As Integer = mydb.Bind_zhoushu_drop(xueqi)
        drop_zhouci.Items.Clear()

        drop_zhouci.Items.Add(New ListItem("全部", 0))

        For i = 1 To zhou
            drop_zhouci.Items.Add(New ListItem("第" + i.ToString + "周", i))
        Next
        ' Resetting to value 0 makes Btn_All_Click default to whole-term totals after a term
        ' change.
        drop_zhouci.Items(0).Selected = True

        mydb = Nothing


    End Sub
    ''' <summary>
    ''' Binds terms with the description as text and the term as value, then selects the first
    ''' entry, so the source must return at least one row.
    ''' </summary>
    Public Sub BindXueqi()
        Dim mywhh As New MIRIRIA_FUNCTION

        drop_xueqi.DataSource = mywhh.Bind_xueqi_drop
        drop_xueqi.DataTextField = "说明"
        drop_xueqi.DataValueField = "学期"

        drop_xueqi.DataBind()

        drop_xueqi.Items(0).Selected = True

        mywhh = Nothing

    End Sub

    ''' <summary>
    ''' 显示统计
    ''' </summary>
    Public Sub ShowTongji(ByVal xueqi As Integer)


        ' Builds the signed-in teacher's table with one row per category from Lanmu_Bind_tab plus
        ' a fixed "评论" row. It has one column per week up to the overall week count, then a total
        ' column.
        Dim mywhh As New MIRIRIA_FUNCTION

        Dim zongzhoushu As Integer
        Dim i, j As Integer
        Dim lanmu As String
        Dim lanmu_str, show_count_column As String

        Dim show_count As New DataTable
        Dim lanmu_list As New DataTable
        Dim jiaoshi_bianhao As Integer
        zongzhoushu = mywhh.Bind_Zong_zhoushu()
        lanmu_list = mywhh.Lanmu_Bind_tab()
        ' The teacher number comes from the "bianhao" key of the login cookie checked in
        ' Page_Load.
        jiaoshi_bianhao = Request.Cookies("mycount")("bianhao")




        ' Only the first row of this result is read, so it is expected to hold all of this
        ' teacher's counts as one wide row.
        show_count = mywhh.Tongji_show_GeRen(xueqi, jiaoshi_bianhao)



        lanmu_str = "<table id=""flexme1"" height=100%>"

        lanmu_str += "<thead><tr>"
        lanmu_str += "<th width=""25"">周次</th>"

        ' The header uses the overall week count from Bind_Zong_zhoushu, not the per-term count
        ' used by the week dropdown.
        For i = 1 To zongzhoushu
            lanmu_str += "<th width=""20"">" + i.ToString + "周</th>"
        Next
        lanmu_str += "<th>总</th>"

        lanmu_str += "</tr></thead>"

        For i = 0 To lanmu_list.Rows.Count - 1
            lanmu = lanmu_list.Rows(i)(0)
            lanmu_str += "<tr>"
            lanmu_str += "<td>" + lanmu + "</td>"
            For j = 1 To zongzhoushu
                ' Columns are named category, underscore, week, so category "X" in week 3 reads
                ' "X_3" and its total reads "X总数". A name absent from the result raises an error.
                show_count_column = lanmu + "_" + j.ToString

                ' Convert.ToString turns a DBNull cell into an empty string, leaving the cell
                ' blank.
                lanmu_str += "<td>" + Convert.ToString(show_count.Rows(0)(show_count_column)) + "</td>"
            Next

            show_count_column = lanmu + "总数"
            lanmu_str += "<td>" + Convert.ToString(show_count.Rows(0)(show_count_column)) + "</td>"
            lanmu_str += "</tr>"
        Next

        ' Comments are not in the category list, so their row is added separately with the same
        ' column naming.
        lanmu = "评论"

        lanmu_str += "<tr>"
        lanmu_str += "<td>" + lanmu + "</td>"
        For j = 1 To zongzhoushu
            show_count_column = lanmu + "_" + j.ToString

            lanmu_str += "<td>" + Convert.ToString(show_count.Rows(0)(show_count_column)) + "</td>"
        Next

        show_count_column = lanmu + "总数"
        lanmu_str += "<td>" + Convert.ToString(show_count.Rows(0)(show_count_column)) + "</td>"

        lanmu_str += "</tr>"


        lanmu_str += "<tbody>"
        lanmu_str += "</tbody>"
        lanmu_str += "</table>"


        l_tongji.Text = lanmu_str

        mywhh = Nothing


    End Sub
    ''' <summary>
    ''' A new term can change the week count, so the week list is rebuilt before the table is
    ''' redrawn.
    ''' </summary>
    Protected Sub drop_xueqi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drop_xueqi.SelectedIndexChanged
        Call BindZhouCi()
        Call ShowTongji(drop_xueqi.SelectedValue)
    End Sub
    Protected Sub Btn_my_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_my.Click
        Call ShowTongji(drop_xueqi.SelectedValue)
    End Sub
    ''' <summary>
    ''' Builds a table of all teachers for the selected term. The week dropdown chooses the columns,
    ''' which are passed to Tongji_show_all as one comma-separated string.
    ''' </summary>
    Protected Sub Btn_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_All.Click
        Dim mywhh As New MIRIRIA_FUNCTION

        Dim zongzhoushu As Integer
        Dim i, j As Integer
        Dim lanmu As String
        Dim lanmu_str, show_count_column As String
        Dim show_count As New DataTable
        Dim lanmu_list As New DataTable
        Dim zhouci As Integer

        Dim xueqi As Integer
        zhouci = drop_zhouci.SelectedValue
        zongzhoushu = mywhh.Bind_Zong_zhoushu()
        lanmu_list = mywhh.Lanmu_Bind_tab()
        xueqi = drop_xueqi.SelectedValue

        ' The trailing comma joins these four fixed columns to the category columns appended
        ' below.
        lanmu_str = "姓名,学科,年级,总数,"
        Dim lanmu_chuanru As String
        lanmu_chuanru = ""
        ' A chosen week requests that week's columns, while value 0 requests term totals. With
        ' categories A and B, week 3 gives "A_3,B_3,评论_3" and value 0 gives "A总数,B总数,评论总数".
        If Not zhouci = 0 Then
            For i = 0 To lanmu_list.Rows.Count - 1
                lanmu_chuanru += lanmu_list.Rows(i)(0) + "_" + zhouci.ToString + ","
            Next
            lanmu_chuanru += "评论_" + zhouci.ToString

        Else
            For i = 0 To lanmu_list.Rows.Count - 1
                lanmu_chuanru += lanmu_list.Rows(i)(0) + "总数" + ","
            Next

            lanmu_chuanru += "评论总数"
        End If


        lanmu_str += lanmu_chuanru

        show_count = mywhh.Tongji_show_all(xueqi, lanmu_str)

        lanmu_str = "<table id=""flexme1"" height=100%>"

        lanmu_str += "<thead><tr>"

        ' Headers and cells both follow the returned table's column order, so the layout matches
        ' whatever columns come back.
        For i = 0 To show_count.Columns.Count - 1
            lanmu_str += "<th width=""50"">" + show_count.Columns(i).ColumnName + "</th>"

        Next

        lanmu_str += "</tr></thead>"


        lanmu_str += "<tbody>"
        For j = 0 To show_count.Rows.Count - 1
            lanmu_str += "<tr>"
            For i = 0 To show_count.Columns.Count - 1
                lanmu = show_count.Columns(i).ColumnName

                lanmu_str += "<td>" + Convert.ToString(show_count.Rows(j)(lanmu)) + "</td>"
            Next

            lanmu_str += "</tr>"
        Next

        lanmu_str += "</tbody>"
        lanmu_str += "</table>"


        l_tongji.Text = lanmu_str

        mywhh = Nothing
    End Sub
End Class
