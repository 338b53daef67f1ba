Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/tea_samesubject.aspx that inherits the code-behind class tea_samesubject
    ''' and builds all of its markup and controls in code, so the L_tongshi label exists before
    ''' Page_Load fills it.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class tea_samesubject_aspx
        Inherits Global.tea_samesubject

        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, which FrameworkInitialize registers so that
        ''' CreateResourceBasedLiteralControl can take markup from it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list for the .aspx file and its .vb file, attached to each new
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the app-relative path on every instance, fills the shared fields only on the first
        ''' construction, then sets the script timeout.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/tea_samesubject.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/tea_samesubject.aspx"
                dependencies(1) = "~/tea_samesubject.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds and is set again on every construction, not
            ' just the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based event wiring, so Page_Load runs only through its
        ''' Handles Me.Load clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' The head gets an empty title and then a literal read from the string resource (offset 0,
        ''' length 744); MyCss later appends its stylesheet links after both.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlHead() As HtmlHead
            Dim headControl As HtmlHead = New HtmlHead("head")
            Dim titleControl As HtmlTitle = Me.__BuildControlTitle()
            Dim parser As IParserAccessor = headControl
            parser.AddParsedSubObject(titleControl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 744, False))
            Return headControl
        End Function

        ''' <summary>
        ''' Assigns the page's L_tongshi field before setting the ID and the placeholder text
        ''' "Label", which Page_Load always replaces.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_tongshi() As Label
            Dim labelControl As Label = New Label()
            Me.L_tongshi = labelControl
            ' Applies any stylesheet skin from the page's theme before the other properties are
            ' set.
            labelControl.ApplyStyleSheetSkin(Me)
            labelControl.ID = "L_tongshi"
            labelControl.Text = "Label"
            Return labelControl
        End Function

        ''' <summary>
        ''' The form holds an empty table literal, then the label, then the closing div markup; the
        ''' order of the AddParsedSubObject calls is the render order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim formControl As HtmlForm = New HtmlForm()
            Me.form1 = formControl
            formControl.ID = "form1"
            Dim labelControl As Label
            Dim parser As IParserAccessor = formControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        <table>" & vbCrLf & "            <tr>" & vbCrLf & "                <td align=""center"">" & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "        </table>" & vbCrLf & "        "))
            labelControl = Me.__BuildControlL_tongshi()
            parser.AddParsedSubObject(labelControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return formControl
        End Function

        ''' <summary>
        ''' Adds the doctype and html opening, the head, the body opening, the form and the closing
        ''' tags to the page in render order; InitializeCulture runs first so culture is set before
        ''' any control is created.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As tea_samesubject_aspx)
            Me.InitializeCulture()
            Dim headControl As HtmlHead
            Dim formControl As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            headControl = Me.__BuildControlHead()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin: 0; background-color: White; background-image: none;"">" & vbCrLf & "    "))
            formControl = Me.__BuildControlform1()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The resource pointer must be set before the tree is built, because the head literal
        ''' reads from it; dependencies and request validation follow.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks the request so that form, query-string and cookie values are checked for
            ' potentially dangerous content when they are read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 973532629
        End Function

        ''' <summary>
        ''' Passes straight to the base page pipeline, which runs FrameworkInitialize and then the
        ''' Load event.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal currentContext As HttpContext)
            MyBase.ProcessRequest(currentContext)
        End Sub
    End Class
End Namespace
