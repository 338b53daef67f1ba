Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI

Partial Class savemyres
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call doFormUploadDisk()

        Response.End()
    End Sub

    Public Sub doFormUploadDisk()

        Try
            Dim strTeacher_XingMing, strWeiYiHaoMa, strSaveFilename As String


            Dim requestfile As Web.HttpPostedFile
            Dim fc As HttpFileCollection = Request.Files
            requestfile = fc.Item(0)

            strSaveFilename = Request("SaveFilename")

            strSaveFilename = Server.UrlDecode(strSaveFilename)

            Dim arr() As String
            arr = Split(strSaveFilename, "\")


            Dim strTeacher_Single_Alls, strTeacher_XingMing1, strSingle_Alls, strAlls, strServerDIR, arr4, str_MM_Is_xuanke As String
            Dim int_MM_ID As Integer

            Dim arr6, arr7, arr8, arr10 As String
            Dim arr5, file_size As Integer

            Dim strSavefileNameOrig As String
            Dim file_type, filename_save As String

            strSavefileNameOrig = System.Web.HttpUtility.UrlDecode(arr(0))
            strAlls = arr(1)
            strWeiYiHaoMa = arr(2)

            strTeacher_XingMing = arr(3)
            strTeacher_XingMing1 = System.Web.HttpUtility.UrlDecode(arr(4))
            If Array.IndexOf(New String() {".doc", ".ppt", ".rar", ".zip", ".txt"}, System.IO.Path.GetExtension(strTeacher_XingMing1).ToLower) < 0 Then Throw New ArgumentException("文件格式无效")
            arr4 = arr(5)
            arr6 = arr(6)

            arr7 = arr(7)
            arr8 = arr(8)
            arr5 = CInt(arr(9))
            str_MM_Is_xuanke = System.Web.HttpUtility.UrlDecode(arr(10))

            int_MM_ID = CInt(arr(11))
            arr10 = Server.UrlDecode(arr(12))
            strServerDIR = PathUnderBase(Server.MapPath("uploadfile"), Server.MapPath("uploadfile") + "/" + arr10)

            file_size = CInt(arr(13))

            file_type = "w"
            filename_save = "w"

            strTeacher_Single_Alls = arr8


            If arr4 = "ADD" Then

                If Not System.IO.Directory.Exists(strServerDIR) Then
                    System.IO.Directory.CreateDirectory(strServerDIR)
                End If

                strSingle_Alls = Add_info(arr6, int_MM_ID, strSavefileNameOrig, str_MM_Is_xuanke, strTeacher_XingMing, file_type, arr7, strAlls, strWeiYiHaoMa, strTeacher_Single_Alls, strTeacher_XingMing1, file_size, filename_save, arr8, arr5)

                If strSingle_Alls = "<font color=blue>信息更新正确！</font>" Then
                    strSingle_Alls = "正确：更新添加信息！"
                Else
                    strSingle_Alls = "错误：更新添加信息！"
                End If

            Else

                strSingle_Alls = Update_info(arr6, arr8)

            End If

            Dim serverDIR As String

            serverDIR = Server.MapPath("uploadfile")
            serverDIR = PathUnderBase(serverDIR, serverDIR + "\" + strTeacher_XingMing1)

            requestfile.SaveAs(serverDIR)

            Call Response.Write("成功保存文件[" & System.Web.HttpUtility.HtmlEncode(strTeacher_XingMing) & "]！" & strSingle_Alls)

        Catch ex As Exception
            Call Response.Write("错误：无法保存文件" & ex.Message)
        End Try

    End Sub


    Public Function Add_info(ByVal WeiYiHaoMa As String, ByVal nianji As Int32, ByVal leibie As String, ByVal xueke As String, ByVal biaoti As String, ByVal neirong As String, ByVal banben As String, ByVal cehao As String, ByVal zhangjie As String, ByVal zuozhe As String, ByVal dizhi As String, ByVal jiti As Integer, ByVal qita As String, ByVal Tea_XingMing As String, ByVal Tea_BianHao As Integer) As String

        Dim MIRIRIA_Resource As New MIRIRIA_FUNCTION
        Dim bcx_xueqi As Integer
        bcx_xueqi = MIRIRIA_Resource.Bind_xueqi_asinteger()

        Dim zhouci1 As Integer
        zhouci1 = MIRIRIA_Resource.Bind_zhouci_nowweek

        Add_info = MIRIRIA_Resource.Res_add(WeiYiHaoMa, bcx_xueqi, nianji, leibie, xueke, biaoti, neirong, banben, cehao, zhangjie, zhouci1, zuozhe, dizhi, jiti, qita, Tea_XingMing, Tea_BianHao)
        MIRIRIA_Resource = Nothing

    End Function

    Private Function PathUnderBase(ByVal baseDir As String, ByVal targetPath As String) As String
        Dim fullBase As String = System.IO.Path.GetFullPath(baseDir).TrimEnd("\"c, "/"c) & System.IO.Path.DirectorySeparatorChar
        Dim fullTarget As String = System.IO.Path.GetFullPath(targetPath)
        If Not (fullTarget & System.IO.Path.DirectorySeparatorChar).StartsWith(fullBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("路径无效")
        End If
        Return fullTarget
    End Function

    Public Function Update_info(ByVal WeiYiHaoMa As String, ByVal Tea_XingMing As String) As String


        Dim MIRIRIA_Resource As New MIRIRIA_FUNCTION

        Update_info = MIRIRIA_Resource.Res_modify(WeiYiHaoMa, Tea_XingMing)

        MIRIRIA_Resource = Nothing

    End Function


End Class
