' Builds and serves the dayin_2 page on top of the dayin_2 code-behind class. FrameworkInitialize
' points the page at a shared string resource and builds the control tree: doctype, head, an empty
' form and closing markup with a browser-check script. It then registers the file dependencies and
' turns on request validation. The form has no child controls, so its markup comes from
' RenderForm1, which writes a slice of the resource followed by the encoded id request value. The
' shared resource and dependency list are loaded by the first instance constructed and reused by
' later ones.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class dayin_2_aspx
        Inherits dayin_2

        ''' <summary>
        ''' Set once the shared resource and dependency list are loaded, so later instances skip the
        ''' loading.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/dayin_2.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/dayin_2.aspx"
                dependencies(1) = "~/dayin_2.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' ScriptTimeout is in seconds and is set on every construction, not only the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means Page_Load is not bound by its name, so the base class attaches it
        ''' through its Handles clause instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("打印"))
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            ' Appends resource characters from offset 0 with length 693 after the title.
            ' RenderForm1 continues at offset 693, so the two slices must stay adjacent.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 693, True))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            ' The delegate replaces normal child rendering, so the form's contents come only from
            ' RenderForm1.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderForm1))
            Return form
        End Function

        Private Sub RenderForm1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(writer, 693, 532, False)
            ' Request("id") searches the query string, form, cookies and server variables in turn.
            ' Attribute encoding keeps a quote in the value from ending the attribute early.
            writer.Write(HttpUtility.HtmlAttributeEncode(Request("id")))
            ' Closes the attribute and self-closing tag left open by the resource slice, then
            ' closes a div.
            writer.Write("""/>   " & vbCrLf & " </div>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As dayin_2_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & vbCrLf))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            ' The script is emitted after the closing html tag. !-[1,] is true only in old IE,
            ' where [1,] converts to "1," and negates to NaN. Elsewhere it converts to "1",
            ' negates to -1, and the test is false.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbTab & "<script type=""text/javascript""> " & vbCrLf & "     var ie = !-[1,];" & vbCrLf & "     if(!ie){alert('提示：您用的不是IE浏览器，无法实现在线编辑！');}" & vbCrLf & "     </script> " & vbCrLf & vbTab & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must run before BuildControlTree, because the head literal and RenderForm1 read from
            ' this resource.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            ' After this call, later reads of the request collections, including Request("id"),
            ' are checked for markup-like input.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 958232325
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
