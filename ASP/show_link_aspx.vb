Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class show_link_aspx
        Inherits Global.show_link

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The markup file and its code file are registered once and cached in the shared
            ' field. Every later instance reuses that cached list.
            Me.AppRelativeVirtualPath = "~/show_link.aspx"
            ' The flag is shared, so this branch runs only for the first instance of the page type
            ' in the application domain.
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/show_link.aspx"
                dependencies(1) = "~/show_link.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This is set on every instance. ScriptTimeout is measured in seconds, so the page
            ' gets a very long execution limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of Page_ methods. Events then fire only
        ''' through Handles clauses, such as form1_Load in the show_link class.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Return New System.Web.UI.HtmlControls.HtmlTitle()
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            ' The Header property returns this head control, and MyCss later adds its stylesheet
            ' links to it.
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControll_list() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            ' Storing the label in the l_list field lets showlist write its HTML into it after the
            ' tree is built.
            l_list = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_list"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' Assigning the form1 field connects the form to the Handles form1.Load handler, which
            ' builds the styles and the list.
            form1 = form
            form.ID = "form1"
            Dim label As System.Web.UI.WebControls.Label
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The label is added between this literal and the next, so its content renders inside
            ' a div that scrolls at a fixed height of 400px.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    " & vbCrLf & "    <div style=""overflow:auto;height:400px;"">" & vbCrLf & "    "))
            label = __BuildControll_list()
            parser.AddParsedSubObject(label)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As show_link_aspx)
            InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            ' The head is added before the body literal, so in the rendered document it comes
            ' ahead of the form.
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first. The control tree is built next, so l_list and form1
            ' are set before any load event.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            ' This attaches the shared dependency list that the constructor built.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' This turns on request validation, which is applied when collections such as the
            ' cookies read by show_link are first accessed.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 973532629
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
