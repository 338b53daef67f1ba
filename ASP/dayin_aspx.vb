' Builds the dayin page's control tree by hand. The head gets a title, drawn from the schoolname
' setting plus a fixed suffix, and a resource literal. The form holds a name text box, two buttons
' and a label, wrapped in tab markup. The constructor loads the shared string resource and
' dependency list once, and FrameworkInitialize then points the page at that resource before
' building the tree, because the resource-based literals read from it. Each built control is
' stored in the field that the dayin code-behind handlers use.
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class dayin_aspx
        Inherits dayin

        ''' <summary>
        ''' The first instance's constructor fills these three shared fields, and every later
        ''' instance reuses them; the initialized flag guards that one-time load.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        ''' <summary>
        ''' The virtual path is set before the one-time setup runs. Server.ScriptTimeout, in
        ''' seconds, is assigned again on every construction, not just the first.
        ''' </summary>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/dayin.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                ' An upper bound of 1 gives two slots, indices 0 and 1: the markup file and its
                ' code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/dayin.aspx"
                dependencies(1) = "~/dayin.aspx.vb"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops handlers from being wired by method name, so the code-behind
        ''' attaches its Load and Click handlers through Handles clauses instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            ' The title's text is written by RenderTitle at render time rather than coming from
            ' child controls.
            title.SetRenderMethodDelegate(AddressOf RenderTitle)
            Return title
        End Function

        Private Sub RenderTitle(ByVal writer As HtmlTextWriter, ByVal container As Control)
            ' A missing schoolname setting yields Nothing, which writes no text, so only the fixed
            ' suffix appears.
            writer.Write(ConfigurationManager.AppSettings("schoolname"))
            writer.Write("------文档打印平台")
        End Sub

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            ' Appends resource characters from offset 0, length 478. The trailing literal in
            ' BuildControlTree starts at 478, so the two ranges meet without overlap.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 478, True))
            Return head
        End Function

        Private Function BuildNameBox() As TextBox
            Dim box As New TextBox()
            ' The field is assigned here so the code-behind's btn_show_Click reads this very
            ' instance.
            t_xm = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "t_xm"
            Return box
        End Function

        Private Function BuildShowButton() As Button
            Dim button As New Button()
            btn_show = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_show"
            button.Text = "根据姓名显示"
            button.CssClass = "ui-state-default ui-corner-all Btn_da "
            Return button
        End Function

        Private Function BuildShowAllButton() As Button
            Dim button As New Button()
            btn_show_all = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_show_all"
            button.Text = "显示最近提交文档"
            button.CssClass = "ui-state-default ui-corner-all Btn_da "
            Return button
        End Function

        Private Function BuildContentLabel() As Label
            Dim label As New Label()
            l_con = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "l_con"
            Return label
        End Function

        ''' <summary>
        ''' Children are added in a fixed order: text box, show button, show-all button, label.
        ''' RenderForm reaches them as Controls(0) to Controls(3) by that order, so inserting or
        ''' reordering a child changes what each index renders.
        ''' </summary>
        Private Function BuildForm() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim nameBox As TextBox = BuildNameBox()
            Dim showButton, showAllButton As Button
            Dim contentLabel As Label
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(nameBox)
            showButton = BuildShowButton()
            parser.AddParsedSubObject(showButton)
            showAllButton = BuildShowAllButton()
            parser.AddParsedSubObject(showAllButton)
            contentLabel = BuildContentLabel()
            parser.AddParsedSubObject(contentLabel)
            form.SetRenderMethodDelegate(AddressOf RenderForm)
            Return form
        End Function

        Private Sub RenderForm(ByVal writer As HtmlTextWriter, ByVal container As Control)
            ' Writes the opening tab markup and the name caption, which sits just before the text
            ' box.
            writer.Write(vbCrLf & "    <div id=""tabs"">" & vbCrLf & vbTab & "<ul id=""buttons"">" & vbTab & "    " & vbCrLf & vbTab & vbTab & "<li><a href=""#tabs-2"">基本信息</a>" & vbCrLf & vbTab & vbTab & vbCrLf & vbTab & vbTab & "</li>" & vbCrLf & vbTab & "</ul>" & vbCrLf & vbCrLf & vbTab & "<div id=""tabs-2"">" & vbTab & "     " & vbCrLf & vbTab & "    姓名：")
            container.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & "        ")
            container.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & "        ")
            container.Controls(2).RenderControl(writer)
            writer.Write("  " & vbCrLf & "        <span style=""float:right;"">" & vbCrLf & "          <a id=""XEle"" href=""#"">添加到我的收藏夹</a>         " & vbCrLf & "        </span>" & vbCrLf & "        <br />    <br />  " & vbCrLf & "        ")
            container.Controls(3).RenderControl(writer)
            ' Closes the tab div and opens a hidden input. Its value is the websiteurl setting
            ' with "dayin.aspx" appended directly, so the setting needs its own trailing slash.
            writer.Write(vbTab & "     " & vbCrLf & vbTab & "</div>" & vbTab & vbCrLf & vbTab & "<input id=""t_url"" type=""text"" visible=""false"" style=""visibility:hidden; clear:both;"" value=""")
            writer.Write(ConfigurationManager.AppSettings("websiteurl"))
            writer.Write("dayin.aspx"" maxlength=""20"" />" & vbCrLf & "  </div>" & vbCrLf & vbCrLf & "  " & vbCrLf & "  ")
        End Sub

        ''' <summary>
        ''' Page-level order: doctype and html literal, head, body literal, form, then the resource
        ''' literal at offset 478, length 1450. InitializeCulture runs before any control is
        ''' created.
        ''' </summary>
        Private Sub BuildControlTree(ByVal page As dayin_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & vbCrLf & "    "))
            form = BuildForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(478, 1450, False))
        End Sub

        ''' <summary>
        ''' The resource pointer has to be set before BuildControlTree, because the resource-based
        ''' literals read from it. The constructor has already loaded stringResource by the time
        ''' this runs.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so form or query values that look like markup raise an
            ' error when they are first read.
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -543112867
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
