Imports System.Web

Partial Class my_zuoyouming
    Inherits System.Web.UI.Page

    Protected Sub Btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_save.Click
        Dim Func As New MIRIRIA_FUNCTION
        Dim Str As String
        Dim xingming As String


        Str = T_zuoyouming.Text.Trim

        ' Input made only of whitespace trims to empty, so it shows a message here and nothing is
        ' saved.
        If Str.Length < 1 Then
            message.Text = "错误：请填写内容！"
        Else
            ' The name is the URL-decoded "xingming" value of the "mycount" cookie; whatever
            ' string the save call returns is shown as-is.
            xingming = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
            message.Text = Func.Tea_zuoyouming_save(xingming, Str)
        End If

        Func = Nothing


    End Sub

End Class
