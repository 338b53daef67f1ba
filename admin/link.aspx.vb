Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

''' <summary>
''' Code-behind for the link page: it shows all links in l_link, deletes one link when an id arrives
''' in the query string, and deletes all links on a button click, each time rebuilding the list.
''' </summary>
Public Class admin_link
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' These fields are filled by the page's control-building code; WithEvents lets the Handles
    ''' clauses below bind to them.
    ''' </summary>
    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx

    Protected WithEvents Btn_del As Global.System.Web.UI.WebControls.Button

    Protected WithEvents message As Global.System.Web.UI.WebControls.Label

    Protected WithEvents l_link As Global.System.Web.UI.WebControls.Label

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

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

    Sub bind()
        Dim wfa As MIRIRIA_FUNCTION_ADMIN
        wfa = New MIRIRIA_FUNCTION_ADMIN

        ' A Label renders Text without HTML encoding, so whatever Link_bind_all returns is emitted
        ' as markup.
        l_link.Text = wfa.Link_bind_all

        wfa = Nothing '关闭结果集
    End Sub

    Sub del(ByVal id As Integer)
        Dim wfa As MIRIRIA_FUNCTION_ADMIN
        wfa = New MIRIRIA_FUNCTION_ADMIN

        l_link.Text = wfa.Link_del(id)

        wfa = Nothing '关闭结果集

        Call bind() '重新绑定
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' bind is skipped on postback because ViewState restores l_link.Text; the delete paths
        ' rebind on their own.
        If Not Page.IsPostBack Then

            Call bind()

        End If

        ' This runs on every request while id stays in the query string, postbacks included; the
        ' string is converted to Integer implicitly, so a non-numeric id throws
        ' InvalidCastException.
        If Request.QueryString("id") <> "" Then
            Call del(Request.QueryString("id"))
        End If

    End Sub

    Protected Sub Btn_del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_del.Click

        Dim wfa As MIRIRIA_FUNCTION_ADMIN
        wfa = New MIRIRIA_FUNCTION_ADMIN

        l_link.Text = wfa.Link_del_all

        wfa = Nothing '关闭结果集

        Call bind()

    End Sub
End Class
