Imports System.IO
Imports System.Web.UI.WebControls

''' <summary>
''' Publishes a notice with an optional attachment, lists the author's own notices and deletes one
''' of them through the query string. Author, grade and rank all come from the mycount cookie.
''' </summary>
Public Class guanli_tongzhi
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents toolbutton1 As Global.ASP.my_toolbutton_ascx
    Protected WithEvents t_biaoti As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ch_jinji As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents t_neirong As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents up As Global.Brettle.Web.NeatUpload.InputFile
    Protected WithEvents btn_add As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pal As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents jindu As Global.Brettle.Web.NeatUpload.ProgressBar
    Protected WithEvents l_list As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    ''' <summary>
    ''' Builds the notice from the form, saves an attachment when one is posted, then inserts
    ''' through TongZhi_insert and relists. Without an attachment, the file name and mark both stay
    ''' "wu", and that is what gets stored.
    ''' </summary>
    Protected Sub btn_add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_add.Click
        '定义变量
        Dim savefilename As String
        Dim savepath, maxfilesize, filename, fileext, filesize As String
        Dim jinji As Integer
        Dim mycount As String '作者
        Dim nianji As Integer
        Dim fjmark As String


        mycount = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        ' nianji is converted implicitly from the cookie text, so a missing or non-numeric value
        ' throws InvalidCastException.
        nianji = Request.Cookies("mycount").Item("nianji")

        savefilename = "wu"
        fjmark = "wu"
        If ch_jinji.Checked = True Then
            jinji = 1
        Else
            jinji = 0
        End If
        Dim T_title As String '主题
        Dim T_content As String  '内容
        T_title = t_biaoti.Text.Trim
        T_content = t_neirong.Text.Trim
        ' The content is turned into display HTML: spaces become &nbsp;, angle brackets and quotes
        ' become entities, % becomes &#037;, and line breaks become <br>. For example, "a <b>"
        ' becomes "a&nbsp;&lt;b&gt;".
        T_content = T_content.Replace(" ", "&nbsp;")
        T_content = T_content.Replace("<", "&lt;")
        T_content = T_content.Replace(">", "&gt;")
        T_content = T_content.Replace("""", "&quot;")
        T_content = T_content.Replace("<%", "&lt;%")
        T_content = T_content.Replace("%>", "%&gt;")
        T_content = T_content.Replace("%", "&#037;")
        ' vbCrLf is replaced before a lone Chr(10), so a Windows line break yields one <br>, not
        ' two.
        T_content = T_content.Replace(vbCrLf, "<br>")
        T_content = T_content.Replace(Chr(10), "<br>")

        ' Checked after trimming and escaping, so blank or space-only input is rejected. The
        ' message also carries a script alert.
        If T_title = "" Or T_content = "" Then
            Message.Text = mycount & "老师：请填写标题或内容！<script>alert('[提示]" & mycount & "老师，请填写标题或内容！')</script>"
        Else
            '输入主题或消息,然后提交按钮事件
            If up.HasFile Then
                maxfilesize = System.Configuration.ConfigurationManager.AppSettings("upfilemaxsize")
                filename = up.FileName
                ' Size in units of 1,024,000 bytes, rounded to two places: 2,048,000 bytes gives
                ' 2.
                filesize = Math.Round(up.ContentLength / 1024000, 2)
                fileext = Path.GetExtension(filename).ToLower
                ' The extension is lowercased first, so .DOC passes. Files ending in .docx or
                ' .pdf, and files with no extension, are rejected, and the handler exits without
                ' inserting anything.
                If Not (fileext = ".doc" Or fileext = ".ppt" Or fileext = ".rar" Or fileext = ".zip" Or fileext = ".txt") Then
                    Message.Text = "错误提示：" & mycount & "老师：上传文件不符合格式要求，参考下面提示信息！"
                    Message.Text += "<br/>Word文件[.doc]<br />演示文稿[.PPT]<br />压缩文件[.rar或.zip]<br />记事本文件[.txt]"
                    jindu.Visible = False
                    Exit Sub
                Else
                    Message.Text = ""
                    jindu.Visible = True
                End If
                ' The stored name joins the current year, month, day, hour, minute, second and
                ' millisecond without padding, plus the original extension.
                savefilename = String.Concat(Now.Year.ToString, Now.Month.ToString, Now.Day.ToString, Now.Hour.ToString, Now.Minute.ToString, Now.Second.ToString, Now.Millisecond.ToString)
                savefilename += fileext
                ' Created on first use, so MoveTo has a folder to write into.
                savepath = Server.MapPath("../upload/tongzhi/")
                If Directory.Exists(savepath) = False Then
                    Directory.CreateDirectory(savepath)
                End If
                savepath = Server.MapPath("../upload/tongzhi/") & savefilename
                up.MoveTo(savepath, Brettle.Web.NeatUpload.MoveToOptions.Overwrite)
            Else
                jindu.Visible = False

            End If

            '数据库插入...
            Dim miriria_func As New MIRIRIA_FUNCTION
            ' TongZhi_insert's return value is shown directly as the result message.
            Message.Text = miriria_func.TongZhi_insert(T_title, T_content, mycount, nianji, savefilename, jinji, fjmark)
            Call BindList()
            miriria_func = Nothing
        End If


    End Sub

    Sub BindList()
        Dim miriria_func As New MIRIRIA_FUNCTION
        Dim mycount As String '作者
        mycount = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        l_list.Text = miriria_func.TongZhi_Bind_By_xingming(mycount)
        miriria_func = Nothing
    End Sub
    ''' <summary>
    ''' Deletes notice id only when a row exists with that id, the signed-in author (trimmed) and
    ''' the fname query value as its file address; otherwise it returns without a message. The
    ''' database row is removed first, then the file.
    ''' </summary>
    Sub delList(ByVal id As Integer)
        Dim faname As String
        Dim file_path As String
        Dim miriria_func As New MIRIRIA_FUNCTION
        Dim mycount As String '作者
        mycount = System.Web.HttpUtility.UrlDecode(Request.Cookies("mycount").Item("xingming"))
        '只删除本人发布的通知及其文件
        Dim cn As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.AppSettings("ConnString") & Server.MapPath(System.Configuration.ConfigurationManager.AppSettings("CON_MAIN")))
        ' Positional ? parameters, so they must be added in the order id, author, file address.
        Dim com As New OleDb.OleDbCommand("select count(*) from temp_tongzhi where id=? and trim(发布人)=? and 文件地址=?", cn)
        com.Parameters.AddWithValue("?", id) : com.Parameters.AddWithValue("?", mycount.Trim()) : com.Parameters.AddWithValue("?", Request.QueryString("fname"))
        cn.Open() : Dim mine As Integer = com.ExecuteScalar() : cn.Close()
        If mine = 0 Then Exit Sub
        l_list.Text = miriria_func.TongZhi_delete(id)
        faname = Request.QueryString("fname")
        Try
            ' basedir is given a trailing separator, so the prefix test cannot match a sibling
            ' folder whose name starts the same way. The file is deleted only if its full path
            ' lies strictly inside basedir, so an fname like ../x.doc is skipped. Exceptions are
            ' swallowed, so a failed file delete does not stop the page after the row is gone.
            Dim basedir As String = Path.GetFullPath(Server.MapPath("../upload/tongzhi/"))
            If Not basedir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                basedir &= Path.DirectorySeparatorChar
            End If
            file_path = Path.GetFullPath(Path.Combine(basedir, faname))
            If file_path.Length > basedir.Length AndAlso file_path.StartsWith(basedir, StringComparison.OrdinalIgnoreCase) Then
                File.Delete(file_path)
            End If
        Catch ex As Exception

        End Try

        miriria_func = Nothing
    End Sub

    ''' <summary>
    ''' Redirects to the login page without a mycount cookie, or when logined is not "true". A user
    ''' whose jibie is below the TongZhiJiBie setting gets a message and a hidden form panel, and no
    ''' list. Otherwise, an id in the query string deletes that notice before the list is rebuilt,
    ''' so the list reflects the delete.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '页面加载事件
        If Not IsNothing(Request.Cookies("mycount")) Then
            If Request.Cookies("mycount").Item("logined") <> "true" Then
                Response.Redirect("../login.aspx")
            Else
                If Request.Cookies("mycount").Item("jibie") < Configuration.ConfigurationManager.AppSettings("TongZhiJiBie") Then
                    Message.Text = "对不起，您没有权限发布通知！"
                    pal.Visible = False
                    Exit Sub
                End If
                If Request.QueryString("id") <> "" Then
                    Call delList(Request.QueryString("id"))
                End If
                Call BindList()
            End If
        Else
            Response.Redirect("../login.aspx")
        End If

    End Sub
End Class
