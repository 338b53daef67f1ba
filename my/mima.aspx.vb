' Handles the button click on the page that my_mima_aspx builds. When ISLogined returns True, the
' handler passes XingMing and both trimmed password boxes to Tea_xiugaimima and shows the returned
' string in L_sm. If ISLogined is not True, or if an exception occurs, L_sm shows a fixed message
' instead.
Partial Public Class my_mima
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


    End Sub

    Protected Sub Btn_xiugai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_xiugai.Click
        Dim miriria As New MIRIRIA_TEA
        If miriria.ISLogined() = True Then


            Dim wfun As New MIRIRIA_FUNCTION

            Try

                Dim tname As String = miriria.XingMing
                ' Trim removes leading and trailing spaces, so " abc " and "abc" are sent alike.
                Dim tmimaJIU As String = t_jiu.Text.Trim
                Dim tmimaXIN As String = t_xin.Text.Trim

                L_sm.Text = wfun.Tea_xiugaimima(tname, tmimaJIU, tmimaXIN)


            Catch ex As Exception
                L_sm.Text = "修改失败" & ex.Message
            Finally
                wfun = Nothing
                miriria = Nothing
            End Try


        Else
            L_sm.Text = "请先登陆后，在修改该！"
        End If

    End Sub


End Class
