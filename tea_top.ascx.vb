Imports System.Web
Imports Drameto
Partial Public Class tea_top
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' On load, decodes the URL-encoded "tea" query value and stores the labelled result of
    ''' Tea_zuoyouming in the public ZuoYouMing field.
    ''' </summary>
    Public NowWeek As String
    Public ZuoYouMing As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim FFF As New MIRIRIA_FUNCTION
        Dim tea_name As String = ""
        tea_name = Web.HttpUtility.UrlDecode(Request.QueryString("tea"))
        ' The fixed label text is prefixed to whatever Tea_zuoyouming returns.
        ZuoYouMing = "座右铭：" & FFF.Tea_zuoyouming(tea_name)
        FFF = Nothing
    End Sub
End Class
