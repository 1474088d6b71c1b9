' Agents list (Admin.aspx?L=HDKT): the store's tblOthers rows of status 5 with edit links to the
' editor L=HDKT1 and delete links back to this list.
Public Class KH_ControlA_CtrlHuongDanKT
    Inherits System.Web.UI.UserControl
    Protected WithEvents Aler As HtmlControls.HtmlGenericControl
    Protected WithEvents btnNew As HtmlControls.HtmlInputButton
    Protected WithEvents DSSP As HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' NumPage is the number of rows per page, and iStatus 5 picks the tblOthers rows this list
    ''' shows.
    ''' </summary>
    Dim Id_Stores As Integer, NumPage As Integer = 10, iStatus As Integer = 5

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("admin")
        ' An Id in the query string deletes that row before the list is read, so the page a delete
        ' link opens already shows the list without it.
        If FnKH3.CheckNumQ(Request("Id")) > 0 Then
            Dim delParams As New ArrayList()
            delParams.Add(New Connector().array("@id", SqlDbType.Int, Request("Id")))
            If Not New Connector().ExecuteQuery("Delete tblOthers where id=@id", delParams, False) Then
                Aler.InnerHtml = "<script>alert('Xóa thông tin không hoàn tất.')</script>"
            End If
        End If
        ' New opens the editor L=HDKT1 with no Id.
        btnNew.Attributes.Add("onclick", "window.location.href='?L=HDKT1'")
        GetProduct()
    End Sub

    Sub GetProduct()
        Dim Params As New ArrayList()
        Params.Add(New Connector().array("@status", SqlDbType.Int, iStatus))
        Params.Add(New Connector().array("@id_store", SqlDbType.Int, Id_Stores))
        Dim Ds As DataSet = New Connector().getDataDS("select * from tblOthers where Status=@status and id_store=@id_store order by Id desc", Params, False)
        If Ds IsNot Nothing AndAlso Ds.Tables(0).Rows.Count > 0 Then
            Dim iCount As Integer = Ds.Tables(0).Rows.Count
            Dim iCurPage As Integer = FnKH3.CheckNumQ(Request("Page"))
            ' A page out of range falls back to 1: with 23 rows and NumPage 10, Page=4 gives
            ' (4-1)*10 = 30 ≥ 23, so page 1 is shown.
            If iCurPage < 1 Or (iCurPage - 1) * NumPage >= iCount Then iCurPage = 1
            Dim iStart As Integer = NumPage * (iCurPage - 1)
            ' The end index is inclusive: page 3 of 23 rows gives iStart 20 and iEnd min(30, 23) -
            ' 1 = 22.
            Dim iEnd As Integer = Math.Min(iStart + NumPage, iCount) - 1
            ' The current page goes into both link bases, so editing or deleting comes back to the
            ' same page.
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol7(iStart, iEnd, Ds.Tables(0), "L=HDKT1&Page=" & iCurPage, "L=HDKT&Page=" & iCurPage) _
                & FnPagingKH3.Paging(Ds, NumPage, "HDKT")
        Else
            DSSP.InnerHtml = ""
        End If
    End Sub
End Class
