Option Strict On
Option Explicit On


Partial Public Class admin_sys

    '''<summary>
    '''toolbar1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents toolbar1 As Global.ASP.admin_toolbar_ascx

    '''<summary>
    '''T_edit_url 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_edit_url As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_websiteurl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_websiteurl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_upfilemaxsize 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_upfilemaxsize As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ZhouciShengcheng 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ZhouciShengcheng As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ShouYeGongDong 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ShouYeGongDong As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ShouYeXianShi_youxiajiao 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ShouYeXianShi_youxiajiao As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ShouYeXianShi_youxiajiao_jibie 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ShouYeXianShi_youxiajiao_jibie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''t_lieshu 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents t_lieshu As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ShouYeXianShi_youxiajiao_shuliang 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ShouYeXianShi_youxiajiao_shuliang As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_ShouYeXianShi_youxiajiao_shuliang_gundongshuliang As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_JiHuaJiBie 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_JiHuaJiBie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_shareone 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_shareone As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_TongZhiJiBie 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_TongZhiJiBie As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_TUIJIAN_JIBIE 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_TUIJIAN_JIBIE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_RowsCount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_RowsCount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''t_yanzhengma 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents t_yanzhengma As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''t_yanzhengchangdu 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents t_yanzhengchangdu As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_url_zhanghao 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_url_zhanghao As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''T_url_mima 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents T_url_mima As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_save_ziyuan 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents btn_save_ziyuan As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''l_msg 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents l_msg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile 属性。
    '''</summary>
    '''<remarks>
    '''自动生成的属性。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 属性。
    '''</summary>
    '''<remarks>
    '''自动生成的属性。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
