Partial Class sybenex_ControlA_CtrlThanhVien_Hinh
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Int16
    Dim Id_Stores, Id_Parents, Id_Global As Integer
    Dim NumPage As Integer
    Dim iStatus As Integer = 0
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = 1
        ' A delete request runs before the list is built, so the removed image is already gone
        ' from the listing rendered below; Fix(Val()) turns "12.7" into 12.
        If FnKH3.CheckNumQ(Request.Item("Id")) > 0 Then
            If (New Connector).ExecuteQuery("Delete tblOthers_images where id=" & Fix(Val(Request.Item("Id"))), Nothing, False) = False Then
                ' The failure message is written as a script block into Aler, so it shows as a
                ' browser alert.
                Aler.InnerHtml = "<script>alert('Xóa thông tin không hoàn tất.')</script>"
            End If
        End If
        iStatus = 6
        ' The new-image button reloads with L=TV-IMG1, keeping the same idTV.
        btnNew.Attributes.Add("onclick", "window.location.href='?L=TV-IMG1&idTV=" & Server.UrlEncode(Request.Item("idTV")) & "'")
        GetProduct()
    End Sub

    Sub GetProduct()
        ' With no N, the page size is 100.
        If Request.Item("N") <> "" Then
            NumPage = CInt(Request.Item("N"))
        Else
            NumPage = 100
        End If

        Dim ds As DataSet
        Dim link1, link2 As String
        Dim List1 As New ArrayList
        ' A missing or non-numeric idTV becomes 0 through Val.
        strSQL = "select * from tblOthers_images where id_others=" & Fix(Val(Request.Item("idTV"))) & " order by Id desc "
        List1 = FnPagingKH3.ListView(NumPage, strSQL)
        If List1 IsNot Nothing Then
            link1 = "L=TV-IMG1&N=" & Server.UrlEncode(Request.Item("N")) & "&Page=" & Server.UrlEncode(Request.Item("Page")) & "&idTV=" & Server.UrlEncode(Request.Item("idTV"))
            link2 = "L=TV-IMG&N=" & Server.UrlEncode(Request.Item("N")) & "&Page=" & Server.UrlEncode(Request.Item("Page")) & "&idTV=" & Server.UrlEncode(Request.Item("idTV"))
            ' ListView's first two items are read as integers and the third as the DataTable of
            ' rows.
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol10(CInt(List1(0)), CInt(List1(1)), CType(List1(2), DataTable), link1, link2)
            ' The same query runs again so that Paging receives the full DataSet.
            ds = (New Connector).getDataDS(strSQL, Nothing, False)
            DSSP.InnerHtml &= FnPagingKH3.Paging(ds, NumPage, "TV-IMG&idTV=" & Server.UrlEncode(Request.Item("idTV")))
        Else
            DSSP.InnerHtml = ""
        End If
    End Sub

End Class
