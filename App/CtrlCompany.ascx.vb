' Company information (Admin.aspx?L=Company): the store's tblStores.content, which the storefront
' contact pages (L=LH, L=KHLH) show.
Public Class store_Admin_CtrlCompany
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Rich-text editor that holds the store's content HTML; its Text is filled on first load and
    ''' written back by btnEdit_ServerClick.
    ''' </summary>
    Protected WithEvents FreeTextBox1 As FreeTextBoxControls.FreeTextBox
    Protected WithEvents btnEdit As HtmlControls.HtmlInputButton
    Protected WithEvents Aler As HtmlControls.HtmlGenericControl
    Public Id_Stores As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reset first, so the alert is only filled by a save handled in this same request.
        Aler.InnerHtml = ""
        ' Session("admin") holds the store id; it is read on every request, postbacks included,
        ' because the update's WHERE clause uses Id_Stores.
        Id_Stores = Session("admin")
        ' Loaded only on first view, so on a postback the editor keeps the typed text for the
        ' update instead of being overwritten from the database.
        If Not IsPostBack Then
            Dim Params As New ArrayList()
            Params.Add(New Connector().array("@id", SqlDbType.Int, Id_Stores))
            Dim ds As DataSet = New Connector().getDataDS("select content from tblStores where id=@id", Params, False)
            ' When no row matches the store id, the editor stays empty.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                FreeTextBox1.Text = ds.Tables(0).Rows(0)("content").ToString
            End If
        End If
    End Sub

    Protected Sub btnEdit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.ServerClick
        Dim Params As New ArrayList()
        Params.Add(New Connector().array("@content", SqlDbType.NText, FreeTextBox1.Text))
        Params.Add(New Connector().array("@id", SqlDbType.Int, Id_Stores))
        ' Success and failure each put an alert script into Aler.
        If New Connector().ExecuteQuery("update tblStores set content=@content where id=@id", Params, False) Then
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin hoàn tất!')</script>"
        Else
            Aler.InnerHtml = "<script>alert('Cập nhật thông tin không hoàn tất!')</script>"
        End If
    End Sub
End Class
