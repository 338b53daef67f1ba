Partial Public Class print_1
    Inherits System.Web.UI.Page
    
    ''' <summary>
    ''' The name, url and title values may come from any request collection. They are URL-decoded
    ''' and passed to Print_add. One specific success message is reduced to "OK".
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim name As String = Request("name")
        Dim url As String = Request("url")
        Dim title As String = Request("title")
        name = Server.UrlDecode(name)
        url = Server.UrlDecode(url)
        title = Server.UrlDecode(title)
        Dim MIRIRIA_FUNCTION As New MIRIRIA_FUNCTION
            Dim returnstr As String = MIRIRIA_FUNCTION.Print_add(name, url, title)
            If returnstr = "<font color=blue>提示：添加正确</font>" Then
                returnstr = "OK"
            End If
            Response.Write(returnstr)
            ' Ending here sends only returnstr, so none of the page markup built for dayin_1.aspx
            ' is rendered.
            Response.End()
        MIRIRIA_FUNCTION = Nothing
    End Sub
End Class
