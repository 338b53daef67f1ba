' Builds the tea_content page's control tree at run time. The constructor loads a shared string
' resource and file-dependency list once per type. FrameworkInitialize then lays out the static
' head markup, a form holding the L_content label, and a trailing resource literal. The builder
' methods assign the inherited L_content and form1 fields, so the Page_Load handler in tea_content
' can fill the label. Request input validation is switched on as the last step of initialization.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tea_content_aspx
        Inherits tea_content

        ''' <summary>
        ''' Set after the first constructor run, so the resource read and dependency list happen
        ''' once for all later instances.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/tea_content.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/tea_content.aspx"
                dependencies(1) = "~/tea_content.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This runs on every construction, not only the first, so each request gets this
            ' timeout.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means Load is not wired by method name, so the base class's Page_Load runs only
        ''' because it declares Handles Me.Load.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlL_content() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            ' The field is assigned before the ID and skin are set, so the inherited handler works
            ' on this same instance.
            L_content = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_content"
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim label As System.Web.UI.WebControls.Label
            Dim parser As System.Web.UI.IParserAccessor = form
            ' Whitespace literals on both sides keep the markup around the label as the page lays
            ' it out.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            label = __BuildControlL_content()
            parser.AddParsedSubObject(label)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal ctrl As tea_content_aspx)
            InitializeCulture()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & "<head>" & vbCrLf & "    <title></title>" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            ' Emits 330 characters starting at offset 0 of the string resource whose pointer
            ' FrameworkInitialize sets.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 330, False))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, because the resource literal built there
            ' reads through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on validation for later reads of the Request collections, such as the
            ' QueryString reads in Page_Load.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1380375646
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
