''' <summary>
''' Admin page where an operator picks a screen resolution, a border style, a content style and a
''' banner image for the home page, with thumbnails previewing each choice. The lists are filled
''' from MIRIRIA_FUNCTION and from the banner folder on the first request only, and after that view
''' state carries them. Page_Load copies the current selections into public fields on every request,
''' and the renderer uses those fields to build the thumbnail paths. Saving writes three appSettings
''' values into web.config and copies the chosen banner over the file the home page uses.
''' </summary>
Public Class admin_index_muban
    Inherits System.Web.UI.Page

    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx
    Protected WithEvents radio_fenbianlv As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents drop_biankuang As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drop_neirong As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drop_banner As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents btn_zidingyi_save As Global.System.Web.UI.WebControls.Button
    Protected WithEvents l_show As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Public so the render code can read them; each holds the selected value of its list.
    ''' </summary>
    Public No_neirong As String
    Public No_biankuang As String
    Public No_banner As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Binding happens only on the first request, so it does not overwrite selections that a
        ' postback brought back.
        If Not Page.IsPostBack Then
            bind()
            bindbanner()
        End If

        ' This runs after any postback change has been applied, so a border, content or banner
        ' change shows its new thumbnail in the same response.
        No_neirong = drop_neirong.SelectedValue
        No_biankuang = drop_biankuang.SelectedValue
        No_banner = drop_banner.SelectedValue

    End Sub

    Sub bind()
        Dim miriria As New MIRIRIA_FUNCTION
        radio_fenbianlv.DataSource = miriria.MuBan_bind_fenbianlv
        radio_fenbianlv.DataTextField = "名称"
        radio_fenbianlv.DataValueField = "主题"
        radio_fenbianlv.DataBind()
        ' Items(0) throws if the data source returns no rows, and that exception stops Page_Load.
        radio_fenbianlv.Items(0).Selected = True

        drop_biankuang.DataSource = miriria.MuBan_bind_biankuang
        drop_biankuang.DataTextField = "名称"
        drop_biankuang.DataValueField = "主题"
        drop_biankuang.DataBind()
        drop_biankuang.Items(0).Selected = True

        drop_neirong.DataSource = miriria.MuBan_bind_neirongfengge
        drop_neirong.DataTextField = "名称"
        drop_neirong.DataValueField = "主题"
        ' No explicit default is set here, so the drop-down falls back to its first item when
        ' nothing is selected.
        drop_neirong.DataBind()
        miriria = Nothing
    End Sub

    Sub bindbanner()
        Dim di As New System.IO.DirectoryInfo(Server.MapPath("../images/index/src"))

        ' Only .jpg files are listed, and with no DataValueField set each item's value is the same
        ' as its text.
        drop_banner.DataSource = di.GetFiles("*.jpg")
        drop_banner.DataTextField = "Name" ' the file name (Mono's FileInfo.ToString gives the full path)
        drop_banner.DataBind()
    End Sub

    Protected Sub btn_zidingyi_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_zidingyi_save.Click
        '更换首页背景图片
        Try
            ' Each call loads web.config, changes it and saves it again, so there are three
            ' separate writes; a failed write jumps to the catch block with the earlier writes
            ' already saved.
            save("Css_my", drop_neirong.SelectedValue)
            save("Css_width", radio_fenbianlv.SelectedValue)
            save("Css_js", drop_biankuang.SelectedValue)
            Dim srcDir As String = System.IO.Path.GetFullPath(Server.MapPath("../images/index/src/"))
            If Not srcDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                srcDir = srcDir + System.IO.Path.DirectorySeparatorChar
            End If
            ' GetFullPath resolves any "..", so a value like "..\x.jpg" ends up outside srcDir,
            ' fails the StartsWith test and stops the save before any copy.
            Dim sFileUrl As String = System.IO.Path.GetFullPath(srcDir + drop_banner.SelectedValue)
            If Not sFileUrl.StartsWith(srcDir, StringComparison.OrdinalIgnoreCase) Then
                l_show.Text = "错误：稍后再试！或者关闭其他页面后重新再试！"
                Exit Sub
            End If
            Dim str1 = Server.MapPath("../images/index/diwen.jpg")
            ' The True argument overwrites the existing diwen.jpg.
            System.IO.File.Copy(sFileUrl, str1, True)
            l_show.Text = "提示：保存成功！"
        Catch ex As Exception
            l_show.Text = "错误：稍后再试！或者关闭其他页面后重新再试！" & ex.Message()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the value of the first appSettings add element whose key equals ming; if none matches,
    ''' the file is still saved unchanged.
    ''' </summary>
    Function save(ByVal ming As String, ByVal zhi As String) As String
        Try
            Dim na As String
            Dim path As String
            path = Server.MapPath("../web.config")
            Dim oDoc As New System.Xml.XmlDocument()
            oDoc.Load(path)
            Dim nodeList As Xml.XmlNodeList = oDoc.DocumentElement.SelectNodes("*")
            Dim node As System.Xml.XmlElement
            For Each node In nodeList
                ' Child elements of the root are matched case-insensitively on the name
                ' appsettings.
                If node.Name.ToLower = "appsettings" Then
                    Dim selectedNodes As Xml.XmlNodeList = node.SelectNodes("add")
                    If selectedNodes.Count > 0 Then
                        Dim n As System.Xml.XmlElement
                        For Each n In selectedNodes
                            ' An add element with no key attribute throws here, and the exception
                            ' is rethrown to the caller.
                            If n.Attributes("key").InnerXml = ming Then
                                n.Attributes("value").Value = zhi
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            oDoc.Save(path)
            na = "提示：修改完成！"
            Return na
        Catch ex As Exception
            ' The caller shows the error instead of its success message.
            Throw
        End Try

    End Function

End Class
