Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Configuration
Imports Brettle.Web.NeatUpload

Public Class my_mypic
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The image URL that RenderForm1 writes twice into the form; it is set on every Load.
    ''' </summary>
    Public picurl As String

    Protected Sub btn_add_Click(sender As Object, e As EventArgs) Handles btn_add.Click
        ' The name from the "mycount" cookie, URL-decoded; it becomes the saved file name, so each
        ' name has one photo and a new upload replaces the old one.
        Dim xingming As String = HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming"))
        Dim photoName As String
        Dim tempPath As String

        If up.HasFile Then
            Dim upfilemaxsize As String = ConfigurationManager.AppSettings("upfilemaxsize")
            Dim fileName As String = up.FileName
            ' Divides the byte count by 1024000 and keeps three decimals, so 2048000 bytes gives
            ' 2; the result is held as a String and turned back into a number with CDbl for the
            ' limit check.
            Dim fileSize As String = Math.Round(up.ContentLength / 1024000, 3)
            Dim fileExtention As String = System.IO.Path.GetExtension(fileName)

            ' Only ".jpg" or ".JPG" pass; mixed case such as ".Jpg" is rejected.
            If Not (fileExtention = ".jpg" Or fileExtention = ".JPG") Then
                Message.Text = "错误提示：" & xingming & "老师：上传文件不符合格式要求！"
                Message.Text = Message.Text & "<br/>图片文件[.jpg]"
                jindu.Visible = False
            Else
                Message.Text = ""
                jindu.Visible = True
                If Not (CDbl(fileSize) <= Val(upfilemaxsize)) Then
                    Message.Text = "错误提示：" & xingming & "老师：文件太大(请小于" & upfilemaxsize.ToString() & "M)；您的上传：" & fileSize.ToString() & "M"
                Else
                    photoName = xingming
                    photoName = photoName & fileExtention.ToLower
                    ' Rejects an empty name and any name whose directory part would make
                    ' GetFileName return something different.
                    If String.IsNullOrEmpty(xingming) OrElse photoName <> System.IO.Path.GetFileName(photoName) Then
                        Message.Text = "错误提示：" & xingming & "老师：文件名不符合要求！"
                        jindu.Visible = False
                    Else
                        tempPath = Server.MapPath("..\photo_temp\")
                        If Not System.IO.Directory.Exists(tempPath) Then
                            System.IO.Directory.CreateDirectory(tempPath)
                        End If

                        ' The upload is moved to the temp folder first, replacing any file of the
                        ' same name, and both resized copies are then read from that file.
                        tempPath = Server.MapPath("..\photo_temp\") + photoName
                        up.MoveTo(tempPath, MoveToOptions.Overwrite)
                        ' Produces an 80-pixel copy in photo_small and a 150-pixel copy in photo;
                        ' the "other" mode keeps the aspect ratio for both.
                        SuoLueTu("..\photo_temp\" & photoName, 80, 80, "..\photo_small\" & photoName, "other")
                        SuoLueTu("..\photo_temp\" & photoName, 150, 150, "..\photo\" & photoName, "other")
                    End If

                End If
            End If
        Else
            jindu.Visible = False
        End If
    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        picurl = "../photo/" + HttpUtility.UrlDecode(Request.Cookies("mycount")("xingming")) + ".jpg"
    End Sub


    ''' <summary>
    ''' Maps both virtual paths, scales the image at the first path according to model, and saves
    ''' the result as JPEG at the second path.
    ''' </summary>
    Public Sub SuoLueTu(originalimagepath As String, width As Integer, height As Integer, thumnailpath As String, model As String)
        originalimagepath = Server.MapPath(originalimagepath)

        thumnailpath = Server.MapPath(thumnailpath)

        Dim image As System.Drawing.Image = System.Drawing.Bitmap.FromFile(originalimagepath)
        Dim newWidth As Integer = width

        Dim newHeight As Integer = height

        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim ow As Integer = image.Width
        Dim oh As Integer = image.Height
        ' "w" keeps the given width, "h" keeps the given height, and "other" keeps the longer
        ' side; any other value stretches the image to exactly width by height.
        Select Case model
            Case "w"
                newHeight = image.Height * width / image.Width
                Exit Select
            Case "h"
                newWidth = image.Width * height / image.Height
                Exit Select
            Case "other"
                ' Example: a 400x300 image with a 150x150 box gives newHeight = CInt(300*150/400)
                ' = CInt(112.5) = 112, because CInt rounds halves to even, so the output is
                ' 150x112.
                If oh > ow Then
                    newWidth = CInt((image.Width * height) / CDbl(image.Height))
                Else
                    newHeight = CInt((image.Height * width) / CDbl(image.Width))
                End If
            Case Else
                Exit Select
        End Select
        Dim bitmap As New Bitmap(newWidth, newHeight)
        Dim graphic As Graphics = Graphics.FromImage(bitmap)
        graphic.InterpolationMode = InterpolationMode.High
        graphic.SmoothingMode = SmoothingMode.HighQuality
        graphic.Clear(Color.Transparent)
        graphic.DrawImage(image, New Rectangle(0, 0, newWidth, newHeight))

        ' The Finally block releases the source image, the bitmap and the graphics whether or not
        ' the save fails; releasing the image also frees the file opened by FromFile.
        Try
            bitmap.Save(thumnailpath, ImageFormat.Jpeg)

        Catch ex As Exception
            Throw ex
        Finally
            image.Dispose()
            bitmap.Dispose()
            graphic.Dispose()
        End Try
    End Sub


End Class
