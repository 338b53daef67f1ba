Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System

Imports System.Web

Public Class MIRIRIA_SQL

    ''' <summary>
    ''' Cn and Com are shared by every method below. Each call reopens Cn with its own connection
    ''' string and closes it again, so calls on one instance must not overlap.
    ''' </summary>
    Dim Cn As New System.Data.oledb.OleDbConnection
    Dim Com As New System.Data.oledb.OleDbCommand
    ''' <summary>
    ''' Ds only holds a table while Com_ExecuteTable runs, and it is emptied before that method
    ''' returns.
    ''' </summary>
    Dim Ds As New System.Data.DataSet
    Dim Da As New System.Data.oledb.OleDbDataAdapter


    ''' <summary>
    ''' This must run before any command executes, because it binds Com to Cn and opens the
    ''' connection. The connection string can only be set while Cn is closed, which Stop_Command
    ''' restores after each call.
    ''' </summary>
    Public Sub Init_Command(ByVal str_ConnectionString As String)
        Cn.ConnectionString = str_ConnectionString
        Com.Connection = Cn
        Cn.Open()
    End Sub
    Public Sub Stop_Command()
        Cn.Close()
    End Sub
    ''' <summary>
    ''' Runs a non-query and wraps the affected-row count in an HTML font tag for display. The text
    ''' is red when no rows changed and blue otherwise, so 3 rows gives blue text ending in 3.
    ''' </summary>
    Public Function Com_ExecuteNoquery_String(ByVal str_ConnectionString As String, ByVal str_CommandText As String) As String
        Init_Command(str_ConnectionString)
        Com.CommandText = str_CommandText
        Dim i_Recordcount As Integer
        Dim str_yy As String
        i_Recordcount = Com.ExecuteNonQuery
        If i_Recordcount = 0 Then
            str_yy = "<font color=red>提示：影响数据行数" & i_Recordcount.ToString & "</font>"
        Else
            str_yy = "<font color=blue>提示：影响数据行数" & i_Recordcount.ToString & "</font>"
        End If
        Stop_Command()
        Return str_yy
    End Function
    Public Function Com_ExecuteNoquery(ByVal str_ConnectionString As String, ByVal str_CommandText As String) As Integer
        Init_Command(str_ConnectionString)
        Com.CommandText = str_CommandText
        Dim i_Recordcount As Integer
        i_Recordcount = Com.ExecuteNonQuery

        Stop_Command()
        Return i_Recordcount
    End Function
    Public Function Com_ExecuteTable(ByVal str_ConnectionString As String, ByVal str_CommandText As String) As DataTable
        Init_Command(str_ConnectionString)
        Com.CommandText = str_CommandText
        Da.SelectCommand = Com
        Da.Fill(Ds, "exe_tab")
        Dim dt As DataTable = Ds.Tables("exe_tab")
        ' Clearing the tables after taking a reference lets the next call's Fill create a fresh
        ' exe_tab instead of adding rows to the old one. The returned dt keeps its rows.
        Ds.Tables.Clear()
        Stop_Command()
        Return dt
    End Function
    Public Function Com_ExecuteInt(ByVal str_ConnectionString As String, ByVal str_CommandText As String) As Integer
        Init_Command(str_ConnectionString)
        Com.CommandText = str_CommandText
        Dim i As Integer

        ' ExecuteScalar returns an Object that is converted implicitly. When the query yields no
        ' row the result is Nothing, which becomes 0.
        i = Com.ExecuteScalar()
        Stop_Command()
        Return i
    End Function

    '//执行第一行第一列的值的语句.
    Public Function Com_ExecuteStr(ByVal str_ConnectionString As String, ByVal str_CommandText As String) As String
        Init_Command(str_ConnectionString)
        Com.CommandText = str_CommandText
        Dim s As String
        ' Unlike Com_ExecuteInt, a query with no row leaves s as Nothing rather than a default
        ' value.
        s = Com.ExecuteScalar()
        Stop_Command()
        Return s
    End Function
End Class
