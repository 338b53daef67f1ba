Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class my_basic
    Inherits System.Web.UI.Page
     
    ''' <summary>
    ''' Page_Load rebinds on every request, postbacks included, so the summary is already built
    ''' before any button handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BindBasic()
    End Sub

   Sub BindBasic()
        Dim myfun As New miriria_function
        ' xingming is URL-decoded once and used twice: it is shown on the page and passed as the
        ' lookup key to Tea_Bind_basic_class.
        Dim xingming As String = HttpUtility.UrlDecode(Request.Cookies.Item("mycount").Item("xingming"))


        L_basic.Text = "<b>姓名：</b>" & HttpUtility.HtmlEncode(xingming) & "<br>"
        L_basic.Text &= "<b>学科：</b>" & HttpUtility.HtmlEncode(HttpUtility.UrlDecode(Request.Cookies.Item("mycount").Item("xueke"))) & "<br>"
        ' nianji is HTML-encoded but not URL-decoded, unlike the two cookie values above.
        L_basic.Text &= "<b>年级：</b>" & HttpUtility.HtmlEncode(Request.Cookies.Item("mycount").Item("nianji")) & "<br>"


        ' The class text from Tea_Bind_basic_class is appended as it is returned.
        L_basic.Text &= "<b>班级：</b>" & myfun.Tea_Bind_basic_class(xingming) & "<br>"

        myfun = Nothing
    End Sub


    Protected Sub btn_xiugai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_xiugai.Click
        ' btn_cancel_Click reverses both of these visibility changes.
        Me.p_edit.Visible = True

        Me.btn_xiugai.Visible = False

    End Sub

    Protected Sub brn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles brn_save.Click
        Dim mybanji As String
        Dim xingming As String = HttpUtility.UrlDecode(Request.Cookies.Item("mycount").Item("xingming"))
        mybanji = Me.t_banji.Text.Trim()

        ' Trim runs first, so input made only of spaces counts as empty, and only the prompt is
        ' shown.
        If mybanji.Length < 1 Then
            Me.message.Text = "提示：请填写班级！"
        Else
            Dim myfun As New miriria_function
            Me.message.Text = myfun.Tea_xiugaibanji(xingming, mybanji)
            ' Binds again so the class line shows the value saved just now.
            BindBasic()

            myfun = Nothing
        End If

    End Sub

    Protected Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.p_edit.Visible = False
        Me.btn_xiugai.Visible = True
    End Sub

    Protected Sub t_banji_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_banji.TextChanged

    End Sub
End Class
