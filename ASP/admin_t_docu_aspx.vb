' Builds the whole control tree of the teacher-management page in code and leaves request handling
' to the admin_t_docu base class. FrameworkInitialize drives the build: __BuildControlTree writes
' the doctype and html literals, then calls the head and form builders, which call one builder per
' control and add each result to its parent in markup order. Each named builder stores its control
' in the matching base-class field (toolbar1, grid, Btn_show and so on) before returning, so
' base-class handlers can reach the controls. The constructor sets the page path and prepares a
' shared file-dependency list once per application domain, and FrameworkInitialize attaches that
' list on every request.
Option Strict Off
Option Explicit On


Namespace ASP

''' <summary>
''' Page class for the teacher management page, built from t_docu.aspx on top of the admin_t_docu
''' code-behind. The control tree below matches the markup one-to-one; web.config maps the URL to
''' this class, so a change to controls, their order or their attributes must be made here too.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class admin_t_docu_aspx
    Inherits Global.admin_t_docu

    ''' <summary>
    ''' Shared by all instances and set to True after the first constructor run, so the dependency
    ''' list below is built only once per application domain.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the object returned by GetWrappedFileDependencies. FrameworkInitialize passes this
    ''' same object to AddWrappedFileDependencies on every request, so the constructor must fill it
    ''' before FrameworkInitialize runs.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' Set first so that ~ paths and relative URLs in the tree, such as the stylesheet link,
        ' resolve against the ~/admin/ folder.
        Me.AppRelativeVirtualPath = "~/admin/t_docu.aspx"
        If Not __initialized Then
            ' These six files (page, code-behind, and both user controls with their code-behind)
            ' become the response's file dependencies (for output caching).
            __fileDependencies = GetWrappedFileDependencies(New String() {"~/admin/t_docu.aspx", "~/admin/t_docu.aspx.vb", "~/admin/toolbar.ascx", "~/admin/toolbar.ascx.vb", "~/admin/tt.ascx", "~/admin/tt.ascx.vb"})
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, and this very large value keeps a long-running postback
        ' from being ended by the request timeout. ASP.NET applies it only when debug compilation
        ' is off.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off the by-name wiring of Page_Load-style methods. Any page event
    ''' handler in the base class runs only if it is attached with Handles or AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

