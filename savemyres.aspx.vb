Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI

Partial Class savemyres
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' doFormUploadDisk writes the whole reply, and Response.End then stops processing so the page
    ''' markup is not rendered after it.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call doFormUploadDisk()

        Response.End()
    End Sub

    Public Sub doFormUploadDisk()

        ' Any failure below, such as a missing file, too few fields, a non-numeric field or a
        ' rejected path, is caught and written back as text.
        Try
            Dim strBiaoti, strZhangjie, strSaveFilename As String


            Dim requestfile As Web.HttpPostedFile
            Dim fc As HttpFileCollection = Request.Files
            ' Only the first posted file is saved; with no file, Item(0) throws.
            requestfile = fc.Item(0)

            strSaveFilename = Request("SaveFilename")

            strSaveFilename = Server.UrlDecode(strSaveFilename)

            Dim arr() As String
            ' SaveFilename must split into at least 14 fields, indexes 0 to 13; with fewer,
            ' reading the first absent index throws.
            arr = Split(strSaveFilename, "\")


            Dim strDizhi, strJieguo, strCehao, strServerDIR, strCaozuo, strXueke As String
            Dim intNianji As Integer

            Dim strWeiYiHaoMa, strBanben, strTeacher_XingMing, strSubDir As String
            Dim intTea_BianHao, intJiti As Integer

            Dim strLeibie As String
            Dim strNeirong, strQita As String

            strLeibie = System.Web.HttpUtility.UrlDecode(arr(0))
            strCehao = arr(1)
            strZhangjie = arr(2)

            strBiaoti = arr(3)
            strDizhi = System.Web.HttpUtility.UrlDecode(arr(4))
            ' Case-insensitive whitelist on field 4's extension: "Notes.DOC" passes, while
            ' "run.exe" or a name with no extension throws.
            If Array.IndexOf(New String() {".doc", ".ppt", ".rar", ".zip", ".txt"}, System.IO.Path.GetExtension(strDizhi).ToLower) < 0 Then Throw New ArgumentException("文件格式无效")
            strCaozuo = arr(5)
            strWeiYiHaoMa = arr(6)

            strBanben = arr(7)
            strTeacher_XingMing = arr(8)
            intTea_BianHao = CInt(arr(9))
            strXueke = System.Web.HttpUtility.UrlDecode(arr(10))

            intNianji = CInt(arr(11))
            strSubDir = Server.UrlDecode(arr(12))
            ' Field 12 must resolve inside uploadfile; this directory is created only in the ADD
            ' branch and is not where the file is saved.
            strServerDIR = PathUnderBase(Server.MapPath("uploadfile"), Server.MapPath("uploadfile") + "/" + strSubDir)

            intJiti = CInt(arr(13))

            strNeirong = "w"
            strQita = "w"



            ' Any operation value other than exactly "ADD" takes the update path.
            If strCaozuo = "ADD" Then

                If Not System.IO.Directory.Exists(strServerDIR) Then
                    System.IO.Directory.CreateDirectory(strServerDIR)
                End If

                strJieguo = Add_info(strWeiYiHaoMa, intNianji, strLeibie, strXueke, strBiaoti, strNeirong, strBanben, strCehao, strZhangjie, strTeacher_XingMing, strDizhi, intJiti, strQita, strTeacher_XingMing, intTea_BianHao)

                ' Add_info's reply is compared with one exact markup string, and any other reply
                ' maps to the error text.
                If strJieguo = "<font color=blue>信息更新正确！</font>" Then
                    strJieguo = "正确：更新添加信息！"
                Else
                    strJieguo = "错误：更新添加信息！"
                End If

            Else

                strJieguo = Update_info(strWeiYiHaoMa, strTeacher_XingMing)

            End If

            Dim serverDIR As String

            serverDIR = Server.MapPath("uploadfile")
            ' The file is saved at field 4, relative to uploadfile, after the add or update call
            ' has already run.
            serverDIR = PathUnderBase(serverDIR, serverDIR + "\" + strDizhi)

            requestfile.SaveAs(serverDIR)

            Call Response.Write("成功保存文件[" & System.Web.HttpUtility.HtmlEncode(strBiaoti) & "]！" & strJieguo)

        Catch ex As Exception
            Call Response.Write("错误：无法保存文件" & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Gets two integers from a MIRIRIA_FUNCTION instance and passes them with the caller's values
    ''' to Res_add, returning its string unchanged.
    ''' </summary>
    Public Function Add_info(ByVal WeiYiHaoMa As String, ByVal nianji As Int32, ByVal leibie As String, ByVal xueke As String, ByVal biaoti As String, ByVal neirong As String, ByVal banben As String, ByVal cehao As String, ByVal zhangjie As String, ByVal zuozhe As String, ByVal dizhi As String, ByVal jiti As Integer, ByVal qita As String, ByVal Tea_XingMing As String, ByVal Tea_BianHao As Integer) As String

        Dim MIRIRIA_Resource As New MIRIRIA_FUNCTION
        Dim xueqi As Integer
        xueqi = MIRIRIA_Resource.Bind_xueqi_asinteger()

        Dim zhouci1 As Integer
        zhouci1 = MIRIRIA_Resource.Bind_zhouci_nowweek

        Add_info = MIRIRIA_Resource.Res_add(WeiYiHaoMa, xueqi, nianji, leibie, xueke, biaoti, neirong, banben, cehao, zhangjie, zhouci1, zuozhe, dizhi, jiti, qita, Tea_XingMing, Tea_BianHao)
        MIRIRIA_Resource = Nothing

    End Function

    Private Function PathUnderBase(ByVal baseDir As String, ByVal targetPath As String) As String
        ' Normalizes the base and appends one separator, so a sibling such as uploadfile2 cannot
        ' match uploadfile as a prefix.
        Dim fullBase As String = System.IO.Path.GetFullPath(baseDir).TrimEnd("\"c, "/"c) & System.IO.Path.DirectorySeparatorChar
        Dim fullTarget As String = System.IO.Path.GetFullPath(targetPath)
        ' A separator is appended to the target too, so the base itself passes, while
        ' uploadfile/..\web.config resolves outside the base and throws.
        If Not (fullTarget & System.IO.Path.DirectorySeparatorChar).StartsWith(fullBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("路径无效")
        End If
        Return fullTarget
    End Function

    ''' <summary>
    ''' Passes the identifier and name to Res_modify and returns its string as-is, unlike the mapped
    ''' add reply.
    ''' </summary>
    Public Function Update_info(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String) As String


        Dim MIRIRIA_Resource As New MIRIRIA_FUNCTION

        Update_info = MIRIRIA_Resource.Res_modify(WeiYiHaoMa, Tea_XingMing)

        MIRIRIA_Resource = Nothing

    End Function


End Class
