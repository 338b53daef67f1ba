Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Globalization

Public Class mycon
    ''' <summary>
    ''' The connection, command, data set and adapter are shared by every method of an instance, so
    ''' each call sets the command text again and most methods open the connection and close it in
    ''' Finally.
    ''' </summary>
    Dim cn As New OleDbConnection
    Dim com As New OleDbCommand
    Dim ds As New DataSet
    Dim da As New OleDbDataAdapter
    Sub New()
        ' The connection string comes from the AppSettings key "userstring", and the command is
        ' bound to this one connection for the object's lifetime.
        cn.ConnectionString = ConfigurationManager.AppSettings("userstring")
        com.Connection = cn
    End Sub
    ''' <summary>
    ''' Gives the current teaching week as weeks since the week of starttime, with weeks starting on
    ''' Sunday and week 1 holding January 1. For example, current week 40 and start week 36 give 4.
    ''' </summary>
    Public Function nowweek() As String
        Dim schoolsn, schoolname As String
        Dim starttime, yearendtime As DateTime
        Dim weeknumber, startweek As Integer
        Dim yearendweek, mynum As Integer
        '以下为取当周函数
        Dim gc As New GregorianCalendar
        '获取第几周
        weeknumber = gc.GetWeekOfYear(System.DateTime.Now(), CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        schoolname = ConfigurationManager.AppSettings("schoolname")
        schoolsn = ConfigurationManager.AppSettings("schoolsn")
        ' The setting string is implicitly converted to DateTime, so it must parse under the
        ' current culture or the call throws.
        starttime = ConfigurationManager.AppSettings("starttime")

        startweek = gc.GetWeekOfYear(starttime, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        yearendtime = ConfigurationManager.AppSettings("YearEndTime")
        yearendweek = gc.GetWeekOfYear(yearendtime, CalendarWeekRule.FirstDay, DayOfWeek.Sunday)

        mynum = weeknumber - startweek

        If mynum < 0 Then
            ' The current week falls in the next calendar year, so the weeks left in the start
            ' year are added. For example, current week 3, start week 36 and year-end week 53 give
            ' 3+53-36+1=21.
            mynum = weeknumber + yearendweek - startweek + 1
        End If
        ' The integer result is implicitly converted to the String return type.
        nowweek = mynum
    End Function

    Function tab_update(ByVal str_input As String) As String
        '单表更新模块
        Try
            cn.Open()
            com.CommandText = str_input
            Dim l As Integer = com.ExecuteNonQuery
            ' Zero affected rows gives a red notice and any other count a blue success message,
            ' both as HTML for the page. An exception returns red text followed by the exception
            ' message.
            If l = 0 Then
                Return "<font color= red >【提示】数据更新" & l.ToString & "条</font>"
            Else
                Return "<font color= blue >【正确】数据更新" & l.ToString & "条</font>"
            End If

        Catch ex As Exception
            Return "<font color= red >【错误】更新错误</font>" & ex.Message
        Finally
            cn.Close()
        End Try
    End Function

    Function tab_create(ByVal str_create As String) As String

        Dim schoolname, schoolsn As String
        schoolname = ConfigurationManager.AppSettings("schoolname")
        schoolsn = ConfigurationManager.AppSettings("schoolsn")
        Try
            cn.Open()
            com.CommandText = str_create
            ' Success is reported whenever execution does not throw, whatever the statement
            ' returns.
            com.ExecuteNonQuery()
            Return "<font color= blue >【正确】数据表创建成功！</font>"

        Catch ex As Exception

            Return "<font color= red >【错误】数据表创建错误！</font>" & ex.Message
        Finally
            cn.Close()
        End Try
    End Function
    Function tab_query(ByVal str_query As String) As System.Data.DataView
        '单表查询模块
        Try
            cn.Open()
            com.CommandText = str_query
            da.SelectCommand = com
            ' Tables are cleared before Fill adds the "tab" table, so no earlier result stays in
            ' the shared data set. There is no Catch, so errors reach the caller after Finally
            ' closes the connection.
            ds.Tables.Clear()
            da.Fill(ds, "tab")
            Return ds.Tables("tab").DefaultView
        Finally '不加此语句则在不加catch的情况下会报错。
            cn.Close()
        End Try
    End Function

    Function tab_query_table(ByVal str_query As String) As System.Data.DataTable
        '单表查询模块
        Try
            cn.Open()
            com.CommandText = str_query
            da.SelectCommand = com
            ds.Tables.Clear()
            da.Fill(ds, "tab_scalar")
            Return ds.Tables("tab_scalar")
        Finally
            cn.Close()
        End Try
    End Function

    Function tab_query_int(ByVal str_query As String) As Integer
        '单个数据查询（读到Integer）
        Try
            cn.Open()
            com.CommandText = str_query
            ' ExecuteScalar's object is implicitly converted to Integer. No row yields Nothing,
            ' which converts to 0, and any exception also returns 0.
            Return com.ExecuteScalar
        Catch ex As Exception
            Return 0
        Finally
            cn.Close()
        End Try
    End Function

    Function tab_update_int(ByVal str_query As String) As Integer
        '单表更新模块（更新得到的行数）
        Try
            cn.Open()
            com.CommandText = str_query
            Return com.ExecuteNonQuery
        Catch ex As Exception
            Return 0
        Finally
            cn.Close()
        End Try
    End Function

    Function tab_query_str(ByVal str_query As String) As String
        '单个数据查询（读到String）
        Try
            cn.Open()
            com.CommandText = str_query
            Return com.ExecuteScalar
        Catch ex As Exception
            ' On failure the integer 0 is converted to the string "0".
            Return 0
        Finally
            cn.Close()
        End Try
    End Function
    Function IfLogined(ByVal str_login As String) As Boolean
        '判断用户是否登录成功。
        Try
            cn.Open()
            com.CommandText = str_login
            da.SelectCommand = com
            ' Login succeeds when the query returns at least one row. An exception leaves the
            ' function without an explicit return, so it yields False. Finally empties the shared
            ' data set for the next call.
            da.Fill(ds, "user")
            If ds.Tables("user").Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception

        Finally
            ds.Tables.Clear()
            cn.Close()
        End Try
    End Function
    Function subject_detail() As RadioButtonList
        '下拉科目
        Dim ddl_li As New ListItem
        Dim ddl_test As New RadioButtonList
        Dim str_subject As String
        str_subject = "select 科目 from subject "
        ' The connection is closed right after Fill rather than in Finally.
        cn.Open()
        com.CommandText = str_subject
        da.SelectCommand = com
        ds.Tables.Clear()
        da.Fill(ds, "subject")
        cn.Close()
        ddl_test.Items.Clear()
        For i As Integer = 0 To ds.Tables("subject").Rows.Count - 1
            ddl_li = New ListItem
            ddl_li.Text = ds.Tables("subject").Rows(i).Item("科目")
            ddl_li.Value = ds.Tables("subject").Rows(i).Item("科目")
            ddl_test.Items.Add(ddl_li)
        Next
        ' The first subject is preselected. An empty subject table makes this index throw.
        ddl_test.Items(0).Selected = True
        Return ddl_test
    End Function


End Class
