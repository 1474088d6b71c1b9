Imports System
Imports System.Data
Imports System.Collections
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class ControlA_CtrlLink
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' strSQL holds the listing query built in GetProduct. The same text is then run a second time
    ''' unpaged to feed the pager, so both see the same filter.
    ''' </summary>
    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Short
    ''' <summary>
    ''' Page_Load sets this to 1 before any query runs. The delete ignores it, but the listing
    ''' filters on it.
    ''' </summary>
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    ''' <summary>
    ''' This is the page size read from the N query value in GetProduct. It falls back to 10 when N
    ''' is missing or not numeric.
    ''' </summary>
    Dim NumPage As Integer
    ''' <summary>
    ''' This picks the tblLink rows to list: 0 when L=LINK and 1 otherwise. It also picks the
    ''' query-string keys used for the New button, the row links and the pager.
    ''' </summary>
    Dim iStatus As Integer = 0

    ''' <summary>
    ''' GetDataXML fills these from the matching layout row. An integer field stays 0 and a string
    ''' field stays "" when its column is missing or cannot be converted.
    ''' </summary>
    Dim iStore As Integer = 0
    Dim iStyleLanguage As Integer = 0
    Dim iLanguage As Integer = 0
    Dim iEffectFlower As Integer = 0
    Dim iBannerTopMoving As Integer = 0
    Dim sSanPham As String = ""
    Dim sSanPhamCL As String = ""
    Dim sMucTin As String = ""
    Dim sGiaThamKhao As String = ""
    Dim sMucTin1 As String = ""
    Dim sSanPham1 As String = ""
    Dim iShopping As Integer = 0
    Dim sMucTin2 As String = ""
    Dim sSanPham2 As String = ""
    Dim iHoa As Integer = 0
    Dim sSP1Eng As String = ""
    Dim sSP1Hoa As String = ""
    Dim ilistimgbig As Integer = 0
    Dim ishortnameSP As Integer = 0

    Dim iVideo As Integer = 0
    Dim iRows As Integer = 0
    Dim iShortDESCPro As Integer = 0

    ''' <summary>
    ''' The delete runs before GetProduct, so a row removed in this request is already gone from the
    ''' list rendered in the same response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Id_Stores = 1
        ' The delete runs only when FnKH3.CheckNumQ returns a positive value for the Id query
        ' value.
        If FnKH3.CheckNumQ(Request("Id")) > 0 Then
            Dim delParams As New ArrayList()
            Dim delParam As New ArrayList
            ' Each parameter is a three-item list of name, SqlDbType and value, and the lists are
            ' gathered in an outer list for Connector. The Id value is passed as its raw request
            ' string with the Int type.
            delParam.Add("@id") : delParam.Add(SqlDbType.Int) : delParam.Add(Request("Id")) : delParams.Add(delParam)

            ' False is passed here with inline SQL text. The online-support control passes True
            ' with a procedure name.
            If Not New Connector().ExecuteQuery("Delete tblLink where id=@id", delParams, False) Then
                Aler.InnerHtml = "<script>alert('Xóa thông tin không hoàn tất.')</script>"
            End If
        End If

        ' Any other value of L, including a missing one, gives status 1.
        If Request("L") = "LINK" Then
            iStatus = 0
            TITLE.InnerHtml = "Sản phẩm khác"
            btnNew.Attributes.Add("onclick", "window.location.href='?L=LINK1'")
        Else
            iStatus = 1
            TITLE.InnerHtml = "Liên kết web"
            btnNew.Attributes.Add("onclick", "window.location.href='?L=LK1'")

        End If
        GetProduct()
    End Sub
    Sub GetProduct()

        If Request("N") <> "" Then
            Try
                ' A value such as "abc" throws on conversion and gives 10. "0" or a negative
                ' number passes through unchanged.
                NumPage = CType(Request("N"), Integer)
            Catch ex As Exception
                NumPage = 10
            End Try
        Else
            NumPage = 10
        End If

        Dim lstData As New ArrayList
        strSQL = "select * from tblLink where Status=" & iStatus & " and id_store=" & Id_Stores & " order by Id desc "

        ' ListView gets the page size and the unpaged query. Its result is read below as two
        ' integers at indexes 0 and 1 and a DataTable at index 2. Nothing skips to clearing the
        ' output.
        lstData = FnPagingKH3.ListView(NumPage, strSQL)
        If Not lstData Is Nothing Then
            Dim strQS, strQSNoPaging As String

            If iStatus = 0 Then
                ' strQS carries the edit key (LINK1 or LK1) and strQSNoPaging the list key (LINK
                ' or LK). Both carry the current N and Page, URL-encoded, so the links return to
                ' the same page. A missing N or Page yields an empty value.
                strQS = "L=LINK1&N=" & Server.UrlEncode(Request("N")) & "&Page=" & Server.UrlEncode(Request("Page"))
                strQSNoPaging = "L=LINK&N=" & Server.UrlEncode(Request("N")) & "&Page=" & Server.UrlEncode(Request("Page"))
            Else
                strQS = "L=LK1&N=" & Server.UrlEncode(Request("N")) & "&Page=" & Server.UrlEncode(Request("Page"))
                strQSNoPaging = "L=LK&N=" & Server.UrlEncode(Request("N")) & "&Page=" & Server.UrlEncode(Request("Page"))
            End If

            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol6(CType(lstData(0), Integer), _
                                      CType(lstData(1), Integer), _
                                      CType(lstData(2), DataTable), _
                                      strQS, strQSNoPaging)
            'Paging table
            Dim DS As DataSet
            DS = New Connector().getDataDS(strSQL, Nothing, False)
            If iStatus = 0 Then

                ' The key passed to Paging matches the L value that produced this list, so pager
                ' links stay in the same mode.
                DSSP.InnerHtml += FnPagingKH3.Paging(DS, NumPage, "LINK")
            Else
                DSSP.InnerHtml += FnPagingKH3.Paging(DS, NumPage, "LK")
            End If

        Else
            DSSP.InnerHtml = ""
        End If

    End Sub
    ''' <summary>
    ''' The layout file is read from a subfolder named by Index under the current folder, falling
    ''' back to the shared one. For Index 5 that is "&lt;folder&gt;/5/layout.xml". Any failure, such
    ''' as a missing file or no layout table, is swallowed and leaves every field at its default.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/layout.xml")
            End If
            Dim dt As DataTable
            dt = ds.Tables("layout")
            ' The id column is compared as text with the quoted Index.
            Dim dr() As DataRow = dt.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then

                ' iStore becomes 1 only when a row with the matching id exists.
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
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            ' A missing column, an empty value or text such as "abc" makes the conversion throw,
            ' so 0 is returned.
            Return CType(dr(0).Item(str).ToString, Integer)
        Catch ex As Exception
            Return CType(0, Integer)
        End Try
    End Function

    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            ' A missing column throws and returns "". A null value turns into "" through ToString.
            Return CType(dr(0).Item(str).ToString, String)
        Catch ex As Exception
            Return CType("", String)
        End Try
    End Function

End Class
