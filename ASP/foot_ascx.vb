Imports System.Configuration
Imports System.Web.UI

Namespace ASP
Public Class foot_ascx
    Inherits Global.foot

    ''' <summary>
    ''' Shared by all instances; it is set on first construction and not read anywhere else here.
    ''' </summary>
    Private Shared initialized As Boolean

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/foot.ascx"
        If Not initialized Then
            initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Returning False stops handlers such as Page_Load from being wired up automatically
            ' by name.
            Return False
        End Get
    End Property

    Private Sub BuildControlTree(ByVal ctrl As foot_ascx)
        ' The control renders through RenderControl1 instead of through its child controls.
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderControl1))
    End Sub

    Private Sub RenderControl1(ByVal w As HtmlTextWriter, ByVal parameterContainer As Control)
        w.Write(vbCrLf & vbCrLf & "<center>" & vbCrLf & "<span>" & vbCrLf & "Copyright  2000 - ")
        ' The year comes from the server clock at each render.
        w.Write(Now.Year)
        w.Write(" 协作式电子备课系统." & vbCrLf)
        ' A missing key yields Nothing, which writes no text.
        w.Write(ConfigurationManager.AppSettings("schoolname"))
        w.Write(vbCrLf & "<br />" & vbCrLf & "技术支持")
        w.Write(ConfigurationManager.AppSettings("mastermessage"))
        w.Write(vbCrLf & "<br />" & vbCrLf & " " & vbCrLf & " </span>" & vbCrLf & "</center>")
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Installs the render delegate after the base setup.
        BuildControlTree(Me)
    End Sub

End Class
End Namespace
