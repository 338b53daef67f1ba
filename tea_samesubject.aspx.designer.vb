Option Strict On
Option Explicit On


Partial Public Class tea_samesubject

    '''<summary>
    '''控件 L_tongshi。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents L_tongshi As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''控件 form1。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
