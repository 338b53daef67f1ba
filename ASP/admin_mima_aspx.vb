Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class admin_mima_aspx
        Inherits Global.admin_mima

        ''' <summary>
        ''' Shared by every instance of the page, so the dependency list below is built once per
        ''' application domain and reused on later requests.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped list of four files (the page markup and code-behind, and the toolbar
        ''' control markup and code-behind) that FrameworkInitialize attaches to each new instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/mima.aspx"
            ' Only the first construction fills the shared list; the flag is set after the list is
            ' stored, so later constructors skip the whole block.
            If Not __initialized Then
                ' A VB array bound of 3 gives four slots, indexes 0 through 3, one for each file
                ' below.
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/mima.aspx"
                dependencies(1) = "~/admin/mima.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This sits outside the one-time block, so it is applied on every construction and
            ' therefore to every request served by this page.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based event binding, so Page_Load and btn_save_Click in
        ''' admin_mima run only because of their Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
            ' The title has no child controls and is drawn through this delegate at render time,
            ' so the configured school name is read when the page renders rather than when it is
            ' built.
            title.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control3))
            Return title
        End Function

        Private Sub __Render__control3(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' When the schoolname key is absent, AppSettings returns Nothing and the title holds
            ' only the fixed suffix.
            __w.Write(System.Configuration.ConfigurationManager.AppSettings("schoolname"))
            __w.Write("-修改密码")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            ' Attaching the title through IParserAccessor makes it a child of the head element, so
            ' it renders inside the head tag.
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim ctrl As admin_toolbar_ascx = New admin_toolbar_ascx()
            ' The base class field is set before initialization, so code in admin_mima can reach
            ' the toolbar as soon as the tree exists.
            toolbar1 = ctrl
            ' The toolbar is created with New rather than loaded from its file, so this call gives
            ' it the owning page and runs its own control initialization.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbar1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_user() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            l_user = ctrl
            ' The theme skin is applied before ID and Text are set, so the values assigned here
            ' override any skin values.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "l_user"
            ctrl.Text = ""
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlt_xin() As System.Web.UI.WebControls.TextBox
            Dim ctrl As System.Web.UI.WebControls.TextBox = New System.Web.UI.WebControls.TextBox()
            t_xin = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "t_xin"
            ' In password mode the browser masks typing and the box does not write its value back
            ' into the page, so both boxes are empty again after every submit.
            ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlt_xin2() As System.Web.UI.WebControls.TextBox
            Dim ctrl As System.Web.UI.WebControls.TextBox = New System.Web.UI.WebControls.TextBox()
            t_xin2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "t_xin2"
            ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlbtn_save() As System.Web.UI.WebControls.Button
            Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            btn_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_save"
            ctrl.Text = "确认修改"
            ' The markup's class attribute is passed through as a raw HTML attribute rather than
            ' set through CssClass.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_msg() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            l_msg = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "l_msg"
            ctrl.Text = ""
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            ' The form field is set first so it refers to the form before any children are added.
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx
            Dim userLabel As System.Web.UI.WebControls.Label
            Dim newPassword, newPassword2 As System.Web.UI.WebControls.TextBox
            Dim saveButton As System.Web.UI.WebControls.Button
            Dim msgLabel As System.Web.UI.WebControls.Label
            ' Children are added in document order, with literal markup between them, and this
            ' order is both the render order and the order of the form's Controls collection.
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "   " & vbCrLf & "        <div>" & vbCrLf & "            "))
            toolbar = __BuildControltoolbar1()
            parser.AddParsedSubObject(toolbar)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        </div> <b>密码修改：</b>" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            userLabel = __BuildControll_user()
            parser.AddParsedSubObject(userLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        <b>新密码</b>："))
            newPassword = __BuildControlt_xin()
            parser.AddParsedSubObject(newPassword)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        <b>再一次</b>："))
            newPassword2 = __BuildControlt_xin2()
            parser.AddParsedSubObject(newPassword2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            saveButton = __BuildControlbtn_save()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "   " & vbCrLf & "        <b>" & vbCrLf & "            "))
            msgLabel = __BuildControll_msg()
            parser.AddParsedSubObject(msgLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</b>" & vbCrLf & "   " & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As admin_mima_aspx)
            ' Culture is initialized before any control is built, so culture settings are in place
            ' for the whole tree.
            InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The doctype and opening html tag are plain literal text ahead of the head control,
            ' which renders its own head tag.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            ' The closing tags come last, so the head and form render between them.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The base initialization runs first, then the tree is built, so every control field
            ' exists before the load and click handlers use them.
            __BuildControlTree(Me)
            ' The shared list built in the constructor is attached to each instance here.
            AddWrappedFileDependencies(__fileDependencies)
            ' Request validation is switched on here, so dangerous-looking content in the posted
            ' form is rejected when the request collections are first read, for example when the
            ' password boxes load their text.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed constant returned for every instance of this type.
            Return -786431747
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
