Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_wangluo_aspx
        Inherits Global.my_wangluo

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/my/wangluo.aspx"
            If Not __initialized Then
                ' Four entries (indices 0 to 3) cover the page markup, its code-behind and the
                ' toolbutton user control with its code-behind. The compiled page therefore
                ' depends on the embedded control's files as well as its own.
                Dim dependencies(3) As String
                dependencies(0) = "~/my/wangluo.aspx"
                dependencies(1) = "~/my/wangluo.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                ' The list is wrapped once, in the first constructor, because __initialized and
                ' __fileDependencies are Shared. Every later instance reuses the same object in
                ' FrameworkInitialize.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. Setting it in the constructor applies it to
            ' each request this page instance serves.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False stops the framework from wiring handlers by method name.
                ' Page_Load in the code-behind still runs because it is bound with a Handles
                ' clause.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Dim parser As System.Web.UI.IParserAccessor = title
            ' The literal child becomes the text rendered inside the title element.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("网络资源"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            ' Href is set through the property, while the other attributes are written raw through
            ' IAttributeAccessor and render exactly as given.
            link.Href = "../css/form.css"
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control3()
            Dim link As System.Web.UI.HtmlControls.HtmlLink
            Dim parser As System.Web.UI.IParserAccessor = head
            ' The title is added before the stylesheet link, so it renders first inside the head.
            parser.AddParsedSubObject(title)
            link = __BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim control As New my_toolbutton_ascx()
            ' The page's toolbutton1 field is assigned before the control is initialized, so page
            ' code can reach the same instance that goes into the tree.
            toolbutton1 = control
            ' This ties the user control to the hosting page so it takes part in that page's
            ' lifecycle.
            control.InitializeAsUserControl(Me.Page)
            control.ID = "toolbutton1"
            Return control
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            ' The form gets no child controls. The delegate writes its inner markup directly at
            ' render time, so url must already be set by then.
            form.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        Private Sub __Renderform1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "        " & vbCrLf & "        <iframe src=""")
            ' url is filled by Page_Load. HtmlAttributeEncode escapes quotes and ampersands so the
            ' whole query string stays inside the src attribute; for example "&mm=" is written as
            ' "&amp;mm=".
            __w.Write(System.Web.HttpUtility.HtmlAttributeEncode(url))
            __w.Write(""" style=""width: 100%; height: 390px;"" id=""WW"" name=""WW""  frameborder=""0""></iframe>        " & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_wangluo_aspx)
            ' Culture is set up before any child control is created, so every control built below
            ' sees it.
            InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim toolbutton As my_toolbutton_ascx
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The AddParsedSubObject calls fix the render order: the doctype and opening html tag,
            ' then the head, the opening body tag, the toolbutton, the form, and finally the
            ' closing tags.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            toolbutton = __BuildControltoolbutton1()
            parser.AddParsedSubObject(toolbutton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The base class initializes first. Building the tree here means every control exists
            ' before Load, where url is computed.
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Values read later from form fields, the query string or cookies, including the
            ' mycount cookie in Page_Load, are checked by request validation when they are first
            ' accessed.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' This is a constant returned for this page type; it is not computed at runtime.
            Return -2037979495
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The request goes straight through to the base page pipeline.
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
