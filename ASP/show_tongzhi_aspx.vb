Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    ''' <summary>
    ''' Serves ~/show_tongzhi.aspx by extending show_tongzhi. On each request it builds the fixed
    ''' page markup as a control tree and fills the form1 and l_content fields that Page_Load in the
    ''' base class relies on.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class show_tongzhi_aspx
        Inherits Global.show_tongzhi

        ''' <summary>
        ''' Shared by every instance, so only the first constructor that finds the flag False builds
        ''' the dependency list, and later instances reuse it.
        ''' </summary>
        Private Shared _initialized As Boolean
        Private Shared _fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/show_tongzhi.aspx"
            If Not _initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/show_tongzhi.aspx"
                dependencies(1) = "~/show_tongzhi.aspx.vb"
                ' The list is wrapped once here, and FrameworkInitialize adds the same wrapped
                ' list to every page instance.
                _fileDependencies = GetWrappedFileDependencies(dependencies)
                _initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False turns off name-based event wiring, but Page_Load in show_tongzhi still runs
        ''' because it is attached with Handles Me.Load.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildTitleControl() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim accessor As IParserAccessor = title
            accessor.AddParsedSubObject(New LiteralControl("通知列表"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitleControl()
            Dim accessor As IParserAccessor = head
            accessor.AddParsedSubObject(title)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildContentLabel() As Label
            Dim label As New Label()
            ' The label goes into the l_content field before anything else, so Page_Load can set
            ' its Text once the tree is built.
            l_content = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_content"
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildForm() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim label As Label
            Dim accessor As IParserAccessor = form
            ' The whitespace literals around the label keep the form's markup indentation in the
            ' output.
            accessor.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            label = BuildContentLabel()
            accessor.AddParsedSubObject(label)
            accessor.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As show_tongzhi_aspx)
            ' Culture is set before any child control is added to the page.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim accessor As IParserAccessor = ctrl
            ' Static text and built controls are added in document order: doctype, html, head,
            ' body, form, then the closing tags.
            accessor.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHeadControl()
            accessor.AddParsedSubObject(head)
            accessor.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & "    "))
            form = BuildForm()
            accessor.AddParsedSubObject(form)
            accessor.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Order matters here. The base setup runs first, and the tree must exist before the
            ' Load event. ValidateInput turns on checking of query string, form and cookie values
            ' when they are later read, so reading them in Page_Load can throw on markup-like
            ' content.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(_fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 811019769
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
