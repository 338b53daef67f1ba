Option Strict On
Option Explicit On
Imports System.Web.UI
Imports System.Web
Imports System.Web.Profile
Imports Microsoft.VisualBasic

Partial Public Class my_basic
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            ' CType throws InvalidCastException if the profile configured for the current
            ' HttpContext is not a DefaultProfile.
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            ' The HttpApplication instance that is serving the current request.
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
