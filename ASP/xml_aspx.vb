Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class that builds its whole control tree in code and derives from XML_page, so each
    ''' builder below stores its control in a protected field declared there before that control is
    ''' added to the tree.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class xml_aspx
        Inherits XML_page

        ''' <summary>
        ''' Shared by all instances, so only the first page constructed builds and wraps the
        ''' dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Filled once in the constructor and handed to AddWrappedFileDependencies on every request
        ''' in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/XML.aspx"
            If Not xml_aspx.__initialized Then
                ' New String(1) allocates two slots, indexes 0 and 1, one for each file listed.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/XML.aspx"
                dependencies(1) = "~/XML.aspx.vb"
                xml_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                xml_aspx.__initialized = True
            End If
            ' Runs on every construction, unlike the guarded block above, so each request's server
            ' object gets this timeout.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops the framework from wiring Page_ methods by name, so XML_page
        ''' attaches Page_Load through Handles Me.Load instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            ' The title's only child is this fixed literal text.
            parser.AddParsedSubObject(New LiteralControl("无标题页"))
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlxiangmu() As TextBox
            Dim textBox As New TextBox()
            ' The field is assigned before any property is set, so the base class's WithEvents
            ' field refers to this exact instance.
            Me.xiangmu = textBox
            ' The theme skin is applied before ID and Width are set, so these explicit values
            ' override anything the skin sets.
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "xiangmu"
            textBox.Width = New Unit(187.0R, UnitType.Pixel)
            Return textBox
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTextBox1() As TextBox
            Dim textBox As New TextBox()
            Me.TextBox1 = textBox
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "TextBox1"
            ' Absolute positioning puts this box at left 164px; with its 204px width its right
            ' edge is at 368px, leaving 18px before Button1 at left 386px.
            CType(textBox, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 101; LEFT: 164px; POSITION: absolute; TOP: 190px")
            textBox.Width = New Unit(204.0R, UnitType.Pixel)
            textBox.Height = New Unit(25.0R, UnitType.Pixel)
            Return textBox
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButton1() As Button
            Dim button As New Button()
            Me.Button1 = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button1"
            ' Top is 188px, 2px above the 190px of TextBox1, while both share a height of 25px.
            CType(button, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 102; LEFT: 386px; POSITION: absolute; TOP: 188px")
            button.Width = New Unit(78.0R, UnitType.Pixel)
            button.Height = New Unit(25.0R, UnitType.Pixel)
            button.Text = "Button"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDropDownList1() As DropDownList
            Dim list As New DropDownList()
            Me.DropDownList1 = list
            list.ApplyStyleSheetSkin(Me)
            list.ID = "DropDownList1"
            ' The list starts at left 29px and is 130px wide, ending at 159px, 5px before TextBox1
            ' at 164px.
            CType(list, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 103; LEFT: 29px; POSITION: absolute; TOP: 192px; right: 795px;")
            list.Width = New Unit(130.0R, UnitType.Pixel)
            list.Height = New Unit(22.0R, UnitType.Pixel)
            Return list
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim keyBox As TextBox
            Dim valueBox As TextBox
            Dim saveButton As Button
            Dim list As DropDownList
            Dim parser As IParserAccessor = form
            ' The order of AddParsedSubObject calls is the render order, so the four controls
            ' appear in this sequence between the opening and closing FONT literals.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "  <FONT face=""宋体"">" & vbCrLf & "      "))
            keyBox = Me.__BuildControlxiangmu()
            parser.AddParsedSubObject(keyBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            valueBox = Me.__BuildControlTextBox1()
            parser.AddParsedSubObject(valueBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            saveButton = Me.__BuildControlButton1()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            list = Me.__BuildControlDropDownList1()
            parser.AddParsedSubObject(list)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</FONT>" & vbCrLf & "    "))
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As xml_aspx)
            ' Culture is initialized before any control is created.
            Me.InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The literal markup before and after the head and form makes up the rest of the HTML
            ' document around them.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs first, then the tree is built, and the file dependencies are
            ' attached only after that.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(xml_aspx.__fileDependencies)
            ' ValidateInput turns on checking of form, query string and cookie values when they
            ' are read, so reading the text boxes' posted text in Button1_Click raises an
            ' HttpRequestValidationException if it looks like markup.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value rather than one computed at run time.
            Return 996578603
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing to the base request processing.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
