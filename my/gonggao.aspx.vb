Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.SessionState

''' <summary>
''' Lets the user named by the URL-decoded "xingming" value of the "mycount" cookie add, delete and
''' list announcements. Each load first deletes the entry named by a non-empty "id" query value,
''' then renders the list into L_all. Saving checks the trimmed text's length, adds it, and
''' re-renders.
''' </summary>
Public Class my_gonggao
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected WithEvents toolbutton1 As Global.ASP.my_toolbutton_ascx
    Protected WithEvents t_neirong As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents btn_save As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L_all As Global.System.Web.UI.WebControls.Label
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub btn_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save.Click

        Dim neirong = t_neirong.Text.Trim
        ' Length is tested after trimming, so "  ab " counts as 2 characters.
        If neirong.Length < 1 Then
            Message.Text = "错误：请填写内容，或者内容太短！"
            Exit Sub
        End If
        If neirong.Length > 48 Then
            Message.Text = "错误：内容太长，小于48字！"
            Exit Sub
        End If
        Dim my As String = ""
        ' Mid is 1-based, so y + 1 picks each character; at y = Length it returns an empty string
        ' and adds nothing.
        For y = 0 To neirong.Length
            my = my & Mid(neirong, y + 1, 1)
            If y + 1 = 0 Then
                my = my & "<br>"
            End If
        Next
        neirong = my

        Dim w As New MIRIRIA_FUNCTION
        Dim xing As String
        xing = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Message.Text = w.Gonggao_add(xing, neirong)
        ' Re-binding after the add makes the new entry appear in this response.
        bind()
        w = Nothing
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Deletion runs before bind so the removed entry is not listed.
        If Not Request.QueryString("id") = "" Then
            del()
        End If
        bind()
    End Sub
    Sub del()
        Dim w As New MIRIRIA_FUNCTION
        Dim xing As String
        xing = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim d As String = Request.QueryString("id")
        ' CInt throws on an id that is not numeric.
        L_all.Text = w.Gonggao_delete(xing, CInt(d))
        w = Nothing
    End Sub
    Sub bind()
        Dim w As New MIRIRIA_FUNCTION
        Dim xing As String
        xing = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        L_all.Text = w.Gonggao_Bind_all(xing)
        w = Nothing
    End Sub
End Class
