' Builds the control tree for the show_link_index.aspx page on top of the show_link_index class.
' The constructor records the page's virtual path. Once per process, guarded by a shared flag, it
' also resolves the page's file dependencies. FrameworkInitialize then assembles the tree as
' literal markup around a head and a form, registers the cached dependencies and turns on request
' validation. The form holds one Label, l_content, inside a scrolling div. Its base-class field is
' assigned while the tree is built, so Page_Load can fill it.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class show_link_index_aspx
        Inherits Global.show_link_index

        ''' <summary>
        ''' Shared by every instance: the first constructor sets it, and later instances reuse the
        ''' dependency list cached in __fileDependencies.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/show_link_index.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/show_link_index.aspx"
                dependencies(1) = "~/show_link_index.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' This runs on every construction, unlike the guarded block above; ScriptTimeout is
            ' measured in seconds.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With automatic event wiring off, Page_Load runs only because it is bound with Handles
        ''' Me.Load.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Return New HtmlTitle()
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The head holds only an empty title; MyCss later appends its stylesheet links to this
            ' same head through Me.Header.
            Dim __ctrl As New HtmlHead("head")
            Dim __ctrl1 As HtmlTitle = Me.__BuildControl__control3()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(__ctrl1)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControll_content() As Label
            Dim __ctrl As New Label()
            ' Assigning the inherited field here is what lets the other class set l_content.Text
            ' during Load.
            Me.l_content = __ctrl
            ' The skin is applied from the page before the ID is set, as the first step after
            ' creating the label.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "l_content"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim __ctrl As New HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim __ctrl1 As Label
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbCrLf & "    " & vbCrLf & "      <div style=""height:100%; overflow:auto;"">" & vbCrLf & "      "))
            __ctrl1 = Me.__BuildControll_content()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      </div>" & vbCrLf & "    " & vbCrLf & "    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As show_link_index_aspx)
            ' Culture is initialized before any child control is created, so controls built below
            ' see it.
            Me.InitializeCulture()
            Dim __ctrl1 As HtmlHead
            Dim __ctrl2 As HtmlForm
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            __ctrl1 = Me.__BuildControl__control2()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style="" margin-top:0px; background-image:none; background-color:White;"" >" & vbCrLf & "     "))
            __ctrl2 = Me.__BuildControlform1()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization must come first, and the tree must exist before Load, where
            ' l_content is used.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on validation of the request's input collections, which are then checked as
            ' they are read later in the request.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 973532629
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
