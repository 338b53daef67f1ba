Imports Microsoft.VisualBasic
Imports System.Web

Public Class MIRIRIA_TEA

    ''' <summary>
    ''' The request counts as logged in whenever a cookie named mycount is present. None of its
    ''' subkeys are checked.
    ''' </summary>
    Function ISLogined() As Boolean

        If IsNothing(HttpContext.Current.Request.Cookies.Item("mycount")) = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each accessor below reads a subkey of the mycount cookie, so it expects ISLogined to be
    ''' True. Text subkeys are URL-decoded before they are returned.
    ''' </summary>
    Function XingMing() As String

        Dim str As String

        str = HttpUtility.UrlDecode(HttpContext.Current.Request.Cookies.Item("mycount").Item("xingming"))
        Return str
    End Function

    Function XueKe() As String
        Dim str As String

        str = HttpUtility.UrlDecode(HttpContext.Current.Request.Cookies.Item("mycount").Item("xueke"))
        Return str
    End Function

    Function BanJi() As String
        Dim str As String
        str = HttpUtility.UrlDecode(HttpContext.Current.Request.Cookies.Item("mycount").Item("banji"))
        Return str
    End Function

    Function NianJi() As Integer
        Dim i As Integer
        ' CInt gives 0 when the subkey is absent and throws on non-numeric text. JiBie and BianHao
        ' follow the same rule.
        i = CInt(HttpContext.Current.Request.Cookies.Item("mycount").Item("nianji"))
        Return i
    End Function

    Function JiBie() As Integer
        Dim i As Integer
        i = CInt(HttpContext.Current.Request.Cookies.Item("mycount").Item("jibie"))
        Return i
    End Function

    Function BianHao() As Integer
        Dim i As Integer
        i = CInt(HttpContext.Current.Request.Cookies.Item("mycount").Item("bianhao"))
        Return i
    End Function


End Class
