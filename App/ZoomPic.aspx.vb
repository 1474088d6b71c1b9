' Shows one product picture. The Pic query value is appended to the session's store id and sanpham
' folder, HTML-encoded into an img tag, and replaced by an error message on failure.
Partial Class store_solredex1_ZoomPic
    Inherits System.Web.UI.Page
    Dim strSQL As String
    Dim Id_Stores
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session.Item("index")
        Try
            Dim spath As String = Request.QueryString("Pic")
            idImage.InnerHtml = "<img alt='' name='image1' id='image1' src=""" & Server.HtmlEncode(Id_Stores & "/sanpham/" & spath) & """ border='0' />"
        Catch ex As Exception
            Response.Write("Không hiển thị hình được.")
        End Try
    End Sub
End Class
