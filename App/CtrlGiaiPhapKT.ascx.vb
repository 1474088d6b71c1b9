Partial Class jallevio_ControlA_CtrlGiaiPhapKT
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Int16
    ''' <summary>
    ''' Id_Stores comes from Session("admin"), and iStatus is fixed to 4 in Page_Load before the
    ''' listing runs.
    ''' </summary>
    Dim Id_Stores, Id_Parents, Id_Global, NumPage As Integer, iStatus As Integer = 0
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("admin")
        If FnKH3.CheckNumQ(Request("Id")) > 0 Then
            Dim news As New Connector
            Dim idDel As Long
            ' Because AndAlso short-circuits, the delete runs only when Id parses as a Long; a
            ' failed parse or a False from ExecuteQuery shows the failure alert.
            Dim bDel As Boolean = Long.TryParse(Request("Id"), idDel) AndAlso news.ExecuteQuery("Delete tblOthers where id=" & idDel.ToString(), Nothing, False)
            If bDel = False Then
                Aler.InnerHtml = "<script>alert('Xóa thông tin không hoàn tất.')</script>"
            End If
        End If
        iStatus = 4
        btnNew.Attributes.Add("onclick", "window.location.href='?L=GPKT1'")
        GetProduct()
    End Sub

    Sub GetProduct()
        If Request("N") <> "" Then
            ' The page size comes from N, defaulting to 10 when N is absent or not an integer.
            If Not Integer.TryParse(Request("N"), NumPage) Then NumPage = 10
        Else
            NumPage = 10
        End If

        Dim Videos As New ArrayList
        strSQL = "select * from tblOthers where Status=" & iStatus & " and id_store=" & Id_Stores & " order by Id desc "
        Videos = FnPagingKH3.ListView(NumPage, strSQL)
        If Not Videos Is Nothing Then
            ' Item links go to GPKT1 and page links to GPKT, both keeping the current N and Page.
            Dim strItem As String = "L=GPKT1&N=" & Request("N") & "&Page=" & Request("Page")
            Dim strPage As String = "L=GPKT&N=" & Request("N") & "&Page=" & Request("Page")
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol8(Videos(0), Videos(1), Videos(2), strItem, strPage, Id_Stores)
            Dim news As New Connector
            ' The same query is run again to get the full dataset that Paging uses to build the
            ' page links.
            Dim dstbc As DataSet = news.getDataDS(strSQL, Nothing, False)

            DSSP.InnerHtml += FnPagingKH3.Paging(dstbc, NumPage, "GPKT")
        Else
            DSSP.InnerHtml = ""
        End If
    End Sub

End Class