#Region "Control Tree"

    ''' <summary>
    ''' The title gets no child controls. Its content comes from __Render__control3 through the
    ''' render delegate, so the text is produced each time the page renders.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlTitle

        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control3))

        Return __ctrl

    End Function

    ''' <summary>
    ''' Writes the schoolname app setting followed by a fixed suffix. For example, a setting of "X"
    ''' gives the title "X-教师管理". AppSettings returns Nothing for a missing key, and writing Nothing
    ''' emits nothing, so only the suffix would then appear.
    ''' </summary>
    Private Sub __Render__control3(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "        ")
        __w.Write(System.Configuration.ConfigurationManager.AppSettings("schoolname"))
        __w.Write("-教师管理" & vbCrLf & "    ")
    End Sub

    ''' <summary>
    ''' The Href is relative to ~/admin/, so it reaches ~/css/form.css. The rel, type and media
    ''' values are written as raw attributes on the link tag.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlLink

        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        __ctrl.Href = "../css/form.css"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("media", "all")

        Return __ctrl

    End Function

    ''' <summary>
    ''' Adds the title first and the stylesheet link second, so they render in that order. The
    ''' returned head is what Page.Header gives back, and themes and any code that adds styles or
    ''' meta tags to the head depend on it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlHead("head")
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control3()
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlLink
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(__ctrl1)
        __ctrl2 = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(__ctrl2)

        Return __ctrl

    End Function

    ''' <summary>
    ''' The base-class field is assigned before anything else. InitializeAsUserControl binds the
    ''' control to this page so it can build its own child controls before it is added to form1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltoolbar1() As ASP.admin_toolbar_ascx
        Dim __ctrl As New ASP.admin_toolbar_ascx

        Me.toolbar1 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "toolbar1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Follows the same steps as the toolbar builder, for the user control kept in tt1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltt1() As ASP.admin_tt_ascx
        Dim __ctrl As New ASP.admin_tt_ascx

        Me.tt1 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.ID = "tt1"

        Return __ctrl

    End Function

    ''' <summary>
    ''' These properties are set before view-state tracking starts, so the placeholder text is not
    ''' saved in view state. A Text value set later in a handler is saved, and it shows again on
    ''' following postbacks until it is changed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlmessage() As System.Web.UI.WebControls.Label
        Dim __ctrl As New System.Web.UI.WebControls.Label

        Me.message = __ctrl
        ' The skin is applied before the explicit properties below, so those values override any
        ' StyleSheetTheme skin for the label.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "message"
        __ctrl.ForeColor = System.Drawing.Color.Red
        __ctrl.Font.Bold = True
        __ctrl.Text = "提示信息"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Every step and delete button gets a 150-pixel width and the btn class. The class is set as a
    ''' raw attribute rather than through CssClass, but it renders as an ordinary class attribute.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_show() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_show = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_show"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "显示所有教师信息"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    ''' <summary>
    ''' The four workflow buttons carry labels numbered [1] to [4]. __BuildControlform1 places them
    ''' side by side, separated by "=&gt;" literals.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_up() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.btn_up = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btn_up"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "[1]上传教师信息表"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_yanzheng() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_yanzheng = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_yanzheng"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "[2]验证教师信息表合格性"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_daoru_info() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_daoru_info = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_daoru_info"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "[3]开始导入教师信息表"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_shengcheng() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_shengcheng = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_shengcheng"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "[4]生成教师独立数据库"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    ''' <summary>
    ''' This button and the two delete buttons after it share a bold orange style that sets them
    ''' apart from the numbered step buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_clear_info() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_clear_info = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_clear_info"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "删除教师信息表"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 102, 0)

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtn_shanchushujuku() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.Btn_shanchushujuku = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Btn_shanchushujuku"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "删除教师独立数据库"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 102, 0)

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_clear() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.btn_clear = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btn_clear"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "删除教师信息和数据库"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 102, 0)

        Return __ctrl

    End Function

    ''' <summary>
    ''' The file input lives only inside the p_up panel, so it is rendered only when that panel is
    ''' visible.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlf_up() As System.Web.UI.WebControls.FileUpload
        Dim __ctrl As New System.Web.UI.WebControls.FileUpload

        Me.f_up = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "f_up"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(200D, System.Web.UI.WebControls.UnitType.Pixel)
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")

        Return __ctrl

    End Function

    ''' <summary>
    ''' At 100 pixels, this button and btn_hide are narrower than the buttons in the main section.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_upfile() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.btn_upfile = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btn_upfile"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Text = "开始上传"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 102, 0)

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_hide() As System.Web.UI.WebControls.Button
        Dim __ctrl As New System.Web.UI.WebControls.Button

        Me.btn_hide = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btn_hide"
        CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(204, 102, 0)
        __ctrl.Text = "隐藏"
        __ctrl.Width = New System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Pixel)

        Return __ctrl

    End Function

    ''' <summary>
    ''' The panel gets a 1-pixel groove border and holds the file input together with the upload and
    ''' hide buttons.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlp_up() As System.Web.UI.WebControls.Panel
        Dim __ctrl As New System.Web.UI.WebControls.Panel

        Me.p_up = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "p_up"
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Groove
        Dim __ctrl1 As System.Web.UI.WebControls.FileUpload
        Dim __ctrl2, __ctrl3 As System.Web.UI.WebControls.Button
        Dim __parser As System.Web.UI.IParserAccessor
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1D, System.Web.UI.WebControls.UnitType.Pixel)
        ' Because the panel starts hidden, neither it nor its children reach the browser until
        ' Visible is set to True. The prerender step of f_up, which switches form1 to multipart
        ' encoding, runs only on responses where the panel is visible.
        __ctrl.Visible = False
        __parser = __ctrl
        ' The literal controls between the children carry the markup's whitespace and non-breaking
        ' spaces, which keeps the spacing between the three inputs.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        __ctrl1 = Me.__BuildControlf_up()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        __ctrl2 = Me.__BuildControlbtn_upfile()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "        "))
        __ctrl3 = Me.__BuildControlbtn_hide()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))

        Return __ctrl

    End Function

    ''' <summary>
    ''' Applied to the footer. It uses the same colors that __BuildControl__control7 gives ordinary
    ''' items.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        __ctrl.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Applied to the selected item: bold white text on a green background.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(51, 153, 102)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        __ctrl.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Applied to the header row. Its background matches the grid border and the pager color.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(51, 102, 102)
    End Sub

    ''' <summary>
    ''' The links raise the grid's EditCommand, UpdateCommand and CancelCommand events. The grid
    ''' does not enter edit mode on its own: a handler must set EditItemIndex and rebind it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As System.Web.UI.WebControls.EditCommandColumn
        Dim __ctrl As New System.Web.UI.WebControls.EditCommandColumn

        __ctrl.ButtonType = System.Web.UI.WebControls.ButtonColumnType.LinkButton
        __ctrl.UpdateText = "更新"
        __ctrl.CancelText = "取消"
        __ctrl.EditText = "编辑"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Because this column is read-only, it stays plain text in edit mode while the other bound
    ''' columns turn into text boxes. The row's number can therefore always be read from its cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control11() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "编号"
        __ctrl.HeaderText = "编号"
        __ctrl.ReadOnly = True

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "姓名"
        __ctrl.HeaderText = "姓名"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "密码"
        __ctrl.HeaderText = "密码"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control14() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "学科"
        __ctrl.HeaderText = "学科"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "班级"
        __ctrl.HeaderText = "班级"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "年级"
        __ctrl.HeaderText = "年级"

        Return __ctrl

    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As System.Web.UI.WebControls.BoundColumn
        Dim __ctrl As New System.Web.UI.WebControls.BoundColumn

        __ctrl.DataField = "级别"
        __ctrl.HeaderText = "级别"

        Return __ctrl

    End Function

    ''' <summary>
    ''' With CommandName "Delete", a click raises the grid's DeleteCommand event as well as
    ''' ItemCommand. ButtonColumn renders a link button by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As System.Web.UI.WebControls.ButtonColumn
        Dim __ctrl As New System.Web.UI.WebControls.ButtonColumn

        __ctrl.Text = "删除"
        __ctrl.CommandName = "Delete"

        Return __ctrl

    End Function

    ''' <summary>
    ''' Columns are added in a fixed order, and each row's Cells collection follows it. Cell 0 holds
    ''' the edit links, cells 1 to 7 hold 编号, 姓名, 密码, 学科, 班级, 年级 and 级别, and cell 8 holds the delete
    ''' link. Inserting a column shifts every later index.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As System.Web.UI.WebControls.DataGridColumnCollection)
        Dim column As System.Web.UI.WebControls.EditCommandColumn = Me.__BuildControl__control10()
        __ctrl.Add(column)
        Dim column1 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control11()
        __ctrl.Add(column1)
        Dim column2 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control12()
        __ctrl.Add(column2)
        Dim column3 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control13()
        __ctrl.Add(column3)
        Dim column4 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control14()
        __ctrl.Add(column4)
        Dim column5 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control15()
        __ctrl.Add(column5)
        Dim column6 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control16()
        __ctrl.Add(column6)
        Dim column7 As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control17()
        __ctrl.Add(column7)
        Dim column8 As System.Web.UI.WebControls.ButtonColumn = Me.__BuildControl__control18()
        __ctrl.Add(column8)
    End Sub

    ''' <summary>
    ''' Numeric page links, centered and white on the header color. This style takes effect only
    ''' when paging is enabled, and the grid builder does not set AllowPaging.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control19(ByVal __ctrl As System.Web.UI.WebControls.DataGridPagerStyle)
        __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(51, 102, 102)
        __ctrl.Mode = System.Web.UI.WebControls.PagerMode.NumericPages
    End Sub

    ''' <summary>
    ''' A 770-pixel table with a 3-pixel double border and only horizontal grid lines.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlgrid() As System.Web.UI.WebControls.DataGrid
        Dim __ctrl As New System.Web.UI.WebControls.DataGrid

        Me.grid = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "grid"
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Double
        __ctrl.Width = New System.Web.UI.WebControls.Unit(770D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.Height = New System.Web.UI.WebControls.Unit(20D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(3D, System.Web.UI.WebControls.UnitType.Pixel)
        __ctrl.GridLines = System.Web.UI.WebControls.GridLines.Horizontal
        __ctrl.CellPadding = 4
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(51, 102, 102)
        __ctrl.BackColor = System.Drawing.Color.White
        ' With auto-generation off, only the nine columns added by __BuildControl__control9
        ' appear. Every bound column's DataField must exist in the data source, or binding fails.
        __ctrl.AutoGenerateColumns = False
        ' The style helpers fill the grid's existing style objects in place rather than creating
        ' new ones.
        Me.__BuildControl__control5(__ctrl.FooterStyle)
        Me.__BuildControl__control6(__ctrl.SelectedItemStyle)
        Me.__BuildControl__control7(__ctrl.ItemStyle)
        Me.__BuildControl__control8(__ctrl.HeaderStyle)
        Me.__BuildControl__control9(__ctrl.Columns)
        Me.__BuildControl__control19(__ctrl.PagerStyle)

        Return __ctrl

    End Function

    ''' <summary>
    ''' The order of the AddParsedSubObject calls is the render order. The form holds the toolbar,
    ''' the instructions, tt1, the message label, the button rows, the upload panel and the
    ''' scrolling grid area.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlForm

        Me.form1 = __ctrl
        __ctrl.ID = "form1"
        Dim __ctrl1 As ASP.admin_toolbar_ascx
        Dim __ctrl10, __ctrl11 As System.Web.UI.WebControls.Button
        Dim __ctrl12 As System.Web.UI.WebControls.Panel
        Dim __ctrl13 As System.Web.UI.WebControls.DataGrid
        Dim __ctrl2 As ASP.admin_tt_ascx
        Dim __ctrl3 As System.Web.UI.WebControls.Label
        Dim __ctrl4, __ctrl5, __ctrl6, __ctrl7, __ctrl8, __ctrl9 As System.Web.UI.WebControls.Button
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
        __ctrl1 = Me.__BuildControltoolbar1()
        __parser.AddParsedSubObject(__ctrl1)
        ' Among the page's literals, this text alone tells the user the expected folder,
        ' upload/teacher/, and file name, teacher.xls.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <strong>教师信息：请根据电子表格模板样式，保存在文件夹""upload/teacher/""下，文件名是""teacher.xls""</strong>" & vbCrLf & "    <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "    <div>" & vbCrLf & "        "))
        __ctrl2 = Me.__BuildControltt1()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        __ctrl3 = Me.__BuildControlmessage()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        "))
        __ctrl4 = Me.__BuildControlBtn_show()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" /> " & vbCrLf & "        <br />" & vbCrLf & "        "))
        __ctrl5 = Me.__BuildControlbtn_up()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;&nbsp;&nbsp;=>" & vbCrLf & "        "))
        __ctrl6 = Me.__BuildControlBtn_yanzheng()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;&nbsp;&nbsp;=>" & vbCrLf & "        "))
        __ctrl7 = Me.__BuildControlBtn_daoru_info()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;&nbsp;&nbsp;=>" & vbCrLf & "        "))
        __ctrl8 = Me.__BuildControlBtn_shengcheng()
        __parser.AddParsedSubObject(__ctrl8)
        ' Line breaks and a rule separate the numbered step row from the row of three delete
        ' buttons.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        " & vbCrLf & "        "))
        __ctrl9 = Me.__BuildControlBtn_clear_info()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;&nbsp;&nbsp;" & vbCrLf & "        "))
        __ctrl10 = Me.__BuildControlBtn_shanchushujuku()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "           &nbsp;&nbsp; "))
        __ctrl11 = Me.__BuildControlbtn_clear()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "        <br />" & vbCrLf & "        <hr size=""1"" style=""border: 1px #cccccc dotted;"" />" & vbCrLf & "        <br />" & vbCrLf & "    </div>" & vbCrLf & "    "))
        ' The upload panel sits after the button section and before the grid, outside the main
        ' div.
        __ctrl12 = Me.__BuildControlp_up()
        __parser.AddParsedSubObject(__ctrl12)
        ' The wrapper is 200 pixels high with overflow set to auto, so a long grid scrolls inside
        ' it instead of lengthening the page.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div style=""width: 810; height: 200px; overflow: auto;"">" & vbCrLf & "        "))
        __ctrl13 = Me.__BuildControlgrid()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))

        Return __ctrl

    End Function

    ''' <summary>
    ''' Builds the page's top-level children directly on the page: the leading doctype literal, then
    ''' the head, the body-opening literal, form1 and the closing literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As admin_t_docu_aspx)
        ' Called first so that any culture set by the page applies before any control is created
        ' or given text.
        Me.InitializeCulture()
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlHead
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlForm
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        __ctrl1 = Me.__BuildControl__control2()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        __ctrl2 = Me.__BuildControlform1()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

#End Region

    ''' <summary>
    ''' The steps must stay in this order. The base class initializes first, the control tree is
    ''' built second so the fields exist before any event, the dependencies are attached third, and
    ''' request validation is turned on last.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Marks the form, query string and cookie collections for validation when they are read.
        ' Posted values that look like markup then raise HttpRequestValidationException when the
        ' code accesses them.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' The framework mixes this fixed value into its view-state checks for the page type. Changing
    ''' it makes view state from pages already served fail validation.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 990202131
    End Function

    ''' <summary>
    ''' Only forwards to the base class, which runs the full page lifecycle, including
    ''' FrameworkInitialize above.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
