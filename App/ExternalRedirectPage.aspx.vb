' Sends every request for this page straight to an external partner site.
Imports System.Data.SqlClient

Partial Class ExternalRedirectPage
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Redirect("http://www.partner-site.example")
    End Sub
End Class
