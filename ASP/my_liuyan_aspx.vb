Option Strict On
Option Explicit On


Namespace ASP

    ''' <summary>
    ''' Builds the control tree for ~/my/liuyan.aspx on the my_liuyan base class. The page holds a
    ''' toolbar and one label, L_all, shown inside a scrolling area.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class my_liuyan_aspx
        Inherits Global.my_liuyan

        ''' <summary>
        ''' Shared across instances, so the dependency block runs only on the first construction in
        ''' the application domain.
        ''' </summary>
        Private Shared __initialized As Boolean

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Calls the my_liuyan constructor explicitly before anything else runs. VB would
            ' insert the same call if it were left out.
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/my/liuyan.aspx"
            If Not __initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/my/liuyan.aspx"
                dependencies(1) = "~/my/liuyan.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                ' Wraps the page, its code-behind and the toolbar files once, so every later
                ' instance reuses the same object.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400). It is
            ' set on every construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers are not bound by their names, so my_liuyan must attach them another
        ''' way.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As Global.System.Web.UI.HtmlControls.HtmlTitle
            Return New Global.System.Web.UI.HtmlControls.HtmlTitle()
        End Function

        ''' <summary>
        ''' From ~/my/ the relative Href reaches ~/css/form.css. Rel, type and media are written
        ''' through IAttributeAccessor exactly as given.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim link As Global.System.Web.UI.HtmlControls.HtmlLink = New Global.System.Web.UI.HtmlControls.HtmlLink()
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        ''' <summary>
        ''' The title is added before the link, and that is the order both appear inside head.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As Global.System.Web.UI.HtmlControls.HtmlHead
            Dim head As Global.System.Web.UI.HtmlControls.HtmlHead = New Global.System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As Global.System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
            Dim link As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim parser As Global.System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = Me.__BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        ''' <summary>
        ''' __BuildControlTree adds this control straight to the page after the body opening tag. It
        ''' sits outside form1, not inside the form as on the other pages.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltoolbutton1() As Global.ASP.my_toolbutton_ascx
            Dim toolbutton As Global.ASP.my_toolbutton_ascx = New Global.ASP.my_toolbutton_ascx()
            Me.toolbutton1 = toolbutton
            toolbutton.InitializeAsUserControl(Me.Page)
            toolbutton.ID = "toolbutton1"
            Return toolbutton
        End Function

        ''' <summary>
        ''' L_all gets only the skin and its ID here, with no colour or font, unlike the L_all on
        ''' the gonggao page.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlL_all() As Global.System.Web.UI.WebControls.Label
            Dim label As Global.System.Web.UI.WebControls.Label = New Global.System.Web.UI.WebControls.Label()
            Me.L_all = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_all"
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm = New Global.System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim label As Global.System.Web.UI.WebControls.Label
            Dim parser As Global.System.Web.UI.IParserAccessor = form
            ' One literal carries the heading and the opening of a 320-pixel scrolling div, so
            ' whatever L_all shows scrolls inside that div.
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    <div dir=""ltr"">" & vbCrLf & "    " & vbCrLf & "     <strong>查看留言：</strong> 查看同事给自己的悄悄话！   " & vbCrLf & "     <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "     " & vbCrLf & "     " & vbCrLf & "     " & vbCrLf & "     <div style=""height:320px; overflow:auto;"">" & vbCrLf & "       "))
            label = Me.__BuildControlL_all()
            parser.AddParsedSubObject(label)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "     </div>" & vbCrLf & "     <br /><br />" & vbCrLf & "         " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As my_liuyan_aspx)
            ' Culture is set before any control is built. The page then gets the doctype and html
            ' opening, the head, the body tag, the toolbar, form1 and the closing tags, in the
            ' order added.
            Me.InitializeCulture()
            Dim head As Global.System.Web.UI.HtmlControls.HtmlHead
            Dim toolbutton As Global.ASP.my_toolbutton_ascx
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim parser As Global.System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<body>"))
            toolbutton = Me.__BuildControltoolbutton1()
            parser.AddParsedSubObject(toolbutton)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "     "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The steps run as base set-up, tree, dependency registration, then input validation.
            ' No string resource is used, because all literals are inline.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed constant per page type that the framework uses when checking view state. It
            ' must stay the same between requests.
            Return 459518969
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            ' Adds nothing; the base page handles the whole request.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
