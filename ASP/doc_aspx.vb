Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Runtime.CompilerServices

Namespace ASP

    ''' <summary>
    ''' Page class for ~/doc.aspx, built on the doc class. doc supplies the form1 field and the Load
    ''' handler, and this class builds the fixed markup around them at run time.
    ''' </summary>
    <CompilerGlobalScope()> _
    Public Class doc_aspx
        Inherits Global.doc

        ''' <summary>
        ''' Shared across all instances, so the dependency list is wrapped by the first page object
        ''' constructed and then reused by every later one.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path first so the page reports itself as ~/doc.aspx. It builds the
        ''' two-entry dependency array (markup and code-behind) only while __initialized is False.
        ''' ScriptTimeout is assigned on every construction.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/doc.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/doc.aspx"
                dependencies(1) = "~/doc.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers are not bound by method name, so doc's Page_Load runs
        ''' only because of its Handles Me.Load clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the title element holding a fixed literal text.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("无标题页"))
            Return title
        End Function

        ''' <summary>
        ''' Creates the element with tag name head and nests the title from __BuildControl__control3
        ''' as its only child.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        ''' <summary>
        ''' Stores the new form in doc's form1 field before returning it, so doc's code can reach
        ''' the same instance that gets rendered.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "    " & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' Children are appended in document order: doctype and html open, head, body open, form,
        ''' closing tags. Reordering these calls reorders the rendered HTML. InitializeCulture runs
        ''' before any control exists.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As doc_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The tree is built right after base initialization, then the wrapped dependencies are
        ''' attached. ValidateInput turns on checking so later reads of Form, QueryString and
        ''' Cookies raise an exception on markup-like values.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' A constant value, so it is identical for every instance and request.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 783430533
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
