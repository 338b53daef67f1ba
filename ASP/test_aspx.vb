' Builds the control tree for ~/test.aspx: literal markup, a head with a title, a stylesheet link
' and a resource-backed literal, then a body holding form1 with grid g. The constructor does a
' one-time shared setup of the string resource and file dependency list. FrameworkInitialize then
' points the page at that resource and builds the tree. Building runs top-down, from
' __BuildControlTree to the head and form builders, then the grid, then its style setters. The
' builders also assign the fields Head1, form1 and g inherited from test, which the code-behind
' handlers use.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class test_aspx
        Inherits Global.test

        ''' <summary>
        ''' Set by the first instance constructed; later instances skip the setup and reuse the
        ''' shared resource and dependency objects.
        ''' </summary>
        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/test.aspx"
            If Not test_aspx.__initialized Then
                ' Read before FrameworkInitialize runs, because that method hands this object to
                ' SetStringResourcePointer.
                test_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/test.aspx"
                dependencies(1) = "~/test.aspx.vb"
                test_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                test_aspx.__initialized = True
            End If
            ' Runs for every instance, outside the one-time block, so each request's server object
            ' gets this timeout value (in seconds).
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers are not wired up by method name, so the code-behind
        ''' relies on its Handles clauses instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As Global.System.Web.UI.HtmlControls.HtmlTitle
            Return New Global.System.Web.UI.HtmlControls.HtmlTitle()
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim link As Global.System.Web.UI.HtmlControls.HtmlLink = New Global.System.Web.UI.HtmlControls.HtmlLink()
            ' rel, type and media are set as plain attributes through IAttributeAccessor; only
            ' Href goes through a typed property.
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "css/jq/lanse/custom.css"
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, Global.System.Web.UI.IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlHead1() As Global.System.Web.UI.HtmlControls.HtmlHead
            Dim head As Global.System.Web.UI.HtmlControls.HtmlHead = New Global.System.Web.UI.HtmlControls.HtmlHead("head")
            ' The base-class field is assigned before children are added, so it refers to this
            ' same head instance.
            Me.Head1 = head
            head.ID = "Head1"
            Dim title As Global.System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control2()
            Dim link As Global.System.Web.UI.HtmlControls.HtmlLink
            Dim parser As Global.System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = Me.__BuildControl__control3()
            parser.AddParsedSubObject(link)
            ' Adds the head's remaining markup as a literal taken from the string resource at
            ' offset 0 with size 1135. This works only because FrameworkInitialize sets the
            ' resource pointer before the tree is built.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1135, True))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control4(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewFooterStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control5(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewRowStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control6(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewSelectedRowStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control7(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewPagerStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control8(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewAlternatingRowStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As Global.System.Web.UI.WebControls.TableItemStyle)
            __ctrl.CssClass = "GridViewHeaderStyle"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlg() As Global.System.Web.UI.WebControls.GridView
            Dim grid As Global.System.Web.UI.WebControls.GridView = New Global.System.Web.UI.WebControls.GridView()
            Me.g = grid
            ' The skin is applied before ID and CssClass are set, so the explicit values below
            ' override matching skin values.
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "g"
            grid.CssClass = "GridViewStyle"
            ' Each setter gets one of the grid's style objects and sets only its CssClass; the
            ' grid owns these objects, so nothing is returned.
            Me.__BuildControl__control4(grid.FooterStyle)
            Me.__BuildControl__control5(grid.RowStyle)
            Me.__BuildControl__control6(grid.SelectedRowStyle)
            Me.__BuildControl__control7(grid.PagerStyle)
            Me.__BuildControl__control8(grid.AlternatingRowStyle)
            Me.__BuildControl__control9(grid.HeaderStyle)
            Return grid
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm = New Global.System.Web.UI.HtmlControls.HtmlForm()
            ' form1 must be assigned, because the code-behind's Handles form1.Load depends on the
            ' field holding this instance.
            Me.form1 = form
            form.ID = "form1"
            Dim grid As Global.System.Web.UI.WebControls.GridView
            Dim parser As Global.System.Web.UI.IParserAccessor = form
            ' Whitespace literals keep the markup's original spacing around the grid inside the
            ' form.
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("       " & vbCrLf & " " & vbCrLf & "   "))
            grid = Me.__BuildControlg()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As test_aspx)
            ' Culture is set up before any child control is created.
            Me.InitializeCulture()
            Dim head As Global.System.Web.UI.HtmlControls.HtmlHead
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim parser As Global.System.Web.UI.IParserAccessor = __ctrl
            ' Children are added in document order, so the output follows the sequence of literal,
            ' head, literal, form, literal.
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<body >" & vbCrLf & " "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl("   " & vbCrLf & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, since the head builder reads its literal
            ' from this resource.
            Me.SetStringResourcePointer(test_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' The two listed files become the response's file dependencies (for output caching).
            Me.AddWrappedFileDependencies(test_aspx.__fileDependencies)
            ' Turns on request validation, so input collections read later in the request are
            ' checked when accessed.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1546356394
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
