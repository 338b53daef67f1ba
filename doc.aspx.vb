Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class doc
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' Dispatches on type: 1 writes document details, 2 writes comments, 3 updates the
    ''' recommendation. Any other value writes nothing; this includes 0, which is what CInt gives
    ''' when the parameter is missing. type is read from the combined Request collections, while the
    ''' other values come only from the query string. A non-numeric type or score makes CInt throw.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Type As Integer = CInt(Request("type"))
        Dim zuozhe As String = Request.QueryString("zh")
        ' zh is decoded again after the framework's own decoding. For example, %2541 arrives as
        ' %41 and becomes A.
        zuozhe = Server.UrlDecode(zuozhe)
        Dim bh As String = Request.QueryString("bh")
        Dim score As Integer = CInt(Request.QueryString("score"))
        Select Case Type
            Case 1
                ShowBasic(zuozhe, bh)
            Case 2
                ShowPingLun(zuozhe, bh)
            Case 3
                UpdateTuijian(bh, zuozhe, score)
        End Select

    End Sub


    ''' <summary>
    ''' Writes the string returned by Res_Update_TuiJianCiShu, then Response.End stops the page, so
    ''' the response body is that string alone, with no page markup after it.
    ''' </summary>
    Public Sub UpdateTuijian(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String, ByVal ShuZhi As Integer)
        Dim fun As New MIRIRIA_FUNCTION
        Dim str As String
        str = fun.Res_Update_TuiJianCiShu(WeiYiHaoMa, Tea_XingMing, ShuZhi)
        fun = Nothing
        Response.Write(str)
        Response.End()
    End Sub
    ''' <summary>
    ''' The commenter name comes from the xingming subkey of the mycount cookie, URL-decoded;
    ''' without that cookie a fixed literal is used. The response is not ended here, so the page's
    ''' HTML renders after the written string.
    ''' </summary>
    Public Sub ShowPingLun(ByVal zuozhe As String, ByVal bh As String)
        Dim fun As New MIRIRIA_FUNCTION
        Dim liuyanren As String
        If IsNothing(Request.Cookies("mycount")) = False Then
            liuyanren = HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        Else
            liuyanren = "未登录"
        End If
        Dim str As String
        str = fun.PingLun_bind(bh, zuozhe, liuyanren)
        Response.Write(str)
        fun = Nothing
    End Sub
    ''' <summary>
    ''' Reads only the first row. Text columns are trimmed and cut to 15 characters before encoding,
    ''' so a 20-character title shows its first 15. Time and count columns are written through
    ''' ToString without trimming or encoding.
    ''' </summary>
    Public Sub ShowBasic(ByVal zuozhe As String, ByVal bh As String)
        ' This empty table is replaced by the one Res_bindByid_quanxinxi returns.
        Dim table As DataTable = New DataTable
        Dim fun As New MIRIRIA_FUNCTION
        table = fun.Res_bindByid_quanxinxi(bh, zuozhe)
        ' With no matching row, only a fixed literal is written.
        If table.Rows.Count = 0 Then
            Response.Write("暂无")
        Else
            Response.Write("<h3>文档信息</h3>")
            Response.Write("<div class=""mycon"">")
            Response.Write("<div class=""myConlist"">标题：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("标题").trim, 15)) & "</div>")
            Response.Write("<div class=""myConlist"">学科：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("学科").trim, 15)) & "</div>")
            Response.Write("<div class=""myConlist"">类别：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("类别").trim, 15)) & "</div>")
            ' A 集体 value of 0 prints 否; any other value prints 是.
            If table.Rows(0).Item("集体") = 0 Then
                Response.Write("<div class=""myConlist"">主备课：否</div>")
            Else
                Response.Write("<div class=""myConlist"">主备课：是</div>")
            End If
            Response.Write("<div class=""myConlist"">版本：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("版本").trim, 15)) & "</div>")
            Response.Write("<div class=""myConlist"">册号：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("册号").trim, 15)) & "</div>")
            Response.Write("<div class=""myConlist"">章节：" & HttpUtility.HtmlEncode(Left(table.Rows(0).Item("章节").trim, 15)) & "</div>")
            Response.Write("<div class=""myConlist"">时间：" & table.Rows(0).Item("时间").ToString & "</div>")
            Response.Write("<div class=""myConlist"">修改次数：" & table.Rows(0).Item("修改次数").ToString & "</div>")
            Response.Write("</div>")
            Response.Write("<h3>相关信息</h3>")
            Response.Write("<div class=""mycon"">")
            Response.Write("<div class=""myConlist"">阅读次数：" & table.Rows(0).Item("阅读次数").ToString & "</div>")
            Response.Write("<div class=""myConlist"">评论次数：" & table.Rows(0).Item("评论次数").ToString & "</div>")
            ' The span gives the recommendation value a fixed id in the output.
            Response.Write("<div class=""myConlist"">推荐级别：<span id=""tuijiancishu"">" & table.Rows(0).Item("推荐").ToString & "</span>星</div>")
            Response.Write("</div>")
        End If
        table.Dispose()
        fun = Nothing
    End Sub
End Class
