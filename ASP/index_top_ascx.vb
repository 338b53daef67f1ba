' Builds and draws the page-top user control, whose base class supplies the label field and the
' week and myzhuye strings. The constructor sets the virtual path and reads the shared string
' resource. FrameworkInitialize points the control at that resource and builds a tree holding one
' Label. Drawing then goes through __Render__control1, which mixes resource text, the two strings
' and, when a setting allows, the label.
Imports System.Configuration
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class index_top_ascx
        Inherits Global.index_top

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/index_top.ascx"
            ' The flag is shared, so only the first instance reads the resource, and later
            ' instances reuse the stored object.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' False turns off event wiring by method name. Base Page_Load still runs because
                ' it is bound with Handles.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlL_gundong() As Label
            Dim ctrl As New Label()
            ' Setting the base class field lets bind() fill in this label's Text.
            L_gundong = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "L_gundong"
            ctrl.ForeColor = Color.White
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As index_top_ascx)
            Dim lbl As Label = __BuildControlL_gundong()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(lbl)
            ' With a render delegate in place, the label is drawn only where __Render__control1
            ' asks for it.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 0, 1876, False)
            __w.Write(week)
            __w.Write("周]" & vbCrLf & vbTab & "</div>" & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbCrLf & vbTab)
            ' Only a value equal to 1 writes the marquee and the label. Any other number skips
            ' both, and a non-numeric value makes CDbl throw.
            If CDbl(ConfigurationManager.AppSettings("ShouYeGongDong")) = 1 Then
                __w.Write(vbCrLf & vbTab & "<div class=""index_top_zhong"" >" & vbCrLf & vbTab & "<marquee direction=""left"" scrollamount=""3""  onMouseOver=""this.stop()"" onMouseOut=""this.start()"">" & vbCrLf & vbTab & "<a href=""ph.aspx"" target=""_blank"">")
                ' Controls(0) is the label, the only child added in __BuildControlTree.
                parameterContainer.Controls(0).RenderControl(__w)
                __w.Write("</a>" & vbCrLf & vbTab & "</marquee>" & vbCrLf & vbTab & "</div>" & vbCrLf & vbTab)
            End If
            __w.Write(vbCrLf & vbTab & vbCrLf & vbTab & vbCrLf & vbTab & "<div class=""index_top_you"">" & vbCrLf & vbTab)
            __w.Write(myzhuye)
            __w.Write(vbCrLf & vbTab & "<span id=""div_chuan"" style=""cursor:pointer;"">上传</span>" & vbTab & vbCrLf & vbTab & "<span id=""div_guanli"" style=""cursor:pointer;"">管理</span>" & vbTab & vbTab & vbCrLf & vbTab & "<span id=""div_exit"" style=""cursor:pointer;"">退出</span>" & vbCrLf & vbTab & vbCrLf & vbTab & "</div>" & vbCrLf & "</div>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The pointer must be set before drawing, because __Render__control1 writes resource
            ' bytes 0 to 1876 from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
