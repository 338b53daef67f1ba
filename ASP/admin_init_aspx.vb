' Builds the admin init page's output: a head whose title comes from the "schoolname" app setting,
' then a form that wraps a toolbar user control, all joined by literal markup. The constructor
' records four file dependencies once per process through shared fields, and FrameworkInitialize
' later builds the tree, attaches those dependencies and turns on request validation. The
' constructor must run before FrameworkInitialize, because FrameworkInitialize reads the
' fileDependencies value the constructor sets.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_init_aspx
        Inherits Global.admin_init

        ''' <summary>
        ''' Shared by every instance, so the dependency list below is built only by the first page
        ''' created in the process.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/init.aspx"
            If Not initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/init.aspx"
                dependencies(1) = "~/admin/init.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days, which in effect removes
            ' the execution time limit for this page.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' With False, handlers named by convention, such as Page_Load, are not wired up
                ' automatically and must be attached explicitly.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildTitleControl() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title has no child controls and writes its text through RenderTitle, so the
            ' configured name is read each time the page renders.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
            Return title
        End Function

        Private Sub RenderTitle(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            ' If the setting is missing, AppSettings returns Nothing, nothing is written, and the
            ' title is only the fixed suffix.
            writer.Write(System.Configuration.ConfigurationManager.AppSettings("schoolname"))
            writer.Write("-管理页面")
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitleControl()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildToolbar1() As admin_toolbar_ascx
            Dim toolbar As New admin_toolbar_ascx()
            ' The field is set before initialization so page code can reach the toolbar through
            ' toolbar1.
            toolbar1 = toolbar
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbar1"
            Return toolbar
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx
            Dim parser As IParserAccessor = form
            ' The literals supply the markup around the toolbar, and output follows the order of
            ' the AddParsedSubObject calls.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            toolbar = BuildToolbar1()
            parser.AddParsedSubObject(toolbar)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As admin_init_aspx)
            ' Runs before any control is created, so the culture settings apply to the whole tree.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHeadControl()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Registers the list built in the constructor, so a change to any of the four files
            ' invalidates the cached page.
            AddWrappedFileDependencies(fileDependencies)
            ' Enables request validation, so later reads of form, query string or cookie values
            ' are checked and throw on markup-like input.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1688000078
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
