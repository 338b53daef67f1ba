' User control that exposes the current request's profile, typed as DefaultProfile, and its
' application instance to the control and its markup.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class foot
    Inherits System.Web.UI.UserControl

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            ' CType throws InvalidCastException if the profile is of another type.
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property
End Class
