Imports System.Xml
Public Class admin_sys
    Inherits System.Web.UI.Page
#Region "按钮 保存"
    ''' <summary>
    ''' Keys are written one at a time in this order, each with its own load and save. If one call
    ''' throws, the settings before it are already on disk, the rest are skipped, and the error
    ''' appears in the message label.
    ''' </summary>
    Protected Sub btn_save_ziyuan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_ziyuan.Click
        Try
            save("edit_url", T_edit_url.Text.Trim())
            save("websiteurl", T_websiteurl.Text.Trim())
            save("upfilemaxsize", T_upfilemaxsize.Text.Trim())
            save("ZhouciShengcheng", T_ZhouciShengcheng.Text.Trim())
            save("ShouYeGongDong", T_ShouYeGongDong.Text.Trim())
            save("ShouYeXianShi_youxiajiao", T_ShouYeXianShi_youxiajiao.Text.Trim())
            save("ShouYeXianShi_youxiajiao_jibie", T_ShouYeXianShi_youxiajiao_jibie.Text.Trim())
            save("ShouYeXianShi_youxiajiao_shuliang", T_ShouYeXianShi_youxiajiao_shuliang.Text.Trim())
            save("ShouYeXianShi_youxiajiao_shuliang_gundongshuliang", T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang.Text.Trim())
            save("JiHuaJiBie", T_JiHuaJiBie.Text.Trim())
            save("shareone", T_shareone.Text.Trim())
            save("TongZhiJiBie", T_TongZhiJiBie.Text.Trim())
            save("TUIJIAN_JIBIE", T_TUIJIAN_JIBIE.Text.Trim())
            save("RowsCount", T_RowsCount.Text.Trim())
            save("ifyanzheng", t_yanzhengma.Text.Trim())
            save("yanzhengweishu", t_yanzhengchangdu.Text.Trim())
            save("ShouYeXianShi_LieShu", t_lieshu.Text.Trim())
            save("net_url_user", T_url_zhanghao.Text.Trim())
            save("net_url_pass", T_url_mima.Text.Trim())
            l_msg.Text = "提示：保存完成！"
        Catch ex As Exception
            l_msg.Text = "错误：保存失败！" & ex.Message
        End Try
    End Sub
#End Region
#Region "页面加载"
    ''' <summary>
    ''' Boxes are filled only on the first request. On postback they keep the values the user
    ''' posted, which the save handler then reads.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Try
                T_edit_url.Text = show("edit_url")
                T_websiteurl.Text = show("websiteurl")
                T_upfilemaxsize.Text = show("upfilemaxsize")
                T_ZhouciShengcheng.Text = show("ZhouciShengcheng")
                T_ShouYeGongDong.Text = show("ShouYeGongDong")
                T_ShouYeXianShi_youxiajiao.Text = show("ShouYeXianShi_youxiajiao")
                T_ShouYeXianShi_youxiajiao_jibie.Text = show("ShouYeXianShi_youxiajiao_jibie")
                T_ShouYeXianShi_youxiajiao_shuliang.Text = show("ShouYeXianShi_youxiajiao_shuliang")
                T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang.Text = show("ShouYeXianShi_youxiajiao_shuliang_gundongshuliang")
                T_JiHuaJiBie.Text = show("JiHuaJiBie")
                T_shareone.Text = show("shareone")
                T_TongZhiJiBie.Text = show("TongZhiJiBie")
                T_TUIJIAN_JIBIE.Text = show("TUIJIAN_JIBIE")
                T_RowsCount.Text = show("RowsCount")
                t_yanzhengma.Text = show("ifyanzheng")
                t_yanzhengchangdu.Text = show("yanzhengweishu")
                t_lieshu.Text = show("ShouYeXianShi_LieShu")
                T_url_zhanghao.Text = show("net_url_user")
                T_url_mima.Text = show("net_url_pass")
            Catch ex As Exception
                l_msg.Text = "错误：显示失败！" & ex.Message
            End Try
        End If
    End Sub
#End Region
#Region "写入数据"
    ''' <summary>
    ''' Searches every appSettings child of the root, compared case-insensitively, for an add
    ''' element whose key matches, and sets its value attribute. A key that is not found adds
    ''' nothing, yet the file is still saved. Errors are rethrown to the caller.
    ''' </summary>
    Function save(ByVal ming As String, ByVal zhi As String) As String
        Try
            Dim webconfigurl As String = Server.MapPath("../web.config")
            Dim xmldoc As New XmlDocument
            ' With no resolver, external DTDs and entities named in the file are not fetched while
            ' loading.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(webconfigurl)
            Dim xn As System.Xml.XmlNode
            Dim section As System.Xml.XmlElement
            Dim sectionNodes As System.Xml.XmlNodeList
            ' Only direct children of the root element are examined, so an appSettings nested
            ' deeper is never found.
            sectionNodes = xmldoc.DocumentElement.SelectNodes("*")
            For Each xn In sectionNodes
                section = xn
                If section.Name.ToLower = "appsettings" Then
                    Dim M_node As XmlNodeList = section.SelectNodes("add")
                    If M_node.Count > 0 Then
                        For Each x In M_node
                            Dim addElement As XmlElement
                            addElement = x
                            ' The key is compared as escaped markup: a key a&b has InnerXml
                            ' a&amp;b, so passing a&b does not match. An add element with no key
                            ' attribute, or a match with no value attribute, raises an exception.
                            If addElement.Attributes("key").InnerXml = ming Then
                                ' Exit For leaves only the inner loop, so a matching key in a
                                ' second appSettings section is updated as well.
                                addElement.Attributes("value").Value = zhi : Exit For
                            End If
                        Next
                    End If
                End If
            Next
            ' ASP.NET restarts the application when web.config changes, so each save can trigger a
            ' restart.
            xmldoc.Save(webconfigurl)
            Return "提示：修改完成！"
        Catch ex As Exception
            ' The caller reports the failure and stops saving.
            Throw
        End Try
    End Function
#End Region
#Region "读取数据"
    ''' <summary>
    ''' Reads a setting with the same search as save. Returns an empty string when the key is
    ''' absent.
    ''' </summary>
    Function show(ByVal ming As String) As String
        Try
            Dim webconfigurl As String = Server.MapPath("../web.config")
            Dim xmldoc As New XmlDocument
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(webconfigurl)
            Dim xn As System.Xml.XmlNode
            Dim section As System.Xml.XmlElement
            Dim sectionNodes As System.Xml.XmlNodeList
            Dim value As String = ""
            sectionNodes = xmldoc.DocumentElement.SelectNodes("*")
            For Each xn In sectionNodes
                section = xn
                If section.Name.ToLower = "appsettings" Then
                    Dim M_node As XmlNodeList = section.SelectNodes("add")
                    If M_node.Count > 0 Then
                        For Each x In M_node
                            Dim addElement As XmlElement
                            addElement = x
                            If addElement.Attributes("key").InnerXml = ming Then
                                ' The outer loop keeps going after a match, so if several
                                ' appSettings sections hold the key, the last one wins.
                                value = addElement.Attributes("value").Value : Exit For
                            End If
                        Next
                    End If
                End If
            Next
            Return value
        Catch ex As Exception
            ' An error is returned as text rather than thrown, so it shows up inside the text box.
            ' The caller's Catch does not see it.
            Return "提示：意外错误！" & ex.Message
        End Try
    End Function
#End Region
End Class
