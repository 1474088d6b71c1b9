' Deletes one music record and lists the rest, page by page, for the admin screen. Page_Load stops
' at once when the session admin id is 0. Otherwise, when the request carries a numeric Id, it
' removes that tblMUSIC row's file from the upload folder and then the row itself. It then calls
' GetProduct, which renders the paged list into DSSP. GetDataXML is separate: it fills the
' display-setting fields from the matching layout.xml row through GetTextXML and GetTextXML1, and
' any value it cannot read falls back to 0 or an empty string.
Partial Class norbeno_ControlA_CtrlDSBaiHat
    Inherits System.Web.UI.UserControl
    Dim strSQL As String
    Dim RECORDS_PER_PAGE As Short
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Dim NumPage As Integer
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

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, so the guard below skips both the delete and the
        ' listing.
        Id_Stores = Session("admin")
        Dim ds As DataSet
        If Id_Stores = 0 Then
            Exit Sub
        End If

        ' CheckNumQ is used as the gate before the Id is parsed; TryParse then gives 0 for
        ' anything it cannot read.
        If FnKH3.CheckNumQ(Request("Id")) > 0 Then
            Dim strSQL As String
            Dim sDir As String
            Dim iId As Integer
            Integer.TryParse(Request("Id"), iId)
            strSQL = "select * from tblMUSIC where id=" & iId
            ds = New Connector().getDataDS(strSQL, Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                sDir = ds.Tables(0).Rows(0)("file").ToString()
                ' The file is removed before the row, and a file that is already missing does not
                ' stop the row from being deleted.
                If System.IO.File.Exists(Server.MapPath(".") & "/upload/" & sDir) Then
                    System.IO.File.Delete(Server.MapPath(".") & "/upload/" & sDir)
                End If
                ' ExecuteQuery returns False on failure, and the alert is written as a script
                ' block so the browser shows a popup.
                If New Connector().ExecuteQuery("Delete tblMUSIC where id=" & iId, Nothing, False) = False Then
                    Aler.InnerHtml = "<script>alert('Xóa tập tin không hoàn tất.')</script>"
                End If
            End If
        End If

        ' The list is built after the delete, so a removed song is not shown on the page that
        ' follows.
        GetProduct()
    End Sub

    Public Sub GetProduct()

        '---Kiem tra so link hien thi trong 1 trang neu co o Url thi se thay doi con khong thi mac dinh la 10
        If Request("N") <> "" Then NumPage = Request("N") Else NumPage = 10
        Dim Arr As New ArrayList
        strSQL = "select * from tblMUSIC where id_store=" & 1 & " order by Id desc "

        ' When ListView returns Nothing, DSSP is emptied; otherwise its first three items go to
        ' DisplayRecordCol4.
        Arr = FnPagingKH3.ListView(NumPage, strSQL)
        Dim dsChild As DataSet
        If Arr IsNot Nothing Then
            ' The two query strings differ only in their L value, and both pass N and Page through
            ' so generated links keep the current paging.
            Dim sQueryString1 As String = "L=MUSIC1&N=" & Request("N") & "&Page=" & Request("Page")

            Dim sQueryString As String = "L=MUSIC&N=" & Request("N") & "&Page=" & Request("Page")
            DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol4(Arr(0), Arr(1), Arr(2), sQueryString1, sQueryString)
            ' The same query is run again unpaged, and its full result is handed to Paging
            ' together with NumPage.
            dsChild = New Connector().getDataDS(strSQL, Nothing, False)
            DSSP.InnerHtml &= FnPagingKH3.Paging(dsChild, NumPage, "MUSIC")
        Else
            DSSP.InnerHtml = ""
        End If

    End Sub

    Public Sub GetDataXML(ByVal Index As Integer)
        ' Any error, such as a missing XML file or layout table, is swallowed and leaves the
        ' fields at their current values.
        Try
            Dim myDataSet As New DataSet

            ' Dir returns an empty string when the file is absent, so a layout.xml in the folder
            ' named by Index takes priority over the site-wide one.
            If Dir(Server.MapPath(".") & "/" & Index & "/layout.xml") <> "" Then
                myDataSet.ReadXml(Server.MapPath(".") & "/" & Index & "/layout.xml")
            Else
                myDataSet.ReadXml(Server.MapPath(".") & "/layout.xml")
            End If


            Dim MyTable2 As DataTable
            MyTable2 = myDataSet.Tables("layout") : Dim MyRow() As DataRow
            ' Only rows whose id equals Index match; with no match, none of the fields below
            ' change.
            MyRow = MyTable2.Select("id='" & Index & "'")
            If MyRow.GetLength(0) > 0 Then

                iStore = 1
                iStyleLanguage = GetTextXML(MyRow, "language")
                iLanguage = GetTextXML(MyRow, "idEng")

                sSanPham = GetTextXML1(MyRow, "sanpham")
                sSanPhamCL = GetTextXML1(MyRow, "sanphamcungloai")
                sMucTin = GetTextXML1(MyRow, "hienthi")
                sGiaThamKhao = GetTextXML1(MyRow, "giathamkhao")
                sMucTin1 = GetTextXML1(MyRow, "hienthi1")
                sSanPham1 = GetTextXML1(MyRow, "sanpham1")
                iShopping = GetTextXML(MyRow, "shopping")
                sMucTin2 = GetTextXML1(MyRow, "hienthi2")
                sSanPham2 = GetTextXML1(MyRow, "sanpham2")

                iHoa = GetTextXML(MyRow, "idHoa")
                sSP1Eng = GetTextXML1(MyRow, "sSP1Eng")
                sSP1Hoa = GetTextXML1(MyRow, "sSP1Hoa")

                ilistimgbig = GetTextXML(MyRow, "listimgbig")
                ishortnameSP = GetTextXML(MyRow, "shortnameSP")
                iVideo = GetTextXML(MyRow, "video")
                iRows = GetTextXML(MyRow, "rows")

                iShortDESCPro = GetTextXML(MyRow, "ShortDESCPro")

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads the named column of the first matched row as an Integer. For example, "3" gives 3,
    ''' while a missing column or a text such as "abc" throws and is turned into 0.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            GetTextXML = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML = 0
        End Try
    End Function
    ''' <summary>
    ''' This is the string counterpart: a missing column gives an empty string instead of an error.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            GetTextXML1 = dr(0)(str).ToString
        Catch ex As Exception
            GetTextXML1 = ""
        End Try
    End Function

End Class
