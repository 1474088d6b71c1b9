Imports System.Web.UI.HtmlControls

Public Class jallevio_ControlA_CtrlThanhVien
    Inherits System.Web.UI.UserControl

#Region "Controls"
    Protected WithEvents Aler As HtmlGenericControl
    Protected WithEvents TITLE As HtmlAnchor
    Protected WithEvents btnNew As HtmlInputButton
    Protected WithEvents DSSP As HtmlGenericControl
#End Region

#Region "Declare"
    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Short
    Dim Id_Stores, Id_Parents, Id_Global, NumPage As Integer
    Dim iStatus As Integer = 0
#End Region

#Region "Events"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The store is fixed at 1 for both the listing and its paging.
        Id_Stores = 1
        ' A positive Id in the query string deletes that tblOthers row before the list is built,
        ' so the list shown no longer contains it.
        Dim iID As Integer = FnKH3.CheckNumQ(Request("Id"))
        If iID > 0 Then
            If Not New Connector().ExecuteQuery("Delete tblOthers where id=" & CLng(Val(Request("Id"))), Nothing, False) Then
                Aler.InnerHtml = "<script>alert('Xóa thông tin không hoàn tất.')</script>"
            End If
        End If
        ' Only rows with Status 6 are listed.
        iStatus = 6
        btnNew.Attributes.Add("onclick", "window.location.href='?L=TV1'")
        Call GetProduct()
    End Sub

    Public Sub GetProduct()
        ' N from the query string is the page size and defaults to 100 when it is not an integer.
        If Not Integer.TryParse(Request("N"), NumPage) Then NumPage = 100
        Dim arrCon As New ArrayList
        strSQL = "select * from tblOthers where Status=" & iStatus & " and id_store=" & Id_Stores & " order by Id desc "
        ' ListView returns Nothing when there is nothing to show. Otherwise its first three items
        ' feed DisplayRecordCol9.
        arrCon = FnPagingKH3.ListView(NumPage, strSQL)

        '------------Add to list -------------
        If Not arrCon Is Nothing Then
            ' Both links carry N and Page so actions come back to the same page size and page.
            Dim sLink1 As String = "L=TV1&N=" & Request("N") & "&Page=" & Request("Page")
            Dim strLink As String = "L=TV&N=" & Request("N") & "&Page=" & Request("Page")
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol9(arrCon(0), arrCon(1), arrCon(2), sLink1, strLink)
            ' The full query is run again to build the paging links under the list.
            Dim Ds As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
            DSSP.InnerHtml += FnPagingKH3.Paging(Ds, NumPage, "TV")
        Else
            DSSP.InnerHtml = ""
        End If
    End Sub
#End Region
End Class
