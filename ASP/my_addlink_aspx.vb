Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP

    ''' <summary>
    ''' Builds the link-adding page's control tree in code and renders its form through a delegate
    ''' that mixes static markup with the child controls. The shared fields below are filled by the
    ''' first instance in each AppDomain and reused by every later one.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_addlink_aspx
        Inherits Global.my_addlink

        ''' <summary>
        ''' Stays False until the first constructor run has stored the dependency list. After that,
        ''' construction skips the block and reads __fileDependencies as it stands.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/my/addlink.aspx"
            If Not __initialized Then
                ' An upper bound of 3 gives four slots: the page, its code file, and the
                ' toolbutton user control with its code file.
                Dim dependencies(3) As String
                dependencies(0) = "~/my/addlink.aspx"
                dependencies(1) = "~/my/addlink.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Unlike the dependency list, this runs on every construction, so each request gets
            ' the same timeout.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            ' The title is created with no children or text, so it renders as an empty title
            ' element.
            Return New HtmlTitle()
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            ' The browser resolves this relative path against the page's URL. From a page under
            ' /my/, it points to the css folder one level up.
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            ' The head renders its children in the order they are added, so the title comes before
            ' the stylesheet link.
            parser.AddParsedSubObject(title)
            link = __BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim ctrl As New my_toolbutton_ascx()
            ' The base class field is set before the control is attached to the page, so the field
            ' and the child in the form are the same instance.
            toolbutton1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbutton1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlT_title() As TextBox
            Dim ctrl As New TextBox()
            T_title = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "T_title"
            ' This renders as a maxlength attribute, which matches the "*小于50字" hint shown next to
            ' the box.
            ctrl.MaxLength = 50
            ctrl.Width = New Unit(493.0, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlT_link() As TextBox
            Dim ctrl As New TextBox()
            T_link = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "T_link"
            ctrl.MaxLength = 255
            ctrl.Width = New Unit(493.0, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlRegularExpressionValidator1() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            RegularExpressionValidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegularExpressionValidator1"
            ' Refers to the text box by the ID set in __BuildControlT_link. Both controls sit in
            ' the same form, so the ID resolves there. An empty box is not checked by this
            ' validator.
            ctrl.ControlToValidate = "T_link"
            ctrl.ErrorMessage = "RegularExpressionValidator"
            ctrl.ValidationExpression = "http(s)?://([\w-]+\.)+[\w-]+(/[\w- ./?%&=]*)?"
            Dim parser As IParserAccessor = ctrl
            ' A literal child of a validator becomes its Text. That Chinese message is shown
            ' inline, while ErrorMessage above is only used in a validation summary.
            parser.AddParsedSubObject(New LiteralControl("请输入正确的网址！"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlch_all() As CheckBox
            Dim ctrl As New CheckBox()
            ch_all = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ch_all"
            ' Checked on first load, so a link is offered as public unless the user clears the
            ' box. After a postback, the posted state replaces this default.
            ctrl.Checked = True
            ctrl.Text = "推荐为公共资源"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtn_save() As Button
            Dim ctrl As New Button()
            Btn_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Btn_save"
            ctrl.Text = "保存"
            ctrl.CssClass = "btn"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmessage() As Label
            Dim ctrl As New Label()
            message = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "message"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As my_toolbutton_ascx = __BuildControltoolbutton1()
            Dim titleBox, linkBox As TextBox
            Dim validator As RegularExpressionValidator
            Dim allCheck As CheckBox
            Dim saveButton As Button
            Dim messageLabel As Label
            Dim parser As IParserAccessor = form
            ' __Renderform1 reads the children by position: 0 toolbar, 1 title, 2 link, 3
            ' validator, 4 checkbox, 5 save button, 6 message. Changing the order of adds here
            ' moves controls into the wrong markup slots.
            parser.AddParsedSubObject(toolbar)
            titleBox = __BuildControlT_title()
            parser.AddParsedSubObject(titleBox)
            linkBox = __BuildControlT_link()
            parser.AddParsedSubObject(linkBox)
            validator = __BuildControlRegularExpressionValidator1()
            parser.AddParsedSubObject(validator)
            allCheck = __BuildControlch_all()
            parser.AddParsedSubObject(allCheck)
            saveButton = __BuildControlBtn_save()
            parser.AddParsedSubObject(saveButton)
            messageLabel = __BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            ' The delegate replaces the default rendering of the form's children. HtmlForm still
            ' writes its own form tag around them.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        ''' <summary>
        ''' parameterContainer is form1, so each Controls(n) below is the nth child added in
        ''' __BuildControlform1.
        ''' </summary>
        Private Sub __Renderform1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & "    <strong>推荐优秀的教学资源链接：</strong>" & vbCrLf & "    如果不选择为公共资源，则只有自己能够看到！" & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "    " & vbCrLf & "    <div>" & vbCrLf & "        标题：")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "        *小于50字<br /><br />" & vbCrLf & "        地址：")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "        *小于255字<br />" & vbCrLf & "        ")
            ' The validator is rendered directly under the address box, so its message appears
            ' beside the field it checks.
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "        <br /><br />" & vbCrLf & "        ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "        <br />" & vbCrLf & "        ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        " & vbCrLf & "        <div style=""overflow:auto;height:150px; width:98%;"">      " & vbCrLf & "        ")
            ' mylink is read at render time and written as it stands inside the scrolling div. Its
            ' value after the page events is what appears.
            __w.Write(mylink)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    ")
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_addlink_aspx)
            ' Culture is set up before any control is created, so the controls are built under the
            ' request's culture.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' Literal text and controls are added in document order. The doctype and opening html
            ' tag have to be first.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialisation runs first, then the tree is built, then the shared
            ' dependency list from the constructor is attached.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Marks the form, query string and cookies for request validation. They are checked
            ' when first read, not here.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' This value must not change between requests, because view state posted back to this
            ' page is checked against it.
            Return -119863264
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
