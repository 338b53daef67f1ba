Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_toolbar_ascx
        Inherits Global.admin_toolbar

        ''' <summary>
        ''' Shared across all instances, so the string resource is read from the assembly only on
        ''' the first construction.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Filled once in the constructor and handed to each instance in FrameworkInitialize before
        ''' the control tree is built.
        ''' </summary>
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/admin/toolbar.ascx"
            If Not admin_toolbar_ascx.__initialized Then
                admin_toolbar_ascx.__stringResource = System.Web.UI.TemplateControl.ReadStringResource(GetType(admin_toolbar_ascx))
                admin_toolbar_ascx.__initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' With automatic event wiring off, Page_Load is not found by name; it runs only
                ' through its Handles Me.Load clause.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As admin_toolbar_ascx)
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The toolbar's whole markup becomes a single literal control read from the shared
            ' string resource, so no server controls are created.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 4157, False))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must come before __BuildControlTree, because the literal control reads its text
            ' through the resource pointer set here.
            Me.SetStringResourcePointer(admin_toolbar_ascx.__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub

    End Class

End Namespace
