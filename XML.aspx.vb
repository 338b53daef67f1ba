Imports System.Xml

''' <summary>
''' Base page holding the controls that xml_aspx creates; clicking the button writes TextBox1's text
''' into the web.config appSettings entry whose key matches xiangmu.
''' </summary>
Public Class XML_page
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''xiangmu 控件。
    '''</summary>
    Protected WithEvents xiangmu As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBox1 控件。
    '''</summary>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button1 控件。
    '''</summary>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''DropDownList1 控件。
    '''</summary>
    Protected WithEvents DropDownList1 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''form1 控件。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            ' The cast assumes the context profile is a DefaultProfile.
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Empty; attached through Handles because automatic event wiring is off.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strConfigPath As String     '配置文件地址
        Dim xmlDoc As XmlDocument
        Dim xNameList As XmlNodeList
        Dim xNodeChildList As XmlNodeList
        Dim xelement As XmlElement
        Dim xelem As XmlElement
        ' MapPath resolves web.config relative to the directory of the current request.
        strConfigPath = Server.MapPath("web.config")
        xmlDoc = New XmlDocument
        xmlDoc.Load(strConfigPath)
        ' The pattern "*" selects only direct child elements of the root, so an appSettings
        ' element nested any deeper is never found.
        xNameList = xmlDoc.DocumentElement.SelectNodes("*")
        For Each xelement In xNameList
            ' Lowercasing makes the section name match in any letter case.
            If xelement.Name.ToLower = "appsettings" Then
                xNodeChildList = xelement.SelectNodes("add")
                If (xNodeChildList.Count > 0) Then
                    For Each xelem In xNodeChildList
                        ' Both sides are lowercased and the input is trimmed, so " SiteName "
                        ' matches key="sitename"; every matching add entry is updated, and the new
                        ' value is written untrimmed.
                        If xelem.Attributes("key").InnerXml.ToLower = xiangmu.Text.Trim.ToLower Then
                            xelem.Attributes("value").Value = TextBox1.Text
                        End If
                    Next
                End If
            End If
        Next
        ' Saves even when no key matched, so the file is rewritten on every click.
        xmlDoc.Save(strConfigPath)
    End Sub
End Class
