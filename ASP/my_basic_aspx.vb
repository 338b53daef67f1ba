Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds the control tree for ~/my/basic.aspx on top of the my_basic base class. Each builder
    ''' below creates one control, stores it in the base class's field of the same name and returns
    ''' it for the caller to add to its parent.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_basic_aspx
        Inherits Global.my_basic

        ''' <summary>
        ''' Shared by every instance in the application domain, so the set-up block in the
        ''' constructor does its work only on the first construction.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Filled once from ReadStringResource and handed to SetStringResourcePointer on each
        ''' request. The resource-based literal inside p_edit reads its text from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the dependency list, wrapped once and then added to every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/my/basic.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(3) {}
                dependencies(0) = "~/my/basic.aspx"
                dependencies(1) = "~/my/basic.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                ' The four files are the page, its code-behind, and the toolbar user control with
                ' its code-behind. Wrapping them once lets later instances reuse the same object.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout counts seconds, so 30000000 allows about 347 days (30000000 / 86400)
            ' per request. It is reassigned on every construction, outside the one-time block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops the framework from binding handlers such as Page_Load by their
        ''' names. Handlers in my_basic therefore run only if they are attached another way.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' The rel, type and media values go through IAttributeAccessor and are written out as
        ''' given, while Href is a property. From ~/my/ the relative path reaches ~/css/form.css.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        ''' <summary>
        ''' Adds the title before the link, and that order is the order they appear inside the head
        ''' element.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim headTitle As HtmlTitle = Me.__BuildControl__control3()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(headTitle)
            link = Me.__BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        ''' <summary>
        ''' The field is set before InitializeAsUserControl binds the control to this page. The ID
        ''' is assigned last, just before form1 adds the control.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim toolButton As New my_toolbutton_ascx()
            Me.toolbutton1 = toolButton
            toolButton.InitializeAsUserControl(Me.Page)
            toolButton.ID = "toolbutton1"
            Return toolButton
        End Function

        ''' <summary>
        ''' The skin is applied before the ID and any other property, so values set after it win
        ''' over skin values.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlL_basic() As Label
            Dim basicLabel As New Label()
            Me.L_basic = basicLabel
            basicLabel.ApplyStyleSheetSkin(Me)
            basicLabel.ID = "L_basic"
            Return basicLabel
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtn_xiugai() As Button
            Dim editButton As New Button()
            Me.btn_xiugai = editButton
            editButton.ApplyStyleSheetSkin(Me)
            editButton.ID = "btn_xiugai"
            editButton.Text = "修改班级"
            ' The class is set as a raw attribute here, whereas btn_cancel and brn_save use
            ' CssClass.
            CType(editButton, IAttributeAccessor).SetAttribute("class", "btn")
            Return editButton
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlt_banji() As TextBox
            Dim banjiBox As New TextBox()
            Me.t_banji = banjiBox
            banjiBox.ApplyStyleSheetSkin(Me)
            banjiBox.ID = "t_banji"
            ' MaxLength 50 becomes the input's maxlength attribute, which limits typing in the
            ' browser. The box is 169 pixels wide.
            banjiBox.MaxLength = 50
            banjiBox.Width = New Unit(169.0R, UnitType.Pixel)
            Return banjiBox
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtn_cancel() As Button
            Dim cancelButton As New Button()
            Me.btn_cancel = cancelButton
            cancelButton.ApplyStyleSheetSkin(Me)
            cancelButton.ID = "btn_cancel"
            cancelButton.Text = "关闭"
            cancelButton.CssClass = "btn"
            Return cancelButton
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbrn_save() As Button
            Dim saveButton As New Button()
            Me.brn_save = saveButton
            saveButton.ApplyStyleSheetSkin(Me)
            saveButton.ID = "brn_save"
            saveButton.Text = "保存"
            saveButton.CssClass = "btn"
            Return saveButton
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmessage() As Label
            Dim messageLabel As New Label()
            Me.message = messageLabel
            messageLabel.ApplyStyleSheetSkin(Me)
            messageLabel.ID = "message"
            messageLabel.ForeColor = System.Drawing.Color.Red
            Return messageLabel
        End Function

        ''' <summary>
        ''' Builds the edit panel. Visible is set to False below, so neither the panel nor any child
        ''' renders until something sets it to True, yet all children are still created and stored
        ''' in their fields.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlp_edit() As Panel
            Dim editPanel As New Panel()
            Me.p_edit = editPanel
            editPanel.ApplyStyleSheetSkin(Me)
            editPanel.ID = "p_edit"
            editPanel.BorderStyle = BorderStyle.Groove
            Dim banjiBox As TextBox
            Dim cancelButton As Button
            Dim saveButton As Button
            Dim messageLabel As Label
            Dim parser As IParserAccessor
            ' A two-pixel groove border, centred content and a fixed 394-pixel width shape the
            ' panel when it is shown.
            editPanel.BorderWidth = New Unit(2.0R, UnitType.Pixel)
            editPanel.HorizontalAlign = HorizontalAlign.Center
            editPanel.Visible = False
            editPanel.Width = New Unit(394.0R, UnitType.Pixel)
            parser = editPanel
            ' Literal markup and controls alternate, and each AddParsedSubObject appends. The call
            ' order therefore fixes the order of text, box, buttons and message on the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <b>输入您现在的任课班级：</b><br />"))
            banjiBox = Me.__BuildControlt_banji()
            parser.AddParsedSubObject(banjiBox)
            ' This text is not inline. It is read from the string resource, starting at offset 0
            ' and running 395 characters, with the ASCII-only flag False.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 395, False))
            cancelButton = Me.__BuildControlbtn_cancel()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            saveButton = Me.__BuildControlbrn_save()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "        <br />" & vbCrLf & "        "))
            messageLabel = Me.__BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "    "))
            Return editPanel
        End Function

        ''' <summary>
        ''' Puts the toolbar user control, the static heading, L_basic, btn_xiugai and the hidden
        ''' p_edit into form1, in that order.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim pageForm As New HtmlForm()
            Me.form1 = pageForm
            pageForm.ID = "form1"
            Dim toolButton As my_toolbutton_ascx
            Dim basicLabel As Label
            Dim editButton As Button
            Dim editPanel As Panel
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>"))
            toolButton = Me.__BuildControltoolbutton1()
            parser.AddParsedSubObject(toolButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <strong>个人基本信息：</strong>注意其中的班级格式！" & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "    " & vbCrLf & "   " & vbCrLf & "    <div style=""text-align:left; width:100px;"">" & vbCrLf & "    "))
            basicLabel = Me.__BuildControlL_basic()
            parser.AddParsedSubObject(basicLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            editButton = Me.__BuildControlbtn_xiugai()
            parser.AddParsedSubObject(editButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "    "))
            editPanel = Me.__BuildControlp_edit()
            parser.AddParsedSubObject(editPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & " " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "    "))
            Return pageForm
        End Function

        ''' <summary>
        ''' InitializeCulture runs before any control exists, so the whole tree is built under the
        ''' request's culture. The page then gets the doctype and html opening, the head, the body
        ''' opening, form1 and the closing tags.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_basic_aspx)
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim pageForm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & vbCrLf & "    "))
            pageForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(pageForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, because the p_edit literal built there
            ' reads from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks Form, QueryString and Cookies for validation, so a later read of a value
            ' holding markup-like text throws HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant for this page type. The framework uses it when checking view
        ''' state, so it must stay the same between requests for posted view state to validate.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1125612664
        End Function

        ''' <summary>
        ''' Adds nothing; the base page handles the whole request.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
