''' <summary>
''' Admin page that shows the SuperUser name stored in web.config appSettings and lets the user
''' replace the SuperPass value stored there. Page_Load calls show on every request, postbacks
''' included, and btn_save_Click checks the two password boxes before calling save. Both show and
''' save load the web.config one folder above the page, walk the top-level appSettings sections and
''' match add elements by their key attribute. Neither throws: each catches exceptions and returns
''' message text that the caller puts straight into a label.
''' </summary>
Public Class admin_mima
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx
    Protected WithEvents l_user As Global.System.Web.UI.WebControls.Label
    Protected WithEvents t_xin As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents t_xin2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btn_save As Global.System.Web.UI.WebControls.Button
    Protected WithEvents l_msg As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' Input is trimmed first, so "  abc " counts as length 3 and is rejected, while "abcd"
        ' passes; the trimmed text is what gets stored.
        If t_xin.Text.Trim().Length <= 3 Then
            l_msg.Text = "提示：密码最少4位数！"
        Else
            ' Both sides are trimmed before comparing, so "abcd " and "abcd" count as equal.
            If (t_xin.Text.Trim() = t_xin2.Text.Trim()) Then
                l_msg.Text = save("SuperPass", t_xin.Text.Trim())
            Else
                l_msg.Text = "错误：两次密码不同！"
            End If
        End If
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load fires before the click handler on a postback, so this label is filled from the file
        ' before any save happens.
        l_user.Text = "用户名：" + show("SuperUser")
    End Sub
    Public Function save(ByVal ming As String, ByVal zhi As String) As String
        Try
            ' The path is resolved from the page's own folder, so "../web.config" is the
            ' configuration file one level up.
            Dim fp As String = Server.MapPath("../web.config")
            Dim doc1 As Xml.XmlDocument = New Xml.XmlDocument()
            ' With no resolver set, the document does not fetch external resources while loading.
            doc1.XmlResolver = Nothing
            doc1.Load(fp)
            Dim nl As Xml.XmlNodeList = doc1.DocumentElement.SelectNodes("*")
            For Each nd As Xml.XmlElement In nl
                If (nd.Name.ToLower = "appsettings") Then
                    Dim nf As Xml.XmlNodeList = nd.SelectNodes("add")
                    If (nf.Count > 0) Then
                        For Each f As Xml.XmlElement In nf
                            ' A matching add element that has no key attribute makes this call
                            ' fail with an exception, so the catch returns an error message and
                            ' the file is not saved.
                            If (f.Attributes("key").InnerXml = ming) Then
                                ' Only the first matching add in each section is changed. When no
                                ' key matches, nothing changes, yet the file is still saved and
                                ' the success message is returned.
                                f.Attributes("value").Value = zhi
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            ' The whole document is written back over the file, and ASP.NET restarts the
            ' application whenever web.config changes.
            doc1.Save(fp)
            Return "提示：修改完成！"
        Catch ex As Exception
            Return "提示：修改错误！" + ex.Message
        End Try
    End Function
    Public Function show(ByVal ming As String) As String
        Try
            Dim fp As String = Server.MapPath("../web.config")
            Dim doc1 As Xml.XmlDocument = New Xml.XmlDocument()
            doc1.XmlResolver = Nothing
            doc1.Load(fp)
            ' Starts empty, so a key that is missing returns "".
            Dim v As String = ""
            Dim nl As Xml.XmlNodeList = doc1.DocumentElement.SelectNodes("*")
            For Each nd As Xml.XmlElement In nl
                If (nd.Name.ToLower = "appsettings") Then
                    Dim nf As Xml.XmlNodeList = nd.SelectNodes("add")
                    If (nf.Count > 0) Then
                        For Each f As Xml.XmlElement In nf
                            If (f.Attributes("key").InnerXml = ming) Then
                                ' Exit For leaves only the inner loop, so when several appSettings
                                ' sections hold the key, the last match wins.
                                v = f.Attributes("value").Value
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            Return v
        Catch ex As Exception
            ' The error text is returned as if it were the value, so Page_Load shows it after the
            ' user-name prefix.
            Return "提示：意外错误！" + ex.Message
        End Try
    End Function
End Class
