' Stand-in for the upload library Brettle.Web.NeatUpload, which no package registry serves.
' Only the members the site calls; the file comes through Request.Files (the form posts multipart).
Imports System.IO
Imports System.Web.UI.WebControls

Namespace Brettle.Web.NeatUpload

    Public Enum MoveToOptions
        None = 0
        Overwrite = 1
    End Enum

    Public Class InputFile
        Inherits WebControl

        Private ReadOnly Property PostedFile() As HttpPostedFile
            Get
                Return Context.Request.Files(UniqueID)
            End Get
        End Property

        Public ReadOnly Property HasFile() As Boolean
            Get
                Return PostedFile IsNot Nothing AndAlso PostedFile.FileName <> ""
            End Get
        End Property

        Public ReadOnly Property FileName() As String
            Get
                If Not HasFile Then Return ""
                Return Path.GetFileName(PostedFile.FileName)
            End Get
        End Property

        Public ReadOnly Property ContentLength() As Long
            Get
                If Not HasFile Then Return 0
                Return PostedFile.ContentLength
            End Get
        End Property

        Public Sub MoveTo(ByVal destPath As String, ByVal options As MoveToOptions)
            If File.Exists(destPath) Then
                If options <> MoveToOptions.Overwrite Then Throw New IOException(destPath & " exists")
                File.Delete(destPath)
            End If
            PostedFile.SaveAs(destPath)
        End Sub

        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
            writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Type, "file")
            writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(System.Web.UI.HtmlTextWriterAttribute.Id, ClientID)
            AddAttributesToRender(writer)
            writer.RenderBeginTag(System.Web.UI.HtmlTextWriterTag.Input)
            writer.RenderEndTag()
        End Sub
    End Class

    ' The upload progress display: the request is read whole before the page runs, so it shows no progress.
    Public Class ProgressBar
        Inherits WebControl

        Public Property Inline() As Boolean
    End Class

End Namespace
