Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Web.UI.HtmlControls

Imports System.Web.HttpUtility
Imports System.Configuration

''' <summary>
''' Loads user-chosen stylesheets, then fills the public fields that the page markup writes into
''' hidden inputs. IRequiresSessionState gives the page read-write session access.
''' </summary>
Public Class show_myres
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' These are assigned while the control tree is built, before Page_Load runs.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents foot1 As Global.ASP.foot_ascx
    Protected WithEvents myform As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' ShowContent fills these fields and rendering reads them. t_file_url_open, NowUser,
    ''' t_file_url_save, t_file_open_newurl and t_title each become a hidden input value, and
    ''' nowwork becomes the visible status text.
    ''' </summary>
    Public t_file_url_open As String
    Public t_file_url_save As String
    Public t_file_open_newurl As String
    Public t_type As String
    Public t_filename_save As String
    Public t_title As String
    Public nowwork As String
    Public NowUser As String
    Public wendangxinxi As String

    Protected Sub Page_Load(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.Load

        ' MyCss may call Response.Redirect to default.aspx, which ends the response before
        ' ShowContent runs.
        Call MyCss()
        Call ShowContent()

    End Sub
    Public Sub MyCss() '定义样式
        If IsNothing(Request.Cookies("mystyle")) = True Then
            Response.Redirect("default.aspx")

        End If
        ' Each cookie value is URL-decoded and placed into a stylesheet path as it stands. For
        ' example, a Css_js value of "blue" gives css/jq/blue/custom.css.
        Dim t_style_color As String = UrlDecode(Request.Cookies("mystyle").Item("Css_js"))
        Dim t_style_width As String = UrlDecode(Request.Cookies("mystyle").Item("Css_width"))
        Dim t_muban As String = UrlDecode(Request.Cookies("mystyle").Item("Css_my"))
        Dim myLink_color As New HtmlControls.HtmlLink()    '颜色
        myLink_color.Attributes.Add("type", "text/css")
        myLink_color.Attributes.Add("rel", "stylesheet")
        myLink_color.Attributes.Add("href", "css/jq/" & t_style_color & "/custom.css")
        ' Header is Head1, so the three links come after the title and the static head markup.
        Header.Controls.Add(myLink_color)

        Dim mylink_width As New HtmlControls.HtmlLink()    '宽度
        mylink_width.Attributes.Add("type", "text/css")
        mylink_width.Attributes.Add("rel", "stylesheet")
        mylink_width.Attributes.Add("href", "css/my/" & t_style_width & ".css")
        Header.Controls.Add(mylink_width)

        Dim Mylink_muban As New HtmlControls.HtmlLink()    '模版
        Mylink_muban.Attributes.Add("type", "text/css")
        Mylink_muban.Attributes.Add("rel", "stylesheet")
        Mylink_muban.Attributes.Add("href", "css/muban/" & t_muban & "/css.css")
        Header.Controls.Add(Mylink_muban)

    End Sub

    Public Sub ShowContent()
        Dim banben As String
        Dim cehao As String
        Dim t_file_New As String = ""
        Dim t_file_name As String
        Dim zhangjie As String
        Dim t_file_url As String = ""
        '得到当前用户编号和权限
        Dim bianhao As Integer
        Dim nianji As Integer
        Dim t_nianji As String
        Dim tea As String
        Dim kechengleibie As String
        Dim xueke As String

        ' Without the mycount cookie, bianhao and nianji keep their default of 0. That 0 then
        ' appears in the save record and the reload URL. CInt throws if either cookie value is not
        ' numeric.
        If IsNothing(Request.Cookies("mycount")) = False Then
            NowUser = UrlDecode(Request.Cookies("mycount").Item("xingming"))
            bianhao = CInt(Request.Cookies("mycount").Item("bianhao"))
            nianji = CInt(Request.Cookies("mycount").Item("nianji"))
        Else
            NowUser = "未登录"
        End If

        ''资源的编号、主题、集体
        Dim t_resid As String = Request.QueryString("id")
        t_title = Server.UrlDecode(Request.QueryString("biaoti"))
        Dim t_isjiti As Integer = CInt((Request.QueryString("jiti")))

        '所在服务器文件位置
        Dim t_filename_save_old As String = Server.UrlDecode(Request.QueryString("dizhi"))
        tea = Server.UrlDecode(Request.QueryString("tea"))
        t_nianji = Request.QueryString("nianji")
        kechengleibie = Request.QueryString("leibie")
        xueke = Server.UrlDecode(Request.QueryString("xueke"))
        '服务器位置
        t_file_url_open = ConfigurationManager.AppSettings("edit_url") & "uploadfile/" & t_filename_save_old

        ' The view is counted before any ownership check, using the incoming id and tea. The
        ' returned string is discarded.
        Call UpdateLiulancishu(t_resid, tea)


        ' This splits the raw dizhi value, not the decoded one. Element 1 is the text between the
        ' first and second dot: "2/abc.docx" gives "docx", "a.b.docx" gives "b", and a value with
        ' no dot throws IndexOutOfRangeException.
        Dim t_KuoZhan_Name() As String = Split(Request.QueryString("dizhi"), ".")
        Dim t_kuozhan As String = Trim(LCase(t_KuoZhan_Name(1)))

        t_title = t_title
        t_type = kechengleibie
        ' Only an exact "TRUE" takes this branch. It keeps the old save path and sets nowwork, but
        ' leaves t_file_url_save and t_file_open_newurl unassigned.
        If ConfigurationManager.AppSettings("shareone") = "TRUE" Then
            t_filename_save = t_filename_save_old
            nowwork = NowUser & "老师正在编辑修改集体备课：==" & kechengleibie & "资源==《" & t_title & "》"
        Else

            '编辑只限本人的资源：登录老师自己的库中有此编号、此地址的资源
            Dim t_mine As DataTable = Nothing
            ' The lookup runs only when the signed-in name equals tea. OrElse on the next line
            ' stops before t_mine is read, so t_mine is never used while it is Nothing.
            If NowUser = tea Then t_mine = New MIRIRIA_FUNCTION().Res_bindByid_quanxinxi(t_resid, NowUser)
            ' The ADD path is chosen when the viewer is not tea, when the lookup returns no rows,
            ' or when the stored address differs from dizhi after trimming.
            If NowUser <> tea OrElse t_mine.Rows.Count = 0 OrElse Trim(t_mine.Rows(0).Item("下载地址")) <> Trim(t_filename_save_old) Then
                t_file_url = "ADD"

                ''集体备课
                t_file_name = Now.ToString("yyyyMMddHHmmssfff")
                t_resid = t_file_name  '获取到ID
                t_file_name = t_file_name & "." & t_kuozhan
                ' The month is not zero-padded, so a file created in March goes under Year/3/.
                t_file_New = Now.Year.ToString & "/" & Now.Month.ToString & "/"

                t_filename_save = t_file_New & t_file_name

                t_isjiti = 0 '不是集体备课
                nowwork = NowUser & "老师正在浏览：" & tea & "老师的" & t_type & "中的文件：《" & t_title & "》"
                t_file_open_newurl = "show_myres.aspx?id=" & t_resid
                t_file_open_newurl = t_file_open_newurl & "&biaoti=" & t_title
                ' tea is set to the current user. Reopening the copy can then pass the NowUser =
                ' tea test in the ownership check.
                t_file_open_newurl = t_file_open_newurl & "&tea=" & NowUser
                t_file_open_newurl = t_file_open_newurl & "&dizhi=" & Trim(t_filename_save)
                t_file_open_newurl = t_file_open_newurl & "&nianji=" & Convert.ToString(nianji)
                t_file_open_newurl = t_file_open_newurl & "&leibie=" & kechengleibie
                t_file_open_newurl = t_file_open_newurl & "&xueke=" & xueke
                ' Only the ADD URL carries jiti=0. All values are concatenated without URL
                ' encoding.
                t_file_open_newurl = t_file_open_newurl & "&jiti=" & "0"

            Else
                t_file_url = "EDIT"
                nowwork = tea & "老师正在编辑修改：" & t_type & "中的文件：《" & t_title & "》"
                t_filename_save = t_filename_save_old
                t_resid = t_resid
                t_file_open_newurl = "show_myres.aspx?id=" & t_resid
                t_file_open_newurl = t_file_open_newurl & "&biaoti=" & t_title
                t_file_open_newurl = t_file_open_newurl & "&tea=" & NowUser
                t_file_open_newurl = t_file_open_newurl & "&dizhi=" & Trim(t_filename_save)
                t_file_open_newurl = t_file_open_newurl & "&nianji=" & Convert.ToString(nianji)
                t_file_open_newurl = t_file_open_newurl & "&leibie=" & kechengleibie
                t_file_open_newurl = t_file_open_newurl & "&xueke=" & xueke
            End If

            banben = Request.QueryString("banben")
            cehao = Request.QueryString("cehao")
            zhangjie = Request.QueryString("zhangjie")
            ' VB's = treats Nothing as equal to "", so missing parameters also become 无.
            If banben = "" Then
                banben = "无"
            End If
            If cehao = "" Then
                cehao = "无"
            End If
            If zhangjie = "" Then
                zhangjie = "无"
            End If
            ' Builds a record of 14 fields, each followed by a backslash. In order: type, cehao,
            ' zhangjie, title, save name, ADD/EDIT, id, banben, user, bianhao, xueke, nianji, new
            ' folder and jiti flag. In the EDIT branch t_file_New stays "", so the 13th field is
            ' empty. Only the save name, xueke and folder are URL-encoded.
            t_file_url_save = t_type & "\"
            t_file_url_save = t_file_url_save & cehao & "\"
            t_file_url_save = t_file_url_save & zhangjie & "\"
            t_file_url_save = t_file_url_save & t_title & "\"
            t_file_url_save = t_file_url_save & UrlEncode(t_filename_save) & "\"
            t_file_url_save = t_file_url_save & t_file_url & "\"
            t_file_url_save = t_file_url_save & t_resid & "\"
            t_file_url_save = t_file_url_save & banben & "\"
            t_file_url_save = t_file_url_save & NowUser & "\"
            t_file_url_save = t_file_url_save & bianhao.ToString & "\"
            t_file_url_save = t_file_url_save & UrlEncode(xueke) & "\"
            t_file_url_save = t_file_url_save & nianji.ToString & "\"
            t_file_url_save = t_file_url_save & Server.UrlEncode(t_file_New) & "\"
            t_file_url_save = t_file_url_save & t_isjiti.ToString & "\"
        End If

    End Sub
    ''' <summary>
    ''' Passes the resource id and teacher name to Res_Update_LiuLanCiShu on a new MIRIRIA_FUNCTION
    ''' and returns its result.
    ''' </summary>
    Public Function UpdateLiulancishu(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String) As String
        ''修改
        Dim myvdb As New MIRIRIA_FUNCTION()
        Dim t_result As String = myvdb.Res_Update_LiuLanCiShu(WeiYiHaoMa, Tea_XingMing)
        myvdb = Nothing
        Return t_result
    End Function

End Class
