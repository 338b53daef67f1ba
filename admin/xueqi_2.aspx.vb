' Lets an administrator view and edit three appSettings entries in the web.config one folder above
' this page, and lists what MIRIRIA_FUNCTION_ADMIN.XueQi_show returns in a grid. On the first
' request, show fills each text box from its key and BindData fills the grid. On save, each box is
' written back through its own save call, which loads the file, sets the value and saves it again.
' The three status messages are joined in l_msg.
Imports System.Web.UI.WebControls
Imports System.Xml

Public Class admin_xueqi_2
    Inherits System.Web.UI.Page

    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx
    Protected WithEvents tt1 As Global.ASP.admin_tt_ascx
    Protected WithEvents t_kaishi As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents t_jieshu As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents t_dangqian As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btn_save As Global.System.Web.UI.WebControls.Button
    Protected WithEvents l_msg As Global.System.Web.UI.WebControls.Label
    Protected WithEvents grid As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Skipping this on postback keeps the values the user typed from being overwritten before
        ' btn_save_Click reads them.
        If Not Page.IsPostBack Then
            t_kaishi.Text = show("StartTime")
            t_jieshu.Text = show("YearEndtime")
            t_dangqian.Text = show("XueQi")

            BindData()
        End If
    End Sub

    Protected Sub btn_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save.Click
        ' Each key is saved with its own load and write of the file, so an earlier key can already
        ' be written when a later one fails.
        l_msg.Text = save("StartTime", t_kaishi.Text.Trim)
        l_msg.Text += save("YearEndtime", t_jieshu.Text.Trim)
        l_msg.Text += save("XueQi", t_dangqian.Text.Trim)
    End Sub

    Sub BindData()
        Dim miriria As MIRIRIA_FUNCTION_ADMIN = New MIRIRIA_FUNCTION_ADMIN
        ' The grid is bound only on the first request, so a save does not refresh it.
        grid.DataSource = miriria.XueQi_show
        grid.DataBind()
        miriria = Nothing
    End Sub

    Public Function save(ByVal ming As String, ByVal zhi As String) As String
        Dim node As XmlElement
        Try
            ' The path is resolved from this page's folder, so it reaches the web.config one level
            ' up.
            Dim path As String = Server.MapPath("../web.config")
            Dim xml As New XmlDocument
            xml.Load(path)
            Dim xnl As XmlNodeList = xml.DocumentElement.SelectNodes("*")
            For Each node In xnl
                ' The element name is lower-cased here, but the key match below is exact and
                ' case-sensitive.
                If node.Name.ToLower = "appsettings" Then
                    Dim xnl2 As XmlNodeList
                    xnl2 = node.SelectNodes("add")
                    If xnl2.Count > 0 Then
                        ' Only the add entries are read; comments and other nodes are passed over.
                        ' An add without a key attribute throws, which skips Save and returns the error text.
                        For Each node2 As XmlElement In xnl2
                            ' Only the first add with a matching key is changed. If no key
                            ' matches, the file is still saved unchanged and the success message
                            ' is returned.
                            If node2.Attributes("key").InnerXml = ming Then
                                node2.Attributes("value").Value = zhi
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            xml.Save(path)
            Return "提示：修改完成！"
        Catch ex As Exception
            Return "提示：修改错误！"
        End Try
    End Function
    Public Function show(ByVal ming As String) As String
        Dim node As XmlElement
        Try
            Dim path As String = Server.MapPath("../web.config")
            Dim xml As New XmlDocument
            xml.Load(path)
            Dim zhi As String = ""
            Dim xnl As XmlNodeList = xml.DocumentElement.SelectNodes("*")
            For Each node In xnl
                If node.Name.ToLower = "appsettings" Then
                    Dim xnl2 As XmlNodeList
                    xnl2 = node.SelectNodes("add")
                    If xnl2.Count > 0 Then
                        For Each node2 As XmlElement In xnl2
                            If node2.Attributes("key").InnerXml = ming Then
                                zhi = node2.Attributes("value").Value
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            Return zhi
        Catch ex As Exception
            ' The error text is returned in place of a value, so Page_Load puts it into the text
            ' box.
            Return "提示：意外错误！" & ex.Message
        End Try

    End Function

End Class
