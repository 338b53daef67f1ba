Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls


Namespace ASP

    ''' <summary>
    ''' Page class for ~/Show.aspx. It builds the control tree that the members declared on Show
    ''' point to, then writes the fixed markup around those controls when the page renders.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class show_aspx
        Inherits Global.Show

        ''' <summary>
        ''' Set by the first instance, so the string resource and dependency list are read once and
        ''' then shared by every later instance of the page.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's stored markup text. FrameworkInitialize points each instance at it
        ''' before the head literal or the form renderer reads slices from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped list of files the page output depends on: the page, its code file, and
        ''' the three user controls with their code files. It is added to each instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Show.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String() { _
                    "~/Show.aspx", _
                    "~/Show.aspx.vb", _
                    "~/tea_top.ascx", _
                    "~/tea_top.ascx.vb", _
                    "~/foot.ascx", _
                    "~/foot.ascx.vb", _
                    "~/tea_left_control.ascx", _
                    "~/tea_left_control.ascx.vb"}
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Sets the request's script timeout, in seconds, each time a page instance is
            ' constructed.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops the framework from binding handlers such as Page_Load by method
        ''' name. Show attaches its Load handler with Handles instead, so that handler still runs.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title's text is produced at render time by __Render__control2, not by child
            ' controls.
            title.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return title
        End Function

        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "        ")
            ' Reads the schoolname application setting on every render and writes it ahead of the
            ' fixed title suffix.
            __w.Write(System.Configuration.ConfigurationManager.AppSettings("schoolname"))
            __w.Write("-个人页面" & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' This meta and the Cache-Control meta built next both set no-cache, asking browsers
            ' not to cache the page.
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Pragma")
            meta.Content = "no-cache"
            Return meta
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Cache-Control")
            meta.Content = "no-cache"
            Return meta
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "css/tipswindown/dialog.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            ' Show's code reaches this head through Head1. MyCss later appends stylesheet links
            ' after the children added below.
            Head1 = head
            head.ID = "Head1"
            Dim title As HtmlTitle = __BuildControl__control2()
            Dim metaPragma As HtmlMeta
            Dim metaCache As HtmlMeta
            Dim dialogLink As HtmlLink
            ' Children are added in markup order: title, the two metas, a stored markup slice, the
            ' dialog stylesheet, then the script tag. They render in that same order.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            metaPragma = __BuildControl__control3()
            parser.AddParsedSubObject(metaPragma)
            metaCache = __BuildControl__control4()
            parser.AddParsedSubObject(metaCache)
            ' Writes the resource slice at offset 0 with size 331. The form renderer continues
            ' from offset 331, so both places must stay in step if the stored markup changes.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 331, True))
            dialogLink = __BuildControl__control5()
            parser.AddParsedSubObject(dialogLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    <script type=""text/javascript"" src=""script/ui/jquery.ui.button.js""></script>" & vbCrLf & vbCrLf))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_tuichu() As Label
            Dim label As New Label()
            L_tuichu = label
            ' Applies the page's style sheet theme skin before the ID and empty text are set. The
            ' other labels below do the same.
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_tuichu"
            label.Text = ""
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_denglu() As Label
            Dim label As New Label()
            L_denglu = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_denglu"
            label.Text = ""
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_guanli() As Label
            Dim label As New Label()
            L_guanli = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_guanli"
            label.Text = ""
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_my() As Label
            Dim label As New Label()
            L_my = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_my"
            label.Text = ""
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltea_top1() As tea_top_ascx
            Dim ctrl As New tea_top_ascx()
            tea_top1 = ctrl
            ' Binds the user control to this page before it is given its ID and added to the form.
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "tea_top1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControll_tab() As Label
            Dim label As New Label()
            l_tab = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_tab"
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControltea_left_control1() As tea_left_control_ascx
            Dim ctrl As New tea_left_control_ascx()
            tea_left_control1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "tea_left_control1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlfoot1() As foot_ascx
            Dim ctrl As New foot_ascx()
            foot1 = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "foot1"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            ' The order of the AddParsedSubObject calls fixes the indexes that __Renderform1 uses:
            ' 0 L_tuichu, 1 L_denglu, 2 L_guanli, 3 L_my, 4 tea_top1, 5 l_tab, 6
            ' tea_left_control1, 7 foot1. Inserting or reordering a child shifts every later
            ' index.
            Dim tuichu As Label = __BuildControlL_tuichu()
            Dim denglu As Label
            Dim guanli As Label
            Dim myLink As Label
            Dim top As tea_top_ascx
            Dim tab As Label
            Dim leftControl As tea_left_control_ascx
            Dim foot As foot_ascx
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(tuichu)
            denglu = __BuildControlL_denglu()
            parser.AddParsedSubObject(denglu)
            guanli = __BuildControlL_guanli()
            parser.AddParsedSubObject(guanli)
            myLink = __BuildControlL_my()
            parser.AddParsedSubObject(myLink)
            top = __BuildControltea_top1()
            parser.AddParsedSubObject(top)
            tab = __BuildControll_tab()
            parser.AddParsedSubObject(tab)
            leftControl = __BuildControltea_left_control1()
            parser.AddParsedSubObject(leftControl)
            foot = __BuildControlfoot1()
            parser.AddParsedSubObject(foot)
            ' With a render delegate set, the form's children are written only where __Renderform1
            ' calls them, interleaved with the static markup.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        ''' <summary>
        ''' Writes the form body as fixed text and stored resource slices, rendering each child
        ''' between them. The slices run back to back: 331+902=1233, 1233+470=1703, 1703+460=2163,
        ''' 2163+438=2601. Each offset is the previous offset plus its size, so resizing one slice
        ''' moves all later offsets.
        ''' </summary>
        Private Sub __Renderform1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "            <input id=""request_tea_name"" name=""request_tea_name"" type=""hidden"" value=""")
            ' The tea query value is URL-decoded and then HTML-encoded before it is written inside
            ' the hidden input's value attribute, so quotes and angle brackets become entities.
            __w.Write(System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))))
            Me.WriteUTF8ResourceString(__w, 331, 902, False)
            ' Index 0 is L_tuichu; indexes 1, 2 and 3 below are L_denglu, L_guanli and L_my.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "                </div>" & vbCrLf & "                <div style=""float: right; margin-right: 10px; cursor: hand; cursor: pointer;"" id=""div_login"">" & vbCrLf & "                    ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "                </div>" & vbCrLf & "                <div style=""float: right; margin-right: 10px; cursor: hand; cursor: pointer;"" id=""div_guanli"">" & vbCrLf & "                    ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "                </div>" & vbCrLf & "                <div style=""float: right; margin-right: 10px; cursor: hand; cursor: pointer;"" id=""div1"">" & vbCrLf & "                    ")
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1233, 470, False)
            ' Index 4 is tea_top1 and index 5 is l_tab, whose text Show.ShowContent fills with
            ' radio buttons.
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1703, 460, False)
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</div>" & vbCrLf & "            <!--位置-->" & vbCrLf & "            <div class=""clearFix ui-widget"">" & vbCrLf & "                <div class=""ui-state-default"" style=""text-align: left;"">" & vbCrLf & "                    <span class=""ui-icon ui-icon-triangle-1-e"" style=""float: left;""></span>现在的位置：")
            ' The same encoded tea value is shown after the location caption.
            __w.Write(System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))))
            Me.WriteUTF8ResourceString(__w, 2163, 438, False)
            ' Followed directly by .jpg and the closing quote, so the encoded tea value forms the
            ' photo's file name.
            __w.Write(System.Web.HttpUtility.HtmlEncode(System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))))
            __w.Write(".jpg"" alt=""照片""" & vbCrLf & "                        class=""photo"" /><!--css/width/style_1024-->" & vbCrLf & "                    ")
            ' Index 6 is tea_left_control1 and index 7 is foot1.
            parameterContainer.Controls(6).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 2601, 382, False)
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "            ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As show_aspx)
            ' Culture is set before any control is built.
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            ' Top-level order: doctype and html opening, the head, the body opening, the form,
            ' then the closing tags followed by the page's script tags.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    <center>" & vbCrLf & "        <div class=""Div_Page"">" & vbCrLf & "            "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    </center>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf & "<script type=""text/javascript"" src=""script/show.js""></script>" & vbCrLf & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & vbCrLf & "    " & vbCrLf & "</script>" & vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before __BuildControlTree runs, because the head's
            ' resource literal and the form renderer both read from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so collections such as QueryString are checked when
            ' they are read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value identifying this page type, returned unchanged for every instance.
            Return 639292876
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
