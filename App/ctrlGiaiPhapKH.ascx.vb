Imports System.Data

' Storefront list of technical solutions (Index.aspx?L=GPKT, control/CtrlGiaiphap.ascx): the store's
' tblOthers rows of status 4 that the admin keeps (image file in <store>/sanpham/ as the title),
' each linking to its page control/CtrlGiaiphap.aspx?id=.
Public Class store_solredex1_ctrlGiaiPhapKH
    Inherits System.Web.UI.UserControl
    Protected WithEvents GiaiPhap As System.Web.UI.HtmlControls.HtmlGenericControl
    Dim Id_Stores As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Id_Stores = Session("index")
        View1()
    End Sub

    Sub View1()
        Try
            Dim param As New ArrayList
            param.Add(New Connector().array("@id_store", SqlDbType.Int, Id_Stores))
            Dim ds As DataSet = New Connector().getDataDS("select * from tblOthers where id_store=@id_store and status=4 order by id desc", param, False)
            Dim str As String = ""
            For Each dr As DataRow In ds.Tables(0).Rows
                str &= "<a href='control/CtrlGiaiphap.aspx?id=" & dr("id") & "' target=_blank>"
                str &= "<img src='" & HttpUtility.HtmlAttributeEncode(Id_Stores & "/sanpham/" & dr("title").ToString) & "' ></a> "
            Next
            GiaiPhap.InnerHtml = str
        Catch ex As Exception
            GiaiPhap.InnerHtml = "Hiển thị thông tin không hoàn tất.<br>"
        End Try
    End Sub
End Class
