Option Strict On
Option Explicit On


Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
Partial Public Class my_wangluo2_aspx
    Inherits Global.my_wangluo2

    Private Shared __initialized As Boolean

    Private Shared __fileDependencies As Object
End Class
End Namespace
