Namespace ASP

    ''' <summary>
    ''' Page class that builds this page's control tree in code and renders the form's static markup
    ''' itself, on top of the code-behind class that holds the event logic and the thumbnail path
    ''' fields.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class admin_index_muban_aspx
        Inherits Global.admin_index_muban

        ''' <summary>
        ''' Shared by every instance, so the dependency list below is built by the first instance
        ''' and reused by later ones.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/index_muban.aspx"
            If Not __initialized Then
                ' A VB array bound of 3 gives four slots, one per file below.
                Dim dependencies(3) As String
                dependencies(0) = "~/admin/index_muban.aspx"
                dependencies(1) = "~/admin/index_muban.aspx.vb"
                dependencies(2) = "~/admin/toolbar.ascx"
                dependencies(3) = "~/admin/toolbar.ascx.vb"
                ' Changes to the page, its code-behind or the toolbar control and its code
                ' invalidate this page; the wrapped list is attached to each request in
                ' FrameworkInitialize.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30,000,000 is about 347 days, which in practice
            ' removes the time limit on a request to this page.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With automatic event wiring off, Page_Load runs only through its Handles Me.Load clause
        ''' in the code-behind, not also by name matching.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Dim parser As System.Web.UI.IParserAccessor = title
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("首页模板"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltoolbar1() As admin_toolbar_ascx
            Dim ctrl As New admin_toolbar_ascx()
            ' The field is set before initialization so that code-behind code using toolbar1 sees
            ' this same instance.
            toolbar1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "toolbar1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlradio_fenbianlv() As System.Web.UI.WebControls.RadioButtonList
            Dim ctrl As New System.Web.UI.WebControls.RadioButtonList()
            radio_fenbianlv = ctrl
            ' The skin is applied before ID and other properties are set, so values set explicitly
            ' afterwards win over the theme's.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "radio_fenbianlv"
            ctrl.RepeatDirection = System.Web.UI.WebControls.RepeatDirection.Horizontal
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldrop_biankuang() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            drop_biankuang = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "drop_biankuang"
            ' A new border choice posts back at once, and Page_Load then re-reads SelectedValue so
            ' the thumbnail below the list changes; the radio list has no auto postback, so a
            ' resolution choice only counts when saving.
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldrop_neirong() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            drop_neirong = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "drop_neirong"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldrop_banner() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            drop_banner = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "drop_banner"
            ctrl.AutoPostBack = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtn_zidingyi_save() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            btn_zidingyi_save = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btn_zidingyi_save"
            ctrl.Text = "保存自定义模板>>"
            DirectCast(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "btn")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControll_show() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            l_show = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "l_show"
            Return ctrl
        End Function

        ''' <summary>
        ''' Children are added in a fixed order (toolbar, radio list, border, content, banner,
        ''' button, label), and __Renderform1 finds them by these positions 0 to 6, so inserting or
        ''' reordering here must be matched there.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim toolbar As admin_toolbar_ascx = __BuildControltoolbar1()
            Dim radioList As System.Web.UI.WebControls.RadioButtonList
            Dim borderList, contentList, bannerList As System.Web.UI.WebControls.DropDownList
            Dim saveButton As System.Web.UI.WebControls.Button
            Dim showLabel As System.Web.UI.WebControls.Label
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(toolbar)
            radioList = __BuildControlradio_fenbianlv()
            parser.AddParsedSubObject(radioList)
            borderList = __BuildControldrop_biankuang()
            parser.AddParsedSubObject(borderList)
            contentList = __BuildControldrop_neirong()
            parser.AddParsedSubObject(contentList)
            bannerList = __BuildControldrop_banner()
            parser.AddParsedSubObject(bannerList)
            saveButton = __BuildControlbtn_zidingyi_save()
            parser.AddParsedSubObject(saveButton)
            showLabel = __BuildControll_show()
            parser.AddParsedSubObject(showLabel)
            ' The form renders through __Renderform1 instead of simply rendering its child list,
            ' which lets the step captions and thumbnail tags be written between the controls.
            form.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        ''' <summary>
        ''' Writes the static markup with each child rendered by index; the three thumbnail src
        ''' attributes are built from the No_* fields, which Page_Load sets on every request before
        ''' rendering.
        ''' </summary>
        Private Sub __Renderform1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(" ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & " <div >" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "   " & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    第一步：选择分辨率：")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "                            第二步：选择边框样式：" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & " " & vbCrLf & "                            ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "                            <br />" & vbCrLf & "                             <img alt=""缩略图""  class=""suolutu"" src=""../css/jq/")
            ' For a border value of "blue" the tag points to ../css/jq/blue/img.jpg.
            __w.Write(No_biankuang)
            __w.Write("/img.jpg""/>" & vbCrLf & "                            <br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    第三步：选择内容风格：" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "                            <br />" & vbCrLf & "                             <img alt=""缩略图"" class=""suolutu"" src=""../css/muban/")
            ' The content-style value names a folder under ../css/muban that must hold
            ' title_image_2.jpg.
            __w.Write(No_neirong)
            __w.Write("/title_image_2.jpg""/><br />" & vbCrLf & "                            第四步：选择横幅样式：")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "                            <br />" & vbCrLf & "                             <img alt=""缩略图""  class=""suolutu"" src=""../images/index/src/")
            ' The banner value is a file name such as "a.jpg", giving ../images/index/src/a.jpg.
            __w.Write(No_banner)
            __w.Write("""/>" & vbCrLf & "                             " & vbCrLf & "                              <hr size=""1"" style=""border:1px #cccccc dotted;""/> " & vbCrLf & "                             ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    <br /><br />" & vbCrLf & "                            ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "       " & vbCrLf & "</div>" & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As admin_index_muban_aspx)
            ' Culture is set before any control is created, so culture-sensitive setup in the
            ' builders sees the request's culture.
            InitializeCulture()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The page's top-level children are, in order, this literal, the head, the
            ' body-opening literal, the form and the closing literal.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs first, then the tree is built and the dependencies attached;
            ' ValidateInput turns on request validation for the form and query values read later
            ' in the request.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value tied to this page type, so it must not change between
            ' requests.
            Return 314064113
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Passes straight to the base page, which runs the whole page life cycle.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
