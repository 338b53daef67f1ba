' Builds the control tree for a term-management admin page, and records the source files the page
' depends on. The constructor fills the shared state once per AppDomain. FrameworkInitialize then
' points the page at the shared string resource, runs BuildControlTree and turns on request
' validation. BuildControlTree nests the head, form, panel and grid builders. Each builder creates
' a control, stores it in the inherited field of the same name and appends it to its parent, so
' the order of the AddParsedSubObject calls is the render order. The panel holds three text boxes
' and seven action buttons, and the grid lists id, term, description and week-count rows with edit
' and delete commands.
Imports System.Configuration
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' The compiled page for ~/admin/xueqi.aspx. Its shared fields are filled once by the first
    ''' instance in the AppDomain and then shared by every later request for this page.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_xueqi_aspx
        Inherits Global.admin_xueqi

        ''' <summary>
        ''' Set by the first constructor to run, so later instances skip reading the resource and
        ''' building the dependency list.
        ''' </summary>
        Private Shared initialized As Boolean
        ''' <summary>
        ''' Handle to the page's string resource, read once and handed to every instance through
        ''' SetStringResourcePointer in FrameworkInitialize.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' Wrapped form of the six source paths built in the constructor, attached to each instance
        ''' in FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance before anything else, so relative URLs inside the page resolve
            ' against ~/admin/.
            Me.AppRelativeVirtualPath = "~/admin/xueqi.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' In VB the number in parentheses is the upper index, so dependencies(5) holds six
                ' paths at indexes 0 to 5: the page, the two user controls, and the code file of
                ' each.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/xueqi.aspx"
                dependencies(1) = "~/admin/xueqi.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                dependencies(4) = "~/admin/tt.ascx"
                dependencies(5) = "~/admin/tt.ascx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' This runs on every instance, outside the one-time block. The value is in seconds, so
            ' 30000000 works out to about 347 days.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not bound by name, so inherited
        ''' handlers run only if they are wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildControlTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title gets its text from RenderTitle at render time rather than from child
            ' controls, so the app setting is read again on each render.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
            Return title
        End Function

        Private Sub RenderTitle(writer As HtmlTextWriter, parameterContainer As Control)
            ' When the "schoolname" key is absent the lookup returns Nothing and nothing is
            ' written, which leaves only the suffix as the title.
            writer.Write(ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-学期管理")
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildControlTitle()
            ' The title is added through the parser interface so that it becomes a child of the
            ' head element.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControltoolbar1() As admin_toolbar_ascx
            Dim control As New admin_toolbar_ascx()
            ' The field is assigned before InitializeAsUserControl binds the control to this page,
            ' so inherited code and the tree refer to the same instance.
            toolbar1 = control
            control.InitializeAsUserControl(Me.Page)
            control.ID = "toolbar1"
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControltt1() As admin_tt_ascx
            Dim control As New admin_tt_ascx()
            tt1 = control
            control.InitializeAsUserControl(Me.Page)
            control.ID = "tt1"
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlmessage() As Label
            Dim label As New Label()
            message = label
            ' The theme skin is applied first, so the explicit properties set after it override
            ' any skin values.
            label.ApplyStyleSheetSkin(Me)
            label.ID = "message"
            label.Font.Bold = True
            label.ForeColor = Color.FromArgb(255, 51, 0)
            Dim parser As IParserAccessor = label
            ' A Label turns a parsed literal into its Text, so when code later sets Text it
            ' replaces this prompt rather than adding to it.
            parser.AddParsedSubObject(New LiteralControl("提示信息： "))
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlt_xueqi() As TextBox
            Dim textBox As New TextBox()
            t_xueqi = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "t_xueqi"
            textBox.Width = New Unit(100.0R, UnitType.Pixel)
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlt_mingcheng() As TextBox
            Dim textBox As New TextBox()
            t_mingcheng = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "t_mingcheng"
            textBox.Width = New Unit(100.0R, UnitType.Pixel)
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlt_zhoushu() As TextBox
            Dim textBox As New TextBox()
            t_zhoushu = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "t_zhoushu"
            textBox.Width = New Unit(100.0R, UnitType.Pixel)
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_yanzhengcunzai() As Button
            Dim button As New Button()
            Btn_yanzhengcunzai = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_yanzhengcunzai"
            ' Set through IAttributeAccessor, the value goes into the Attributes collection and
            ' renders as a raw class attribute, separate from CssClass.
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            ' The labels [1] to [4] number a sequence for the operator, but nothing in this class
            ' enforces that order.
            button.Text = "[1]验证新学期统计表是否存在"
            button.Width = New Unit(200.0R, UnitType.Pixel)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_add() As Button
            Dim button As New Button()
            Btn_add = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_add"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "[2]添加新学期说明"
            button.Width = New Unit(150.0R, UnitType.Pixel)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_shengcheng() As Button
            Dim button As New Button()
            Btn_shengcheng = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_shengcheng"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "[3]添加新学期统计表"
            button.Width = New Unit(150.0R, UnitType.Pixel)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlbtn_shengcheng_res_temp_top() As Button
            Dim button As New Button()
            btn_shengcheng_res_temp_top = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_shengcheng_res_temp_top"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "[4]添加新学期资源统计表"
            button.Width = New Unit(150.0R, UnitType.Pixel)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_Delete_top() As Button
            Dim button As New Button()
            Btn_Delete_top = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_Delete_top"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "删除本学期资源统计表"
            button.Width = New Unit(200.0R, UnitType.Pixel)
            button.Font.Bold = True
            ' The four delete buttons share this bold orange colour and the 200px width, which
            ' sets them apart from the numbered buttons.
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_delete() As Button
            Dim button As New Button()
            Btn_delete = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_delete"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "删除本学期统计表"
            button.Width = New Unit(200.0R, UnitType.Pixel)
            button.Font.Bold = True
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_Delete_jihua() As Button
            Dim button As New Button()
            Btn_Delete_jihua = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_Delete_jihua"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Text = "删除所有计划信息"
            button.Width = New Unit(200.0R, UnitType.Pixel)
            button.Font.Bold = True
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlBtn_Delete_tongzhi() As Button
            Dim button As New Button()
            Btn_Delete_tongzhi = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_Delete_tongzhi"
            button.Width = New Unit(200.0R, UnitType.Pixel)
            button.Text = "删除所有通知信息"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Font.Bold = True
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlp_add() As Panel
            Dim panel As New Panel()
            p_add = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "p_add"
            panel.HorizontalAlign = HorizontalAlign.Left
            Dim parser As IParserAccessor = panel
            ' The literals between controls carry the field captions and line breaks. For example,
            ' the caption 学期 renders, then t_xueqi, then a break and the 说明 caption.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            学期："))
            Dim xueqiBox As TextBox = BuildControlt_xueqi()
            parser.AddParsedSubObject(xueqiBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            说明："))
            Dim mingchengBox As TextBox = BuildControlt_mingcheng()
            parser.AddParsedSubObject(mingchengBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            周数："))
            Dim zhoushuBox As TextBox = BuildControlt_zhoushu()
            parser.AddParsedSubObject(zhoushuBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp;&nbsp;<br />" & vbCrLf & "            <br />" & vbCrLf & "            "))
            Dim yanzhengButton As Button = BuildControlBtn_yanzhengcunzai()
            parser.AddParsedSubObject(yanzhengButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;"))
            Dim addButton As Button = BuildControlBtn_add()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp;"))
            Dim shengchengButton As Button = BuildControlBtn_shengcheng()
            parser.AddParsedSubObject(shengchengButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;"))
            Dim resTempTopButton As Button = BuildControlbtn_shengcheng_res_temp_top()
            parser.AddParsedSubObject(resTempTopButton)
            ' Inserts a literal read from the shared string resource at offset 0 with size 306.
            ' This works only because FrameworkInitialize sets the resource pointer before the
            ' tree is built.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 306, False))
            Dim deleteTopButton As Button = BuildControlBtn_Delete_top()
            parser.AddParsedSubObject(deleteTopButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp;" & vbCrLf & "            "))
            Dim deleteButton As Button = BuildControlBtn_delete()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp;" & vbCrLf & "            "))
            Dim deleteJihuaButton As Button = BuildControlBtn_Delete_jihua()
            parser.AddParsedSubObject(deleteJihuaButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            &nbsp;&nbsp;" & vbCrLf & "            "))
            Dim deleteTongzhiButton As Button = BuildControlBtn_Delete_tongzhi()
            parser.AddParsedSubObject(deleteTongzhiButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            <br />" & vbCrLf & "        "))
            Return panel
        End Function

        ''' <summary>
        ''' The footer and item styles are identical. The header and pager use the same dark colour
        ''' as the grid border.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildFooterStyle(style As TableItemStyle)
            style.ForeColor = Color.FromArgb(51, 51, 51)
            style.BackColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildSelectedItemStyle(style As TableItemStyle)
            ' A selected row is shown with bold white text on green.
            style.Font.Bold = True
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 153, 102)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildItemStyle(style As TableItemStyle)
            style.ForeColor = Color.FromArgb(51, 51, 51)
            style.BackColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildHeaderStyle(style As TableItemStyle)
            style.Font.Bold = True
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 102, 102)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildEditColumn() As EditCommandColumn
            ' Clicks raise the grid's EditCommand, UpdateCommand and CancelCommand events. Putting
            ' a row into edit mode is left to whatever handles them, through EditItemIndex.
            Dim column As New EditCommandColumn()
            column.ButtonType = ButtonColumnType.LinkButton
            column.UpdateText = "更新"
            column.CancelText = "取消"
            column.EditText = "编辑"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildIdColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "id"
            column.HeaderText = "唯一号码"
            ' ReadOnly keeps the id as plain text in edit mode, so an edited row shows text boxes
            ' only in the three bound columns after it.
            column.ReadOnly = True
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildXueqiColumn() As BoundColumn
            Dim column As New BoundColumn()
            ' DataField must match a column name in the bound source exactly. A name that is not
            ' found makes data binding throw.
            column.DataField = "学期"
            column.HeaderText = "学期"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildShuomingColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "说明"
            column.HeaderText = "说明"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildZhoushuColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "周数"
            column.HeaderText = "周数"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDeleteColumn() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "删除"
            ' The CommandName "Delete" makes the DataGrid raise DeleteCommand as well as
            ' ItemCommand when a row's link is clicked.
            column.CommandName = "Delete"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildColumns(columns As DataGridColumnCollection)
            ' Add order is display order: 0 edit, 1 id, 2 学期, 3 说明, 4 周数, 5 delete. Any code that
            ' reads row cells by index depends on this layout.
            Dim editColumn As EditCommandColumn = BuildEditColumn()
            columns.Add(editColumn)
            Dim idColumn As BoundColumn = BuildIdColumn()
            columns.Add(idColumn)
            Dim xueqiColumn As BoundColumn = BuildXueqiColumn()
            columns.Add(xueqiColumn)
            Dim shuomingColumn As BoundColumn = BuildShuomingColumn()
            columns.Add(shuomingColumn)
            Dim zhoushuColumn As BoundColumn = BuildZhoushuColumn()
            columns.Add(zhoushuColumn)
            Dim deleteColumn As ButtonColumn = BuildDeleteColumn()
            columns.Add(deleteColumn)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildPagerStyle(style As DataGridPagerStyle)
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 102, 102)
            ' NumericPages shapes the pager only when paging is enabled, and AllowPaging is not
            ' set in BuildControlgrid.
            style.Mode = PagerMode.NumericPages
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildControlgrid() As DataGrid
            Dim dataGrid As New DataGrid()
            grid = dataGrid
            dataGrid.ApplyStyleSheetSkin(Me)
            dataGrid.ID = "grid"
            dataGrid.BorderStyle = BorderStyle.Double
            dataGrid.Width = New Unit(770.0R, UnitType.Pixel)
            dataGrid.Height = New Unit(20.0R, UnitType.Pixel)
            dataGrid.BorderWidth = New Unit(3.0R, UnitType.Pixel)
            dataGrid.GridLines = GridLines.Horizontal
            dataGrid.CellPadding = 4
            dataGrid.BorderColor = Color.FromArgb(51, 102, 102)
            dataGrid.BackColor = Color.White
            ' With automatic columns turned off, only the six columns from BuildColumns appear,
            ' whatever other fields the data source holds.
            dataGrid.AutoGenerateColumns = False
            dataGrid.HorizontalAlign = HorizontalAlign.Left
            BuildFooterStyle(dataGrid.FooterStyle)
            BuildSelectedItemStyle(dataGrid.SelectedItemStyle)
            BuildItemStyle(dataGrid.ItemStyle)
            BuildHeaderStyle(dataGrid.HeaderStyle)
            BuildColumns(dataGrid.Columns)
            BuildPagerStyle(dataGrid.PagerStyle)
            Return dataGrid
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim toolbar As admin_toolbar_ascx = BuildControltoolbar1()
            parser.AddParsedSubObject(toolbar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <strong>学期管理：添加新学期的相关数据表！"))
            Dim tt As admin_tt_ascx = BuildControltt1()
            parser.AddParsedSubObject(tt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </strong>" & vbCrLf & "    &nbsp;<hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim messageLabel As Label = BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        "))
            Dim addPanel As Panel = BuildControlp_add()
            parser.AddParsedSubObject(addPanel)
            ' The grid sits in a div with a fixed 200px height and overflow set to auto, so a long
            ' term list scrolls inside that box.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "    </div>" & vbCrLf & "    <div style=""width: 810; height: 200px; overflow: auto"">" & vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        "))
            Dim dataGrid As DataGrid = BuildControlgrid()
            parser.AddParsedSubObject(dataGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(page As admin_xueqi_aspx)
            ' Culture is set before any control is created, so culture-dependent values applied
            ' while the tree is built follow the request's culture.
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must run before BuildControlTree, because the resource-based literal in
            ' BuildControlp_add reads through this pointer.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            ' Attaches the six source paths shared from the constructor as this instance's file
            ' dependencies.
            AddWrappedFileDependencies(fileDependencies)
            ' ValidateInput turns on request validation lazily: form, query string and cookie
            ' values that look like markup throw when they are first read, not at this call.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed per-type value that the framework uses when it checks view state. It must
            ' stay stable for posted-back view state to match this page type.
            Return -400079802
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            ' Only passes the request to the base page, which runs the normal page lifecycle and
            ' calls FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
