Partial Class store_Admin_ctrlCTTT
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An absent id also compares equal to an empty string here, so the framed page then
        ' receives id 0.
        If Request("id") <> "" Then
            ' The incoming id is copied into the framed page's query string unchanged.
            Fct.Attributes.Add("src", "controlA/ctrlCTTT.aspx?id=" & Request("id"))
        Else
            Fct.Attributes.Add("src", "controlA/ctrlCTTT.aspx?id=0")
        End If
    End Sub
End Class
