Option Strict On
Option Explicit On


Partial Public Class show_link_index

    '''<summary>
    '''l_content 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致丢失更改。
    '''</remarks>
    Protected WithEvents l_content As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它可能会导致丢失更改。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
