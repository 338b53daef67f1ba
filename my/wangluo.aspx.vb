Imports System.web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Data.SqlClient

Partial Class my_wangluo
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' The generated render method reads this field for the iframe src. Page_Load assigns it on
    ''' every request, including postbacks, before rendering happens.
    ''' </summary>
    Public url As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        url = "http://www.resource-provider.example/get_smallsize.asp"
        url &= "?user=" & System.Configuration.ConfigurationManager.AppSettings("net_url_user")
        url &= "&mm=" & System.Configuration.ConfigurationManager.AppSettings("net_url_pass")
        url &= "&schooljibie=3"
        ' Each cookie value is decoded and then re-encoded with the response encoding, so an
        ' already escaped value is not escaped twice. For example, "%20" decodes to a space and
        ' re-encodes as "+".
        url &= "&nianji=" & System.Web.HttpUtility.UrlEncode(System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("nianji")), Response.ContentEncoding)
        url &= "&xueke=" & System.Web.HttpUtility.UrlEncode(System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xueke")), Response.ContentEncoding)
        url &= "&xingming=" & System.Web.HttpUtility.UrlEncode(System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming")), Response.ContentEncoding)
        ' The millisecond and second are joined without padding or a separator. For example, 7 ms
        ' at second 42 gives "742".
        url &= "&mima=" & Now.Millisecond.ToString & Now.Second.ToString

    End Sub

End Class
