Option Strict On
Option Explicit On


Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class show_myres_aspx
    Inherits Global.show_myres

    ''' <summary>
    ''' Shared by every instance of this page in the application domain. It is set on the first
    ''' construction and reused by each later request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's static markup as one UTF-8 resource block. FrameworkInitialize points the
    ''' page at it, and the build and render methods read slices of it by offset and length.
    ''' </summary>
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/show_myres.aspx"
        ' Only the first instance reads the resource and builds the dependency list. Later
        ' instances skip to the timeout assignment.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The list has four entries: the page markup, its code-behind, the footer user control
            ' and the footer's code. A change to any of them counts as a dependency of this page.
            Dim dependencies(3) As String
            dependencies(0) = "~/show_myres.aspx"
            dependencies(1) = "~/show_myres.aspx.vb"
            dependencies(2) = "~/foot.ascx"
            dependencies(3) = "~/foot.ascx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' This runs on every construction, outside the initialization guard. ScriptTimeout is
        ' measured in seconds.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off name-based wiring of page events. show_myres's Page_Load therefore
    ''' runs only because of its Handles Me.Load clause.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As Global.System.Web.UI.HtmlControls.HtmlTitle
        Dim title As New Global.System.Web.UI.HtmlControls.HtmlTitle()
        ' The title's content comes from __Render__control2 rather than from child controls.
        title.SetRenderMethodDelegate(New Global.System.Web.UI.RenderMethod(AddressOf Me.__Render__control2))
        Return title
    End Function

    Private Sub __Render__control2(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
        __w.Write(vbCrLf & "        ")
        ' The title text is the schoolname application setting followed by a fixed suffix. The
        ' setting is written without encoding.
        __w.Write(Global.System.Configuration.ConfigurationManager.AppSettings("schoolname"))
        __w.Write("-资源编辑" & vbCrLf & "    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As Global.System.Web.UI.HtmlControls.HtmlHead
        Dim head As New Global.System.Web.UI.HtmlControls.HtmlHead("head")
        ' Assigning Head1 here makes it the page Header. MyCss appends its stylesheet links to it
        ' during Load.
        Me.Head1 = head
        head.ID = "Head1"
        Dim title As Global.System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control2()
        Dim parser As Global.System.Web.UI.IParserAccessor = head
        parser.AddParsedSubObject(title)
        ' The head gets the first 792 characters of the resource block, starting at offset 0,
        ' after the title. __Rendermyform continues from offset 792.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 792, True))
        Return head
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlfoot1() As Global.ASP.foot_ascx
        Dim footer As New Global.ASP.foot_ascx()
        Me.foot1 = footer
        ' The footer must be initialized against this page before it joins the form.
        footer.InitializeAsUserControl(Me.Page)
        footer.ID = "foot1"
        Return footer
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlmyform() As Global.System.Web.UI.HtmlControls.HtmlForm
        Dim form As New Global.System.Web.UI.HtmlControls.HtmlForm()
        Me.myform = form
        form.ID = "myform"
        form.Method = "post"
        Dim footer As Global.ASP.foot_ascx = Me.__BuildControlfoot1()
        Dim parser As Global.System.Web.UI.IParserAccessor = form
        ' The footer is the form's only parsed child, so __Rendermyform can render it as
        ' Controls(0).
        parser.AddParsedSubObject(footer)
        form.SetRenderMethodDelegate(New Global.System.Web.UI.RenderMethod(AddressOf Me.__Rendermyform))
        Return form
    End Function

    Private Sub __Rendermyform(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
        ' The resource block is read in contiguous slices: 792+405 = 1197 starts the next slice
        ' and 1197+2520 = 3717 the one after. Each offset must equal the previous offset plus its
        ' length.
        Me.WriteUTF8ResourceString(__w, 792, 405, False)
        ' ShowContent sets nowwork during Load. It is HTML-encoded here, while the hidden inputs
        ' below use attribute encoding.
        __w.Write(Global.System.Web.HttpUtility.HtmlEncode(Me.nowwork))
        Me.WriteUTF8ResourceString(__w, 1197, 2520, False)
        ' Both operands are strings, so they are compared as text. The star block is written only
        ' when the cookie's jibie value sorts at or after the TUIJIAN_JIBIE setting.
        If Me.Request.Cookies("mycount")("jibie") >= Global.System.Configuration.ConfigurationManager.AppSettings("TUIJIAN_JIBIE") Then
            __w.Write(vbCrLf & "            <div style=""text-align: center; margin: 0 auto;"" class=""clearFix"">" & vbCrLf & "                <div class=""strar"" id=""star"" style=""width: 100%;"">" & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "            ")
        End If
        Me.WriteUTF8ResourceString(__w, 3717, 1704, False)
        parameterContainer.Controls(0).RenderControl(__w)
        ' These hidden inputs carry values that ShowContent computed into the page, where client
        ' script can read them by element id.
        __w.Write(vbCrLf & "        <div id=""yincang"" style=""visibility: hidden;"">" & vbCrLf & "            打开名：<input id=""t_url_open"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.t_file_url_open))
        __w.Write(""" />" & vbCrLf & "            现在用户：<input id=""t_user_name"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.NowUser))
        __w.Write(""" />" & vbCrLf & "            保存信息：<input id=""t_url_save"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.t_file_url_save))
        __w.Write(""" />" & vbCrLf & "            新文件地址和名称，用于重新加载：<input id=""t_file_open_newurl"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.t_file_open_newurl))
        __w.Write(""" />" & vbCrLf & "            作者：<input id=""t_zuozhe"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.Server.UrlDecode(Me.Request.QueryString("tea"))))
        __w.Write(""" />" & vbCrLf & "            编号：<input id=""t_resid"" value=""")
        ' The id is read straight from the query string, not from a field. The t_resid input
        ' therefore shows the incoming id even when ShowContent generates a new one; the new id
        ' reaches the page only through t_file_open_newurl and t_file_url_save.
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.Request.QueryString("id")))
        __w.Write(""" />" & vbCrLf & "            文件名：<input id=""t_doctitle"" value=""")
        __w.Write(Global.System.Web.HttpUtility.HtmlAttributeEncode(Me.t_title))
        __w.Write(""" ondblclick=""alert('ok');"" />" & vbCrLf & "        </div>" & vbCrLf & "        ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As show_myres_aspx)
        Me.InitializeCulture()
        Dim head As Global.System.Web.UI.HtmlControls.HtmlHead
        Dim form As Global.System.Web.UI.HtmlControls.HtmlForm
        Dim parser As Global.System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = Me.__BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    <div class=""Div_Page"" >" & vbCrLf & "        "))
        form = Me.__BuildControlmyform()
        parser.AddParsedSubObject(form)
        ' The script tag is written after the closing html tag.
        parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf & "<script type=""text/javascript"" src=""script/show_myres.js""> </script>" & vbCrLf & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' This must come before the tree is built, because CreateResourceBasedLiteralControl and
        ' WriteUTF8ResourceString read through this pointer.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for the form, query string and cookie collections. It takes
        ' effect when they are next read, for example in Page_Load.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 51179143
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
