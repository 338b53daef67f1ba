' Builds the control tree and markup for the site's index page: a head with a configured title, a
' stylesheet and a script, then a form holding a top user control, filter lists, term and week
' drop-downs, a show button, four labels and a footer user control. FrameworkInitialize drives the
' build. BuildControlTree adds literal markup, the head and the form to the page, and
' __BuildControlform1 calls one builder per child, each storing its control in a page member so
' page logic can reach it. The form's body is rendered by __Renderform1, which interleaves fixed
' HTML with the children by position, so the order children are added and the indexes used there
' must stay in step. File dependencies are computed once and shared by every instance.
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
Public Class index_aspx
    Inherits Global.index

    ''' <summary>
    ''' Shared across all instances and set by the first constructor, so the dependency list is
    ''' built only on that first construction.
    ''' </summary>
    Private Shared _initialized As Boolean
    ''' <summary>
    ''' Holds the wrapped form of the six dependency paths, made once in the constructor and passed
    ''' to AddWrappedFileDependencies in FrameworkInitialize for every instance.
    ''' </summary>
    Private Shared _fileDependencies As Object

    ''' <summary>
    ''' The virtual path is set first, on every instance, before the shared dependency setup runs.
    ''' </summary>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/index.aspx"
        If Not _initialized Then
            ' dependencies(5) declares six slots, indexes 0 to 5: the markup and code file of the
            ' page and of each of its two user controls.
            Dim dependencies(5) As String
            dependencies(0) = "~/index.aspx"
            dependencies(1) = "~/index.aspx.vb"
            dependencies(2) = "~/index_top.ascx"
            dependencies(3) = "~/index_top.ascx.vb"
            dependencies(4) = "~/foot.ascx"
            dependencies(5) = "~/foot.ascx.vb"
            _fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            _initialized = True
        End If
        ' Applied on every construction, not just the first; ScriptTimeout is measured in seconds.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' False means handlers such as Page_Load are not hooked up by their names, so page events have
    ''' to be wired explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The title gets no text of its own; its content comes from RenderTitle at render time, so the
    ''' app setting is read on each render.
    ''' </summary>
    Private Function BuildTitle() As HtmlTitle
        Dim title As New HtmlTitle()
        title.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderTitle))
        Return title
    End Function

    ''' <summary>
    ''' Writes the schoolname app setting followed by a fixed suffix; if the key is absent,
    ''' AppSettings returns Nothing and only the suffix appears.
    ''' </summary>
    Private Sub RenderTitle(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        writer.Write(ConfigurationManager.AppSettings("schoolname"))
        writer.Write("-主页")
    End Sub

    ''' <summary>
    ''' rel, type and media go through IAttributeAccessor so they are emitted exactly as written;
    ''' only Href uses the typed property.
    ''' </summary>
    Private Function BuildStylesheetLink() As HtmlLink
        Dim link As New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        link.Href = "css/tipswindown/dialog.css"
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(link, IAttributeAccessor).SetAttribute("media", "all")
        Return link
    End Function

    ''' <summary>
    ''' The head has no render delegate, so it renders these children in the order added: title,
    ''' whitespace, stylesheet link, then the literal script tag.
    ''' </summary>
    Private Function BuildHead() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim title As HtmlTitle = BuildTitle()
        Dim link As HtmlLink
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(title)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        link = BuildStylesheetLink()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl("   " & vbTab & vbCrLf & "    <script type=""text/javascript"" src=""script/ui/jquery.ui.button.js""></script>   " & vbTab & vbCrLf))
        Return head
    End Function

    ''' <summary>
    ''' InitializeAsUserControl ties the new control to this page before its ID is set, so the user
    ''' control takes part in the page's lifecycle.
    ''' </summary>
    Private Function __BuildControlindex_top1() As index_top_ascx
        Dim control As New index_top_ascx()
        index_top1 = control
        control.InitializeAsUserControl(Me.Page)
        control.ID = "index_top1"
        Return control
    End Function

    ''' <summary>
    ''' Only this option starts selected, so mode 1 is the default until a postback carries another
    ''' choice; the values 1 to 3 are what a selection posts back.
    ''' </summary>
    Private Function BuildModeItem1() As ListItem
        Dim item As New ListItem()
        item.Text = "方式一"
        item.Value = "1"
        item.Selected = True
        Return item
    End Function

    Private Function BuildModeItem2() As ListItem
        Dim item As New ListItem()
        item.Text = "方式二"
        item.Value = "2"
        Return item
    End Function

    Private Function BuildModeItem3() As ListItem
        Dim item As New ListItem()
        item.Text = "方式三"
        item.Value = "3"
        Return item
    End Function

    ''' <summary>
    ''' Adds the three modes in display order 1, 2, 3.
    ''' </summary>
    Private Sub BuildModeItems(ByVal items As ListItemCollection)
        Dim item1 As ListItem = BuildModeItem1()
        items.Add(item1)
        Dim item2 As ListItem = BuildModeItem2()
        items.Add(item2)
        Dim item3 As ListItem = BuildModeItem3()
        items.Add(item3)
    End Sub

    ''' <summary>
    ''' This is the only list given fixed items here; r_grade and r_subject are created with none.
    ''' </summary>
    Private Function __BuildControlr_xianshileibie() As RadioButtonList
        Dim list As New RadioButtonList()
        r_xianshileibie = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "r_xianshileibie"
        list.RepeatDirection = RepeatDirection.Horizontal
        BuildModeItems(list.Items)
        Return list
    End Function

    ''' <summary>
    ''' With horizontal direction and RepeatColumns 2, items run left to right two per row; five
    ''' grades, for example, lay out as rows of 2, 2 and 1.
    ''' </summary>
    Private Function __BuildControlr_grade() As RadioButtonList
        Dim list As New RadioButtonList()
        r_grade = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "r_grade"
        list.RepeatDirection = RepeatDirection.Horizontal
        list.RepeatColumns = 2
        Return list
    End Function

    ''' <summary>
    ''' Three per row: seven subjects, for example, give rows of 3, 3 and 1.
    ''' </summary>
    Private Function __BuildControlr_subject() As RadioButtonList
        Dim list As New RadioButtonList()
        r_subject = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "r_subject"
        list.RepeatDirection = RepeatDirection.Horizontal
        list.RepeatColumns = 3
        Return list
    End Function

    ''' <summary>
    ''' AutoPostBack makes a change of term submit the form at once, whereas drop_zhouci is only
    ''' posted with the next submit, such as a click on Btn_show.
    ''' </summary>
    Private Function __BuildControldrop_xueqi() As DropDownList
        Dim drop As New DropDownList()
        drop_xueqi = drop
        drop.ApplyStyleSheetSkin(Me)
        drop.ID = "drop_xueqi"
        drop.AutoPostBack = True
        Return drop
    End Function

    Private Function __BuildControldrop_zhouci() As DropDownList
        Dim drop As New DropDownList()
        drop_zhouci = drop
        drop.ApplyStyleSheetSkin(Me)
        drop.ID = "drop_zhouci"
        Return drop
    End Function

    ''' <summary>
    ''' style and class are set as raw attributes, after the skin is applied, so they reach the
    ''' rendered input unchanged.
    ''' </summary>
    Private Function __BuildControlBtn_show() As Button
        Dim button As New Button()
        Btn_show = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "Btn_show"
        button.Text = "显   示"
        CType(button, IAttributeAccessor).SetAttribute("style", "cursor:hand;")
        CType(button, IAttributeAccessor).SetAttribute("class", "ui-state-default ui-corner-all Btn_xiao")
        Return button
    End Function

    Private Function __BuildControll_sm() As Label
        Dim label As New Label()
        l_sm = label
        label.ApplyStyleSheetSkin(Me)
        label.ID = "l_sm"
        Return label
    End Function

    Private Function __BuildControlL_news() As Label
        Dim label As New Label()
        L_news = label
        label.ApplyStyleSheetSkin(Me)
        label.ID = "L_news"
        Return label
    End Function

    Private Function __BuildControlL_youxia_title() As Label
        Dim label As New Label()
        L_youxia_title = label
        label.ApplyStyleSheetSkin(Me)
        label.ID = "L_youxia_title"
        Return label
    End Function

    Private Function __BuildControlL_youxia_content() As Label
        Dim label As New Label()
        L_youxia_content = label
        label.ApplyStyleSheetSkin(Me)
        label.ID = "L_youxia_content"
        Return label
    End Function

    Private Function __BuildControlfoot1() As foot_ascx
        Dim control As New foot_ascx()
        foot1 = control
        control.InitializeAsUserControl(Me.Page)
        control.ID = "foot1"
        Return control
    End Function

    ''' <summary>
    ''' The add order fixes each child's index: 0 top, 1 mode list, 2 grade, 3 subject, 4 term, 5
    ''' week, 6 button, 7 l_sm, 8 L_news, 9 L_youxia_title, 10 L_youxia_content, 11 foot. Inserting
    ''' or reordering a child here shifts the positions __Renderform1 reads.
    ''' </summary>
    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim top As index_top_ascx = __BuildControlindex_top1()
        Dim youxiaTitle, youxiaContent As Label
        Dim foot As foot_ascx
        Dim modeList, gradeList, subjectList As RadioButtonList
        Dim xueqiDrop, zhouciDrop As DropDownList
        Dim showButton As Button
        Dim smLabel, newsLabel As Label
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(top)
        modeList = __BuildControlr_xianshileibie()
        parser.AddParsedSubObject(modeList)
        gradeList = __BuildControlr_grade()
        parser.AddParsedSubObject(gradeList)
        subjectList = __BuildControlr_subject()
        parser.AddParsedSubObject(subjectList)
        xueqiDrop = __BuildControldrop_xueqi()
        parser.AddParsedSubObject(xueqiDrop)
        zhouciDrop = __BuildControldrop_zhouci()
        parser.AddParsedSubObject(zhouciDrop)
        showButton = __BuildControlBtn_show()
        parser.AddParsedSubObject(showButton)
        smLabel = __BuildControll_sm()
        parser.AddParsedSubObject(smLabel)
        newsLabel = __BuildControlL_news()
        parser.AddParsedSubObject(newsLabel)
        youxiaTitle = __BuildControlL_youxia_title()
        parser.AddParsedSubObject(youxiaTitle)
        youxiaContent = __BuildControlL_youxia_content()
        parser.AddParsedSubObject(youxiaContent)
        foot = __BuildControlfoot1()
        parser.AddParsedSubObject(foot)
        ' With this delegate set, the content inside the form tag is produced by __Renderform1
        ' rather than by the form rendering its children one after another.
        form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
        Return form
    End Function

    ''' <summary>
    ''' Writes the form body: a left panel of headings, each followed by its filter control, a
    ''' middle panel headed by l_sm that holds NeiRong and L_news, a right box headed by
    ''' L_youxia_title around L_youxia_content, then two bars and the footer control.
    ''' </summary>
    Private Sub __Renderform1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        writer.Write(vbCrLf & "         ")
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & "    " & vbCrLf & "    <div style=""clear:both;"" id=""index_of_Left"" class=""index_of_Left Div_of_LeftControl_color ui-widget-content"">           " & vbCrLf & "                <h3>显示方式</h3>" & vbCrLf & "                ")
        parameterContainer.Controls(1).RenderControl(writer)
        writer.Write(vbCrLf & "                 " & vbCrLf & "            " & vbCrLf & "                <h3>年级</h3>" & vbCrLf & "                ")
        parameterContainer.Controls(2).RenderControl(writer)
        writer.Write(vbCrLf & "                <h3>学科</h3>" & vbCrLf & "                ")
        parameterContainer.Controls(3).RenderControl(writer)
        writer.Write("   " & vbCrLf & "                " & vbCrLf & "                         " & vbCrLf & "                <h3>学期周次</h3>" & vbCrLf & "                ")
        ' The term and week drop-downs share one heading, written back to back with only
        ' whitespace between them.
        parameterContainer.Controls(4).RenderControl(writer)
        writer.Write(vbCrLf & "                ")
        parameterContainer.Controls(5).RenderControl(writer)
        writer.Write(vbCrLf & "                <h3>&nbsp;</h3>" & vbCrLf & "                ")
        parameterContainer.Controls(6).RenderControl(writer)
        writer.Write(vbCrLf & "                <br />" & vbCrLf & "            " & vbCrLf & "                " & vbCrLf & "            " & vbCrLf & "    </div>" & vbCrLf & "        " & vbCrLf & "    <div id=""index_of_middle"" class=""index_of_middle Div_of_LeftControl_color ui-widget-content"">            " & vbCrLf & "               <h3>")
        ' l_sm is rendered inside the h3, so its text serves as the middle panel's heading.
        parameterContainer.Controls(7).RenderControl(writer)
        writer.Write("</h3>                        " & vbCrLf & "                <div id=""index_of_content"" class=""index_of_content rightbox_content"">                 " & vbCrLf & "                   <div class=""index_of_Content_NeiRong"">" & vbCrLf & "                   ")
        ' NeiRong is written as-is into the content div, so any markup it holds becomes part of
        ' the page; if it is Nothing, nothing is written here.
        writer.Write(NeiRong)
        writer.Write(vbCrLf & "                   ")
        parameterContainer.Controls(8).RenderControl(writer)
        writer.Write("               " & vbCrLf & "               </div>" & vbCrLf & "              " & vbCrLf & "            </div>      " & vbCrLf & "            <div class=""index_of_right_content_height leftbox leftbox_color"">" & vbCrLf & "               <h3>")
        ' L_youxia_title fills the right box's h3, and L_youxia_content follows in the unpadded
        ' div below it.
        parameterContainer.Controls(9).RenderControl(writer)
        writer.Write("</h3>  " & vbCrLf & "                 <div style=""padding:0px;"">                      " & vbCrLf & "                 ")
        parameterContainer.Controls(10).RenderControl(writer)
        writer.Write("                                       " & vbCrLf & "               </div>" & vbCrLf & "            </div>   " & vbCrLf & "    </div>" & vbCrLf & "    <div class=""clearFix footbar leftbox_color"">&nbsp;</div>" & vbCrLf & "    <div class=""ui-state-default"">&nbsp; </div> " & vbCrLf & "       " & vbCrLf & "    ")
        parameterContainer.Controls(11).RenderControl(writer)
        ' The span is hidden, yet its input still places the value of Num_youxiajiao in the page
        ' under the id num_youxiajiao.
        writer.Write(vbCrLf & "    " & vbCrLf & "    <span id=""yincang"" style="" visibility:hidden; clear:both;"">   " & vbCrLf & "          <input id=""num_youxiajiao"" value=")
        ' Num_youxiajiao goes straight after value= with no quotes added here. It is an Int32,
        ' so it writes only digits and a possible minus sign.
        writer.Write(Num_youxiajiao)
        writer.Write(" />" & vbCrLf & "    </span>" & vbCrLf & "</div>    " & vbCrLf & "    ")
    End Sub

    ''' <summary>
    ''' Builds the page in document order: doctype and html opening literal, head, body opening
    ''' literal, form, closing literal. InitializeCulture is called before any control is created.
    ''' </summary>
    Private Sub BuildControlTree(ByVal page As index_aspx)
        InitializeCulture()
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = BuildHead()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style="" margin-top:0px; background-image:none;"" >" & vbCrLf & "<center>" & vbCrLf & vbCrLf & "    "))
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</center>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' The tree is built before dependencies are registered and before input validation is switched
    ''' on; ValidateInput makes later reads of form, query string and cookie values throw when they
    ''' hold markup-like content.
    ''' </summary>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        AddWrappedFileDependencies(_fileDependencies)
        Request.ValidateInput()
    End Sub

    Public Overrides Function GetTypeHashCode() As Integer
        Return -908311397
    End Function

    ''' <summary>
    ''' Passes straight to the base page, which runs the full lifecycle, FrameworkInitialize
    ''' included.
    ''' </summary>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
