Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Builds the login page's control tree in code: each builder creates one control, stores it in
    ''' the matching protected field of the base page so the click handler there can read it, and
    ''' nests it under its parent through IParserAccessor in the order it should render.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class admin_admin_login_aspx
        Inherits Global.admin_admin_login

        ''' <summary>
        ''' Shared by every instance, so the dependency list is wrapped only on the first
        ''' construction in the application domain; it is set to True only after __fileDependencies
        ''' is filled.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped list that FrameworkInitialize attaches to every request of this page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/admin_login.aspx"
            If Not __initialized Then
                ' Dim dependencies(1) gives two slots, indices 0 and 1: the markup file and its
                ' code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/admin_login.aspx"
                dependencies(1) = "~/admin/admin_login.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds and is assigned on every construction, not only the
            ' first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops handlers being bound by method name; the button's click reaches
        ''' the base class only through its Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As HtmlTitle = New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' The title text is added as a literal child, so it renders verbatim inside the title
            ' tag.
            parser.AddParsedSubObject(New LiteralControl("管理登陆"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            ' rel, type and media are written as raw attributes, while Href goes through the
            ' HtmlLink property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            ' The title is added before the stylesheet link, and children render in the order they
            ' are added.
            Dim head As HtmlHead = New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = __BuildControl__control4()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlL_wrong() As Label
            Dim label As Label = New Label()
            ' The field is set first so the base page refers to this instance, and the skin is
            ' applied before local properties so the settings below take precedence.
            L_wrong = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "L_wrong"
            label.Font.Size = FontUnit.Small
            ' The arguments are red 255, green 51 and blue 0, an orange-red for the message text.
            label.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlT_xingming() As TextBox
            Dim box As TextBox = New TextBox()
            T_xingming = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "T_xingming"
            box.CssClass = ""
            ' MaxLength caps the name at 20 characters in the browser; the password box allows 50.
            box.MaxLength = 20
            box.Width = New Unit(150.0, UnitType.Pixel)
            Return box
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlT_mima() As TextBox
            Dim box As TextBox = New TextBox()
            T_mima = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "T_mima"
            box.MaxLength = 50
            ' In password mode the box does not send its text back to the browser after a
            ' postback, so a failed attempt leaves it empty.
            box.TextMode = TextBoxMode.Password
            box.Width = New Unit(150.0, UnitType.Pixel)
            Return box
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtn_tijiao() As ImageButton
            Dim button As ImageButton = New ImageButton()
            Btn_tijiao = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Btn_tijiao"
            ' Clicking the image posts the form back and raises Click, which the base class
            ' handles.
            button.ImageUrl = "../images/login/login.gif"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim form As HtmlForm = New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim wrongLabel As Label
            Dim nameBox, passwordBox As TextBox
            Dim submitButton As ImageButton
            Dim parser As IParserAccessor = form
            ' Literals and controls are interleaved in markup order, so the error label renders
            ' above the heading and the two input boxes.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            wrongLabel = __BuildControlL_wrong()
            parser.AddParsedSubObject(wrongLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        <center>" & vbCrLf & "        <strong>管理登陆</strong>" & vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        姓名："))
            nameBox = __BuildControlT_xingming()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /> <br />" & vbCrLf & "        密码："))
            passwordBox = __BuildControlT_mima()
            parser.AddParsedSubObject(passwordBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /><br />" & vbCrLf & "            "))
            submitButton = __BuildControlBtn_tijiao()
            parser.AddParsedSubObject(submitButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "        </center>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As admin_admin_login_aspx)
            ' Culture is initialized before any control is created.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' This literal puts a stylesheet link and the doctype ahead of the html element, and
            ' the head and form follow it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<link href=""styles.css"" type=""text/css"" rel=""stylesheet""/>" & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & vbCrLf & "    "))
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the tree is built, then the dependencies
            ' are attached, and ValidateInput turns on checking of request values read later in
            ' the page.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1333565890
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Hands the request straight to the base page pipeline.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
