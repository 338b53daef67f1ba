Imports System.Configuration 
Imports System.Web 
Imports System.Web.UI

Public Partial Class my_wangluo2

    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not New MIRIRIA_FUNCTION().IfLogined() Then
            ' Response.Redirect with one argument ends the response, so nothing below runs for a
            ' user who is not logged in.
            Response.Redirect("../login.aspx")
        End If
        
         Dim myurl  As String 
        
        myurl ="http://www.resource-portal.example/get_bigsize.asp"
        myurl=myurl + "?" + "user=" + ConfigurationManager.AppSettings("net_url_user")
        myurl=myurl + "&" + "mm=" + ConfigurationManager.AppSettings("net_url_pass")
        myurl =myurl + "&" + "schooljibie=3"

       ' Requires the mycount cookie, otherwise the lookup throws; decoding then encoding passes
       ' stored values through once encoded.
       myurl =myurl + "&" + "nianji=" + HttpUtility.UrlEncode(HttpUtility.UrlDecode(Request.Cookies("mycount").Item("nianji")))
       myurl =myurl + "&" + "xueke=" + HttpUtility.UrlEncode(HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xueke")))
       myurl =myurl + "&" + "xingming=" + HttpUtility.UrlEncode(HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming")))


       ' Millisecond and second are joined unpadded, so 7 ms at 45 s gives "745".
       myurl =myurl + "&" +  "mima=" + Now.Millisecond.ToString  + Now.Second.ToString

       Response.Redirect(myurl)

        
    End Sub

End Class
