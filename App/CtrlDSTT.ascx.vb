Imports Connector

Partial Class KH_ControlA_CtrlDSTT
    Inherits System.Web.UI.UserControl
    Dim strSQL As String = ""
    ''' <summary>
    ''' Store id read from the "admin" session value on every load; it limits the listing to the
    ''' rows whose id_store matches it.
    ''' </summary>
    Dim Id_stores As Int32 = 0
    ''' <summary>
    ''' Rows per page. With 15, a list of 31 rows gives 3 pages.
    ''' </summary>
    Const NumPage As Integer = 15

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, so the listing then only matches rows whose
        ' id_store is 0.
        Id_stores = CInt(Session("admin"))

        If Request.Item("T") = "del" Then
            Dim iDelId As Integer
            ' Only an id that parses as an integer reaches the delete, so the value built into the
            ' SQL is always numeric.
            If Integer.TryParse(Request.Item("id"), iDelId) Then
                strSQL = "delete from tblnew where id=" & iDelId.ToString
                Dim clsCon As New Connector()
                Dim blnResult As Boolean = clsCon.ExecuteQuery(strSQL, Nothing, False)
                If Not blnResult Then
                    Response.Write("<script>alert('Xóa thông tin không hoàn tất.')</script>")
                End If
            End If
        End If

        ' The list is rebuilt after any delete, so a removed row is gone in the same response.
        Call ListView()
    End Sub

    Sub ListView()
        Try

            Dim Ds As DataSet
            'Đếm số sạn phẩm
            strSQL = "select * from tblnew where id_store=" & CStr(Id_stores) & " order by id desc"
            Dim clsCon As New Connector()
            Ds = clsCon.getDataDS(strSQL, Nothing, False)

            If Ds.Tables(0).Rows.Count > 0 Then
                'Tính toán phân trang
                Dim dt As DataTable = Ds.Tables(0)
                Dim iStart, iEnd, iCurPage, iCount, iNumPage As Integer
                'số trang hiện tại (CurrentPages)
                If FnKH3.CheckNumQ(Request.Item("Page")) > 0 Then
                    iCurPage = Convert.ToInt32(Request.Item("Page"))
                Else
                    iCurPage = 1
                End If
                ' số sản phẩm
                iCount = dt.Rows.Count
                ' số trang (NumberPages)
                iNumPage = iCount \ NumPage
                If (iCount Mod NumPage) > 0 Then
                    iNumPage += 1
                End If
                ' An out-of-range page falls back to page 1. For example, Page=5 with only 3 pages
                ' shows the first page.
                If iCurPage < 1 Or iCurPage > iNumPage Then
                    iCurPage = 1
                End If
                'Tổng số trang
                Dim Sumpage As Integer
                Sumpage = iNumPage
                'Dòng bắt đầu và kết thúc của số trang hiện tại
                iStart = NumPage * (iCurPage - 1)
                iEnd = iStart + NumPage - 1
                If iEnd > iCount - 1 Then
                    iEnd = iCount - 1
                End If
                'Hiển thị thông tin
                DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol1(iStart, iEnd, dt, "L=DSTT&N=" & Request.Item("N") & "&Page=" & Request.Item("Page")) & FnPagingKH3.Paging(Ds, NumPage, "DSTT")
            Else
                DSSP.InnerHtml = ""
            End If

        Catch ex As Exception
            ' Any exception while querying or paging replaces the list with this message.
            DSSP.InnerHtml = "Lấy danh sách sản phẩm không hoàn tất."
        End Try
    End Sub

End Class
