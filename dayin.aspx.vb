' Code-behind for dayin. On every request it adds three stylesheet links to the head. On the first
' load it fills the label with recent documents. Button clicks replace the label's HTML with
' output from MIRIRIA_FUNCTION, chosen either by the trimmed name or by a count taken from the num
' value.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Class dayin
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Each path comes from a fixed local value. For example, t_style_color "start" gives
    ''' css/jq/start/custom.css. The links are added again on every request, since dynamically added
    ''' head controls are not restored on postback.
    ''' </summary>
    Sub MyCss()
        Dim t_style_color As String
        t_style_color = "start"
        '蓝色系列：ui-lightness 暗红色：redmond 白色系列：start 灰色系列：dot-luv
        Dim t_style_width As String
        t_style_width = "1024_768" '1024_768 960_24
        Dim t_muban As String
        t_muban = "0"
        Dim hLink_jq As New HtmlLink()
        hLink_jq.Attributes.Add("type", "text/css")
        hLink_jq.Attributes.Add("rel", "stylesheet")
        hLink_jq.Attributes.Add("href", "css/jq/" & t_style_color & "/custom.css")
        Header.Controls.Add(hLink_jq)
        Dim hLink_my As New HtmlLink()
        hLink_my.Attributes.Add("type", "text/css")
        hLink_my.Attributes.Add("rel", "stylesheet")
        hLink_my.Attributes.Add("href", "css/my/" & t_style_width & ".css")
        Header.Controls.Add(hLink_my)
        Dim hLink_muban As New HtmlLink()
        hLink_muban.Attributes.Add("type", "text/css")
        hLink_muban.Attributes.Add("rel", "stylesheet")
        hLink_muban.Attributes.Add("href", "css/muban/" & t_muban & "/css.css")
        Header.Controls.Add(hLink_muban)
    End Sub

    Protected Sub btn_show_Click(sender As Object, e As System.EventArgs) Handles btn_show.Click
        Dim fun As New MIRIRIA_FUNCTION
        Dim t_xm_text As String
        ' An empty or blank text box passes an empty string to Print_bind.
        t_xm_text = t_xm.Text.Trim
        l_con.Text = fun.Print_bind(t_xm_text)
        fun = Nothing
    End Sub

    Protected Sub btn_show_all_Click(sender As Object, e As System.EventArgs) Handles btn_show_all.Click
        bindall()
    End Sub

    Sub bindall()
        Dim shuliang As Integer
        Dim fun As New MIRIRIA_FUNCTION
        ' An absent num converts to 0, and a non-numeric one throws InvalidCastException. For
        ' example, num=5 is doubled to 10 before the call.
        shuliang = Request("num")
        shuliang = 2 * shuliang
        l_con.Text = fun.Print_bind_all(shuliang)
        fun = Nothing
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MyCss()
        ' On a postback the label keeps its previous text from view state unless a button handler
        ' replaces it.
        If Not Page.IsPostBack Then
            bindall()
        End If
    End Sub


End Class
