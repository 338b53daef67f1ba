' Builds the server control tree for the page at ~/ph.aspx and hands request handling to the
' inherited ResourceRankingPage. FrameworkInitialize first points the page at a string resource
' that all instances share. BuildControlTree then assembles the head and form from inline markup,
' slices of that resource and the Build helpers, each of which also stores its control in a named
' member. The first constructor run fills the shared resource and the dependency list, and later
' instances reuse them.
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ph_aspx
        Inherits Global.ResourceRankingPage

        ''' <summary>
        ''' Shared flag, so the one-time setup below runs on the first construction only and later
        ''' instances skip it.
        ''' </summary>
        Private Shared s_initialized As Boolean
        ''' <summary>
        ''' Holds the page's markup text for every instance; CreateResourceBasedLiteralControl reads
        ''' its slices after SetStringResourcePointer installs it.
        ''' </summary>
        Private Shared s_stringResource As Object
        Private Shared s_fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/ph.aspx"
            If Not s_initialized Then
                s_stringResource = Me.ReadStringResource()
                ' In VB the bound 3 is the upper index, so this array holds four entries, 0
                ' through 3.
                Dim dependencies(3) As String
                dependencies(0) = "~/ph.aspx"
                dependencies(1) = "~/ph.aspx.vb"
                dependencies(2) = "~/foot.ascx"
                dependencies(3) = "~/foot.ascx.vb"
                ' These four files become the response's file dependencies (for output caching).
                s_fileDependencies = GetWrappedFileDependencies(dependencies)
                s_initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is set on every construction, outside the
            ' once-only block.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' Returning False turns off automatic wiring of Page_Load-style handlers, so page
                ' events reach code only through overrides or explicitly attached handlers.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildTitleControl() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title has no child controls of its own; its text is produced at render time by
            ' RenderTitle.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
            Return title
        End Function

        Private Sub RenderTitle(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write(vbCrLf & "        ")
            ' Reads the "schoolname" app setting on every render. A missing key writes nothing,
            ' leaving only the "-排行榜" suffix.
            writer.Write(ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-排行榜" & vbCrLf & "    ")
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "paihang/css.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitleControl()
            Dim link As HtmlLink
            ' Children render in the order they are added: title, stylesheet link, then the
            ' resource text span from offset 0 with length 457.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = BuildStylesheetLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 457, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBackButton() As Button
            Dim button As New Button()
            ' Stores the button in btn_back before any other setup, so server code can reach it
            ' through that member.
            btn_back = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_back"
            button.Text = "返   回"
            CType(button, IAttributeAccessor).SetAttribute("Style", "cursor: hand;")
            CType(button, IAttributeAccessor).SetAttribute("class", "ui-state-default ui-corner-all Btn_xiao")
            ' Starts hidden, so it appears only if server code later sets Visible to True.
            button.Visible = False
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTermDropDown() As DropDownList
            Dim dropDown As New DropDownList()
            drop_xueqi = dropDown
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "drop_xueqi"
            ' A change of term posts the form back at once, unlike drop_zhouci, whose choice only
            ' arrives with another postback such as the Show button's.
            dropDown.AutoPostBack = True
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildWeekDropDown() As DropDownList
            Dim dropDown As New DropDownList()
            drop_zhouci = dropDown
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "drop_zhouci"
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildShowButton() As Button
            Dim button As New Button()
            Btn_show = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_show"
            button.Text = "显   示"
            CType(button, IAttributeAccessor).SetAttribute("Style", "cursor: hand;")
            CType(button, IAttributeAccessor).SetAttribute("class", "ui-state-default ui-corner-all Btn_xiao")
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildRankingLabel() As Label
            Dim label As New Label()
            l_paihang = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_paihang"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildCategoryLabel() As Label
            Dim label As New Label()
            l_fenlei = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_fenlei"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildL_ziyuan() As Label
            Dim label As New Label()
            L_ziyuan = label
            label.ApplyStyleSheetSkin(Me)
            ' FindControl finds this label by the ID "L_ziyuan".
            label.ID = "L_ziyuan"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildR_ziyuan() As Label
            Dim label As New Label()
            R_ziyuan = label
            label.ApplyStyleSheetSkin(Me)
            ' FindControl finds this label by the ID "R_ziyuan".
            label.ID = "R_ziyuan"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFooter() As foot_ascx
            Dim footer As New foot_ascx()
            foot1 = footer
            ' Sets up a user control built directly in code with the page it belongs to, as
            ' LoadControl would.
            footer.InitializeAsUserControl(Me.Page)
            footer.ID = "foot1"
            Return footer
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim backButton As Button
            Dim termDropDown, weekDropDown As DropDownList
            Dim showButton As Button
            Dim rankingLabel, categoryLabel, leftLabel, rightLabel As Label
            Dim footer As foot_ascx
            Dim parser As IParserAccessor = form
            ' The resource spans are laid end to end: 0+457=457, 457+1299=1756, 1756+651=2407,
            ' 2407+311=2718, 2718+668=3386, and 3386+598 ends at 3984. Changing one length shifts
            ' every later offset.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(457, 1299, False))
            backButton = BuildBackButton()
            parser.AddParsedSubObject(backButton)
            ' Whitespace literals between controls keep the rendered markup laid out as in the
            ' page source.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            termDropDown = BuildTermDropDown()
            parser.AddParsedSubObject(termDropDown)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            weekDropDown = BuildWeekDropDown()
            parser.AddParsedSubObject(weekDropDown)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            showButton = BuildShowButton()
            parser.AddParsedSubObject(showButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1756, 651, False))
            rankingLabel = BuildRankingLabel()
            parser.AddParsedSubObject(rankingLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2407, 311, True))
            categoryLabel = BuildCategoryLabel()
            parser.AddParsedSubObject(categoryLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2718, 668, False))
            leftLabel = BuildL_ziyuan()
            parser.AddParsedSubObject(leftLabel)
            ' Closes the list around L_ziyuan and opens a second "tb" block, so R_ziyuan renders
            ' inside its own list.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </ul>" & vbCrLf & "                                    </div>" & vbCrLf & "                                    <div class=""tb"">" & vbCrLf & "                                        <ul>" & vbCrLf & "                                            "))
            rightLabel = BuildR_ziyuan()
            parser.AddParsedSubObject(rightLabel)
            ' The True argument marks this span as ASCII-only, as with the spans at 0 and 2407;
            ' the others are passed False.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3386, 598, True))
            footer = BuildFooter()
            parser.AddParsedSubObject(footer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(page As ph_aspx)
            ' Called before any control is built, so culture settings are in place while the tree
            ' is assembled.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = page
            ' The page's own children are the doctype, head, body opening, form and closing tags,
            ' added in this order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHeadControl()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin-top: 0px; background-image: none;"">" & vbCrLf & "    "))
            form = BuildForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before BuildControlTree, because every CreateResourceBasedLiteralControl
            ' call reads from the resource installed here.
            Me.SetStringResourcePointer(s_stringResource, 0)
            BuildControlTree(Me)
            ' Registers the four files gathered in the constructor as dependencies of the
            ' response.
            AddWrappedFileDependencies(s_fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when code later reads them.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1581679697
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            ' Adds nothing of its own; the base class runs the whole page life cycle, including
            ' FrameworkInitialize.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
