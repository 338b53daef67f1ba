Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Builds the whole control tree for tea_liuyan by hand. FrameworkInitialize calls
    ''' __BuildControlTree, which appends literal markup, the head subtree and the form subtree in
    ''' document order, so the rendered HTML follows the order of the AddParsedSubObject calls.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tea_liuyan_aspx
        Inherits Global.tea_liuyan

        ''' <summary>
        ''' Set to True after the first construction, so later instances reuse the dependency list
        ''' already stored in __fileDependencies.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the wrapped page and code-behind paths, which FrameworkInitialize registers again
        ''' on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/tea_liuyan.aspx"
            If Not __initialized Then
                ' In VB the bound is the upper index, so this array has two slots, 0 and 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/tea_liuyan.aspx"
                dependencies(1) = "~/tea_liuyan.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Sits outside the guard, so every construction sets the script timeout again, not
            ' only the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers are not bound by name; the base class attaches Page_Load through
        ''' its Handles clause instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function __BuildControlTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        Private Function __BuildControlStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            ' Attributes set through IAttributeAccessor render as written, while Href goes through
            ' the HtmlLink property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        Private Function __BuildControlHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControlTitle()
            Dim link As HtmlLink
            ' Children are added in render order, title first and then form.css, so the links that
            ' MyCss later adds to Header come after form.css.
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = __BuildControlStyleLink()
            parser.AddParsedSubObject(link)
            Return head
        End Function

        Private Function __BuildControlT_liu() As TextBox
            Dim box As New TextBox()
            ' The protected WithEvents field is assigned before configuration, so base-class code
            ' such as btn_liu_Click reads this same instance.
            T_liu = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "T_liu"
            box.MaxLength = 500
            box.TextMode = TextBoxMode.MultiLine
            box.Height = New Unit(128.0R, UnitType.Pixel)
            box.Width = New Unit(98.0R, UnitType.Percentage)
            CType(box, IAttributeAccessor).SetAttribute("class", "input")
            Return box
        End Function

        Private Function __BuildControlbtn_liu() As Button
            Dim btn As New Button()
            ' Assigning the WithEvents field attaches the base class's Handles btn_liu.Click
            ' handler to this button.
            btn_liu = btn
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btn_liu"
            btn.Text = "点此留言"
            CType(btn, IAttributeAccessor).SetAttribute("class", "btn")
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            Return btn
        End Function

        Private Function __BuildControlmessage() As Label
            Dim lbl As New Label()
            message = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "message"
            Return lbl
        End Function

        Private Function __BuildControlL_neirong() As Label
            Dim lbl As New Label()
            L_neirong = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "L_neirong"
            Return lbl
        End Function

        Private Function __BuildControlform1() As HtmlForm
            Dim frm As New HtmlForm()
            form1 = frm
            frm.ID = "form1"
            Dim box As TextBox
            Dim btn As Button
            Dim messageLabel, contentLabel As Label
            Dim parser As IParserAccessor = frm
            ' LiteralControl pieces carry the static markup between server controls, so the text
            ' box, button and labels keep their positions in the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            box = __BuildControlT_liu()
            parser.AddParsedSubObject(box)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        "))
            btn = __BuildControlbtn_liu()
            parser.AddParsedSubObject(btn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "        "))
            messageLabel = __BuildControlmessage()
            parser.AddParsedSubObject(messageLabel)
            ' The div wraps only L_neirong, so a long list scrolls inside a 220-pixel box instead
            ' of stretching the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br /><br />" & vbCrLf & "        <div style=""height:220px; overflow:auto;"">" & vbCrLf & "        "))
            contentLabel = __BuildControlL_neirong()
            parser.AddParsedSubObject(contentLabel)
            parser.AddParsedSubObject(New LiteralControl("            " & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    " & vbCrLf & "    "))
            Return frm
        End Function

        Private Sub __BuildControlTree(ByVal ctrl As tea_liuyan_aspx)
            ' Runs before any control is created, so culture settings are in place while the tree
            ' is built.
            InitializeCulture()
            Dim head As HtmlHead
            Dim frm As HtmlForm
            Dim parser As IParserAccessor = ctrl
            ' Emits the doctype and the opening html tag ahead of the head control.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = __BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""margin:0; background-color:White; background-image:none;"">" & vbCrLf & "    "))
            frm = __BuildControlform1()
            parser.AddParsedSubObject(frm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The base initializes first, then the tree is built, dependencies are registered, and
        ''' ValidateInput flags the request collections so that later reads of QueryString and
        ''' Cookies are validated.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -474898435
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
