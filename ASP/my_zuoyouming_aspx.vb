Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds the control tree for ~/my/zuoyouming.aspx on top of my_zuoyouming: a head with the
    ''' stylesheet, then a form holding the toolbar, a multi-line text box, a save button and a
    ''' message label. Each builder assigns its control to the matching field, such as T_zuoyouming
    ''' or Btn_save, so code in the base class can reach it.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_zuoyouming_aspx
        Inherits Global.my_zuoyouming

        ''' <summary>
        ''' Shared by all instances; it becomes True once the dependency list below has been
        ''' wrapped.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/my/zuoyouming.aspx"
            ' The check runs on every construction, but the list is built and wrapped only the
            ' first time this type is constructed.
            If Not __initialized Then
                ' The bound 3 gives indexes 0 to 3, four entries: this page, its code file, the
                ' toolbar control and its code file.
                Dim dependencies(3) As String
                dependencies(0) = "~/my/zuoyouming.aspx"
                dependencies(1) = "~/my/zuoyouming.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout counts seconds; 30,000,000 seconds is roughly 347 days.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Return New HtmlTitle()
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            ' These attributes go through IAttributeAccessor because HtmlLink has no typed
            ' property for rel, type or media.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = Me.__BuildControl__control3()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = Me.__BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim ctrl As New my_toolbutton_ascx()
            Me.toolbutton1 = ctrl
            ' This runs the toolbar's FrameworkInitialize, which builds its link markup before the
            ' control joins this page's tree.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbutton1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlT_zuoyouming() As TextBox
            Dim ctrl As New TextBox()
            Me.T_zuoyouming = ctrl
            ' The skin is applied first, so the ID, size and mode set below take precedence over
            ' it.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "T_zuoyouming"
            ctrl.Height = New Unit(140.0R, UnitType.Pixel)
            ' A multi-line TextBox renders as a textarea, and ASP.NET writes no maxlength
            ' attribute for it, so this 200 by itself limits nothing in the rendered box.
            ctrl.MaxLength = 200
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.Width = New Unit(493.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlBtn_save() As Button
            Dim ctrl As New Button()
            Me.Btn_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Btn_save"
            ctrl.Text = "保存"
            ctrl.CssClass = "btn"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmessage() As Label
            Dim ctrl As New Label()
            ' The label starts with no text and shows nothing until code sets Text.
            Me.message = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "message"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            ' The toolbar is built before the other controls and becomes the form's first child,
            ' ahead of the heading text.
            Dim toolbar As my_toolbutton_ascx = Me.__BuildControltoolbutton1()
            Dim textBox As TextBox
            Dim saveButton As Button
            Dim messageLabel As Label
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(toolbar)
            ' Literals carry the static markup between controls; render order equals the order of
            ' these calls, so moving one call moves its HTML.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    <strong>座右铭：</strong>书写自己最喜爱的一句话！" & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & vbCrLf & "    <div>" & vbCrLf & "        "))
            textBox = Me.__BuildControlT_zuoyouming()
            parser.AddParsedSubObject(textBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        "))
            saveButton = Me.__BuildControlBtn_save()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            messageLabel = Me.__BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_zuoyouming_aspx)
            ' Culture is set before any control exists, so every control created below formats
            ' with it.
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            ' Adds the shared list to the response's file dependencies, so a change to any of the
            ' four files invalidates output that depends on them.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' After this call, reading a posted value that contains markup, such as a tag typed
            ' into the text box, throws HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' Identifies this page type in view state; changing the value makes view state posted
            ' from pages already open fail to match.
            Return 72795224
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
