' Builds the control tree of a notice-posting page and serves it through the inherited page class
' guanli_tongzhi. The root builder emits the document shell, the head and a multipart form. The
' form holds a tool-button user control, an input panel (title, checkbox, multi-line content,
' NeatUpload file input, submit button), a message label, a hidden progress bar and a list label.
' Each builder stores its control in the inherited field of the same name, so code in the base
' class can read and change these controls after FrameworkInitialize has run.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Brettle.Web.NeatUpload

Namespace ASP
''' <summary>
''' Applies to the shared page type; everything shared between requests lives in the two Shared
''' fields below.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class my_tongzhi_aspx
    Inherits Global.guanli_tongzhi

    ''' <summary>
    ''' Flips to True after the first construction in the application domain, so the dependency list
    ''' is built only once.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the dependency list in the wrapped form that AddWrappedFileDependencies later takes
    ''' for every instance.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Every request creates a new instance, so the virtual path and script timeout are set
        ' each time, but the dependency array is built only on the first pass.
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/my/tongzhi.aspx"
        If Not my_tongzhi_aspx.__initialized Then
            ' A VB array declared with upper bound 3 has four slots, indices 0 to 3, which is
            ' exactly the four paths below.
            Dim dependencies(3) As String
            dependencies(0) = "~/my/tongzhi.aspx"
            dependencies(1) = "~/my/tongzhi.aspx.vb"
            dependencies(2) = "~/my/toolbutton.ascx"
            dependencies(3) = "~/my/toolbutton.ascx.vb"
            my_tongzhi_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            my_tongzhi_aspx.__initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 lets a request run for about 347 days before
        ' the runtime stops it.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False stops ASP.NET from wiring handlers such as Page_Load by name, so any page
    ''' events must be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlTitle
        Return New HtmlTitle()
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlLink
        Dim ctrl As New HtmlLink()
        ' The rel, type and media values go through IAttributeAccessor because HtmlLink only
        ' exposes Href as a typed property.
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        ctrl.Href = "../css/form.css"
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        DirectCast(ctrl, IAttributeAccessor).SetAttribute("media", "all")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        Dim title As HtmlTitle = Me.__BuildControl__control3()
        Dim link As HtmlLink
        ' Children added through IParserAccessor render in the order they are added, so the title
        ' comes before the stylesheet link.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(title)
        link = Me.__BuildControl__control4()
        parser.AddParsedSubObject(link)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
        Dim ctrl As New my_toolbutton_ascx()
        ' The field is assigned before initialization so that the base class reaches this same
        ' instance.
        Me.toolbutton1 = ctrl
        ' The user control is tied to the owning page before its ID is set, so it joins the page
        ' lifecycle as a child control.
        ctrl.InitializeAsUserControl(Me.Page)
        ctrl.ID = "toolbutton1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlt_biaoti() As TextBox
        Dim ctrl As New TextBox()
        Me.t_biaoti = ctrl
        ' The skin is applied first, so the width and length set afterwards override any theme
        ' values for this box.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "t_biaoti"
        ctrl.Width = New Unit(325.0R, UnitType.Pixel)
        ' MaxLength only becomes a maxlength attribute on the client, so the server still gets
        ' whatever text is posted.
        ctrl.MaxLength = 50
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlch_jinji() As CheckBox
        Dim ctrl As New CheckBox()
        Me.ch_jinji = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ch_jinji"
        ctrl.Text = "紧急"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlt_neirong() As TextBox
        Dim ctrl As New TextBox()
        Me.t_neirong = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "t_neirong"
        ctrl.Height = New Unit(108.0R, UnitType.Pixel)
        ' Multi-line mode renders a textarea, and no MaxLength is set here.
        ctrl.TextMode = TextBoxMode.MultiLine
        ctrl.Width = New Unit(518.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlup() As InputFile
        Dim ctrl As New InputFile()
        Me.up = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "up"
        ' CssClass is set after the skin, so the "btn" class wins over any skin class.
        ctrl.CssClass = "btn"
        ctrl.Width = New Unit(360.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_add() As Button
        Dim ctrl As New Button()
        Me.btn_add = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btn_add"
        ctrl.CssClass = "btn"
        ctrl.Text = "点此发布通知"
        ctrl.Width = New Unit(150.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlpal() As Panel
        Dim ctrl As New Panel()
        Me.pal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "pal"
        Dim titleBox As TextBox
        Dim urgentBox As CheckBox
        Dim contentBox As TextBox
        Dim fileInput As InputFile
        Dim addButton As Button
        Dim parser As IParserAccessor = ctrl
        ' The literal markup and the controls alternate, so the label text sits just before the
        ' control it describes.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <strong>发布通知（选择紧急后，字体用红色表示）：</strong>" & vbCrLf & "            <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "            标题："))
        titleBox = Me.__BuildControlt_biaoti()
        parser.AddParsedSubObject(titleBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        urgentBox = Me.__BuildControlch_jinji()
        parser.AddParsedSubObject(urgentBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            内容："))
        contentBox = Me.__BuildControlt_neirong()
        parser.AddParsedSubObject(contentBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            附件：" & vbCrLf & "            "))
        fileInput = Me.__BuildControlup()
        parser.AddParsedSubObject(fileInput)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        addButton = Me.__BuildControlbtn_add()
        parser.AddParsedSubObject(addButton)
        ' The trailing whitespace literal keeps the panel's inner markup laid out as it was
        ' written.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlMessage() As Label
        Dim ctrl As New Label()
        Me.Message = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Message"
        ' FromArgb(255, 51, 0) sets red 255, green 51 and blue 0, an orange-red for messages.
        ctrl.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
        ctrl.Font.Bold = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControljindu() As ProgressBar
        Dim ctrl As New ProgressBar()
        Me.jindu = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "jindu"
        ctrl.Inline = True
        ctrl.Width = New Unit(600.0R, UnitType.Pixel)
        ctrl.Height = New Unit(50.0R, UnitType.Pixel)
        ctrl.Font.Size = New FontUnit(New Unit(8.0R, UnitType.Point))
        ' The bar starts hidden and does not render until code sets Visible to True.
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControll_list() As Label
        Dim ctrl As New Label()
        Me.l_list = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "l_list"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlForm1() As HtmlForm
        Dim ctrl As New HtmlForm()
        Me.Form1 = ctrl
        ctrl.ID = "Form1"
        ctrl.Method = "post"
        ' multipart/form-data is needed for the browser to send the file chosen in the InputFile
        ' control; without it only the field values arrive.
        ctrl.Enctype = "multipart/form-data"
        ' The locals receive the children in page order: tool buttons, input panel, message,
        ' progress bar, then the list inside a fixed-height scrolling div.
        Dim toolbar As my_toolbutton_ascx
        Dim panel As Panel
        Dim messageLabel As Label
        Dim progress As ProgressBar
        Dim listLabel As Label
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
        toolbar = Me.__BuildControltoolbutton1()
        parser.AddParsedSubObject(toolbar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        panel = Me.__BuildControlpal()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        messageLabel = Me.__BuildControlMessage()
        parser.AddParsedSubObject(messageLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        "))
        progress = Me.__BuildControljindu()
        parser.AddParsedSubObject(progress)
        ' The list label opens a div with height 150px and overflow auto, so long lists scroll
        ' inside that div, not the page.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <hr />" & vbCrLf & "        <div style=""height: 150px; overflow: auto; background-color: #F7F7F7;"">" & vbCrLf & "        <b>已经发布的文件列表：</b><hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "            "))
        listLabel = Me.__BuildControll_list()
        parser.AddParsedSubObject(listLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As my_tongzhi_aspx)
        ' Culture is set before any control is built, so culture-dependent setup inside the
        ' builders sees the right culture.
        Me.InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        ' The page itself is the parser target, so the doctype, head, body and form literals
        ' become the page's direct children.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = Me.__BuildControlForm1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        ' The base setup runs first; building the tree next means the inherited fields are filled
        ' before any later lifecycle stage uses them.
        MyBase.FrameworkInitialize()
        Me.__BuildControlTree(Me)
        ' Each instance registers the shared dependency list, so a change to any of the four files
        ' recompiles the page.
        Me.AddWrappedFileDependencies(my_tongzhi_aspx.__fileDependencies)
        ' ValidateInput turns on request validation, so reading form, query string or cookie
        ' values that look like markup throws an HttpRequestValidationException.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        ' A fixed constant, identical for every instance and request of this page type.
        Return 1790820483
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Hands the request to the base page, which runs the full lifecycle, including
        ' FrameworkInitialize above.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
