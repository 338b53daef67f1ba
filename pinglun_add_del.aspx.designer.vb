Partial Public Class pinglun_add

    '''<summary>
    '''form1 控件。
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
