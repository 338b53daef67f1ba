Imports System.Web.UI

Partial Public Class pinglun_add
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing type matches neither case below, so the response stays empty.
        Dim dowhat As Integer = Request("type")
        Dim comment As String = Request("comment")
        comment = Server.UrlDecode(comment)
        Dim resid As String
        Dim zuozhe As String = Server.UrlDecode(Request("name"))
        Dim ID As String = Request("ID")
        resid = Request("resid")
        Select Case dowhat
            Case 1010 '增加留言
                ' The ID query value is what add receives as its resid; the request's resid value
                ' is not used when adding.
                Me.add(zuozhe, ID, comment)
            Case 1101
                Me.del(zuozhe, ID, resid) '删除留言
        End Select
    End Sub
    Public Sub add(ByVal zuozhe As String, ByVal resid As String, ByVal neirong As String)
        Dim myfun As New MIRIRIA_FUNCTION
        Dim myresult As String
        ' A comment shorter than two characters after trimming, or still equal to the input box's
        ' prompt text, is rejected and the response ends.
        If neirong.Trim.Length < 2 Or neirong.Trim = "在这儿输入评论内容！" Then '未填写或者留言太短小于两个汉字时输出错误提示
            Response.Write("错误提示：未填写留言内容或者留言内容太短（大于2个汉字）！")
            Response.End()
            Exit Sub
        End If
        Dim xueqi As Integer = myfun.Bind_xueqi_asinteger
        Dim zhouci As Integer = myfun.Bind_zhouci_nowweek
        Dim xingming As String
        Dim bianhao As Integer
        ' The commenter's name and number come from the mycount cookie, not from the query string.
        xingming = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        bianhao = Request.Cookies("mycount")("bianhao")
        ' Current term and week numbers are stored with the comment.
        myresult = myfun.PingLun_add(resid, zuozhe, xingming, neirong, bianhao, xueqi, zhouci)
        ' Only this exact success text becomes "OK"; any other result is written back unchanged
        ' for the caller to show.
        If myresult = "<font color=blue>提示：添加正确</font><font color=blue>提示：影响数据行数1</font>" Then
            myresult = "OK"
        End If
        myfun = Nothing
        Response.Write(myresult)
        Response.End()
        Exit Sub
    End Sub
    Public Sub del(ByVal zuozhe As String, ByVal id As Integer, ByVal resid As String)
        Dim myfun As New MIRIRIA_FUNCTION
        Dim myresult As String
        Dim xueqi As Integer = myfun.Bind_xueqi_asinteger
        Dim zhouci As Integer = myfun.Bind_zhouci_nowweek
        Dim xingming As String
        Dim bianhao As Integer
        xingming = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        bianhao = Request.Cookies("mycount")("bianhao")
        '只删本人的评论：此资源的评论中给本人列出删除链接的那一条
        If InStr(myfun.PingLun_bind(resid, zuozhe, xingming), "," & id.ToString & "," & resid & ",1101)") = 0 Then
            ' Deletion runs only if this user's bound comment list for the resource contains a
            ' delete link for this id; for id 7 and resid 42 it looks for ",7,42,1101)".
            myresult = "<font color=red>提示：删除错误！</font>"
        Else
            myresult = myfun.PingLun_del(zuozhe, id, resid, bianhao, xueqi, zhouci)
        End If
        ' As in add, only the exact single-row success text is shortened to "OK".
        If myresult = "<font color=blue>提示：删除成功！</font><font color=blue>提示：影响数据行数1</font>" Then
            myresult = "OK"
        End If
        myfun = Nothing
        Response.Write(myresult)
        Response.End()
        Exit Sub
    End Sub
End Class
