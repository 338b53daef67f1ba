Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.HttpApplicationState
Imports System.Web.Mail
Imports System.Web.UI.WebControls

Partial Public Class my_addlink
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Set by BindMylink from Link_bind_geren_guanli, so it reflects any delete or save already
    ''' done in this request.
    ''' </summary>
    Public mylink As String

    Protected Sub Btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_save.Click
        Dim miriria As New MIRIRIA_FUNCTION
        ' Both values are URL-decoded from the "mycount" cookie; a request without that cookie
        ' throws here.
        Dim xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim xueke As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xueke"))
        Dim qita As String = "miriria"


        Dim title As String = T_title.Text.Trim
        Dim link As String = T_link.Text.Trim
        ' A title or link shorter than two characters is rejected even when the page validators
        ' pass.
        If title.Length < 2 Or link.Length < 2 Or Not Page.IsValid Then
            message.Text = "请检查标题或地址是否正确！"
        Else
            ' The returned text replaces the message, and the optional second insert appends its
            ' own text to it.
            message.Text = miriria.Link_insert_geren(xingming, title, link, xueke, xingming, qita)
            If ch_all.Checked Then
                message.Text += miriria.Link_insert(title, link, xueke, xingming, qita)
            End If
            ' Page_Load already bound the list before this handler ran, so it is rebound to
            ' include the new link.
            BindMylink()
            miriria = Nothing
        End If
    End Sub
    Sub BindMylink()
        Dim miriria As New MIRIRIA_FUNCTION
        Dim xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        mylink = miriria.Link_bind_geren_guanli(xingming)
        miriria = Nothing
    End Sub
    Sub dellink(ByVal id As Integer)
        Dim miriria As New MIRIRIA_FUNCTION
        Dim xingming As String = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        ' The delete is keyed by both xingming and id.
        message.Text = miriria.link_delete_geren(xingming,id)
        miriria = Nothing
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Request.QueryString("id") <> "" Then
            ' CInt throws if id is not numeric.
            dellink(CInt(Request.QueryString("id")))
        End If
        BindMylink()
    End Sub
End Class
