' Shows and edits two appSettings entries, "schoolname" and "schoolsn", in the web.config one
' folder above this page. On load, show reads each value and the labels display it HTML-encoded.
' The save button checks the name, then calls save once per key. Each save call loads, edits and
' writes the whole file on its own. Both functions find the entry the same way: root children
' named appSettings in any case, then their add elements matched by key.
Imports System.Xml

Partial Public Class admin_school
    Inherits System.Web.UI.Page

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' If the key is absent, show returns an empty string; if loading fails, the error text is
        ' shown instead.
        Me.l_mch.Text = Server.HtmlEncode(show("schoolname"))
        Me.l_sn.Text = Server.HtmlEncode(show("schoolsn"))
    End Sub

    Protected Sub btn_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save.Click
        ' Length is checked after trimming, so "ab " is rejected while exactly three characters
        ' such as "abc" pass. The serial number has no check and may be empty.
        If t_mch.Text.Trim.Length < 3 Then
            l_msg.Text = "提示：名称请大于3位！"
            Exit Sub
        End If
        l_msg.Text = save("schoolname", t_mch.Text.Trim)
        ' The second message is appended, and the second save runs even if the first one failed.
        l_msg.Text &= save("schoolsn", t_sn.Text.Trim)
    End Sub

    Function save(ByVal ming As String, ByVal zhi As String) As String
        Try
            Dim xx As String = Server.MapPath("../web.config")
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(xx)
            Dim linode As XmlElement
            Dim list As XmlNodeList = doc.DocumentElement.SelectNodes("*")
            For Each linode In list
                If linode.Name.ToLower = "appsettings" Then
                    Dim nodes As XmlNodeList = linode.SelectNodes("add")
                    If nodes.Count > 0 Then
                        For Each xinode As XmlElement In nodes
                            ' Only the add entries are read; each must have key and value
                            ' attributes, else this throws and the catch reports failure.
                            If xinode.Attributes("key").InnerXml = ming Then
                                ' A missing key adds nothing, yet the file is still saved and
                                ' success is returned.
                                xinode.Attributes("value").Value = zhi
                                ' Exit For leaves only the inner loop, so a later appSettings
                                ' section is still searched and can also be updated.
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            doc.Save(xx)
            Return "提示：修改完成！"
        Catch ex As Exception
            Return "提示：修改错误！"
        End Try

    End Function

    Function show(ByVal ming As String) As String
        Try
            Dim xx As String = Server.MapPath("../web.config")
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(xx)
            Dim linode As XmlElement
            Dim sb As String = ""
            Dim list As XmlNodeList = doc.DocumentElement.SelectNodes("*")
            For Each linode In list
                If linode.Name.ToLower = "appsettings" Then
                    Dim nodes As XmlNodeList = linode.SelectNodes("add")
                    If nodes.Count > 0 Then
                        For Each xinode As XmlElement In nodes
                            If xinode.Attributes("key").InnerXml = ming Then
                                ' A match in a later appSettings section overwrites this value.
                                sb = xinode.Attributes("value").Value
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            Return sb
        Catch ex As Exception
            Return "提示：意外错误！" & ex.Message
        End Try

    End Function

End Class
