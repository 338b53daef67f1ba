''' <summary>
''' Page that lists the rows of the table returned by MIRIRIA_FUNCTION.Bind_xueqi_drop as links to
''' show.aspx, passing the tea query value along. Page_Load builds the list as HTML text in
''' Str_XueQi, and the page's render code writes that text inside the form.
''' </summary>
Public Class choose_xueqi
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public Str_XueQi As String

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim miriria As New MIRIRIA_FUNCTION
        Dim ds As DataTable
        Dim s As String = ""
        Dim i As Integer
        ds = New DataTable

        s = System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))
        ds = miriria.Bind_xueqi_drop()
        Str_XueQi = ""
        For i = 0 To ds.Rows.Count - 1
            ' Each query value is URL-encoded, then the whole URL is attribute-encoded for the
            ' href. An empty table leaves Str_XueQi empty.
            Dim href As String = System.Web.HttpUtility.HtmlAttributeEncode("show.aspx?tea=" + System.Web.HttpUtility.UrlEncode(s) + "&xueqi=" + System.Web.HttpUtility.UrlEncode(Convert.ToString(ds.Rows(i).Item("学期"))))
            ' Classes alternate by row index: rows 0 and 2 get xg, and row 1 gets gr.
            If (i Mod 2 = 0) Then
                Str_XueQi += "<li><a href=""" + href + """ class=""xg"" rel=""nofollow"" target=_parent>" + ds.Rows(i).Item("说明") + "</a></li>"
            Else
                Str_XueQi += "<li><a href=""" + href + """ class=""gr"" rel=""nofollow"" target=_parent>" + ds.Rows(i).Item("说明") + "</a></li>"
            End If
        Next
        miriria = Nothing
    End Sub
End Class
