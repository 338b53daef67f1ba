Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Builds the control tree for ~/my/gonggao.aspx on the my_gonggao base class. This page reads
    ''' no string resource, so all of its static markup is inline.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class my_gonggao_aspx
        Inherits Global.my_gonggao

        ''' <summary>
        ''' Shared flag: the dependency list is built on the first construction in the application
        ''' domain and reused after that.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/my/gonggao.aspx"
            If Not __initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/my/gonggao.aspx"
                dependencies(1) = "~/my/gonggao.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                ' The page, its code-behind, and the toolbar control with its code-behind are
                ' wrapped into one object held in the shared field.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' At 30000000 seconds, about 347 days, the request limit is effectively lifted. It is
            ' set on every construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load are not bound by their names, so my_gonggao must
        ''' attach its handlers another way.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function BuildControlTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' Attributes set through IAttributeAccessor are written as given. The relative Href
        ''' resolves from ~/my/ to ~/css/form.css.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function BuildControlStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        ''' <summary>
        ''' The title is added first and the stylesheet link second; this call order is the output
        ''' order inside head.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function BuildControlHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildControlTitle()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Dim link As HtmlLink = BuildControlStyleLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        ''' <summary>
        ''' The field is assigned and the control is bound to this page through
        ''' InitializeAsUserControl before it gets its ID and joins form1.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim ctrl As New my_toolbutton_ascx()
            toolbutton1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbutton1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Height, width and TextMode are set after the skin, so they override any skin values.
        ''' MultiLine makes the box render as a textarea of 308 by 66 pixels.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlt_neirong() As TextBox
            Dim ctrl As New TextBox()
            t_neirong = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "t_neirong"
            ctrl.Height = New Unit(66.0R, UnitType.Pixel)
            ctrl.MaxLength = 80
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.Width = New Unit(308.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtn_save() As Button
            Dim ctrl As New Button()
            btn_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_save"
            ctrl.Text = "保存"
            ctrl.CssClass = "btn"
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlMessage() As Label
            Dim ctrl As New Label()
            Message = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Message"
            ' FromArgb(255, 51, 0) means red 255, green 51 and blue 0. This gives a bold
            ' orange-red, which L_all uses as well.
            ctrl.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlL_all() As Label
            Dim ctrl As New Label()
            L_all = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "L_all"
            ctrl.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the toolbar, the heading text, t_neirong, btn_save, Message and L_all to form1, in
        ''' that order, with literal markup between them.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div dir=""ltr"">" & vbCrLf & "    "))
            Dim toolbutton As my_toolbutton_ascx = __BuildControltoolbutton1()
            parser.AddParsedSubObject(toolbutton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <strong>个人公告：</strong> 显示在个人主页左侧，提示他人注意的问题或者自己希望具有提示作用的语句（40字内）！   " & vbCrLf & "     <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "     "))
            Dim content As TextBox = __BuildControlt_neirong()
            parser.AddParsedSubObject(content)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "     <br /><br />" & vbCrLf & "     "))
            Dim saveButton As Button = __BuildControlbtn_save()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "    " & vbCrLf & "         "))
            Dim messageLabel As Label = __BuildControlMessage()
            parser.AddParsedSubObject(messageLabel)
            ' The fixed 150-pixel height with overflow:auto keeps long L_all text inside a
            ' scrolling box.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <br /><br />" & vbCrLf & "      <div style=""height:150px; overflow:auto;"">" & vbCrLf & "         "))
            Dim allLabel As Label = __BuildControlL_all()
            parser.AddParsedSubObject(allLabel)
            parser.AddParsedSubObject(New LiteralControl("         " & vbCrLf & "      </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Culture is initialized before the first control is created. The page then receives the
        ''' doctype and html opening, the head, the body opening, form1 and the closing tags.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As my_gonggao_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' No string resource pointer is set, because every literal is inline. The steps run as
            ' base set-up, tree, dependencies, then input validation.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' From here on, reading a posted value that holds markup-like text throws
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed per-type constant that the framework uses when checking view state. Posted
            ' view state validates only while it stays the same.
            Return 854987318
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing; the base page handles the whole request.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
