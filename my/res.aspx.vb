Imports System.IO
Partial Class my_res
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Returns the request's profile cast to DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Access requires a "mycount" cookie whose "logined" subkey equals "true". A missing
        ' cookie or any other value sends the browser to the login page one folder up.
        If Not IsNothing(Request.Cookies("mycount")) Then
            If Request.Cookies("mycount").Item("logined") <> "true" Then
                Response.Redirect("../login.aspx")
            End If
        Else
            Response.Redirect("../login.aspx")
        End If
        '如果没有回传就初始化页面
        If Not Page.IsPostBack Then
            ' Controls are filled only on the first request, so postbacks keep the user's
            ' selections.
            Pageinit()
        End If
    End Sub

    Sub Pageinit()
        Dim my As New MIRIRIA_FUNCTION
        '绑栏目
        radio_type.DataSource = my.Lanmu_Bind_tab.DefaultView
        ' Text and value both come from the "名称" column, so the lanmu value saved on upload is the
        ' visible column name itself.
        radio_type.DataTextField = "名称"
        radio_type.DataValueField = "名称"
        radio_type.DataBind()
        ' Preselecting Items(0) needs the bound table to have at least one row; an empty table
        ' makes this line throw.
        radio_type.Items(0).Selected = True
        '绑周次
        If my.Bind_zhoudi_shifouzidong = False Then
            ' Week choices are built only when automatic week mode is off. In automatic mode,
            ' btn_add_Click takes the current week from MIRIRIA_FUNCTION instead.
            Dim i, zhoushu As Integer
            zhoushu = my.Bind_Zong_zhoushu
            For i = 1 To zhoushu
                ' Each item shows "第n周" with value n, so zhoushu 3 gives values 1, 2 and 3.
                r_zhouci.Items.Add(New ListItem("第" & i.ToString & "周", i))
            Next
            r_zhouci.Items(0).Selected = True
        End If
        my = Nothing
        '设置页面文字
        L_type.Text = "【资源上传】" & System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))) & "老师正在上传：<FONT COLOR=RED>" & radio_type.SelectedItem.Text & "</FONT>"
    End Sub

    Private Sub radio_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radio_type.SelectedIndexChanged
        ' Rebuilds the same label as Pageinit for the newly selected column. The cookie name is
        ' URL-decoded, then HTML-encoded before it goes into the markup.
        L_type.Text = "【资源上传】" & System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))) & "老师正在上传：<FONT COLOR=RED>" & radio_type.SelectedItem.Text & "</FONT>"
    End Sub

    Protected Sub btn_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim teacher As New MIRIRIA_TEA
        Dim my As New MIRIRIA_FUNCTION
        Dim miyao, biaoti, wenjian, filepath As String
        Dim jiansuo, shiyong, shenhe1, houzhui, daxiao As String
        Dim teaxingming, zuozhe, xueke, lanmu As String
        Dim teabianhao As Integer
        '获取此老师当前信息，生成密钥
        teaxingming = teacher.XingMing
        teabianhao = teacher.BianHao
        zuozhe = teaxingming
        xueke = teacher.XueKe
        lanmu = radio_type.SelectedValue
        ' The key joins the current date and time parts without zero padding, so month 1 day 12
        ' and month 11 day 2 both give "112". The file name below reads the clock again, so it can
        ' differ from the key.
        miyao = System.DateTime.Now.Year.ToString & System.DateTime.Now.Month.ToString & System.DateTime.Now.Day.ToString & System.DateTime.Now.Hour.ToString & System.DateTime.Now.Minute.ToString & System.DateTime.Now.Second.ToString & System.DateTime.Now.Millisecond.ToString

        '生成上传时间，用与重命名文件
        wenjian = System.DateTime.Now.Year.ToString & System.DateTime.Now.Month.ToString & System.DateTime.Now.Day.ToString & System.DateTime.Now.Hour.ToString & System.DateTime.Now.Minute.ToString & System.DateTime.Now.Second.ToString & System.DateTime.Now.Millisecond.ToString

        biaoti = t_biaoti.Text.Trim
        ' These record fields are fixed strings; only the title, the column, the batch and the
        ' week come from the form.
        jiansuo = "w"
        shiyong = "1"
        houzhui = "1"
        shenhe1 = "1"
        daxiao = "1"
        Dim xueqi, jiti, nianji, zhouci As Integer
        xueqi = my.Bind_xueqi_asinteger
        jiti = r_jiti.SelectedValue
        nianji = teacher.NianJi
        ' Uses the same switch as Pageinit to pick the week source: the current week when
        ' automatic, otherwise the radio list.
        If my.Bind_zhoudi_shifouzidong = True Then
            zhouci = my.Bind_zhouci_nowweek
        Else
            zhouci = r_zhouci.SelectedValue
        End If
        ' A trimmed title shorter than two characters stops processing before any file checks. The
        ' message also carries an alert script.
        If t_biaoti.Text.Trim.Length < 2 Then
            Message.Text = teaxingming & "老师：请填写文件标题！<script>alert('[提示]" & teaxingming & "老师，请填写文件标题！')</script>"
            Exit Sub
        End If
        '检查是否上传文件
        If up.HasFile = False Then
            Message.Text = teaxingming & "老师：没有选择上传文件！<script>alert('[提示]" & teaxingming & "老师，没有选择上传文件！')</script>"
            Exit Sub
        End If

        '检查上传文件大小和文件格式是否符合
        Dim upmaxsize As Single
        upmaxsize = System.Configuration.ConfigurationManager.AppSettings("upfilemaxsize")
        Dim upfilename As String = up.FileName
        Dim upsize As Single
        ' The size in "M" is bytes divided by 1,024,000, rounded to three places, so 2,048,000
        ' bytes gives 2.
        upsize = System.Math.Round(up.ContentLength / 1024000, 3)
        Dim upext As String '表示文件的扩展名
        ' GetExtension returns the last dot-part of the name. It is lowercased so ".DOC" passes.
        ' Only the name is checked, not the content.
        upext = System.IO.Path.GetExtension(upfilename)
        upext = upext.ToLower
        '检查标准文件格式
        If upext = ".doc" Or upext = ".ppt" Or upext = ".rar" Or upext = ".zip" Or upext = ".txt" Then
            Message.Text = ""
            jindu.Visible = True
            l_geshi.Visible = False
        Else
            Message.Text = "错误提示：" & teaxingming & "老师：上传文件不符合格式要求，参考下面提示信息！"
            l_geshi.Text = "Word文件[.doc]" & "<br />" & "演示文稿[.PPT]" & "<br />" & "压缩文件[.rar或.zip]" & "<br />" & "记事本文件[.txt]"
            l_geshi.Visible = True
            jindu.Visible = False
            Exit Sub
        End If
        '检查文件大小
        If upsize > upmaxsize Then
            Message.Text = "错误提示：" & teaxingming & "老师：文件太大(请小于" & upmaxsize.ToString & "M)；您的上传：" & upsize.ToString & "M"
            Exit Sub
        End If
        '文件符合规格，按规则重命名
        wenjian = wenjian & upext
        '保存文件到硬盘
        filepath = Server.MapPath("..\uploadfile") & "\" & System.DateTime.Now.Year.ToString & "\" & System.DateTime.Now.Month.ToString & "\"
        '创建文件夹
        If System.IO.Directory.Exists(filepath) = False Then
            System.IO.Directory.CreateDirectory(filepath)
        End If
        filepath = Server.MapPath("..\uploadfile") & "\" & System.DateTime.Now.Year.ToString & "\" & System.DateTime.Now.Month.ToString & "\" & wenjian
        ' With Overwrite, an existing file with the same timestamp name is replaced.
        up.MoveTo(filepath, Brettle.Web.NeatUpload.MoveToOptions.Overwrite)
        '插入新记录
        Dim dizhi As String
        ' The stored address is relative with forward slashes, as year/month/name, matching the
        ' folder layout on disk.
        dizhi = System.DateTime.Now.Year.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & wenjian
        ' The record is inserted only after the file is saved, and Res_add's returned text becomes
        ' the page message.
        Message.Text = my.Res_add(miyao, xueqi, nianji, lanmu, xueke, biaoti, jiansuo, shiyong, shenhe1, houzhui, zhouci, zuozhe, dizhi, jiti, daxiao, teaxingming, teabianhao)
        teacher = Nothing
        my = Nothing
    End Sub
End Class
