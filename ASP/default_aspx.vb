Option Strict On
Option Explicit On

Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Login page class that builds its whole control tree in code and renders most of its markup from
''' a shared string resource. It inherits Default2, so each builder stores the controls it creates
''' in Default2's protected fields, and Default2's Handles clauses receive their events.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class default_aspx
    Inherits Global.Default2

    ''' <summary>
    ''' These three shared fields are filled by the first instance constructed and then reused by
    ''' every later instance of the page.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Default.aspx"
        ' Only the first construction reads the string resource and wraps the dependency list;
        ' later requests skip this block because the flag stays True.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' An upper bound of 1 gives a two-element array, one slot for the markup file and one
            ' for the code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/Default.aspx"
            dependencies(1) = "~/Default.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False stops handlers from being wired by name, so Default2 has to attach Page_Load
    ''' and the button click with Handles clauses.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlTitle
        Dim pageTitle As New HtmlTitle()
        ' The title is given a render delegate, so its text comes from configuration at render
        ' time rather than from child controls.
        pageTitle.SetRenderMethodDelegate(AddressOf Me.__Render__control3)
        Return pageTitle
    End Function

    Private Sub __Render__control3(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' If the "schoolname" setting is missing, Write receives Nothing and writes nothing, so
        ' the title is just the suffix.
        __w.Write(ConfigurationManager.AppSettings("schoolname"))
        __w.Write("-登陆")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlLink
        Dim styleLink As New HtmlLink()
        ' HtmlLink has a typed property only for Href, so rel, type and media are set as plain
        ' attributes through IAttributeAccessor.
        CType(styleLink, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        styleLink.Href = "css/login/css.css"
        CType(styleLink, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(styleLink, IAttributeAccessor).SetAttribute("media", "all")
        Return styleLink
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim pageHead As New HtmlHead("head")
        Dim pageTitle As HtmlTitle = Me.__BuildControl__control3()
        Dim styleLink As HtmlLink
        ' Children are added in output order: title, stylesheet link, then the inline script.
        Dim parser As IParserAccessor = pageHead
        parser.AddParsedSubObject(pageTitle)
        styleLink = Me.__BuildControl__control4()
        parser.AddParsedSubObject(styleLink)
        ' The `!-[1,]` test is true only in older Internet Explorer script engines, which give the
        ' trailing-comma array a different string value; every other browser shows the alert.
        parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "    <script type=""text/javascript""> " & vbCrLf & "     var ie = !-[1,];" & vbCrLf & "     if(!ie){alert('提示：您用的不是IE浏览器，无法实现在线编辑！');}" & vbCrLf & "    </script>" & vbCrLf & vbCrLf))
        Return pageHead
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlt_user() As TextBox
        Dim box As New TextBox()
        ' Assigning the inherited field before configuring the box makes Default2 see this exact
        ' instance; the other builders follow the same pattern.
        Me.t_user = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "t_user"
        box.CssClass = "Txtbox"
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlt_mm() As TextBox
        Dim box As New TextBox()
        Me.t_mm = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "t_mm"
        box.CssClass = "Txtbox"
        ' In Password mode the box does not write its value back into the page, so a postback with
        ' an error returns an empty password field.
        box.TextMode = TextBoxMode.Password
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlt_yanzhengma() As TextBox
        Dim box As New TextBox()
        Me.t_yanzhengma = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "t_yanzhengma"
        box.CssClass = "Txtbox_2"
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtn_tijiao() As ImageButton
        Dim button As New ImageButton()
        Me.btn_tijiao = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "btn_tijiao"
        button.ImageUrl = "css/login/btn_login.jpg"
        Return button
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlchk() As CheckBox
        Dim box As New CheckBox()
        Me.chk = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "chk"
        box.Text = "记得我的密码"
        ' Starts checked; SetStylecookies reads this box to choose the cookie lifetime.
        box.Checked = True
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlL_wrong() As Label
        Dim messageLabel As New Label()
        Me.L_wrong = messageLabel
        messageLabel.ApplyStyleSheetSkin(Me)
        messageLabel.ID = "L_wrong"
        ' Starts empty; Page_Load and the click handler fill it with status text.
        messageLabel.Text = ""
        Return messageLabel
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlform1() As HtmlForm
        Dim pageForm As New HtmlForm()
        Me.form1 = pageForm
        pageForm.ID = "form1"
        Dim userBox As TextBox = Me.__BuildControlt_user()
        Dim passwordBox, codeBox As TextBox
        Dim submitButton As ImageButton
        Dim rememberBox As CheckBox
        Dim messageLabel As Label
        ' The six controls are added in a fixed order: user, password, code, button, checkbox,
        ' label. __Renderform1 reaches them by index 0 to 5, so reordering these calls changes
        ' what gets rendered in each slot.
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(userBox)
        passwordBox = Me.__BuildControlt_mm()
        parser.AddParsedSubObject(passwordBox)
        codeBox = Me.__BuildControlt_yanzhengma()
        parser.AddParsedSubObject(codeBox)
        submitButton = Me.__BuildControlbtn_tijiao()
        parser.AddParsedSubObject(submitButton)
        rememberBox = Me.__BuildControlchk()
        parser.AddParsedSubObject(rememberBox)
        messageLabel = Me.__BuildControlL_wrong()
        parser.AddParsedSubObject(messageLabel)
        pageForm.SetRenderMethodDelegate(AddressOf Me.__Renderform1)
        Return pageForm
    End Function

    ''' <summary>
    ''' Interleaves static markup with the form's children, which it reaches by index;
    ''' parameterContainer is the form itself.
    ''' </summary>
    Private Sub __Renderform1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 0, 386, False)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                <br />" & vbCrLf & "                <br />" & vbCrLf & "                密&nbsp;&nbsp;&nbsp; 码：")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "                <br />" & vbCrLf & "                <br />" & vbCrLf & "                验证编码：")
        parameterContainer.Controls(2).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 386, 423, False)
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                        </td>" & vbCrLf & "                        <td valign=""middle"">" & vbCrLf & "                            ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                    <td colspan=""2"">" & vbCrLf & "                    ")
        parameterContainer.Controls(5).RenderControl(__w)
        ' This resource slice ends inside an attribute value, so the next two writes supply the
        ' "websiteurl" setting and then close the quote and tag.
        Me.WriteUTF8ResourceString(__w, 809, 282, True)
        __w.Write(ConfigurationManager.AppSettings("websiteurl"))
        __w.Write(""" />" & vbCrLf & "    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As default_aspx)
        ' Culture is set before any control is created, so culture-dependent formatting applies to
        ' the whole tree.
        Me.InitializeCulture()
        Dim pageHead As HtmlHead
        Dim pageForm As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        ' Page-level output order is: doctype and html opening, head, body opening, form, then the
        ' trailing resource literal.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        pageHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(pageHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body >" & vbCrLf & "    "))
        pageForm = Me.__BuildControlform1()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1091, 1444, False))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The resource pointer must be set before the tree is built, because
        ' CreateResourceBasedLiteralControl and WriteUTF8ResourceString read from it.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput turns on request validation, which runs when the form, query string and
        ' cookie collections are read later, for example during the click handler and Page_Load.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -258716091
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
