Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    ''' <summary>
    ''' Page class that builds the link-management page's control tree in code and hooks it into the
    ''' admin_link base class, filling that class's protected fields as each control is created.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_link_aspx
        Inherits Global.admin_link

        ''' <summary>
        ''' Flags that the shared dependency list has been built, so only the first constructed
        ''' instance builds it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Wrapped list holding the page, its code file and the toolbar control files, registered
        ''' on each instance in FrameworkInitialize as the page's file dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The virtual path is set first so that relative paths used later, such as the
            ' stylesheet's ../css/form.css, resolve against the admin folder.
            Me.AppRelativeVirtualPath = "~/admin/link.aspx"
            If Not __initialized Then
                ' VB array bounds are upper limits, so (3) gives four slots, indexes 0 to 3.
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/link.aspx"
                dependencies(1) = "~/admin/link.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' The value is in seconds and applies to the current request.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means Page_Load is not wired up by its name; the Handles Me.Load clause
        ''' in the base class attaches it instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title's content is written by a render delegate rather than by child controls,
            ' so the school name is read from configuration on each render.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderTitle))
            Return title
        End Function

        Private Sub __RenderTitle(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' If the schoolname app setting is missing, nothing is written for it and only the
            ' suffix appears.
            writer.Write(System.Configuration.ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-资源链接管理")
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            ' The rel, type and media values go through IAttributeAccessor because HtmlLink
            ' exposes only Href as a property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControlTitle()
            Dim link As HtmlLink
            ' Children are added in order, so the title comes before the stylesheet link in the
            ' rendered head.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = __BuildControlStyleLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim toolbar As New admin_toolbar_ascx()
            ' The base class's protected field is assigned before initialization so the
            ' code-behind can reach the toolbar.
            toolbar1 = toolbar
            ' Ties the user control to this page so that it initializes as part of the page's
            ' lifecycle.
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbar1"
            Return toolbar
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtn_del() As Button
            Dim btn As New Button()
            ' Because Btn_del is declared WithEvents, this assignment attaches Btn_del_Click to
            ' the new button's Click event.
            Btn_del = btn
            ' The skin is applied before the ID and other properties, so the explicit settings
            ' below override any theme skin values.
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "Btn_del"
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            btn.Text = "全部删除"
            CType(btn, IAttributeAccessor).SetAttribute("class", "btn")
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmessage() As Label
            Dim lbl As New Label()
            message = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "message"
            lbl.Text = ""
            lbl.ForeColor = System.Drawing.Color.FromArgb(0, 102, 255)
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControll_link() As Label
            Dim lbl As New Label()
            ' bind later fills this label with the link listing returned by Link_bind_all.
            l_link = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "l_link"
            lbl.Text = ""
            lbl.ForeColor = System.Drawing.Color.FromArgb(0, 102, 255)
            Return lbl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim frm As New HtmlForm()
            form1 = frm
            frm.ID = "form1"
            Dim btn As Button
            Dim messageLabel, linkLabel As Label
            Dim parser As IParserAccessor = frm
            ' Literal markup and controls are added in document order; interleaving them produces
            ' the heading, the delete button, the message label and the link area.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     <strong>链接管理：</strong>" & vbCrLf & "    <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "    <div>" & vbCrLf & "     "))
            btn = __BuildControlBtn_del()
            parser.AddParsedSubObject(btn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "       "))
            messageLabel = __BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            ' The 400px div with overflow:auto keeps a long link list scrollable inside the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "       <br />" & vbCrLf & "       <center>" & vbCrLf & "        " & vbCrLf & "         <div style=""width:95%;height:400px;overflow:auto; text-align:left; margin-left:10px;"">         " & vbCrLf & "            "))
            linkLabel = __BuildControll_link()
            parser.AddParsedSubObject(linkLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         </div>" & vbCrLf & "       </center>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return frm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As admin_link_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim toolbar As admin_toolbar_ascx
            Dim frm As HtmlForm
            ' ctrl is the page itself; its tree is the doctype and html literal, then head, then
            ' body holding the toolbar and form, then the closing tags.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
            toolbar = __BuildControltoolbar1()
            parser.AddParsedSubObject(toolbar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            frm = __BuildControlform1()
            parser.AddParsedSubObject(frm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Controls are built right after base initialization and before any lifecycle event,
            ' so the WithEvents fields are set before Load fires.
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Marks the Form, QueryString and Cookies collections for checking when they are read,
            ' so a value flagged as potentially dangerous, including the id query string, raises
            ' an exception on access.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -815881580
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
