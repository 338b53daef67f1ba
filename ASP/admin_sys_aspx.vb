' Builds the control tree for the system-settings admin page: a page head, a toolbar user control,
' a column of text boxes grouped under site, home-page, security and network-resource headings, a
' save button and a message label. The constructor loads shared resources and file dependencies
' once per type. FrameworkInitialize then points the page at the string resource before building
' the tree, because one literal block is cut from that resource. The builder methods assign each
' control to its field on the inherited page class, so that class can read and write the controls
' by name.
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class whose base, admin_sys, declares every control field assigned here (toolbar1,
    ''' form1, the T_ and t_ text boxes, btn_save_ziyuan, l_msg), so any field renamed in the base
    ''' must be renamed in the matching builder too.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_sys_aspx
        Inherits Global.admin_sys

        ''' <summary>
        ''' Guards the one-time setup in the constructor; it is shared, so it is set once per
        ''' application domain, not once per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' String resource read once in the constructor and handed to SetStringResourcePointer on
        ''' every request; the literal built with CreateResourceBasedLiteralControl reads its text
        ''' from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the four page and toolbar source files, built once and attached to each
        ''' page instance in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The relative path must be set before ReadStringResource and
            ' GetWrappedFileDependencies run below.
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/admin/sys.aspx"
            ' Only the first construction fills the shared fields; later instances reuse them as
            ' they are.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Upper bound 3 gives four slots, one for each path assigned below.
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/sys.aspx"
                dependencies(1) = "~/admin/sys.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set last, so a constructor that fails before this line leaves the flag False and
                ' the next construction retries the whole block.
                __initialized = True
            End If
            ' Runs on every construction, outside the one-time block, and sets the script timeout
            ' in seconds through the page's Server object.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means Page_Load and other handlers in the base class are not bound by method name,
        ''' so they only run if wired explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title has no child controls; its text comes entirely from __Render__control3 at
            ' render time.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control3))
            Return title
        End Function

        Private Sub __Render__control3(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Writes the schoolname app setting first; if that key is absent the value is Nothing
            ' and only the fixed suffix on the next line is written.
            __w.Write(ConfigurationManager.AppSettings("schoolname"))
            __w.Write("-系统设置")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' Creates the head element and adds the title first, then a style block that defines
            ' the suojin class used for indentation by most text boxes.
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            ' The suojin rule gives a 35px left margin; controls that drop the CssClass are
            ' rendered without it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <style type=""text/css"">" & vbCrLf & "    .suojin{ margin-left:35px;}" & vbCrLf & "    </style>" & vbCrLf))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim ctrl As New admin_toolbar_ascx()
            ' The field is set before the control is initialised, so the base class sees the same
            ' instance that goes into the tree.
            Me.toolbar1 = ctrl
            ' Must run before the ID is set and before the control joins the form, so the user
            ' control is tied to this page.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbar1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_edit_url() As TextBox
            Dim ctrl As New TextBox()
            Me.T_edit_url = ctrl
            ' The theme skin is applied first; the CssClass, ID and Width set after it override
            ' any skin values for those properties.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_edit_url"
            ' Only this box and T_websiteurl get a fixed 300px width; the other text boxes keep
            ' their default width.
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_websiteurl() As TextBox
            Dim ctrl As New TextBox()
            Me.T_websiteurl = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_websiteurl"
            ctrl.Width = New Unit(300.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_upfilemaxsize() As TextBox
            Dim ctrl As New TextBox()
            Me.T_upfilemaxsize = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_upfilemaxsize"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ZhouciShengcheng() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ZhouciShengcheng = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_ZhouciShengcheng"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ShouYeGongDong() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ShouYeGongDong = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_ShouYeGongDong"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ShouYeXianShi_youxiajiao() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ShouYeXianShi_youxiajiao = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_ShouYeXianShi_youxiajiao"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ShouYeXianShi_youxiajiao_jibie() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ShouYeXianShi_youxiajiao_jibie = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_ShouYeXianShi_youxiajiao_jibie"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlt_lieshu() As TextBox
            Dim ctrl As New TextBox()
            Me.t_lieshu = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "t_lieshu"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ShouYeXianShi_youxiajiao_shuliang() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ShouYeXianShi_youxiajiao_shuliang = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ' Unlike most boxes it gets no CssClass, so it sits inline after its label without the
            ' suojin indent; the same holds for the box built next.
            ctrl.ID = "T_ShouYeXianShi_youxiajiao_shuliang"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang() As TextBox
            Dim ctrl As New TextBox()
            Me.T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_JiHuaJiBie() As TextBox
            Dim ctrl As New TextBox()
            Me.T_JiHuaJiBie = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_JiHuaJiBie"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_shareone() As TextBox
            Dim ctrl As New TextBox()
            Me.T_shareone = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_shareone"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_TongZhiJiBie() As TextBox
            Dim ctrl As New TextBox()
            Me.T_TongZhiJiBie = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_TongZhiJiBie"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_TUIJIAN_JIBIE() As TextBox
            Dim ctrl As New TextBox()
            Me.T_TUIJIAN_JIBIE = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_TUIJIAN_JIBIE"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_RowsCount() As TextBox
            Dim ctrl As New TextBox()
            Me.T_RowsCount = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_RowsCount"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlt_yanzhengma() As TextBox
            Dim ctrl As New TextBox()
            Me.t_yanzhengma = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "t_yanzhengma"
            ' Initial text when the tree is built; by the page's label, 0 turns the login captcha
            ' off and 1 turns it on.
            ctrl.Text = "1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlt_yanzhengchangdu() As TextBox
            Dim ctrl As New TextBox()
            Me.t_yanzhengchangdu = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "t_yanzhengchangdu"
            ' Initial captcha length; the page label asks for a value above 2 and below 6, and
            ' nothing in this builder checks that range.
            ctrl.Text = "3"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_url_zhanghao() As TextBox
            Dim ctrl As New TextBox()
            Me.T_url_zhanghao = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_url_zhanghao"
            ' Starts with the text 3, the same as T_url_mima and t_yanzhengchangdu.
            ctrl.Text = "3"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlT_url_mima() As TextBox
            Dim ctrl As New TextBox()
            Me.T_url_mima = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "suojin"
            ctrl.ID = "T_url_mima"
            ctrl.Text = "3"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtn_save_ziyuan() As Button
            Dim ctrl As New Button()
            Me.btn_save_ziyuan = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_save_ziyuan"
            ' The class attribute goes through IAttributeAccessor into the control's raw
            ' attributes rather than through CssClass, and the skin applied above does not touch
            ' it.
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "btn")
            ctrl.Text = "保存全部"
            ' Fixed height of 50px; the width is left unset.
            ctrl.Height = New Unit(50.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControll_msg() As Label
            Dim ctrl As New Label()
            Me.l_msg = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "l_msg"
            ctrl.Font.Bold = True
            ' Bold dark-blue text, from ARGB components 0, 51, 153 with full opacity, for the
            ' status message shown after saving.
            ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 51, 153)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            ' The form field is assigned before children are added, so the base class gets the
            ' same container that ends up in the tree.
            Me.form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            ' Children render in the order they are added, so literal markup and controls
            ' alternate here to match the visible layout; moving a builder call moves that control
            ' on the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim toolbarControl As admin_toolbar_ascx = Me.__BuildControltoolbar1()
            ' The toolbar is the first control inside the form's div, ahead of the settings
            ' headings.
            parser.AddParsedSubObject(toolbarControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "        <br />" & vbCrLf & "        <b>系统设置：</b>" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        【1】教学资源上传和编辑的ip地址,必须有反斜杠<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim editUrlBox As TextBox = Me.__BuildControlT_edit_url()
            parser.AddParsedSubObject(editUrlBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【2】本程序运行所在服务器ip地址，最后必须有反斜杠<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim websiteUrlBox As TextBox = Me.__BuildControlT_websiteurl()
            parser.AddParsedSubObject(websiteUrlBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【3】上传文件大小（单位M）<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim upFileMaxSizeBox As TextBox = Me.__BuildControlT_upfilemaxsize()
            parser.AddParsedSubObject(upFileMaxSizeBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【4】上传资源时，周次自动生成还是手动选择：手动添加：0 自动生成：1<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim zhouciBox As TextBox = Me.__BuildControlT_ZhouciShengcheng()
            parser.AddParsedSubObject(zhouciBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        <b>首页内容设置<br />" & vbCrLf & "        </b><br />" & vbCrLf & "        【1】首页顶部导航条位置是否显示最新添加资源： 不显示：0   显示：1<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim gundongBox As TextBox = Me.__BuildControlT_ShouYeGongDong()
            parser.AddParsedSubObject(gundongBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【2】首页右下角显示内容：""计划""显示教学计划&nbsp;&nbsp;&nbsp; ""总结""则显示教学总结&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; " & vbCrLf & "        ""最新添加""则显示最新添加的资源信息&nbsp;&nbsp;&nbsp; 其他显示资源链接推荐<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim youxiajiaoBox As TextBox = Me.__BuildControlT_ShouYeXianShi_youxiajiao()
            parser.AddParsedSubObject(youxiajiaoBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【3】首页右下角显示的内容如果是""计划或者总结""可以设定级别：&nbsp;&nbsp; 教师：0 教研组：1 级部：2  学校：3<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim youxiajiaoJibieBox As TextBox = Me.__BuildControlT_ShouYeXianShi_youxiajiao_jibie()
            parser.AddParsedSubObject(youxiajiaoJibieBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【4】首页显示的列数<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim lieshuBox As TextBox = Me.__BuildControlt_lieshu()
            parser.AddParsedSubObject(lieshuBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        【5】首页右下角显示的数量<br />" & vbCrLf & "        <br />" & vbCrLf & "        总数量："))
            Dim shuliangBox As TextBox = Me.__BuildControlT_ShouYeXianShi_youxiajiao_shuliang()
            parser.AddParsedSubObject(shuliangBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        显示量："))
            Dim gundongShuliangBox As TextBox = Me.__BuildControlT_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang()
            parser.AddParsedSubObject(gundongShuliangBox)
            ' This block of markup is not inline: it is 410 characters read from offset 0 of the
            ' string resource set in FrameworkInitialize, with False for the ASCII-only flag, and
            ' it sits between the home-page display box and the T_JiHuaJiBie box.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 410, False))
            Dim jihuaJibieBox As TextBox = Me.__BuildControlT_JiHuaJiBie()
            parser.AddParsedSubObject(jihuaJibieBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【2】多人共备一个学案设为TRUE，每个人备一个学案设为FALSE，注意大小写<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim shareOneBox As TextBox = Me.__BuildControlT_shareone()
            parser.AddParsedSubObject(shareOneBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【3】设定能够发布通知的级别：教师：0&nbsp;&nbsp; 教研组长：1&nbsp; 级部领导：2&nbsp; 学校领导：3<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim tongzhiJibieBox As TextBox = Me.__BuildControlT_TongZhiJiBie()
            parser.AddParsedSubObject(tongzhiJibieBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【4】设定教学资源推荐级别(在show_myres.aspx中显示推荐星级)，低于设定权限的无法推荐： 教师：0&nbsp; 备课组长：1 级部：2 校级：3 管理员：100<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim tuijianJibieBox As TextBox = Me.__BuildControlT_TUIJIAN_JIBIE()
            parser.AddParsedSubObject(tuijianJibieBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        【5】资源显示页面（show.aspx）宽度和布局设置。内容页面，每页显示的行数<br />" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim rowsCountBox As TextBox = Me.__BuildControlT_RowsCount()
            parser.AddParsedSubObject(rowsCountBox)
            ' Starts the security section; the captcha switch and its length follow.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        <b>安全机制设置部分</b><br />" & vbCrLf & "        <br />" & vbCrLf & "        【1】是否在登陆页面启用验证码机制  （不用：0    使用：1）" & vbCrLf & "        <br />" & vbCrLf & "        "))
            Dim yanzhengmaBox As TextBox = Me.__BuildControlt_yanzhengma()
            parser.AddParsedSubObject(yanzhengmaBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <br />" & vbCrLf & "        【2】验证码的长度设置（大于2小于6）" & vbCrLf & "         <br />" & vbCrLf & "        "))
            Dim yanzhengChangduBox As TextBox = Me.__BuildControlt_yanzhengchangdu()
            parser.AddParsedSubObject(yanzhengChangduBox)
            ' Opens an indented div with the suojin class that wraps the two network-resource
            ' boxes; the literal after the second box closes it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "         " & vbCrLf & "        <b>网络资源设置部分</b><br />        " & vbCrLf & "        <br />" & vbCrLf & "        <div class=""suojin"">" & vbCrLf & "        学校集体账号："))
            Dim zhanghaoBox As TextBox = Me.__BuildControlT_url_zhanghao()
            parser.AddParsedSubObject(zhanghaoBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        学校账号密码："))
            Dim mimaBox As TextBox = Me.__BuildControlT_url_mima()
            parser.AddParsedSubObject(mimaBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        " & vbCrLf & "        "))
            Dim saveButton As Button = Me.__BuildControlbtn_save_ziyuan()
            ' The save button comes after every input, so it renders below all sections, followed
            ' by the message label.
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim msgLabel As Label = Me.__BuildControll_msg()
            parser.AddParsedSubObject(msgLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /><br />" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As admin_sys_aspx)
            ' Culture is set before any control is created, so controls built from here on see the
            ' request's culture.
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' Doctype and opening html tag are plain literals ahead of the server-side head.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = Me.__BuildControl__control2()
            ' The head is added to the page itself, before the body literal, so the title and
            ' style block render inside head.
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = Me.__BuildControlform1()
            ' The form holds every input and the save button, so all of them post back together.
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs first; then the string-resource pointer must be set before the
            ' tree is built, because the form builder calls CreateResourceBasedLiteralControl.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Attaches the shared dependency list built in the constructor to this instance.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this request after the tree is built; posted values
            ' are checked when the request collections are read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value rather than computing one from the page's contents.
            Return 1060194167
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes straight to the base class, which runs the page life cycle:
            ' FrameworkInitialize, then the handlers in admin_sys.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
