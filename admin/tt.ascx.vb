' ~/admin/tt.ascx: the user control t_docu, xueqi, xueke and xueqi_2 place on their pages.
' No page uses a member of it; it holds nothing.
Partial Public Class admin_tt
    Inherits System.Web.UI.UserControl
End Class
