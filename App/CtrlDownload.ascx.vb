Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System
Imports System.Data
Imports System.Web

''' <summary>
''' Admin user control that deletes one download record and its uploaded file when an Id is
''' requested, then renders the signed-in store's download list with paging links.
''' </summary>
Public Class store_Admin_CtrlDownload
    Inherits System.Web.UI.UserControl

    Protected WithEvents Aler As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents gioithieuCTy As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents DSSP As System.Web.UI.HtmlControls.HtmlGenericControl

    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Int16
    Dim Id_Stores As Int32, Id_Parents As Int32, Id_Global As Int32
    Dim NumPage As Int32
    Dim iStore As Integer = 0, iStyleLanguage As Integer = 0, iLanguage As Integer = 0, iEffectFlower As Integer = 0, iBannerTopMoving As Integer = 0
    Dim sSanPham As String = "", sSanPhamCL As String = ""
    Dim sMucTin As String = "", sGiaThamKhao As String = "", sMucTin1 As String = "", sSanPham1 As String = "", iShopping As Integer = 0, sMucTin2 As String = "", sSanPham2 As String = ""
    Dim iHoa As Integer = 0, sSP1Eng As String = "", sSP1Hoa As String = "", ilistimgbig As Integer = 0, ishortnameSP As Integer = 0, iVideo As Integer = 0, iRows As Integer = 0, iShortDESCPro As Integer = 0

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Session("admin") is converted to Int32, and a missing session value also converts to 0;
        ' at 0 the control stops here, so both deletion and listing need a store id.
        Id_Stores = Session("admin")
        If Id_Stores = 0 Then Exit Sub
        ' Deletion runs only when FnKH3.CheckNumQ returns a positive value for the Id query value.
        ' The same Params list is reused for the select and the delete, so both target one id.
        If FnKH3.CheckNumQ(Request("Id")) > 0 Then
            Dim ds As New DataSet
            Dim Params As New ArrayList
            Dim Param As New ArrayList
            Param.Add("@id") : Param.Add(SqlDbType.Int) : Param.Add(Request("Id"))
            Params.Add(Param)
            Dim sSQL As String = "select * from tblDownload where id=@id"
            Dim data As New Connector
            ds = data.getDataDS(sSQL, Params, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim sfilename = ds.Tables(0).Rows(0).Item("file").ToString
                ' The file is removed from the upload folder under the current page's directory
                ' before the row is deleted. If the file is already gone, the row is still
                ' deleted.
                If (System.IO.File.Exists(Server.MapPath(".") & "/upload/" & sfilename)) Then
                    System.IO.File.Delete(Server.MapPath(".") & "/upload/" & sfilename)
                End If
                ' On failure an alert script is written into Aler, and the listing below is still
                ' rebuilt.
                If Not data.ExecuteQuery("Delete tblDownload where id=@id", Params, False) Then
                    Aler.InnerHtml = "<script>alert('Xóa tập tin không hoàn tất.')</script>"
                End If
            End If
        End If
        ' The list is built after any deletion, so a removed row no longer appears.
        GetProduct()
    End Sub
    Public Sub GetProduct()
        ' NumPage falls back to 10 when N is missing or not an integer: N=abc gives 10 rows per
        ' page, while N=25 gives 25.
        If Request("N") = "" OrElse Not Int32.TryParse(Request("N"), NumPage) Then NumPage = 10
        Dim Data1 As New ArrayList
        ' The query returns only the signed-in store's rows, newest Id first.
        strSQL = "select * from tblDownload where id_store=" & Id_Stores & " order by Id desc "
        Data1 = FnPagingKH3.ListView(NumPage, strSQL)
        If Not Data1 Is Nothing Then
            ' Both link prefixes carry the current N and Page query values into the links built by
            ' DisplayRecordCol4, so those links keep the current page size and page.
            Dim sLinkHT As String = "L=DOWNLOAD1" & "&N=" & Request("N") & "&Page=" & Request("Page")
            Dim sLink As String = "L=DOWNLOAD" & "&N=" & Request("N") & "&Page=" & Request("Page")
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol4(Data1(0), Data1(1), Data1(2), sLinkHT, sLink)
            Dim Ds As DataSet
            Dim data As New Connector
            ' The same query is run again without paging, and its result is passed with NumPage to
            ' Paging, whose output is appended after the records.
            Ds = data.getDataDS(strSQL, Nothing, False)
            DSSP.InnerHtml &= FnPagingKH3.Paging(Ds, NumPage, "DOWNLOAD")
        Else
            DSSP.InnerHtml = ""
        End If
    End Sub
    'xml
    Public Sub GetDataXML(ByVal Index As Int32)
        Try
            Dim Ds As New DataSet
            If Dir(Server.MapPath(".") & "/" & Index & "/layout.xml") <> "" Then
                Ds.ReadXml(Server.MapPath(".") & "/" & Index & "/layout.xml")
            Else
                Ds.ReadXml(Server.MapPath(".") & "/layout.xml")
            End If
            Dim dt As DataTable = Ds.Tables.Item("layout")
            Dim dr As DataRow() = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iStore = 1
                iStyleLanguage = GetTextXML(dr, "language")
                iLanguage = GetTextXML(dr, "idEng")
                sSanPham = GetTextXML1(dr, "sanpham")
                sSanPhamCL = GetTextXML1(dr, "sanphamcungloai")
                sMucTin = GetTextXML1(dr, "hienthi")
                sGiaThamKhao = GetTextXML1(dr, "giathamkhao")
                sMucTin1 = GetTextXML1(dr, "hienthi1")
                sSanPham1 = GetTextXML1(dr, "sanpham1")
                iShopping = GetTextXML(dr, "shopping")
                sMucTin2 = GetTextXML1(dr, "hienthi2")
                sSanPham2 = GetTextXML1(dr, "sanpham2")
                iHoa = GetTextXML(dr, "idHoa")
                sSP1Eng = GetTextXML1(dr, "sSP1Eng")
                sSP1Hoa = GetTextXML1(dr, "sSP1Hoa")
                ilistimgbig = GetTextXML(dr, "listimgbig")
                ishortnameSP = GetTextXML(dr, "shortnameSP")
                iVideo = GetTextXML(dr, "video")
                iRows = GetTextXML(dr, "rows")
                iShortDESCPro = GetTextXML(dr, "ShortDESCPro")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The column text is converted to Int32 on return, so "3" gives 3. A missing column or
    ''' non-numeric text such as "" throws, and 0 is returned.
    ''' </summary>
    Public Function GetTextXML(ByVal dr As DataRow(), ByVal str As String) As Int32
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Text version of the same lookup; a missing column gives an empty string.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr As DataRow(), ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
