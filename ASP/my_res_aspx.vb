' Builds the whole control tree for the page at ~/my/res.aspx in code, filling the control fields
' it inherits from my_res. FrameworkInitialize drives construction: __BuildControlTree writes the
' doctype and html literals, then adds the head from __BuildControl__control2 and the form from
' __BuildControlForm1. The form builder calls one builder per control and places literal markup
' between them. Each builder stores its new control in the matching inherited field before
' configuring it, so the base class can reach the control by name. Two shared fields hold a file
' dependency list that the first instance computes and later instances reuse.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Brettle.Web.NeatUpload

Namespace ASP
    ''' <summary>
    ''' Inherits my_res, whose fields such as toolbutton1, L_type, radio_type, up and jindu are
    ''' assigned by the builders below.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class my_res_aspx
        Inherits Global.my_res

        ''' <summary>
        ''' Shared by all instances. It becomes True once the first constructor has filled
        ''' __fileDependencies, so later constructions skip rebuilding the list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Wrapped form of the dependency paths, treated as opaque here. It is handed back to
        ''' AddWrappedFileDependencies in FrameworkInitialize on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/my/res.aspx"
            ' Dim dependencies(3) gives indices 0 through 3, which holds four paths: the page
            ' markup, its code file, and the toolbutton user control with its code file.
            If Not __initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/my/res.aspx"
                dependencies(1) = "~/my/res.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. It is set on every construction, outside the
            ' one-time block.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not wired up by their names. Any
        ''' page events the base class handles must be hooked up explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Return New HtmlTitle()
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            ' rel, type and media have no HtmlLink properties, so they are written as raw
            ' attributes, while Href goes through its property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            ' The path is relative to the page URL, so from ~/my/res.aspx it resolves to
            ' ~/css/form.css.
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim titleControl As HtmlTitle = __BuildControl__control3()
            Dim link As HtmlLink
            ' Children are added through IParserAccessor in markup order, title first and
            ' stylesheet link second, and they render in that order.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(titleControl)
            link = __BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltoolbutton1() As my_toolbutton_ascx
            Dim toolButton As New my_toolbutton_ascx()
            toolbutton1 = toolButton
            ' The user control is bound to the page before its ID is set.
            toolButton.InitializeAsUserControl(Me.Page)
            toolButton.ID = "toolbutton1"
            Return toolButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlL_type() As Label
            Dim typeLabel As New Label()
            L_type = typeLabel
            ' The theme skin is applied before the ID and explicit properties are set, so the
            ' values on the following lines override anything the skin supplies. Every builder
            ' below follows the same order.
            typeLabel.ApplyStyleSheetSkin(Me)
            typeLabel.ID = "L_type"
            typeLabel.Width = New Unit(100.0, UnitType.Percentage)
            typeLabel.Font.Bold = True
            Return typeLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlradio_type() As RadioButtonList
            Dim typeList As New RadioButtonList()
            radio_type = typeList
            typeList.ApplyStyleSheetSkin(Me)
            typeList.ID = "radio_type"
            typeList.BorderWidth = New Unit(2.0, UnitType.Pixel)
            typeList.BorderStyle = BorderStyle.None
            typeList.RepeatDirection = RepeatDirection.Horizontal
            ' AutoPostBack makes each change of selection submit the form at once instead of
            ' waiting for a button.
            typeList.AutoPostBack = True
            typeList.Font.Bold = True
            Return typeList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlt_biaoti() As TextBox
            Dim titleBox As New TextBox()
            t_biaoti = titleBox
            titleBox.ApplyStyleSheetSkin(Me)
            titleBox.ID = "t_biaoti"
            titleBox.CssClass = "input"
            titleBox.Width = New Unit(432.0, UnitType.Pixel)
            titleBox.BorderWidth = New Unit(2.0, UnitType.Pixel)
            titleBox.BorderStyle = BorderStyle.Groove
            ' MaxLength caps input at 40 characters in the browser. The literal text placed after
            ' this box in Form1 also states 40.
            titleBox.MaxLength = 40
            Return titleBox
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlup() As InputFile
            ' InputFile comes from NeatUpload. Its posted content reaches the server only because
            ' Form1 uses multipart/form-data.
            Dim fileInput As New InputFile()
            up = fileInput
            fileInput.ApplyStyleSheetSkin(Me)
            fileInput.ID = "up"
            fileInput.CssClass = "btn"
            fileInput.Width = New Unit(300.0, UnitType.Pixel)
            Return fileInput
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            ' Value "0" is preselected, so the list posts "0" unless the user picks the other
            ' item.
            item.Selected = True
            item.Text = "本资料不分主从备课"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim item As New ListItem()
            item.Value = "1"
            item.Text = "我是本资料的主备课人"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As ListItemCollection)
            Dim firstItem As ListItem = __BuildControl__control6()
            __ctrl.Add(firstItem)
            Dim secondItem As ListItem = __BuildControl__control7()
            __ctrl.Add(secondItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlr_jiti() As RadioButtonList
            Dim leadList As New RadioButtonList()
            r_jiti = leadList
            leadList.ApplyStyleSheetSkin(Me)
            leadList.ID = "r_jiti"
            leadList.Width = New Unit(384.0, UnitType.Pixel)
            leadList.RepeatDirection = RepeatDirection.Horizontal
            ' The two items are filled into leadList.Items after ID and layout are set, giving two
            ' horizontal radio buttons in a list 384 pixels wide.
            __BuildControl__control5(leadList.Items)
            Return leadList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlr_zhouci() As RadioButtonList
            Dim weekList As New RadioButtonList()
            r_zhouci = weekList
            weekList.ApplyStyleSheetSkin(Me)
            weekList.ID = "r_zhouci"
            weekList.RepeatDirection = RepeatDirection.Horizontal
            weekList.Height = New Unit(30.0, UnitType.Pixel)
            ' No items are created here. Whatever fills the list is laid out ten per row, so 23
            ' weeks make three rows.
            weekList.RepeatColumns = 10
            Return weekList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtn_add() As Button
            Dim addButton As New Button()
            btn_add = addButton
            addButton.ApplyStyleSheetSkin(Me)
            addButton.ID = "btn_add"
            addButton.Text = "点此开始上传"
            addButton.Width = New Unit(150.0, UnitType.Pixel)
            ' Class is placed in the Attributes collection rather than in CssClass, and renders as
            ' the btn class on the input element.
            CType(addButton, IAttributeAccessor).SetAttribute("class", "btn")
            Return addButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMessage() As Label
            Dim messageLabel As New Label()
            Message = messageLabel
            messageLabel.ApplyStyleSheetSkin(Me)
            messageLabel.ID = "Message"
            ' FromArgb(255, 51, 0) is the RGB colour #FF3300.
            messageLabel.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
            messageLabel.Font.Bold = True
            Return messageLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControljindu() As ProgressBar
            Dim progress As New ProgressBar()
            jindu = progress
            progress.ApplyStyleSheetSkin(Me)
            progress.ID = "jindu"
            ' Inline shows NeatUpload's progress display inside the page. The bar starts hidden,
            ' so it renders nothing until Visible is set to True.
            progress.Inline = True
            progress.Width = New Unit(600.0, UnitType.Pixel)
            progress.Height = New Unit(50.0, UnitType.Pixel)
            progress.Font.Size = New FontUnit(New Unit(8.0, UnitType.Point))
            progress.Visible = False
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControll_geshi() As Label
            Dim formatLabel As New Label()
            l_geshi = formatLabel
            formatLabel.ApplyStyleSheetSkin(Me)
            formatLabel.ID = "l_geshi"
            ' Hidden from the start, so the label is not rendered unless its Visible property is
            ' later set to True.
            formatLabel.Visible = False
            Return formatLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlForm1() As HtmlForm
            Dim htmlForm As New HtmlForm()
            Form1 = htmlForm
            htmlForm.ID = "Form1"
            ' Browsers send file contents only with multipart/form-data. With the default
            ' encoding, the up control would post only the file name.
            htmlForm.Method = "post"
            htmlForm.Enctype = "multipart/form-data"
            Dim toolButton As my_toolbutton_ascx
            Dim progress As ProgressBar
            Dim formatLabel, typeLabel As Label
            Dim typeList As RadioButtonList
            Dim titleBox As TextBox
            Dim fileInput As InputFile
            Dim leadList, weekList As RadioButtonList
            Dim addButton As Button
            Dim messageLabel As Label
            ' Controls and literal markup are appended alternately in document order. Moving a
            ' builder call moves that control in the rendered HTML, and the literals carry the
            ' captions and rules between controls.
            Dim parser As IParserAccessor = htmlForm
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf))
            toolButton = __BuildControltoolbutton1()
            parser.AddParsedSubObject(toolButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            typeLabel = __BuildControlL_type()
            parser.AddParsedSubObject(typeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "            "))
            typeList = __BuildControlradio_type()
            parser.AddParsedSubObject(typeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "            <FONT face=""宋体"">【标&nbsp;&nbsp;&nbsp; 题】</FONT> " & vbCrLf & "             "))
            titleBox = __BuildControlt_biaoti()
            parser.AddParsedSubObject(titleBox)
            parser.AddParsedSubObject(New LiteralControl("40字以内" & vbCrLf & "            <br><br>【选择文件】" & vbCrLf & "            "))
            fileInput = __BuildControlup()
            parser.AddParsedSubObject(fileInput)
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "            <BR>" & vbCrLf & "                "))
            leadList = __BuildControlr_jiti()
            parser.AddParsedSubObject(leadList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           <br />" & vbCrLf & "            "))
            weekList = __BuildControlr_zhouci()
            parser.AddParsedSubObject(weekList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br />" & vbCrLf & "            "))
            addButton = __BuildControlbtn_add()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            messageLabel = __BuildControlMessage()
            parser.AddParsedSubObject(messageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<br /><br />" & vbTab & vbCrLf & "           "))
            ' The progress bar comes after the message label and before the hidden l_geshi label
            ' in the rendered output.
            progress = __BuildControljindu()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           "))
            formatLabel = __BuildControll_geshi()
            parser.AddParsedSubObject(formatLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Return htmlForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As my_res_aspx)
            ' InitializeCulture runs before any control is created or added to the page.
            InitializeCulture()
            Dim head As HtmlHead
            Dim htmlForm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and the opening html tag are plain literal text, not server controls.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0px;"">" & vbCrLf & vbCrLf))
            htmlForm = __BuildControlForm1()
            parser.AddParsedSubObject(htmlForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, then the tree is built. After that, the dependencies
            ' captured by the first constructor are registered for this response.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation. Form, query string and cookie values are
            ' then checked when first read, and markup-like content raises an exception.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant for this page type, the same value on every call.
            Return 748351594
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates entirely to the base page, whose request lifecycle is what calls
            ' FrameworkInitialize and builds the tree.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
