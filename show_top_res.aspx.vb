Partial Public Class show_top_res
    Inherits System.Web.UI.Page

End Class
