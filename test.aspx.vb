' Code-behind for the page: on load, it fetches a DataTable from a MIRIRIA_FUNCTION search and
' binds grid g to the table's default view.
Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.Page
Partial Class test
    Inherits System.Web.UI.Page

    Public varable As String = "#00ff00"

    Protected Sub form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles form1.Load

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim sa As New MIRIRIA_FUNCTION
        Dim dt As New DataTable
        dt = sa.res_search("1", "语文")

        g.DataSource = dt.DefaultView
        g.DataBind()
        dt.Dispose()

        sa = Nothing

    End Sub


End Class
