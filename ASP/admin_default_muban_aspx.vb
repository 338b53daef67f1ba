Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds this page's control tree when the framework initializes it: a head with a title, then
    ''' a form holding the toolbar user control, the banner drop-down, the save button and a status
    ''' label. Each control is stored in the matching field of the base page as it is built, so the
    ''' base page's Handles clauses and code work on these instances. The form's markup is written
    ''' by __Renderform1, which renders the four children by position and inserts the base page's
    ''' No_banner value into a thumbnail path. The file-dependency list is shared and built once by
    ''' the first constructor, then attached to each instance in FrameworkInitialize.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_default_muban_aspx
        Inherits Global.admin_default_muban

        ''' <summary>
        ''' Shared flag set by the first constructor, so the dependency list is built once per
        ''' application domain instead of on every request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/default_muban.aspx"
            If Not __initialized Then
                ' A Visual Basic array bound is the highest index, so this holds four entries, 0
                ' through 3.
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/default_muban.aspx"
                dependencies(1) = "~/admin/default_muban.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400).
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops handlers from being bound by method name, so only the base page's
        ''' Handles clauses connect Load and the control events.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("登陆模板"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim toolbar As New admin_toolbar_ascx()
            ' Assigning the WithEvents field attaches the base page's Handles handlers for this
            ' control.
            toolbar1 = toolbar
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbar1"
            Return toolbar
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldrop_banner() As DropDownList
            Dim dropDown As New DropDownList()
            drop_banner = dropDown
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "drop_banner"
            ' Each selection change posts back, which reruns Page_Load so No_banner and the
            ' thumbnail follow the new choice.
            dropDown.AutoPostBack = True
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_zidingyi_save() As Button
            Dim saveButton As New Button()
            btn_zidingyi_save = saveButton
            saveButton.ApplyStyleSheetSkin(Me)
            saveButton.ID = "btn_zidingyi_save"
            saveButton.Text = "保存自定义模板>>"
            ' The button has no CssClass here; the class attribute is set directly.
            DirectCast(saveButton, IAttributeAccessor).SetAttribute("class", "btn")
            Return saveButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControll_show() As Label
            Dim showLabel As New Label()
            l_show = showLabel
            showLabel.ApplyStyleSheetSkin(Me)
            showLabel.ID = "l_show"
            Return showLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx = __BuildControltoolbar1()
            Dim dropDown As DropDownList
            Dim saveButton As Button
            Dim showLabel As Label
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(toolbar)
            dropDown = __BuildControldrop_banner()
            parser.AddParsedSubObject(dropDown)
            saveButton = __BuildControlbtn_zidingyi_save()
            parser.AddParsedSubObject(saveButton)
            showLabel = __BuildControll_show()
            parser.AddParsedSubObject(showLabel)
            ' The form renders through this delegate instead of its default child loop, and
            ' __Renderform1 reads Controls(0) to Controls(3), so the order of the
            ' AddParsedSubObject calls above must stay toolbar, drop-down, button, label.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        Private Sub __Renderform1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & "   ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & " <div >" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "   " & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "   " & vbCrLf & "                           选择样式：")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "                            <br />" & vbCrLf & "                             <img alt=""缩略图""  style=""width:180px;height:110px;"" src=""../css/login/src/")
            ' No_banner holds the selected file name from Page_Load, so "blue.jpg" gives src
            ' "../css/login/src/blue.jpg"; when nothing is selected it is empty and the src ends
            ' at the folder.
            __w.Write(No_banner)
            __w.Write("""/>" & vbCrLf & "                             " & vbCrLf & "                              <hr size=""1"" style=""border:1px #cccccc dotted;""/> " & vbCrLf & "                             ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    <br /><br />" & vbCrLf & "                            ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "       " & vbCrLf & "</div>" & vbCrLf & "    ")
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As admin_default_muban_aspx)
            ' Culture is set before any control is created, so it applies while the tree is built.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            ' The form is built after the head, matching the order of the literal markup around
            ' it.
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            ' Attaches the shared list built in the constructor, so a change to any of the four
            ' listed files invalidates the compiled page.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for the form, query string and cookie values when they
            ' are later read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Fixed value the page framework uses to identify this page type, for example when
            ' checking view state.
            Return 2034994708
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
