' Builds the left-panel user control's children at runtime. FrameworkInitialize calls
' __BuildControlTree, which appends literal heading markup and three Label controls in a fixed
' order, and that order is the order they render in. Each label builder also stores its new Label
' in the matching field inherited from tea_left_control, so the Page_Load handler there can set
' its Text.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class tea_left_control_ascx
        Inherits Global.tea_left_control

        ''' <summary>
        ''' This is set on the first construction, and nothing in this class reads it afterwards.
        ''' </summary>
        Private Shared __initialized As Boolean

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            ' Records the control's virtual path so that relative paths resolve against the .ascx
            ' location.
            Me.AppRelativeVirtualPath = "~/tea_left_control.ascx"
            If Not __initialized Then
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Returning False means Load is handled only through the Handles clause in
                ' tea_left_control, not by matching method names.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_gerenxinxi() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ' The field is assigned before returning, so l_gerenxinxi is not null when Page_Load
            ' writes to it.
            l_gerenxinxi = ctrl
            ' Applies any page theme skin to the label before its ID is set.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "l_gerenxinxi"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_gonggao() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            l_gonggao = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "l_gonggao"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_reslink() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            l_reslink = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "l_reslink"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As tea_left_control_ascx)
            Dim gerenxinxi As System.Web.UI.WebControls.Label
            Dim gonggao As System.Web.UI.WebControls.Label
            Dim reslink As System.Web.UI.WebControls.Label
            ' Treating the control as IParserAccessor lets children be added as if they came from
            ' parsed markup.
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & "<h3>个人信息</h3>" & vbCrLf))
            gerenxinxi = __BuildControll_gerenxinxi()
            parser.AddParsedSubObject(gerenxinxi)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<h3>留言公告</h3>" & vbCrLf))
            gonggao = __BuildControll_gonggao()
            parser.AddParsedSubObject(gonggao)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<h3>资源链接</h3>" & vbCrLf))
            reslink = __BuildControll_reslink()
            parser.AddParsedSubObject(reslink)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the child tree is built.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
