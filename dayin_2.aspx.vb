' Adds three stylesheet links to the page head on each load, using fixed theme, screen-size and
' template folder values.
Imports System.Web.UI.HtmlControls

Partial Public Class dayin_2
    Inherits System.Web.UI.Page
#Region "加载头部文件"
    Public Sub MyCss()
        ' With these fixed values the links resolve to css/jq/start/custom.css,
        ' css/my/1024_768.css and css/muban/0/css.css.
        Dim csspath = "start"
        Dim t_muban As String
        Dim t_style_width = "1024_768"
        t_muban = "0"

        Dim jq1 As New HtmlLink
        jq1.Attributes.Add("type", "text/css")
        jq1.Attributes.Add("rel", "stylesheet")
        jq1.Attributes.Add("href", "css/jq/" & csspath & "/custom.css")
        ' Header is the head built by the page class. The links are appended after its existing
        ' title and markup.
        Header.Controls.Add(jq1)

        Dim my1 As New HtmlLink
        my1.Attributes.Add("type", "text/css")
        my1.Attributes.Add("rel", "stylesheet")
        my1.Attributes.Add("href", "css/my/" & t_style_width & ".css")
        Header.Controls.Add(my1)

        Dim gg1 As New HtmlLink
        gg1.Attributes.Add("type", "text/css")
        gg1.Attributes.Add("rel", "stylesheet")
        gg1.Attributes.Add("href", "css/muban/" & t_muban & "/css.css")
        Header.Controls.Add(gg1)
    End Sub
#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, because dynamically added links are not kept
        ' between requests.
        MyCss()
    End Sub
End Class
