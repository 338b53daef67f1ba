Imports System.Drawing.Color
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls


Partial Class admin_init
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The profile typed as DefaultProfile (Page itself has no Profile). CType throws
    ''' InvalidCastException if the configured profile is not a DefaultProfile.
    ''' </summary>
    Protected Overloads ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get

    End Property

    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property
End Class
