' Builds the fixed control tree of the show_jihua_all page and hooks it into the page life cycle.
' FrameworkInitialize calls BuildControlTree, which emits the doctype and html literals, then the
' head from BuildHead, then the form from BuildForm1. Each Build method creates one control and
' assigns it to the field of the same name so the code-behind can reach it. It then adds the
' control to its parent through IParserAccessor, in render order. The page's file paths are
' wrapped into shared fields once per application domain and attached as dependencies to every
' instance.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class show_jihua_all_aspx
        Inherits Global.show_jihua_all

        ''' <summary>
        ''' Shared by all instances: set on the first construction so the dependency list is wrapped
        ''' only once, then read by FrameworkInitialize on every request.
        ''' </summary>
        Private Shared pageInitialized As Boolean
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/show_jihua_all.aspx"
            If Not pageInitialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/show_jihua_all.aspx"
                dependencies(1) = "~/show_jihua_all.aspx.vb"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
            ' ScriptTimeout is in seconds and is set on every construction, so it applies to each
            ' request for this page, not only the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load are not bound by name; the code-behind binds them
        ''' through Handles clauses instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("所有教学计划"))
            Return title
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildHead() As HtmlHead
            ' The head built here becomes Page.Header, which MyCss depends on when it appends
            ' stylesheet links during Load.
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildPlanItem() As ListItem
            Dim item As New ListItem()
            ' Only this item is preselected, so on a fresh page radio_leibie.SelectedIndex is 0,
            ' and 1 once the second item is chosen; showlist passes that index on.
            item.Selected = True
            item.Text = "计划"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildSummaryItem() As ListItem
            Dim item As New ListItem()
            item.Text = "总结"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Sub BuildLeibieItems(ByVal items As ListItemCollection)
            Dim planItem As ListItem = BuildPlanItem()
            items.Add(planItem)
            Dim summaryItem As ListItem = BuildSummaryItem()
            items.Add(summaryItem)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function BuildRadioLeibie() As RadioButtonList
            Dim list As New RadioButtonList()
            ' The field is set first so the code-behind refers to this same instance. The skin is
            ' applied before the explicit properties so that those properties override skin
            ' values.
            radio_leibie = list
            list.ApplyStyleSheetSkin(Me)
            list.ID = "radio_leibie"
            list.RepeatDirection = RepeatDirection.Horizontal
            ' AutoPostBack submits the form as soon as the choice changes, which runs Page_Load
            ' again without rebinding drop_xueqi.
            list.AutoPostBack = True
            BuildLeibieItems(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildTeacherItem() As ListItem
            Dim item As New ListItem()
            item.Text = "教师"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildTeachingGroupItem() As ListItem
            Dim item As New ListItem()
            item.Text = "教研组"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildGradeGroupItem() As ListItem
            Dim item As New ListItem()
            item.Text = "年级组"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildSchoolItem() As ListItem
            Dim item As New ListItem()
            item.Text = "学校"
            Return item
        End Function

        <DebuggerNonUserCode()> _
        Private Sub BuildJibieItems(ByVal items As ListItemCollection)
            ' showlist passes the selected position rather than a value, so this order maps the
            ' items to indexes 0 to 3; inserting an item shifts every later index.
            Dim teacherItem As ListItem = BuildTeacherItem()
            items.Add(teacherItem)
            Dim teachingGroupItem As ListItem = BuildTeachingGroupItem()
            items.Add(teachingGroupItem)
            Dim gradeGroupItem As ListItem = BuildGradeGroupItem()
            items.Add(gradeGroupItem)
            Dim schoolItem As ListItem = BuildSchoolItem()
            items.Add(schoolItem)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function BuildRadioJibie() As DropDownList
            Dim list As New DropDownList()
            radio_jibie = list
            list.ApplyStyleSheetSkin(Me)
            list.ID = "radio_jibie"
            list.Width = New Unit(106, UnitType.Pixel)
            ' A dropdown always has a selection, so radio_jibie.SelectedIndex is 0 until the user
            ' picks another item.
            list.AutoPostBack = True
            BuildJibieItems(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildDropXueqi() As DropDownList
            Dim list As New DropDownList()
            ' No items are added here; bindxueqi fills the list on the first request, and view
            ' state restores them on postbacks.
            drop_xueqi = list
            list.ApplyStyleSheetSkin(Me)
            list.ID = "drop_xueqi"
            Return list
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildBtnShow() As Button
            Dim button As New Button()
            btn_show = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_show"
            button.Text = "点此显示"
            ' The class string is written as a plain attribute rather than through CssClass.
            CType(button, IAttributeAccessor).SetAttribute("class", "ui-state-default ui-corner-all Btn_xiao")
            Return button
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildLList() As Label
            Dim label As New Label()
            ' Receives the markup that showlist gets from Jihua_Bind_list_all. It sits inside the
            ' scrolling div below, so a long list scrolls instead of stretching the page.
            l_list = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_list"
            Return label
        End Function

        <DebuggerNonUserCode()> _
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim leibieList As RadioButtonList
            Dim jibieList, xueqiList As DropDownList
            Dim showButton As Button
            Dim listLabel As Label
            Dim parser As IParserAccessor = form
            ' Literals and controls render in the order they are added here; moving a call moves
            ' the control in the output.
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "    " & vbCrLf & "       " & vbCrLf & "        "))
            leibieList = BuildRadioLeibie()
            parser.AddParsedSubObject(leibieList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            jibieList = BuildRadioJibie()
            parser.AddParsedSubObject(jibieList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            xueqiList = BuildDropXueqi()
            parser.AddParsedSubObject(xueqiList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            showButton = BuildBtnShow()
            parser.AddParsedSubObject(showButton)
            ' Opens a 380-pixel scrolling div that is closed only by the literal after l_list, so
            ' the two literals must stay paired around the label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        <hr align=""left"" width=""90%"" size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "    <div style=""height:380px; overflow:auto;"">    " & vbCrLf & "    "))
            listLabel = BuildLList()
            parser.AddParsedSubObject(listLabel)
            parser.AddParsedSubObject(New LiteralControl("        " & vbCrLf & "    </div>" & vbCrLf & "       " & vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()> _
        Private Sub BuildControlTree(ByVal page As show_jihua_all_aspx)
            ' Culture is set up before any control is created.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            ' The head must sit between the opening html literal and the body literal, and the
            ' form inside the body, for the markup to nest correctly.
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & "     "))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The tree is built right after base initialisation, so all controls exist before
            ' dependencies are attached, before validation is switched on, and before any Load
            ' handler runs.
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so form fields, the query string and cookies (including
            ' the mystyle cookie read in MyCss) are checked for markup when first read. A failing
            ' value raises an exception.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant rather than computing one, so the value is the same on
            ' every request.
            Return 1327344252
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
