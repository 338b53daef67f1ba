' Subclass of choose_xueqi that assembles the page's markup at run time. FrameworkInitialize
' builds a control tree of literal XHTML text, a head holding an empty title, and form1, then
' registers the page's two source files as dependencies. The form renders none of its child
' controls; its render delegate writes the base class's Str_XueQi string inside a div. That field
' must therefore be filled during Load, which runs before rendering. The dependency list is
' computed by the first instance and kept in shared fields for later instances.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class choose_xueqi_aspx
        Inherits Global.choose_xueqi

        ''' <summary>
        ''' Set by the first constructed instance so that later instances reuse the list stored in
        ''' __fileDependencies instead of rebuilding it.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/choose_xueqi.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/choose_xueqi.aspx"
                dependencies(1) = "~/choose_xueqi.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, and it is assigned again on every construction of the
            ' page.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' False means Page_Load runs only through its Handles Me.Load clause, not through
                ' name-based automatic event wiring.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Return New System.Web.UI.HtmlControls.HtmlTitle()
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            form.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Renderform1))
            Return form
        End Function

        Private Sub __Renderform1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "    <div>" & vbCrLf & "    ")
            ' Str_XueQi is written without any encoding, so it must already be finished markup;
            ' the base class encodes the link values it puts into it.
            __w.Write(Me.Str_XueQi)
            __w.Write(vbCrLf & "    </div>" & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As choose_xueqi_aspx)
            Me.InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Literal text, head, body opening, form and closing tags are added in document order,
            ' and they render in that same order.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks the request collections for validation; the checks run later, when values such
            ' as the query string are read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -845613215
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
