Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_tt_ascx
        Inherits Global.admin_tt

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' The page builds this control as tt1, and this path ties it to tt.ascx, which the
            ' page lists among its file dependencies.
            Me.AppRelativeVirtualPath = "~/admin/tt.ascx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Handlers in the base control are not bound by name here, so they must be wired
                ' explicitly.
                Return False
            End Get
        End Property

    End Class

End Namespace
