Option Strict On
Option Explicit On

Partial Public Class test

    '''<summary>
    '''Head1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将它从定义 (在 test.aspx.designer.vb 中) 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''g 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将它从定义 (在 test.aspx.designer.vb 中) 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents g As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它之前，请将它从定义 (在 test.aspx.designer.vb 中) 移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
