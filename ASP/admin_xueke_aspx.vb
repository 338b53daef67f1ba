' Builds the control tree of the page at ~/admin/xueke.aspx in code: a head with a title and
' stylesheet link, and a form holding two user controls, a red message label, a panel with two
' text boxes and two buttons, and a DataGrid with edit, id, 顺序, 名称 and delete columns.
' FrameworkInitialize drives the work. It calls BuildControlTree, which nests each Build* result
' into its parent in rendering order, then it registers the file dependencies gathered once in the
' constructor and turns on request validation. Each Build* method stores its control in a
' same-named field before configuring it.
Imports System.Configuration
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_xueke_aspx
        Inherits Global.admin_xueke

        ''' <summary>
        ''' Shared by every instance, so the dependency array in the constructor is built by the
        ''' first instance only, not on every request.
        ''' </summary>
        Private Shared isInitialized As Boolean
        ''' <summary>
        ''' Holds the wrapped form of the six paths; FrameworkInitialize hands this same object to
        ''' every instance so the page's build depends on each of those files.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on each instance, unlike the shared dependencies below; it gives the page its
            ' location under ~/admin/.
            Me.AppRelativeVirtualPath = "~/admin/xueke.aspx"
            If Not isInitialized Then
                ' Bound 5 gives six slots, indices 0 to 5: the page markup and code file, then the
                ' markup and code file of each of the two user controls placed in the form.
                Dim dependencies(5) As String
                dependencies(0) = "~/admin/xueke.aspx"
                dependencies(1) = "~/admin/xueke.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                dependencies(4) = "~/admin/tt.ascx"
                dependencies(5) = "~/admin/tt.ascx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                isInitialized = True
            End If
            ' ScriptTimeout is counted in seconds and is set again on every construction, so it
            ' applies to each request for this page.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' False means methods such as Page_Load are not bound to page events by their
                ' names, so any handler has to be wired explicitly.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
            Return title
        End Function

        ''' <summary>
        ''' Called when the title renders, so the schoolname app setting is read on every request; a
        ''' setting of "X" gives the title "X-学科管理".
        ''' </summary>
        Private Sub RenderTitle(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write(ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-学科管理")
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            ' rel, type and media are written as raw attributes through IAttributeAccessor, while
            ' Href goes through the typed property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            ' The title is added before the stylesheet link, so it renders first inside head.
            parser.AddParsedSubObject(title)
            link = BuildStylesheetLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildToolbar1() As admin_toolbar_ascx
            Dim toolbar As New admin_toolbar_ascx()
            toolbar1 = toolbar
            ' Attaches the user control to this page and runs its own initialization so its
            ' children exist before it is placed in the form.
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbar1"
            Return toolbar
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTt1() As admin_tt_ascx
            Dim ttControl As New admin_tt_ascx()
            tt1 = ttControl
            ttControl.InitializeAsUserControl(Me.Page)
            ttControl.ID = "tt1"
            Return ttControl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMessage() As Label
            Dim label As New Label()
            message = label
            ' The skin is applied before the explicit settings below, so those settings win over
            ' anything a style sheet theme skin sets.
            label.ApplyStyleSheetSkin(Me)
            label.ID = "message"
            ' Starts empty, so nothing shows until some code assigns Text; any text then appears
            ' bold and red.
            label.Text = ""
            label.Font.Bold = True
            label.ForeColor = Color.Red
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTBianhao() As TextBox
            Dim textBox As New TextBox()
            ' In the panel this box follows the 显示顺序 prompt, and t_mingcheng follows the 学科名称
            ' prompt.
            t_bianhao = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "t_bianhao"
            textBox.Width = New Unit(100.0, UnitType.Pixel)
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTMingcheng() As TextBox
            Dim textBox As New TextBox()
            t_mingcheng = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "t_mingcheng"
            textBox.Width = New Unit(100.0, UnitType.Pixel)
            Return textBox
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBtnAdd() As Button
            Dim button As New Button()
            Btn_add = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_add"
            button.Width = New Unit(100.0, UnitType.Pixel)
            button.Text = "添加"
            ' The class is written as a raw "btn" attribute rather than through CssClass.
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBtnHide() As Button
            Dim button As New Button()
            Btn_hide = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_hide"
            button.Width = New Unit(100.0, UnitType.Pixel)
            button.Text = "隐藏"
            CType(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPAdd() As Panel
            Dim panel As New Panel()
            ' Because the two boxes and both buttons are children of p_add, its Visible setting
            ' shows or hides them together.
            p_add = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "p_add"
            Dim orderBox, nameBox As TextBox
            Dim addButton, hideButton As Button
            Dim parser As IParserAccessor = panel
            ' The literals carry the prompts and <br /> breaks; their order here is the on-screen
            ' order: order box, name box, then the 添加 and 隐藏 buttons.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           显示顺序："))
            orderBox = BuildTBianhao()
            parser.AddParsedSubObject(orderBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           <br />" & vbCrLf & "           学科名称："))
            nameBox = BuildTMingcheng()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           <br />" & vbCrLf & "           "))
            addButton = BuildBtnAdd()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           "))
            hideButton = BuildBtnHide()
            parser.AddParsedSubObject(hideButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildFooterStyle(style As TableItemStyle)
            ' Footer and item rows share #333333 text on white, while header and pager share the
            ' #336666 background also used for the grid border.
            style.ForeColor = Color.FromArgb(51, 51, 51)
            style.BackColor = Color.White
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildSelectedItemStyle(style As TableItemStyle)
            style.Font.Bold = True
            style.ForeColor = Color.White
            ' The selected row stands out with bold white text on #339966.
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
            Dim column As New EditCommandColumn()
            ' One column shows the 编辑 link, and for the row in edit mode the 更新 and 取消 links;
            ' clicks raise the grid's EditCommand, UpdateCommand and CancelCommand events.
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
            ' ReadOnly keeps id as plain text in edit mode, so only the 顺序 and 名称 cells become
            ' text boxes.
            column.ReadOnly = True
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildOrderColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "顺序"
            column.HeaderText = "显示顺序号"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildNameColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "名称"
            column.HeaderText = "名称"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDeleteColumn() As ButtonColumn
            Dim column As New ButtonColumn()
            column.Text = "删除"
            ' The "Delete" command name makes a click raise the grid's DeleteCommand event in
            ' addition to ItemCommand.
            column.CommandName = "Delete"
            Return column
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildColumns(columns As DataGridColumnCollection)
            ' Add order fixes each row's cell indices: 0 edit links, 1 id, 2 顺序, 3 名称, 4 delete;
            ' inserting or moving a column shifts every index read from an item's Cells.
            Dim editColumn As EditCommandColumn = BuildEditColumn()
            columns.Add(editColumn)
            Dim idColumn As BoundColumn = BuildIdColumn()
            columns.Add(idColumn)
            Dim orderColumn As BoundColumn = BuildOrderColumn()
            columns.Add(orderColumn)
            Dim nameColumn As BoundColumn = BuildNameColumn()
            columns.Add(nameColumn)
            Dim deleteColumn As ButtonColumn = BuildDeleteColumn()
            columns.Add(deleteColumn)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildPagerStyle(style As DataGridPagerStyle)
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 102, 102)
            ' Numeric page links show only when paging is turned on for the grid, which nothing
            ' here does.
            style.Mode = PagerMode.NumericPages
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildGrid() As DataGrid
            Dim dataGrid As New DataGrid()
            grid = dataGrid
            dataGrid.ApplyStyleSheetSkin(Me)
            dataGrid.ID = "grid"
            dataGrid.BorderStyle = BorderStyle.Double
            dataGrid.Width = New Unit(770.0, UnitType.Pixel)
            dataGrid.Height = New Unit(20.0, UnitType.Pixel)
            dataGrid.BorderWidth = New Unit(3.0, UnitType.Pixel)
            dataGrid.GridLines = GridLines.Horizontal
            dataGrid.CellPadding = 4
            dataGrid.BorderColor = Color.FromArgb(51, 102, 102)
            dataGrid.BackColor = Color.White
            ' With auto-generation off, the grid shows only the five columns from BuildColumns,
            ' whatever fields the bound data carries.
            dataGrid.AutoGenerateColumns = False
            BuildFooterStyle(dataGrid.FooterStyle)
            BuildSelectedItemStyle(dataGrid.SelectedItemStyle)
            BuildItemStyle(dataGrid.ItemStyle)
            BuildHeaderStyle(dataGrid.HeaderStyle)
            BuildColumns(dataGrid.Columns)
            BuildPagerStyle(dataGrid.PagerStyle)
            Return dataGrid
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx
            Dim ttControl As admin_tt_ascx
            Dim messageLabel As Label
            Dim addPanel As Panel
            Dim dataGrid As DataGrid
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            toolbar = BuildToolbar1()
            ' Controls go into the form in rendering order: toolbar1, the 学科信息 heading, tt1, a
            ' rule, then the message label and add panel inside a div.
            parser.AddParsedSubObject(toolbar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <strong>学科信息：</strong>" & vbCrLf & "    "))
            ttControl = BuildTt1()
            parser.AddParsedSubObject(ttControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "   <div>" & vbCrLf & "        "))
            messageLabel = BuildMessage()
            parser.AddParsedSubObject(messageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            addPanel = BuildPAdd()
            parser.AddParsedSubObject(addPanel)
            ' The grid sits in a div 350 pixels high with overflow auto, so a long list scrolls
            ' inside that box instead of stretching the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <div style=""width:810;height:350px;overflow: auto"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            dataGrid = BuildGrid()
            parser.AddParsedSubObject(dataGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & " </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(page As admin_xueke_aspx)
            ' InitializeCulture runs before any control is created, so a culture set there is
            ' already in force while the tree is built.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = page
            ' The DOCTYPE and opening html tag are plain literals, added first so they render
            ' ahead of head.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base runs first, the tree is built next and the dependencies are registered
            ' after it. ValidateInput comes last, so form, query string and cookie values read
            ' later are checked for markup-like content, and reading such content raises an
            ' exception.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value that identifies this page type's control hierarchy; view state checks
            ' use it, so it must match between a render and its postback.
            Return -242320166
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            ' Only delegates to the base, whose request handling runs the page lifecycle,
            ' including FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
