' Builds the whole control tree of the page at ~/my/res_guan.aspx on top of the my_res_guan class.
' The tree holds a head with a title, stylesheets and scripts, then a form with the toolbutton
' user control, a message label, two drop-down lists, a button and a paged GridView with ten fixed
' columns. FrameworkInitialize drives the build: it points the page at the shared string resource,
' runs __BuildControlTree, which calls the __BuildControl* builders in document order, and then
' attaches the file dependencies. Each builder also stores its control in the matching inherited
' field, so code in my_res_guan works on the same instances that are rendered.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class served for the request; everything declared in markup is created here, while fields
''' such as g, drop_xueqi and l_message come from my_res_guan.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class my_res_guan_aspx
    Inherits Global.my_res_guan

    ''' <summary>
    ''' Shared across all instances in the application domain, so the string resource is read and
    ''' the dependency list is built only by the first constructor call.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Backs CreateResourceBasedLiteralControl; the offsets 0/789 and 789/493 used below index into
    ''' this resource.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the four dependency paths, built once and reattached to each request in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every instance, before the shared setup, because per-page path resolution relies
        ' on it.
        Me.AppRelativeVirtualPath = "~/my/res_guan.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A VB array declared with (3) has four elements, indices 0 to 3. These four files become
            ' the response's file dependencies (for output caching).
            Dim dependencies(3) As String
            dependencies(0) = "~/my/res_guan.aspx"
            dependencies(1) = "~/my/res_guan.aspx.vb"
            dependencies(2) = "~/my/toolbutton.ascx"
            dependencies(3) = "~/my/toolbutton.ascx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30,000,000 is roughly 347 days; it is assigned on every
        ' construction and only applies when debug compilation is off.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off name-based wiring of Page_Load and similar methods, so any page
    ''' event handlers in the base class run only if attached some other way.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        ' Supplies the page title text; the head builder adds it as the head's first child.
        Dim titleControl As New HtmlTitle()
        Dim parser As IParserAccessor = titleControl
        parser.AddParsedSubObject(New LiteralControl("无标题页"))
        Return titleControl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        ' rel, type and media go through IAttributeAccessor because HtmlLink only exposes Href as
        ' a property; the page-relative Href resolves against ~/my/.
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        link.Href = "../css/form.css"
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(link, IAttributeAccessor).SetAttribute("media", "all")
        Return link
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        ' Flexigrid stylesheet; the head builder adds it after the script block, not next to
        ' form.css.
        link.Href = "../css/flexigrid/flexigrid.css"
        Return link
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        ' Children render in the order added: title, form.css, the jQuery and flexigrid script
        ' tags, then flexigrid.css; the flexigrid plugin script needs jQuery loaded first.
        Dim headControl As New HtmlHead("head")
        Dim titleControl As HtmlTitle = __BuildControl__control3()
        Dim formLink As HtmlLink
        Dim gridLink As HtmlLink
        Dim parser As IParserAccessor = headControl
        parser.AddParsedSubObject(titleControl)
        formLink = __BuildControl__control4()
        parser.AddParsedSubObject(formLink)
        parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "    <script type=""text/javascript"" src=""../script/jquery-1.7.1.min.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""../script/flexigrid.pack.js""></script>" & vbCrLf & "    "))
        gridLink = __BuildControl__control5()
        parser.AddParsedSubObject(gridLink)
        Return headControl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
        Dim toolButton As New my_toolbutton_ascx()
        ' The inherited field is assigned before setup, and InitializeAsUserControl binds the
        ' code-created user control to the page so it can build its own children.
        toolbutton1 = toolButton
        toolButton.InitializeAsUserControl(Me.Page)
        toolButton.ID = "toolbutton1"
        Return toolButton
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControll_message() As Label
        Dim messageLabel As New Label()
        l_message = messageLabel
        ' The skin is applied before the explicit properties, so the values set here override any
        ' theme skin values.
        messageLabel.ApplyStyleSheetSkin(Me)
        messageLabel.ID = "l_message"
        messageLabel.Font.Size = FontUnit.Small
        Return messageLabel
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldrop_xueqi() As DropDownList
        Dim dropDown As New DropDownList()
        drop_xueqi = dropDown
        dropDown.ApplyStyleSheetSkin(Me)
        dropDown.ID = "drop_xueqi"
        ' A selection change in this list posts back at once; drop_zhouci has no AutoPostBack, so
        ' its value only reaches the server with the next postback, such as a btn_show_res click.
        dropDown.AutoPostBack = True
        dropDown.Width = New Unit(150.0, UnitType.Pixel)
        Return dropDown
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldrop_zhouci() As DropDownList
        Dim dropDown As New DropDownList()
        drop_zhouci = dropDown
        dropDown.ApplyStyleSheetSkin(Me)
        dropDown.ID = "drop_zhouci"
        dropDown.Width = New Unit(80.0, UnitType.Pixel)
        Return dropDown
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtn_show_res() As Button
        Dim showButton As New Button()
        btn_show_res = showButton
        showButton.ApplyStyleSheetSkin(Me)
        showButton.CssClass = "btn"
        showButton.ID = "btn_show_res"
        showButton.Text = "显   示"
        showButton.Width = New Unit(150.0, UnitType.Pixel)
        showButton.Height = New Unit(25.0, UnitType.Pixel)
        Return showButton
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(ByVal __ctrl As PagerSettings)
        ' Pager rows appear both above and below the grid.
        __ctrl.Position = PagerPosition.TopAndBottom
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As BoundField
        Dim field As New BoundField()
        ' DataField must match a column name in the bound data exactly, or binding fails for this
        ' column.
        field.DataField = "标题"
        field.HeaderText = "标题"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As BoundField
        Dim field As New BoundField()
        field.DataField = "类别"
        field.HeaderText = "类别"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As BoundField
        Dim field As New BoundField()
        field.DataField = "阅读次数"
        field.HeaderText = "阅读次数"
        ' Header width 30 px applies to this and the next three count columns; the week column
        ' gets 15 px.
        field.HeaderStyle.Width = New Unit(30.0, UnitType.Pixel)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As BoundField
        Dim field As New BoundField()
        field.DataField = "修改次数"
        field.HeaderText = "修改次数"
        field.HeaderStyle.Width = New Unit(30.0, UnitType.Pixel)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As BoundField
        Dim field As New BoundField()
        field.DataField = "反思次数"
        field.HeaderText = "反思次数"
        field.HeaderStyle.Width = New Unit(30.0, UnitType.Pixel)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As BoundField
        Dim field As New BoundField()
        field.DataField = "评论次数"
        field.HeaderText = "评论次数"
        field.HeaderStyle.Width = New Unit(30.0, UnitType.Pixel)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As BoundField
        Dim field As New BoundField()
        field.DataField = "周次"
        field.HeaderText = "周次"
        field.HeaderStyle.Width = New Unit(15.0, UnitType.Pixel)
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As BoundField
        Dim field As New BoundField()
        field.DataField = "时间"
        field.HeaderText = "时间"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As HyperLinkField
        Dim field As New HyperLinkField()
        field.Text = "【☆在线编辑】"
        ' Seven fields fill {0} to {6} in order; a row whose 号码 is 5 yields a URL starting
        ' ../show_myres.aspx?id=5&biaoti=…, always ending in the fixed jiti=0.
        Dim urlFields(6) As String
        urlFields(0) = "号码"
        urlFields(1) = "标题"
        urlFields(2) = "作者"
        urlFields(3) = "下载地址"
        urlFields(4) = "年级"
        urlFields(5) = "类别"
        urlFields(6) = "学科"
        field.DataNavigateUrlFields = urlFields
        field.DataNavigateUrlFormatString = "../show_myres.aspx?id={0}&biaoti={1}&tea={2}&dizhi={3}&nianji={4}&leibie={5}&xueke={6}&jiti=0"
        ' Opens the target page in a new window, unlike the delete link below, which has no
        ' Target.
        field.Target = "_blank"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As HyperLinkField
        Dim field As New HyperLinkField()
        Dim urlFields(5) As String
        urlFields(0) = "号码"
        urlFields(1) = "学科"
        urlFields(2) = "xueqi"
        urlFields(3) = "类别"
        urlFields(4) = "周次"
        urlFields(5) = "下载地址"
        field.DataNavigateUrlFields = urlFields
        ' Points back at this same page, so the click is a GET request carrying the six row values
        ' in the query string, not a postback.
        field.DataNavigateUrlFormatString = "res_guan.aspx?haoma={0}&xueke={1}&xueqi={2}&leibie={3}&zhouci={4}&dizhi={5}"
        field.Text = "[×删除]"
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As DataControlFieldCollection)
        ' Columns show in the order they are added, title first and delete last; deleteField is
        ' declared early but only added at the end.
        Dim titleField As BoundField = __BuildControl__control8()
        __ctrl.Add(titleField)
        Dim deleteField As HyperLinkField
        Dim categoryField As BoundField = __BuildControl__control9()
        __ctrl.Add(categoryField)
        Dim readField As BoundField = __BuildControl__control10()
        __ctrl.Add(readField)
        Dim editCountField As BoundField = __BuildControl__control11()
        __ctrl.Add(editCountField)
        Dim reflectionField As BoundField = __BuildControl__control12()
        __ctrl.Add(reflectionField)
        Dim commentField As BoundField = __BuildControl__control13()
        __ctrl.Add(commentField)
        Dim weekField As BoundField = __BuildControl__control14()
        __ctrl.Add(weekField)
        Dim timeField As BoundField = __BuildControl__control15()
        __ctrl.Add(timeField)
        Dim editField As HyperLinkField = __BuildControl__control16()
        __ctrl.Add(editField)
        deleteField = __BuildControl__control17()
        __ctrl.Add(deleteField)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
        ' Colours only the pager rows (RGB 237,236,233).
        __ctrl.BackColor = System.Drawing.Color.FromArgb(237, 236, 233)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlg() As GridView
        Dim grid As New GridView()
        g = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "g"
        ' With auto-generation off, only the ten columns added in __BuildControl__control7 appear,
        ' whatever else the data source holds.
        grid.AutoGenerateColumns = False
        grid.AllowPaging = True
        grid.Width = New Unit(100.0, UnitType.Percentage)
        ' Eleven rows per page: 25 rows give pages of 11, 11 and 3, and 11 rows or fewer show a
        ' single page without a pager.
        grid.PageSize = 11
        grid.GridLines = GridLines.Both
        __BuildControl__control6(grid.PagerSettings)
        __BuildControl__control7(grid.Columns)
        __BuildControl__control18(grid.PagerStyle)
        Return grid
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim formControl As New HtmlForm()
        form1 = formControl
        formControl.ID = "form1"
        Dim toolButton As my_toolbutton_ascx
        Dim messageLabel As Label
        Dim termDropDown As DropDownList
        Dim weekDropDown As DropDownList
        Dim showButton As Button
        Dim grid As GridView
        Dim parser As IParserAccessor = formControl
        ' This writes the first 789 bytes of the string resource as literal markup. The
        ' closing literal resumes at offset 789 for 493 bytes, ending at 1282. Both offsets
        ' depend on the resource content and must stay contiguous.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 789, False))
        ' Children are added in render order: resource markup, toolbutton, heading, label, term
        ' list, week label and list, button, rule, grid, closing markup.
        toolButton = __BuildControltoolbutton1()
        parser.AddParsedSubObject(toolButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <strong>资源管理：</strong>" & vbCrLf & "      "))
        messageLabel = __BuildControll_message()
        parser.AddParsedSubObject(messageLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <br />" & vbCrLf & "     <center>" & vbCrLf & "     " & vbCrLf & "      " & vbCrLf & "     <div>" & vbCrLf & "      "))
        termDropDown = __BuildControldrop_xueqi()
        parser.AddParsedSubObject(termDropDown)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      周次:"))
        weekDropDown = __BuildControldrop_zhouci()
        parser.AddParsedSubObject(weekDropDown)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
        showButton = __BuildControlbtn_show_res()
        parser.AddParsedSubObject(showButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      </div>" & vbCrLf & "       </center>" & vbCrLf & "     <hr style=""border:1px #cccccc dotted;""/>" & vbCrLf & "     " & vbCrLf & "   "))
        grid = __BuildControlg()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </div>" & vbCrLf & "   " & vbCrLf & "     "))
        Return formControl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As my_res_guan_aspx)
        ' Runs before any control exists, so culture settings apply to every control built below.
        InitializeCulture()
        Dim headControl As HtmlHead
        Dim formControl As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        headControl = __BuildControl__control2()
        parser.AddParsedSubObject(headControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0px;"">" & vbCrLf & "   " & vbCrLf & "   "))
        formControl = __BuildControlform1()
        parser.AddParsedSubObject(formControl)
        ' Emits the closing markup at page level after the form, taking the resource bytes
        ' straight after those the form's opening literal used.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(789, 493, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must precede __BuildControlTree, since each CreateResourceBasedLiteralControl call reads
        ' through this pointer.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Ties the response to the four files listed in the constructor.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so later reads of form, query string or cookie values that
        ' look like markup raise HttpRequestValidationException.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant, so every instance of this page type reports the same value.
        Return 2084708607
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Delegates the whole request to the base page, which calls FrameworkInitialize and runs
        ' the page life cycle.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
