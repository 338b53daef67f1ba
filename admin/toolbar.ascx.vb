Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.HttpApplication


Partial Public Class admin_toolbar
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' This cast assumes the current context's profile is a DefaultProfile.
    ''' </summary>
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

    ''' <summary>
    ''' Rendering continues only when an "admin" cookie exists and its "logined" subkey equals
    ''' "true". A missing cookie and any other value both redirect to the same login page.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cookie As HttpCookie
        ' This is a relative URL, so it resolves against the path of the current request.
        Dim back As String = "admin_login.aspx"

        If Not IsNothing(Request.Cookies.Get("admin")) Then
            cookie = Request.Cookies.Get("admin")
            If cookie.Item("logined") <> "true" Then
                Response.Redirect(back)
                Exit Sub
            End If
        Else
            Response.Redirect(back)
            Exit Sub
        End If
    End Sub
End Class
