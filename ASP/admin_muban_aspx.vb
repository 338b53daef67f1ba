' Builds the control tree for the admin page at ~/admin/muban.aspx on top of the admin_muban base
' class, which receives each control through fields such as Head1, form1, grid and message.
' FrameworkInitialize drives the work: __BuildControlTree emits the doctype and html shell,
' __BuildControlHead1 adds the title and stylesheet, and __BuildControlform1 lays out the toolbar,
' eight buttons, a message label and a DataGrid. The order of AddParsedSubObject calls is the
' render order, and the LiteralControl strings between them supply the surrounding markup. A
' shared flag makes the first instance compute the file-dependency list once for every later
' request.
Imports System.Configuration
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class that ASP.NET instantiates for the page; it only builds and configures controls
    ''' and leaves all behaviour to the base class.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_muban_aspx
        Inherits Global.admin_muban

        ''' <summary>
        ''' Shared by every instance, so only the first constructed page builds the dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped dependency list that FrameworkInitialize attaches to each response; it
        ''' stays Nothing until the first constructor run completes.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path before anything else so path-relative resolution works, fills the
        ''' shared dependencies once, and raises the script timeout for this request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/muban.aspx"
            If Not __initialized Then
                ' New String(3) allocates indices 0 through 3, which gives exactly the four paths
                ' assigned below.
                Dim dependencies As String() = New String(3) {}
                dependencies(0) = "~/admin/muban.aspx"
                dependencies(1) = "~/admin/muban.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                ' The page markup, its code file and the toolbar's markup and code are all listed
                ' as the response's file dependencies (for output caching).
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' Set only after __fileDependencies is assigned, so later instances skip the block
                ' and reuse the stored list.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is roughly 347 days and the request is
            ' effectively not cut off by the timeout.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from binding methods such as Page_Load by name, so any
        ''' handlers must be attached some other way.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The title gets a render delegate instead of child controls, so its text is produced
        ''' fresh each time the head renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
            Return title
        End Function

        ''' <summary>
        ''' Writes the appSettings value "schoolname" followed by a fixed suffix; if the key is
        ''' missing the lookup gives Nothing, nothing is written for it, and only the suffix
        ''' appears.
        ''' </summary>
        Private Sub RenderTitle(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-模板管理")
        End Sub

        ''' <summary>
        ''' rel, type and media go in as raw attributes, while Href uses the property so the URL is
        ''' resolved relative to the page when rendered.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            ' The page is at ~/admin/muban.aspx, so "../css/form.css" points to ~/css/form.css.
            link.Href = "../css/form.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            DirectCast(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        ''' <summary>
        ''' Stores the head in the base-class field Head1 before filling it, then adds the title
        ''' ahead of the stylesheet link so that order is kept in the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = BuildTitle()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = BuildStyleLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        ''' <summary>
        ''' InitializeAsUserControl ties the toolbar to this page before its ID is set and before it
        ''' is added to the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim toolbar As New admin_toolbar_ascx()
            toolbar1 = toolbar
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbar1"
            Return toolbar
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtn_yanzheng() As Button
            Dim button As New Button()
            Btn_yanzheng = button
            ' The skin is applied first, so the width, text and class set afterwards take
            ' precedence over skin values. The other seven buttons follow this same order.
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_yanzheng"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "[1-1]验证推荐模板表"
            ' Writing "class" through IAttributeAccessor puts the attribute straight into the
            ' markup instead of going through CssClass.
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtn_daoru_info() As Button
            Dim button As New Button()
            Btn_daoru_info = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_daoru_info"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "[1-2]导入推荐模板"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtn_show() As Button
            Dim button As New Button()
            Btn_show = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_show"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "显示所有推荐模板"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtn_clear_info() As Button
            Dim button As New Button()
            Btn_clear_info = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_clear_info"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "删除推荐模板信息"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            ' Only the two clear buttons are bold and colored RGB(204, 102, 0), which is #CC6600,
            ' setting them apart from the other six buttons.
            button.Font.Bold = True
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_yanzheng_zidingyi() As Button
            Dim button As New Button()
            btn_yanzheng_zidingyi = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_yanzheng_zidingyi"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "[2-1]验证自定义模板表"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_daoru_info_zidingyi() As Button
            Dim button As New Button()
            btn_daoru_info_zidingyi = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_daoru_info_zidingyi"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "[2-2]导入自定义模板"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_show_zidingyi() As Button
            Dim button As New Button()
            btn_show_zidingyi = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_show_zidingyi"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "显示所有自定义模板"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_clear_info_zidingyi() As Button
            Dim button As New Button()
            btn_clear_info_zidingyi = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_clear_info_zidingyi"
            button.Width = New Unit(150.0, UnitType.Pixel)
            button.Text = "删除自定义模板信息"
            DirectCast(button, IAttributeAccessor).SetAttribute("class", "btn")
            button.Font.Bold = True
            button.ForeColor = Color.FromArgb(204, 102, 0)
            Return button
        End Function

        ''' <summary>
        ''' The label starts with empty text and is shown in RGB(0, 102, 255), #0066FF; it is
        ''' exposed through the message field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlmessage() As Label
            Dim label As New Label()
            message = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "message"
            label.Text = ""
            label.ForeColor = Color.FromArgb(0, 102, 255)
            Return label
        End Function

        ''' <summary>
        ''' Footer and item rows share the same styling: dark grey #333333 text on white.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildFooterStyle(ByVal style As TableItemStyle)
            style.ForeColor = Color.FromArgb(51, 51, 51)
            style.BackColor = Color.White
        End Sub

        ''' <summary>
        ''' Selected rows are bold white on #339966.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildSelectedItemStyle(ByVal style As TableItemStyle)
            style.Font.Bold = True
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 153, 102)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildItemStyle(ByVal style As TableItemStyle)
            style.ForeColor = Color.FromArgb(51, 51, 51)
            style.BackColor = Color.White
        End Sub

        ''' <summary>
        ''' The header uses bold white text on #336666, the same color as the grid border and the
        ''' pager.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildHeaderStyle(ByVal style As TableItemStyle)
            style.Font.Bold = True
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 102, 102)
        End Sub

        ''' <summary>
        ''' NumericPages renders the pager as centered page-number links rather than previous/next
        ''' links.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub BuildPagerStyle(ByVal style As DataGridPagerStyle)
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(51, 102, 102)
            style.Mode = PagerMode.NumericPages
        End Sub

        ''' <summary>
        ''' Stores the grid in the base-class field grid, applies the skin, then sets explicit sizes
        ''' and colors and the five item styles.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlgrid() As DataGrid
            Dim dataGrid As New DataGrid()
            grid = dataGrid
            dataGrid.ApplyStyleSheetSkin(Me)
            dataGrid.ID = "grid"
            dataGrid.BorderStyle = BorderStyle.Double
            dataGrid.Width = New Unit(770.0, UnitType.Pixel)
            ' A table grows to fit its rows, so the 20-pixel height only acts as a minimum.
            dataGrid.Height = New Unit(20.0, UnitType.Pixel)
            dataGrid.BorderWidth = New Unit(3.0, UnitType.Pixel)
            dataGrid.GridLines = GridLines.Horizontal
            dataGrid.CellPadding = 4
            dataGrid.BorderColor = Color.FromArgb(51, 102, 102)
            dataGrid.BackColor = Color.White
            ' Columns are created from whatever data source gets bound, so the grid's layout
            ' follows the shape of that data.
            dataGrid.AutoGenerateColumns = True
            BuildFooterStyle(dataGrid.FooterStyle)
            BuildSelectedItemStyle(dataGrid.SelectedItemStyle)
            BuildItemStyle(dataGrid.ItemStyle)
            BuildHeaderStyle(dataGrid.HeaderStyle)
            BuildPagerStyle(dataGrid.PagerStyle)
            Return dataGrid
        End Function

        ''' <summary>
        ''' Sets the form layout in render order: toolbar, instruction text, four buttons, a line
        ''' break, four more buttons, the message label, and a scrolling div that holds the grid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx
            Dim messageLabel As Label
            Dim dataGrid As DataGrid
            Dim yanzhengButton, daoruButton, showButton, clearButton, yanzhengZidingyiButton, daoruZidingyiButton, showZidingyiButton, clearZidingyiButton As Button
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            toolbar = __BuildControltoolbar1()
            parser.AddParsedSubObject(toolbar)
            ' The instruction text directs users to place a spreadsheet named muban.xls in the
            ' folder upload/muban/.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <strong>导入模板信息：请根据电子表格模板样式，保存在文件夹""upload/muban/""下，文件名是""muban.xls""</strong><center>" & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "      " & vbCrLf & "        "))
            yanzhengButton = __BuildControlBtn_yanzheng()
            parser.AddParsedSubObject(yanzhengButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            daoruButton = __BuildControlBtn_daoru_info()
            parser.AddParsedSubObject(daoruButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            showButton = __BuildControlBtn_show()
            parser.AddParsedSubObject(showButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       &nbsp;&nbsp;" & vbCrLf & "       "))
            clearButton = __BuildControlBtn_clear_info()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /> <br />" & vbCrLf & "        "))
            yanzhengZidingyiButton = __BuildControlbtn_yanzheng_zidingyi()
            parser.AddParsedSubObject(yanzhengZidingyiButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            daoruZidingyiButton = __BuildControlbtn_daoru_info_zidingyi()
            parser.AddParsedSubObject(daoruZidingyiButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            showZidingyiButton = __BuildControlbtn_show_zidingyi()
            parser.AddParsedSubObject(showZidingyiButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       &nbsp;&nbsp;" & vbCrLf & "       "))
            clearZidingyiButton = __BuildControlbtn_clear_info_zidingyi()
            parser.AddParsedSubObject(clearZidingyiButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            messageLabel = __BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            ' This div is 350 pixels tall with overflow auto, so a long grid scrolls inside it
            ' instead of lengthening the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <br />" & vbCrLf & "    <div style=""width:800;height:350px;overflow: auto"">" & vbCrLf & "    "))
            dataGrid = __BuildControlgrid()
            parser.AddParsedSubObject(dataGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div> " & vbCrLf & "    " & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' InitializeCulture runs first so the request's culture is set before any control is
        ''' created; the head and form are then placed inside literal html and body markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As admin_muban_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        ''' <summary>
        ''' The base setup runs first, then the tree is built, and then the shared dependency list
        ''' is attached; that list was already filled by the constructor, which runs before this
        ''' method.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Switches on request validation, so form, query-string or cookie values that look
            ' like markup raise an exception when they are read.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed number that the page framework uses to identify this page type, for
        ''' example when checking view state.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1416696143
        End Function

        ''' <summary>
        ''' Hands the request straight to the base Page pipeline, which calls FrameworkInitialize
        ''' and renders the tree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
