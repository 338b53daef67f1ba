' Lets an admin pick a login skin and apply it. The dropdown lists the .jpg files in
' css/login/src, bound only on the first request. On save, the selected file name without its
' extension names a subfolder of css/login. Four fixed files are copied from that subfolder into
' css/login itself, overwriting the current ones, and the outcome is shown in l_show.
Imports System.IO

Public Class admin_default_muban
    Inherits System.Web.UI.Page

    Protected WithEvents toolbar1 As ASP.admin_toolbar_ascx
    Protected WithEvents drop_banner As System.Web.UI.WebControls.DropDownList
    Protected WithEvents btn_zidingyi_save As System.Web.UI.WebControls.Button
    Protected WithEvents l_show As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Public No_banner As String

    Protected Sub btn_zidingyi_save_Click(sender As Object, e As EventArgs) Handles btn_zidingyi_save.Click
        Try
            Dim filename As String
            Dim fileName_no_min As String
            fileName_no_min = drop_banner.SelectedValue
            ' Drops the last four characters, the ".jpg" extension, so "blue.jpg" becomes "blue"
            ' and the source folder is css/login/blue/. A value shorter than four characters makes
            ' Left throw, and the Catch reports it.
            fileName_no_min = Left(fileName_no_min, Len(fileName_no_min) - 4)
            Dim Path_old As String
            Path_old = Server.MapPath("../css/login/" & fileName_no_min & "/")
            Dim Path_new As String
            Path_new = Server.MapPath("../css/login/")
            filename = "bk.jpg"
            File.Copy(Path_old & filename, Path_new & filename, True)
            filename = "bk_di.jpg"
            File.Copy(Path_old & filename, Path_new & filename, True)
            filename = "BTN_LOGIN.jpg"
            ' The destination name is lowercased, so this copy lands as btn_login.jpg.
            File.Copy(Path_old & filename, Path_new & filename.ToLower, True)
            filename = "css.css"
            File.Copy(Path_old & filename, Path_new & filename, True)
            l_show.Text = "提示：保存成功！"
        Catch ex As Exception
            l_show.Text = "错误：稍后再试！或者关闭其他页面后重新再试！" & ex.Message
        End Try
    End Sub

    Public Sub bindbanner()
        Dim di As New DirectoryInfo(Server.MapPath("../css/login/src"))
        Dim dfi() As FileInfo = di.GetFiles("*.jpg")
        drop_banner.DataSource = dfi
        drop_banner.DataTextField = "Name" ' the file name (Mono's FileInfo.ToString gives the full path)
        drop_banner.DataBind()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Binding only on the first request keeps the user's selection across postbacks. Rebinding
        ' would reset it before the click handler reads it.
        If Not Page.IsPostBack Then
            bindbanner()
        End If
        No_banner = drop_banner.SelectedValue
    End Sub

    Protected Sub drop_banner_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drop_banner.SelectedIndexChanged
        ' Clears any earlier save message when a different skin is chosen.
        l_show.Text = ""
    End Sub
End Class
