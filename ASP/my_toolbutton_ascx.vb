Namespace ASP

    ''' <summary>
    ''' Renders a fixed bar of navigation links as a single literal block; both host pages in this
    ''' document create it as toolbutton1 and call InitializeAsUserControl before adding it to their
    ''' forms.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class my_toolbutton_ascx
        Inherits Global.my_toolbutton

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/my/toolbutton.ascx"
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load are not bound by their names; they run only
        ''' through a Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As my_toolbutton_ascx)
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The hrefs are relative, so the browser resolves them against the URL of the hosting
            ' page, not this control's path; ../login.aspx goes one folder up from that page.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<div class=""toolbutton"">" &
                "<a href=""res.aspx"">上传资源</a> | <a href=""res_guan.aspx"">资源管理</a> | " &
                "<a href=""tongji.aspx"">统计</a> | <a href=""basic.aspx"">基本信息</a> | " &
                "<a href=""mima.aspx"">修改密码</a> | <a href=""mypic.aspx"">照片</a> | " &
                "<a href=""zuoyouming.aspx"">座右铭</a> | <a href=""style.aspx"">个人模板</a> | " &
                "<a href=""liuyan.aspx"">留言</a> | <a href=""gonggao.aspx"">公告</a> | " &
                "<a href=""addlink.aspx"">链接</a> | <a href=""tongzhi.aspx"">通知</a> | " &
                "<a href=""jihua.aspx"">计划总结</a> | <a href=""wangluo.aspx"">网络资源</a> | " &
                "<a href=""wangluo2.aspx"">网络资源2</a> | <a href=""../login.aspx"">退出</a></div>"))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The bar is built here, during framework initialization, so it already exists before
            ' any later page event runs.
            Me.__BuildControlTree(Me)
        End Sub

    End Class

End Namespace
