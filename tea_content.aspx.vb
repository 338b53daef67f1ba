''' <summary>
''' Renders a paged list of resource records as HTML into the L_content label, using filters from
''' the query string. Page_Load picks one of four MIRIRIA_FUNCTION queries by the jiti and shuliang
''' values. It then walks the returned DataTable and writes each row as an li holding a link to
''' show_myres.aspx and bracketed details. Rows are split into divs of RowsCount items with only the
''' first one visible, and a matching numbered link bar that calls the client-side setTab is
''' appended after the list.
''' </summary>
Public Class tea_content
    Inherits System.Web.UI.Page

    Protected WithEvents L_content As Global.System.Web.UI.WebControls.Label

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' jiti, nianji and shuliang are converted implicitly to Integer, so a missing key gives 0
        ' and a non-numeric value throws.
        Dim jiti As Integer = Request.QueryString("jiti")
        Dim xueqi As String = Request.QueryString("xueqi")
        Dim zhouci As String = Request.QueryString("zhouci")
        Dim leibie As String = Request.QueryString("leibie")
        ' Only tea is URL-decoded again here, and it is the name passed to the non-jiti queries.
        Dim tea As String = System.Web.HttpUtility.UrlDecode(Request.QueryString("tea"))
        Dim xueke As String = Request.QueryString("xueke")
        Dim nianji As Integer = Request.QueryString("nianji")
        Dim jishu As Integer
        Dim Shuliang As Integer = Request.QueryString("shuliang")
        Dim accessdbname As String = tea & ".mdb"
        Dim tab As String = ""
        Dim tab1 As String
        Dim content As String = ""
        L_content.Text = ""
        Dim fun As New MIRIRIA_FUNCTION
        Dim dt As New DataTable
        ' jiti = 1 selects the jiti queries, filtered by xueke and nianji, and any other value
        ' selects the queries filtered by tea. A nonzero shuliang picks the variant that also
        ' takes that count.
        If jiti = 1 Then
            If Shuliang = 0 Then
                dt = fun.Res_bind_jiti(xueqi, zhouci, leibie, xueke, nianji)
            Else
                dt = fun.Res_bind_jiti_byShuliang(Shuliang, xueqi, zhouci, leibie, xueke, nianji)
            End If
            tab = "集体备课--" & "[共" & dt.Rows.Count.ToString & "条]"
        Else
            If Shuliang = 0 Then
                dt = fun.Res_bind(xueqi, zhouci, leibie, tea)
            Else
                dt = fun.Res_bind_byShuLiang(Shuliang, xueqi, zhouci, leibie, tea)
            End If
            ' leibie is HTML-encoded because it goes straight into the h3 heading.
            tab = Server.HtmlEncode(Request.QueryString("leibie")) & "--" & "[共" & dt.Rows.Count.ToString & "条]"
        End If
        Dim i_page As Integer
        Dim j_page As Integer = 1
        tab1 = ""
        Dim totalpage As Integer = 0
        ' Read as a string and converted to Integer, this sets how many li items each page div
        ' holds.
        Dim rowscount As Integer = System.Configuration.ConfigurationManager.AppSettings("RowsCount") '每个DIV中的行数
        jishu = 0
        L_content.Text = "<div class=" & Chr(34) & "Div_of_RightContent Div_of_RightContent_color" & Chr(34) & ">"
        L_content.Text += "<h3>" + tab + "</h3>"
        L_content.Text += "<div id=" & Chr(34) & "div_neirong" & Chr(34) & " class=" + Chr(34) + "rightbox_content" + Chr(34) + ">"
        ' The first page div has no display style, so it is the one shown at load, and every later
        ' one is hidden.
        L_content.Text += "<div id=con_neirong_" & j_page.ToString & ">"
        If jiti = 1 Then
            ' Example: 25 rows at 10 per page gives Ceiling(2.5) = 3.
            totalpage = Math.Ceiling(dt.Rows.Count / rowscount)
            ' The link for page 1 is written before the loop, so even an empty result gets one
            ' link, with a total of 0.
            tab1 = "<a href=" & Chr(34) + "javascript:void(0)" & Chr(34) & " onClick=" & Chr(34) & "setTab('neirong'," & j_page.ToString & "," & totalpage.ToString & ")" & Chr(34) & " id=" & Chr(34) & "neirong" & j_page.ToString & Chr(34) & ">" & j_page.ToString & "</a>"
            For i_page = 0 To dt.Rows.Count - 1
                content = "<span class=" + Chr(34) + "rightbox_content_left" + Chr(34) + ">"
                ' The id value is trimmed but not URL-encoded, unlike the other query values.
                content += "<a href=" + Chr(34) + "show_myres.aspx?id=" + Trim(dt.Rows(i_page).Item("号码"))
                content += "&biaoti=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("标题")))
                content += "&tea=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("作者")))
                content += "&dizhi=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("下载地址")))
                content += "&nianji=" + Convert.ToString(dt.Rows(i_page).Item("年级"))
                content += "&leibie=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("类别")))
                content += "&xueke=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("学科")))
                content += "&jiti=1"
                ' Left keeps at most 25 characters of the title, and the encoding is applied after
                ' truncation.
                content += Chr(34) + " target=_blank>" & Server.HtmlEncode(Left(dt.Rows(i_page).Item("标题"), 25))
                content += "</a>"
                content += "</span>"
                content += "<span class=" + Chr(34) + "rightbox_content_right" + Chr(34) + ">"
                content += "[" + Server.HtmlEncode(dt.Rows(i_page).Item("类别")) + "]"
                content += "[" + "第" + dt.Rows(i_page).Item("周次").ToString + "周" + "]"
                content += "[" + Server.HtmlEncode(dt.Rows(i_page).Item("作者")) + "]"
                content += "[" + Convert.ToString(dt.Rows(i_page).Item("时间")) + "]"
                content += "</span>"
                ' jishu counts the items in the current div, and this check runs before the row is
                ' appended, so a new div opens only when the previous one is full. Example with
                ' RowsCount 10 and 25 rows: rows 0–9 go to page 1, row 10 opens page 2, and row 20
                ' opens page 3, which matches totalpage 3.
                If jishu = rowscount Then
                    j_page = j_page + 1
                    L_content.Text += "</div>"
                    L_content.Text += "<div id=con_neirong_" & j_page.ToString & " style=" & Chr(34) & "display: none;" & Chr(34) & ">"
                    ' Each link's id neirongN pairs with the div con_neirong_N, and the total is
                    ' passed so that setTab receives the page count.
                    tab1 = tab1 & "<a href=" & Chr(34) + "javascript:void(0)" & Chr(34) & " onClick=" & Chr(34) & "setTab('neirong'," & j_page.ToString & "," & totalpage.ToString & ")" & Chr(34) & " id=" & Chr(34) & "neirong" & j_page.ToString & Chr(34) & ">" & j_page.ToString & "</a>"
                    jishu = 0
                End If
                L_content.Text += "<li>"
                L_content.Text += content
                L_content.Text += "</li>"
                jishu = jishu + 1
            Next
        Else

            ' Paging works the same as in the jiti branch; the two loops differ only in the link's
            ' jiti flag, the title attribute of counts and the absence of the author bracket.
            totalpage = Math.Ceiling(dt.Rows.Count / rowscount)
            tab1 = "<a href=" & Chr(34) + "javascript:void(0)" & Chr(34) & " onClick=" & Chr(34) & "setTab('neirong'," & j_page.ToString & "," & totalpage.ToString & ")" & Chr(34) & " id=" & Chr(34) & "neirong" & j_page.ToString & Chr(34) & ">" & j_page.ToString & "</a>"
            For i_page = 0 To dt.Rows.Count - 1
                content = "<span class=" + Chr(34) + "rightbox_content_left" + Chr(34) + ">"
                content += "<a href=" + Chr(34) + "show_myres.aspx?id=" + Trim(dt.Rows(i_page).Item("号码"))
                content += "&biaoti=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("标题")))
                content += "&tea=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("作者")))
                content += "&dizhi=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("下载地址")))
                content += "&nianji=" + Convert.ToString(dt.Rows(i_page).Item("年级"))
                content += "&leibie=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("类别")))
                content += "&xueke=" + Server.UrlEncode(Trim(dt.Rows(i_page).Item("学科")))
                content += "&jiti=0"
                ' The title attribute holds the four count columns, separated by non-breaking
                ' spaces, and shows as the link's hover text.
                content += Chr(34) + " title=" + Chr(34) + "反思次数：" & Convert.ToString(dt.Rows(i_page).Item("反思次数")) & "&nbsp;评论次数：" & Convert.ToString(dt.Rows(i_page).Item("评论次数")) & "&nbsp;修改次数：" & Convert.ToString(dt.Rows(i_page).Item("修改次数")) & "&nbsp;阅读次数：" & Convert.ToString(dt.Rows(i_page).Item("阅读次数"))
                content += Chr(34) + " target=_blank>"
                content += Server.HtmlEncode(Left(dt.Rows(i_page).Item("标题"), 25)) + "</a>"
                content += "</span>"
                content += "<span class=" + Chr(34) + "rightbox_content_right" + Chr(34) + ">"
                content += "[" + Server.HtmlEncode(dt.Rows(i_page).Item("类别")) + "]"
                content += "[" + "第" + dt.Rows(i_page).Item("周次").ToString + "周" + "]"

                content += "[" + Convert.ToString(dt.Rows(i_page).Item("时间")) + "]"
                content += "</span>"
                If jishu = rowscount Then
                    j_page = j_page + 1
                    L_content.Text += "</div>"
                    L_content.Text += "<div id=con_neirong_" & j_page.ToString & " style=" & Chr(34) & "display: none;" & Chr(34) & ">"
                    tab1 = tab1 & "<a href=" & Chr(34) + "javascript:void(0)" & Chr(34) & " onClick=" & Chr(34) & "setTab('neirong'," & j_page.ToString & "," & totalpage.ToString & ")" & Chr(34) & " id=" & Chr(34) & "neirong" & j_page.ToString & Chr(34) & ">" & j_page.ToString & "</a>"
                    jishu = 0
                End If
                L_content.Text += "<li>"
                L_content.Text += content
                L_content.Text += "</li>"
                jishu = jishu + 1
            Next
        End If
        ' Closes the last page div, which is still open after the loop.
        L_content.Text += "</div>"

        L_content.Text += "</div>"
        ' The link bar sits after div_neirong, inside the outer content div that is closed next.
        L_content.Text += "<div class=" + Chr(34) + "clearFix Div_yehao" + Chr(34) + ">" + tab1 + "</div>"
        L_content.Text += "</div>"
        dt.Dispose()
        fun = Nothing
    End Sub
End Class
