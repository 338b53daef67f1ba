Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tea_top_ascx
        Inherits Global.tea_top

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/tea_top.ascx"
        End Sub

        ''' <summary>
        ''' Returning False means the page framework does not bind Page_Load-style handlers by name
        ''' for this control.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "         " & vbTab & vbTab & vbTab & vbTab & vbCrLf & vbCrLf & "<table width=""100%"" style=""height:60%;"" border=""0"">" & vbCrLf &
                vbTab & "<tr  valign=""middle"" align=""left"">" & vbCrLf &
                vbTab & vbTab & "<td valign=""bottom""  style=""height:70%;width:40%;"">" & vbCrLf &
                vbTab & vbTab & "     <span id=""toptitle"">")
            ' The tea query value is URL-decoded and then HTML-encoded, so characters such as < in
            ' a teacher name appear as text, not markup.
            __w.Write(System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))))
            __w.Write("老师&nbsp&nbsp简介：")
            ' ZuoYouMing comes from the tea_top base class and is written as-is, so any markup it
            ' holds reaches the page as HTML.
            __w.Write(ZuoYouMing)
            __w.Write("</span></td>" & vbTab & vbTab & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As tea_top_ascx)
            ' Registering this delegate makes __Render__control1 write the control's whole output
            ' when it renders.
            __ctrl.SetRenderMethodDelegate(AddressOf Me.__Render__control1)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The tree is built after base initialization, so the delegate is in place before any
            ' rendering.
            Me.__BuildControlTree(Me)
        End Sub

    End Class

End Namespace
