Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Brettle.Web.NeatUpload

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class my_mypic_aspx
        Inherits Global.my_mypic

        Private Shared initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource; FrameworkInitialize points the page at it before
        ''' building controls, because the head markup literal is read from it by offset.
        ''' </summary>
        Private Shared stringResource As Object
        ''' <summary>
        ''' The wrapped form of the four paths listed in the constructor, attached to every page
        ''' instance in FrameworkInitialize.
        ''' </summary>
        Private Shared fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The path that identifies this page within the application, assigned on every
            ' construction.
            Me.AppRelativeVirtualPath = "~/my/mypic.aspx"
            ' The shared values are built only by the first instance whose check sees this flag
            ' False; later instances reuse them.
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(3) {}
                dependencies(0) = "~/my/mypic.aspx"
                dependencies(1) = "~/my/mypic.aspx.vb"
                dependencies(2) = "~/my/toolbutton.ascx"
                dependencies(3) = "~/my/toolbutton.ascx.vb"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' Runs on every construction, not only the first, so each request for this page gets
            ' this script timeout before processing starts.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means handlers are not bound by method name; Page_Load and the button
        ''' click reach their code only through the Handles clauses in my_mypic.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            ' The rel, type and media attributes are set through IAttributeAccessor, while the URL
            ' uses the Href property.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "../css/form.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("media", "all")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim link As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            link = BuildStyleLink()
            parser.AddParsedSubObject(link)
            ' Appends the rest of the head markup as a literal taken from the string resource at
            ' offset 0, length 697; this needs SetStringResourcePointer to have run first.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 697, False))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildToolbutton1() As my_toolbutton_ascx
            Dim toolbar As New my_toolbutton_ascx()
            ' Stores the control in the field that my_mypic reads, so the code-behind can reach
            ' it; each Build function below follows the same pattern.
            toolbutton1 = toolbar
            ' Ties the user control to this page before it is added to the form.
            toolbar.InitializeAsUserControl(Me.Page)
            toolbar.ID = "toolbutton1"
            Return toolbar
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildUp() As InputFile
            Dim fileInput As New InputFile()
            up = fileInput
            ' The skin is applied before the explicit properties, so the values set after it win.
            fileInput.ApplyStyleSheetSkin(Me)
            fileInput.ID = "up"
            fileInput.CssClass = "btn"
            fileInput.Width = New Unit(300.0, UnitType.Pixel)
            Return fileInput
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildBtnAdd() As Button
            Dim button As New Button()
            btn_add = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btn_add"
            button.CssClass = "btn"
            button.Text = "点此保存"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildMessage() As Label
            Dim label As New Label()
            Message = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "Message"
            label.ForeColor = System.Drawing.Color.FromArgb(255, 51, 0)
            label.Font.Bold = True
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildJindu() As ProgressBar
            Dim progress As New ProgressBar()
            jindu = progress
            progress.ApplyStyleSheetSkin(Me)
            progress.ID = "jindu"
            progress.Inline = True
            progress.Width = New Unit(600.0, UnitType.Pixel)
            progress.Height = New Unit(50.0, UnitType.Pixel)
            progress.Font.Size = New FontUnit(New Unit(8.0, UnitType.Point))
            ' Hidden at first; btn_add_Click shows it only after the uploaded file passes the
            ' extension check.
            progress.Visible = False
            Return progress
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            ' multipart/form-data is what lets the browser send the chosen file's bytes with the
            ' post.
            form.Enctype = "multipart/form-data"
            Dim toolbar As my_toolbutton_ascx = BuildToolbutton1()
            Dim fileInput As InputFile
            Dim button As Button
            Dim label As Label
            Dim progress As ProgressBar
            Dim parser As IParserAccessor = form
            ' The order of these five AddParsedSubObject calls fixes the indexes 0 to 4 that
            ' RenderForm1 uses, so reordering them changes what is drawn where.
            parser.AddParsedSubObject(toolbar)
            fileInput = BuildUp()
            parser.AddParsedSubObject(fileInput)
            button = BuildBtnAdd()
            parser.AddParsedSubObject(button)
            label = BuildMessage()
            parser.AddParsedSubObject(label)
            progress = BuildJindu()
            parser.AddParsedSubObject(progress)
            ' From here on, the form's children are drawn by RenderForm1 instead of in default
            ' order, so static markup can sit between them.
            form.SetRenderMethodDelegate(AddressOf RenderForm1)
            Return form
        End Function

        ''' <summary>
        ''' Writes the form's inner markup and renders its children by index: 0 toolbar, 1 file
        ''' input, 2 save button, 3 message label, 4 progress bar.
        ''' </summary>
        Private Sub RenderForm1(writer As HtmlTextWriter, parameterContainer As Control)
            writer.Write("  " & vbCrLf & "   " & vbCrLf & "    <div>" & vbCrLf & "        ")
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write(vbCrLf & "     <strong>照片信息：</strong>照片不要太大，使用jpg格式！    " & vbCrLf & "     <hr size=""1"" style=""border:1px #cccccc dotted;""/>" & vbCrLf & "     " & vbCrLf & "   " & vbCrLf & "     <img src=""")
            ' picurl, set in Page_Load from the cookie, supplies the src of both the large and the
            ' small image.
            writer.Write(picurl)
            writer.Write("""  class=""photo""/>" & vbCrLf & "     <img src=""")
            writer.Write(picurl)
            writer.Write("""  class=""photo_small""/>" & vbCrLf & "     <br/>上传照片：" & vbCrLf & "     <br/>" & vbCrLf & "            ")
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & "        <br /><br />" & vbCrLf & "         ")
            parameterContainer.Controls(2).RenderControl(writer)
            writer.Write(vbCrLf & "        <br /><br />" & vbCrLf & "         ")
            parameterContainer.Controls(3).RenderControl(writer)
            writer.Write(vbCrLf & "        <br /><br />" & vbCrLf & "          ")
            parameterContainer.Controls(4).RenderControl(writer)
            writer.Write("            " & vbCrLf & "         " & vbCrLf & "      " & vbCrLf & "    </div>" & vbCrLf & "    ")
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildControlTree(ctrl As my_mypic_aspx)
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = ctrl
            ' The page-level literals, head and form are added in document order; the form's own
            ' contents are built inside BuildForm1.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "   "))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before BuildControlTree because BuildHead reads its literal from this
            ' resource.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Turns on request validation, so posted values and cookies are checked when the page
            ' reads them.
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 691487318
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
