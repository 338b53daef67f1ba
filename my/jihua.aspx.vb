Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic
Imports Brettle.Web.NeatUpload

Partial Public Class my_jihua
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Handles the add button. It validates the title and content, saves an optional attachment,
    ''' picks the week and term, inserts the record through fun.JiHua_insert, shows the text that
    ''' call returns, and then rebinds the list.
    ''' </summary>
    Protected Sub btn_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim filename As String
        Dim filepath As String
        Dim upfilezhuangtai As String
        Dim fileExtension As String
        Dim Ofilename As String
        Dim filesize As String
        ' The poster name is URL-decoded from the "mycount" cookie. BindList and delList decode it
        ' the same way, so their lookups use the same name the insert stores.
        Dim my As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim myjibie As Integer
        myjibie = Request.Cookies("mycount")("nianji")
        ' If nothing is uploaded, filename keeps "wu" and that value is what gets inserted.
        ' upfilezhuangtai also stays "wu".
        filename = "wu"
        upfilezhuangtai = "wu"
        Dim str_biaoti As String
        Dim str_neirong As String
        str_biaoti = t_biaoti.Text.Trim
        str_neirong = t_neirong.Text.Trim

        ' Spaces are escaped first, then angle brackets and quotes; for example "a b<c" becomes
        ' "a&nbsp;b&lt;c".
        str_neirong = str_neirong.Replace(" ", "&nbsp;")
        str_neirong = str_neirong.Replace("<", "&lt;")   '使得小于号显示
        str_neirong = str_neirong.Replace(">", "&gt;")  ' 使得大于号显示
        str_neirong = str_neirong.Replace(ControlChars.Quote, "&quot;")
        str_neirong = str_neirong.Replace("<%", "&lt;%")
        str_neirong = str_neirong.Replace("%>", "%&gt;")
        str_neirong = str_neirong.Replace("%", "&#037;")
        ' CrLf is replaced before a bare Lf, so a Windows line break becomes one <br> and no stray
        ' carriage return is left.
        str_neirong = str_neirong.Replace(ControlChars.CrLf, "<br>")
        str_neirong = str_neirong.Replace(ControlChars.Lf, "<br>") '回车换行替换成HTML的<br>标记
        ' The check runs on the trimmed text, so a title or content made only of spaces counts as
        ' empty.
        If str_biaoti = "" Or str_neirong = "" Then
            Message.Text = my & "老师：请填写标题或内容！"
            Exit Sub
        End If
        Dim myleixing As Integer
        Dim myzhouci As Integer
        If up.HasFile Then
            Dim tmpsize As String
            tmpsize = System.Configuration.ConfigurationManager.AppSettings("upfilemaxsize")
            Ofilename = up.FileName
            filesize = Math.Round((up.ContentLength / 1024000), 3)
            fileExtension = System.IO.Path.GetExtension(Ofilename).ToLower
            ' The extension is lower-cased first, so ".DOC" passes, while ".docx" or ".pdf" fail
            ' and leave the form unsaved.
            If fileExtension <> ".doc" And fileExtension <> ".ppt" And fileExtension <> ".rar" And fileExtension <> ".zip" And fileExtension <> ".txt" Then
                Message.Text = "错误提示：" & my & "老师：上传文件不符合格式要求，参考下面提示信息！"
                Message.Text += "<br/>Word文件[.doc]<br />演示文稿[.PPT]<br />压缩文件[.rar或.zip]<br />记事本文件[.txt]"
                jindu.Visible = False
                Exit Sub
            Else
                Message.Text = ""
            End If
            jindu.Visible = True
            ' The seven time parts (indices 0 to 6) are joined without padding or separators, and
            ' the extension is appended. The stored name does not keep the uploaded file's
            ' original name.
            Dim uname(6) As String
            uname(0) = Now.Year.ToString
            uname(1) = Now.Month.ToString
            uname(2) = Now.Day.ToString
            uname(3) = Now.Hour.ToString
            uname(4) = Now.Minute.ToString
            uname(5) = Now.Second.ToString
            uname(6) = Now.Millisecond.ToString
            filename = String.Concat(uname)
            filename += fileExtension
            ' The folder is created on first use, so MoveTo below always has a target directory.
            filepath = Server.MapPath("../upload/jihua/")
            If Not IO.Directory.Exists(filepath) Then
                IO.Directory.CreateDirectory(filepath)
            End If
            filepath = Server.MapPath("../upload/jihua/") & filename

            up.MoveTo(filepath, Brettle.Web.NeatUpload.MoveToOptions.Overwrite) ' 系统上传文件到指定文件 并覆盖
        Else
            jindu.Visible = False
        End If

        Dim fun As MIRIRIA_FUNCTION = New MIRIRIA_FUNCTION

        ' In automatic mode the current week comes from fun. Otherwise it is read from r_zhouci,
        ' which Page_Init fills only in that same non-automatic case.
        If fun.Bind_zhoudi_shifouzidong() Then
            myzhouci = fun.Bind_zhouci_nowweek()
        Else
            myzhouci = r_zhouci.SelectedValue

        End If
        Dim myxueqi As Integer = fun.Bind_xueqi_asinteger()
        Dim jibie As Integer

        ' A checked box posts at the user's own level from the cookie. Unchecked, the level is 0.
        If chk_grade.Checked = True Then
            jibie = Request.Cookies("mycount")("jibie")  '如果发布教研组计划或者总结，
        Else
            jibie = 0
        End If
        ' The item's index is stored, not its value, so reordering radio_leixing items changes the
        ' meaning of existing records.
        myleixing = radio_leixing.SelectedIndex  '记录计划与总结
        Message.Text = fun.JiHua_insert(str_biaoti, str_neirong, my, myjibie, myxueqi, myzhouci, filename, jibie, myleixing, upfilezhuangtai)
        BindList()

        fun = Nothing
    End Sub

    ''' <summary>
    ''' Fills l_list with whatever fun.JiHua_Bind_By_xingming returns for the current user's decoded
    ''' name.
    ''' </summary>
    Sub BindList()
        Dim fun As MIRIRIA_FUNCTION = New MIRIRIA_FUNCTION
        Dim my As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        l_list.Text = fun.JiHua_Bind_By_xingming(my)
        fun = Nothing
    End Sub

    ''' <summary>
    ''' The delete proceeds only if a row matches the id, the trimmed poster name and the file
    ''' address from the "fname" query value. If the count is 0, nothing is deleted.
    ''' </summary>
    Sub delList(ByVal id As Integer)    '删除记录
        Dim fun As MIRIRIA_FUNCTION = New MIRIRIA_FUNCTION
        Dim my As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        '只删除本人发布的计划总结及其文件
        Dim cn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.AppSettings("ConnString") & Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_MAIN")))
        Dim com As New OleDb.OleDbCommand("select count(*) from temp_jihua where id=? and trim(发布人)=? and 文件地址=?", cn)
        ' OleDb parameters are positional, so these three must stay in the same order as the ?
        ' marks.
        com.Parameters.AddWithValue("?", id) : com.Parameters.AddWithValue("?", my.Trim()) : com.Parameters.AddWithValue("?", Request.QueryString("fname"))
        cn.Open() : Dim mine As Integer = com.ExecuteScalar() : cn.Close()
        If mine = 0 Then Exit Sub
        l_list.Text = fun.JiHua_delete(id)
        Dim temp As String
        temp = Request.QueryString("fname")
        ' GetFileName keeps only the last segment, so "a/b/x.doc" resolves to upload/jihua/x.doc.
        Dim filepath As String = Server.MapPath("../upload/jihua/") & IO.Path.GetFileName(temp)
        ' Errors are swallowed, so a missing file does not stop the page after the record is gone.
        Try
            IO.File.Delete(filepath)
        Catch ex As Exception
        End Try

        fun = Nothing
    End Sub

    ''' <summary>
    ''' When weeks are not automatic, r_zhouci gets one item per week, numbered 1 to
    ''' Bind_Zong_zhoushu. Selecting Items(0) requires at least one week.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Dim fun As MIRIRIA_FUNCTION = New MIRIRIA_FUNCTION
        If fun.Bind_zhoudi_shifouzidong() Then

        Else
            Dim s As Integer
            Dim m As Integer
            m = fun.Bind_Zong_zhoushu()
            For s = 1 To m
                r_zhouci.Items.Add(New ListItem("第" & s.ToString & "周", s))
            Next
            r_zhouci.Items(0).Selected = True
        End If

        fun = Nothing
    End Sub


    ''' <summary>
    ''' Any user without the cookie, or whose "logined" value is not "true", is sent to the login
    ''' page. Levels below the JiHuaJiBie setting hide pal. Levels 1 to 3 label chk_grade with the
    ''' scope they may post for.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsNothing(Request.Cookies("mycount")) = False Then
            If Request.Cookies("mycount")("logined") <> "true" Then
                Response.Redirect("../login.aspx")
            End If
            Dim jibie As Integer
            Dim temp As String = ""
            jibie = Request.Cookies("mycount")("jibie")
            ' The setting string is converted implicitly for the comparison; with "1", level 0
            ' hides the form.
            If jibie < System.Configuration.ConfigurationManager.AppSettings("JiHuaJiBie") Then
                temp = "对不起，您无法在这儿发布教研计划，个人计划在资源上传部分！"
                pal.Visible = False
            Else
                Select Case jibie
                    Case 0
                        chk_grade.Visible = False
                        temp = "个人"
                    Case 1
                        chk_grade.Text = "教研组"
                        chk_grade.Visible = True
                        temp = "可以发布教研组的计划或总结！"
                    Case 2
                        chk_grade.Text = "年级"
                        chk_grade.Visible = True
                        temp = "可以发布年级的计划或总结！"
                    Case 3
                        chk_grade.Text = "校级"
                        chk_grade.Visible = True
                        temp = "可以发布校级的计划或总结！"
                    Case Else
                        chk_grade.Visible = False
                        Message.Text = " "
                End Select
            End If

            l_leibie.Text = temp

            ' A non-empty id is converted to Integer for the delete, and the list is rebuilt
            ' afterwards on every load.
            If Request.QueryString("id") <> "" Then
                delList(Request.QueryString("id"))
            End If
            BindList()


        Else
            Response.Redirect("../login.aspx")
        End If

    End Sub
End Class
