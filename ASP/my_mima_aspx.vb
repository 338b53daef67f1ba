' Builds the control tree for the my_mima page: an XHTML head holding a title and a stylesheet
' link, then a form holding a toolbutton user control, two password text boxes, a button and a
' label, joined by literal markup. The constructor fills the shared dependency list once, and
' FrameworkInitialize builds the tree, attaches that list and turns on request validation. Each
' __BuildControl function both creates a control and stores it in the field of the same name that
' Btn_xiugai_Click in my_mima reads. Because of this, the handler works on the instances that are
' rendered and posted back.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_mima_aspx
        Inherits Global.my_mima

        ''' <summary>
        ''' Shared by every instance of the page. It turns true after the first construction, so the
        ''' dependency list is built only once.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped dependency list. FrameworkInitialize passes it to
        ''' AddWrappedFileDependencies on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/my/mima.aspx"
            If Not __initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/my/mima.aspx"
                dependencies(1) = "~/my/mima.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                ' The response is made to depend on these four files, so an output-cached copy of it is
                ' dropped when one of them changes.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is counted in seconds. It is set on every construction, not only
            ' inside the one-time block above.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based event wiring. Page_Load and Btn_xiugai_Click are
        ''' connected only through their Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitle() As System.Web.UI.HtmlControls.HtmlTitle
            Return New System.Web.UI.HtmlControls.HtmlTitle()
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLink() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            ' SetAttribute writes these attributes into the rendered tag as given. Href is the
            ' link's typed property.
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            ' The path is relative to the page's folder ~/my/, so it reaches ~/css/form.css.
            link.Href = "../css/form.css"
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlHead() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControlTitle()
            Dim link As System.Web.UI.HtmlControls.HtmlLink
            Dim parser As System.Web.UI.IParserAccessor = head
            ' Children render in the order they are added, so the title comes before the
            ' stylesheet link.
            parser.AddParsedSubObject(title)
            link = __BuildControlLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim ctrl As New my_toolbutton_ascx()
            toolbutton1 = ctrl
            ' This attaches the user control to this page before it is placed in the form. The ID
            ' is assigned after that call.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbutton1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlt_jiu() As System.Web.UI.WebControls.TextBox
            Dim ctrl As New System.Web.UI.WebControls.TextBox()
            t_jiu = ctrl
            ' The page's style sheet theme is applied first, so the ID and TextMode set below take
            ' precedence over any skin values.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "t_jiu"
            ' In password mode the browser masks the input and the box does not write its value
            ' back into the rendered page. After each click both boxes come back empty.
            ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlt_xin() As System.Web.UI.WebControls.TextBox
            Dim ctrl As New System.Web.UI.WebControls.TextBox()
            t_xin = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "t_xin"
            ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtn_xiugai() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            Btn_xiugai = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Btn_xiugai"
            ctrl.CssClass = "btn"
            ctrl.Text = "点此修改"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_sm() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            L_sm = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "L_sm"
            ' The label starts empty. Btn_xiugai_Click fills it on postback.
            ctrl.Text = ""
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' The field is assigned so that the code-behind's form1 refers to this same
            ' instance.
            form1 = form
            form.ID = "form1"
            ' The toolbutton control is the form's first child, so it renders above the heading
            ' markup.
            Dim toolbutton As my_toolbutton_ascx = __BuildControltoolbutton1()
            Dim oldBox, newBox As System.Web.UI.WebControls.TextBox
            Dim button As System.Web.UI.WebControls.Button
            Dim label As System.Web.UI.WebControls.Label
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(toolbutton)
            ' Literal controls emit their text unchanged. Their position among the
            ' AddParsedSubObject calls sets where the markup lands between the inputs.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    <strong>密码修改：</strong>    " & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & " " & vbCrLf & "    <div>" & vbCrLf & "    旧密码："))
            oldBox = __BuildControlt_jiu()
            parser.AddParsedSubObject(oldBox)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <br />" & vbCrLf & "    新密码："))
            newBox = __BuildControlt_xin()
            parser.AddParsedSubObject(newBox)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <br /><br />" & vbCrLf & "    " & vbCrLf & "        "))
            button = __BuildControlBtn_xiugai()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
            label = __BuildControlL_sm()
            parser.AddParsedSubObject(label)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_mima_aspx)
            ' Culture is set before any child control is created.
            Me.InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The full tree exists right after base initialization, before postback data loads or
            ' the click event is raised.
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Once this is on, reading Form, QueryString or Cookies values that look like markup
            ' raises HttpRequestValidationException. For example, a password typed as "<a" would
            ' fail when t_jiu loads its posted value.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -804548810
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
