Imports System.Data
Imports System.Data.OleDb
Imports System.Web

Public Class store_solredex1_CtrlTimKiemKH
    Inherits System.Web.UI.UserControl

    Protected WithEvents aSP As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents xemtrang As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Text1 As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnXem As System.Web.UI.WebControls.Button
    Protected WithEvents xt As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hienthi As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents DDListNPage As System.Web.UI.WebControls.DropDownList
    Protected WithEvents asp1 As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents HT As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents NP As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Aselect As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents Aselect1 As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents DSSP As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div4 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Row1 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Row2 As System.Web.UI.HtmlControls.HtmlGenericControl

    Dim strSQL As String
    ' Biến riêng (Reserved Variables):
    Dim cConn As New clsConnectKH3

    ' Các hằng số (Const):
    Const MODE_DEFAULT As Short = 1
    Const MODE_RESULTS As Short = 2
    Const DB_NAME As String = "dsPaging.mdb"

    ' Các biến (Variables):

    Dim RECORDS_PER_PAGE As Int16
    Dim nMode As Int16
    Dim Script_Name As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Dim NumPage As Integer
    Public FlagDetail As Integer = 0
    Dim iStore As Integer = 0
    Dim iStyleLanguage As Integer = 0
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim iEffectFlower As Integer = 0
    Dim iBannerTopMoving As Integer = 0
    Dim sSanPham As String = ""
    Dim sSanPhamCL As String = ""
    Dim sMucTin As String = ""
    Dim sMucTin1 As String = ""
    Dim sMucTin2 As String = ""
    Dim ishortnameSP As Integer = 0
    Dim sSanPham1 As String = ""
    Dim sSanPham2 As String = ""

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strid_Global As String = ""
        Dim strStyleFind As String = ""
        Row1.Visible = True
        Row2.Visible = True
        ' CInt turns a missing Session("index") into 0, and store 0 then gets the Vietnamese
        ' defaults because only stores 2 and 3 are translated below.
        Id_Stores = CInt(Session("index"))
        ' Loads the store's layout values (product labels, language flags) into the fields before
        ' anything reads them.
        GetDataXML(Id_Stores)
        ' The page size is reset to 25 on every request; LoadDSSP or the page-size handler may
        ' replace it later in the same request.
        NumPage = 25
        RECORDS_PER_PAGE = CShort(NumPage)
        strStyleFind = Request("ST")
        Me.ViewState("StyleFind") = strStyleFind
        ' When the page box holds a number, loading is left to btnXem_Click or
        ' DDListNPage_SelectedIndexChanged. ASP.NET raises those postback events after Load, so
        ' they run LoadDSSP with the submitted values.
        If (Me.Text1.Value = "") Then
            LoadDSSP()
        End If

        ' By now LoadDSSP may have overwritten ViewState("StyleFind") with 1, so this read can
        ' differ from the ST query value stored above.
        strStyleFind = CStr(Me.ViewState("StyleFind"))
        ' Swallows the Enter key in the page box so pressing it does not submit the form; the user
        ' has to press the button.
        FnKH3.AddHtmlAttribute(Me.Text1, "onkeydown", "if(event.which || event.keyCode){if ((event.which == 13) || (event.keyCode == 13)) {return false;}} else {return true;}; ")
        If (Id_Stores = 2) Then
            ' The translations only take effect if the markup holds these exact Vietnamese words.
            ' Store 2 also shows the HTML-encoded search keyword after the heading.
            aSP.InnerHtml = aSP.InnerHtml.Replace("Tìm kiếm", "find")
            aSP.InnerHtml &= ": " & Server.HtmlEncode(Request("k"))
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "See page:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  Go  ")
            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "Display: ")
            asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "products")
            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "All select")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "Unselect")
        ElseIf (Id_Stores = 3) Then
            aSP.InnerHtml = aSP.InnerHtml.Replace("SẢN PHẨM", "產品")
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "見網頁:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  離去  ")
            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "顯示: ")
            asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "產品")
            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "所有選擇")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "取消")
        End If
    End Sub
    Function GetStore(ByVal Index As Integer) As Integer
        Try
            Dim dr1() As DataRow
            Dim ds As New DataSet
            ' Dir returns an empty string when the file does not exist, so a store without its own
            ' layout.xml reads the shared one.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout") ' Get the table layout
            ' The filter compares id as text, so Index 12 matches only a row whose id is exactly
            ' "12".
            dr1 = dt.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                ' The result is 0 when no row matches and -1 when reading or converting fails, for
                ' example when idEng is blank or not numeric.
                GetStore = CInt(dr1(0).Item("idEng").ToString)
            Else
                GetStore = 0
            End If
        Catch ex As Exception
            GetStore = -1
        End Try
    End Function
    Function GetStore1(ByVal Index As Integer) As Integer
        Try
            Dim dr1() As DataRow
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ' Unlike GetStore and Getlanguage, a store without its own layout.xml returns 0
                ' here rather than using the shared file.
                Return 0
            End If
            Dim dt As DataTable = ds.Tables("layout") ' Get the table layout
            dr1 = dt.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                GetStore1 = CInt(dr1(0).Item("idHoa").ToString)
            Else
                GetStore1 = 0
            End If
        Catch ex As Exception
            GetStore1 = -1
        End Try
    End Function
    Function Getlanguage(ByVal Index As Integer) As Integer
        Try
            Dim dr1() As DataRow
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout") ' Get the table layout
            dr1 = dt.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                Getlanguage = CInt(dr1(0).Item("language").ToString)
            Else
                Getlanguage = 0
            End If
        Catch ex As Exception
            Getlanguage = -1
        End Try
    End Function
    ''' <summary>
    ''' Runs the keyword search for the current store and works out the requested page. It writes
    ''' that page's products, pager and totals into the controls, then translates fixed Vietnamese
    ''' labels for stores 2 and 3. The function result is never assigned, so it returns 0.
    ''' </summary>
    Function LoadDSSP() As Integer
        Dim ds As DataSet
        Dim dt As DataTable
        Dim B, P, L, TC, iStart, iEnd As Integer
        ' Session("Search") keeps the last keyword so paging requests without k still search the
        ' same term.
        Dim Key_words As String = Session("Search")
        Dim Where_Logic As String
        Dim Where_Value As String
        Dim StyleFind As String = Session("Style")
        ' Bắt sự kiện nhấn nút tìm kiếm:
        If Request("k") <> "" And Request("k") <> "Nhập từ khóa để tìm" And Request("k") <> "Enter keyword..." And Request("k") <> "輸入關鍵字..." Then
            Session("Search") = Request("k")
            Key_words = Request("k")

        Else
            Key_words = CStr(Session("Search"))
        End If
        ' This overrides the session value. StyleFind is therefore always 1 when it reaches
        ' BuildPager and the 3-to-5 checks below.
        StyleFind = 1
        ' Xác định vị trí trang:
        If Text1.Value <> "" Then
            ' A typed page number also makes the dropdown the source of the page size; a
            ' non-numeric dropdown text falls back to 5 per page.
            If IsNumeric(Text1.Value) Then
                P = CInt(Text1.Value)
                If IsNumeric(DDListNPage.SelectedItem.Text) Then
                    Session("twocol") = Me.DDListNPage.Text
                    NumPage = CInt(DDListNPage.Text)
                Else
                    NumPage = 5
                End If
            Else
                ' An invalid page number stops here before any query, so the results area keeps
                ' whatever the markup already held.
                HT.InnerHtml = "<font style='color:Red'>Số trang không hợp lệ.</font>"
                Exit Function
            End If
        Else '  Được truyền bằng hàm Response.Redirect("asp1.aspx?Page=" & TotalPage)
            ' A missing Page value converts to 0, which the range check below turns into page 1.
            P = System.Convert.ToInt32(Request.QueryString("Page"))
        End If
        ' NumPage must fit in Int16; this conversion sits outside the Try, so an error here is not
        ' caught.
        RECORDS_PER_PAGE = CShort(NumPage)
        ' Gán lại ViewState("StyleFind")
        Me.ViewState("StyleFind") = StyleFind
        ' Khởi tạo các biến lọc (Where_Logic, Where_Value)
        Where_Logic = ""
        Where_Value = ""
        Dim strwhere As String = ""

        ' The same named parameter appears three times. SqlClient binds one value to every
        ' occurrence, so a single AddWithValue covers all three LIKE tests.
        strwhere = "TblProduct.Name Like @Key_words" & _
                       " Or TblProduct.Detail Like @Key_words" & _
                       " Or TblProduct.ShortDetail Like @Key_words"
        strSQL = "SELECT     TblProduct.Id, TblProduct.Id_Global, TblProduct.Name, TblProduct.Detail, "
        strSQL &= " TblProduct.ShortDetail,  TblProduct.Image, TblProduct.Code, TblProduct.NewPrice, "
        strSQL &= " TblProduct.UnitPrice,  convert(nvarchar(10),TblProduct.DateCreate,103) as DateCreate, TblProduct.Status "
        strSQL &= " FROM     tblGlobal as a inner join TblProduct ON a.Id = TblProduct.Id_global "
        ' Id_Stores is an Integer, so only digits are concatenated into the SQL text.
        strSQL &= " Where (" & strwhere & _
              ") AND a.Id_Store = " & Id_Stores
        Try
            ' Tạo bảng dataset:
            Dim da As New SqlClient.SqlDataAdapter(strSQL, cConn.Conn)
            ' Wildcards go on both sides: keyword "lamp" becomes "%lamp%" and matches it anywhere
            ' in the name, detail or short detail. An empty keyword becomes "%%".
            da.SelectCommand.Parameters.AddWithValue("@Key_words", "%" & Key_words & "%")
            ds = New DataSet
            da.Fill(ds)
            ' dt chứa dataset:
            dt = ds.Tables(0)
            ' TC là tổng số bản tin:
            TC = dt.Rows.Count
            If TC > 0 Then
                ' Xác định số trang:
                TC = dt.Rows.Count
                ' This is ceiling division. For example, 53 rows at 25 per page give 53 \ 25 = 2
                ' with remainder 3, so B becomes 3.
                B = TC \ RECORDS_PER_PAGE
                If TC Mod RECORDS_PER_PAGE > 0 Then
                    B = B + 1
                End If
                ' Xác định vị trí trang (p)
                If P < 1 Or P > B Then P = 1
                ' Hiển thị thông tin ds trang:
                Div4.InnerHtml = "Trang <b>" & P.ToString() & "</b>/" & B.ToString() & "&nbsp;&nbsp;&nbsp;"
                ' Div4 gets the pager line and NP a plain copy of the page count; both start with
                ' "Trang", which the store-2 and store-3 branches translate later.
                NP.InnerHtml = "Trang <b>" & P.ToString() & "</b>/" & B.ToString()
                ' Tạo danh sách trang
                ' L là số lượng trang tối đa hiển thị ở bên trái danh sách trang:
                L = B
                ' Pager links are added only for more than one page. With a single page Div4 is
                ' emptied entirely, including its "Trang x/y" label.
                If B > 1 Then
                    Div4.InnerHtml &= cConn.BuildPager("Search", P, Id_Stores, StyleFind, Script_Name, NumPage, 2, B, L)
                Else
                    Div4.InnerHtml = ""
                End If
                ' These are zero-based row indexes. Page 3 at 25 per page gives iStart 50 and iEnd
                ' 74, and with 53 rows iEnd is clamped to 52.
                iStart = RECORDS_PER_PAGE * (P - 1)
                ' iEnd là vị trí bản ghi kết thúc của trang hiện tại:
                iEnd = iStart + RECORDS_PER_PAGE - 1

                If iEnd > TC - 1 Then iEnd = TC - 1

                ' Hiển thị nội dung bản tin lên trang web.
                Dim s As String = "", G As String = ""
                ' The rows are rendered as HTML and placed into DSSP, so the translations below
                ' work on the rendered text.
                s = DisplayRecord(iStart, iEnd, dt, Script_Name, Id_Stores, FlagDetail, Session("Search"))
                DSSP.InnerHtml = s
                HT.InnerHtml = cConn.DisplayTotalRec(P, DDListNPage, TC)
                ' Row2 holds the no-match message, so it is hidden when there are results; Row1 is
                ' hidden instead when there are none.
                Row2.Visible = False
            Else
                Row1.Visible = False


                If Id_Stores = 2 Then
                    If StyleFind >= 3 And StyleFind <= 5 Then
                    Else
                        ' The stored keyword is HTML-encoded before it is shown inside the
                        ' message.
                        Row2.InnerHtml = "<B>Sorry ! There was no match for <FONT color=#ff7f00>'" & Server.HtmlEncode(Session("Search")) & "'</FONT>. Please try searching again.</B>"
                    End If

                ElseIf Id_Stores = 3 Then
                    If StyleFind >= 3 And StyleFind <= 5 Then
                    Else
                        Row2.InnerHtml = "<B>對不起 ! 沒有比賽 <FONT color=#ff7f00>'" & Server.HtmlEncode(Session("Search")) & "'</FONT>. 請嘗試再次進行搜尋.</B>"
                    End If
                Else
                    If StyleFind >= 3 And StyleFind <= 5 Then
                    Else
                        Row2.InnerHtml = "<B>Xin lỗi ! Hệ thống không tìm thấy sản phẩm/dịch vụ với từ khóa <FONT color=#ff7f00>" & Server.HtmlEncode(Session("Search")) & "</FONT></B>"
                    End If
                End If

            End If
            ' Reloads the layout values that the replacements below depend on (sSanPham,
            ' sSanPham1, sSanPham2, sMucTin, sMucTin2).
            GetDataXML(Id_Stores)
            If Id_Stores = 2 Then

                ' If the store's layout names its own product label, that label is swapped for the
                ' store-2 variant; otherwise the built-in heading is translated.
                If sSanPham <> "" Then
                    aSP.InnerHtml = aSP.InnerHtml.Replace(sSanPham, sSanPham1)
                Else
                    aSP.InnerHtml = aSP.InnerHtml.Replace("SẢN PHẨM", "PRODUCTS")
                End If

                HT.InnerHtml = Me.HT.InnerHtml.Replace("Hiện thị", "Display")
                HT.InnerHtml = Me.HT.InnerHtml.Replace("trong trang số", "in total")
                HT.InnerHtml = Me.HT.InnerHtml.Replace("sản phẩm", "products")
                Me.NP.InnerHtml = Me.NP.InnerHtml.Replace("Trang", "Page")
                ' Adds lng=2 to each relative link in the results, so detail pages open in
                ' English. It is skipped when "?lng=2" already appears past the first character.
                If Me.DSSP.InnerHtml.IndexOf("?lng=2") <= 0 Then Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("href='?", "href='?lng=2&")
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("Cập nhật:", "Update:")
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("Chi tiết...", "Detail...")
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("Đơn giá", "Price")
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("Đặt hàng", "Order")
                Me.Div4.InnerHtml = Me.Div4.InnerHtml.Replace("Trang ", "Page ")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Tìm kiếm sản phẩm trong mục:", "Search products in")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Tên sản phẩm", "Name")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Mã sản phẩm", "Code")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Chi tiết sản phẩm", "Detail")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá cũ", "Old Price")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá mới", "New Price")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá khuyến mãi", "Saleoff Price")
            ElseIf Id_Stores = 3 Then

                If sSanPham <> "" Then
                    aSP.InnerHtml = aSP.InnerHtml.Replace(sSanPham, sSanPham2)
                Else
                    aSP.InnerHtml = aSP.InnerHtml.Replace("SẢN PHẨM", "產品")
                End If
                HT.InnerHtml = Me.HT.InnerHtml.Replace("Hiện thị", "顯示")
                HT.InnerHtml = Me.HT.InnerHtml.Replace("trong trang số", "在總")

                ' A custom item label from the layout replaces both the asp1 text and the word
                ' "sản phẩm" in the totals line.
                If sMucTin2 <> "" Then
                    asp1.InnerHtml = sMucTin2
                    HT.InnerHtml = Me.HT.InnerHtml.Replace("sản phẩm", sMucTin2)
                Else
                    HT.InnerHtml = Me.HT.InnerHtml.Replace("sản phẩm", "產品")
                End If

                Me.NP.InnerHtml = Me.NP.InnerHtml.Replace("Trang", "頁")
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("Cập nhật:", "更新:")
                ' This match has to stay identical to the "Xem chi tiết" link text that
                ' DisplayRecord writes.
                Me.DSSP.InnerHtml = Me.DSSP.InnerHtml.Replace("<b>Xem chi tiết</b>", "<b>詳細...</b>")
                Me.Div4.InnerHtml = Me.Div4.InnerHtml.Replace("Trang ", "頁 ")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Tìm kiếm sản phẩm trong mục:", "搜索產品")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Tên sản phẩm", "名字")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Mã sản phẩm", "碼")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Chi tiết sản phẩm", "詳細")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá cũ", "Old Price")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá mới", "新價格")
                Me.aSP.InnerHtml = Me.aSP.InnerHtml.Replace("Giá khuyến mãi", "Saleoff Price")
            Else
                ' Other stores keep Vietnamese; only the totals wording is corrected, and a custom
                ' item label is applied when the layout has one.
                HT.InnerHtml = Me.HT.InnerHtml.Replace("Hiện thị", "Hiển thị")
                HT.InnerHtml = Me.HT.InnerHtml.Replace("trong trang số", "trong tổng số")

                If sMucTin <> "" Then
                    asp1.InnerHtml = sMucTin
                    HT.InnerHtml = Me.HT.InnerHtml.Replace("sản phẩm", sMucTin)
                End If

            End If
        Catch Exp As Exception
            ' Any failure in the query or rendering shows a generic error in Row2 and hides the
            ' results row.
            TC = 0
            Row2.InnerHtml = "<B>Xin lỗi ! Hệ thống đang gặp lỗi khi tìm kiếm, vui lòng thử lại sau.</B>"
            Row2.Visible = True
            Row1.Visible = False
        End Try
    End Function
    ''' <summary>
    ''' Runs after Page_Load on postback. The chosen size is stored in NumPage and Session("twocol")
    ''' before the reload, and LoadDSSP uses that NumPage when the page box is empty.
    ''' </summary>
    Protected Sub DDListNPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDListNPage.SelectedIndexChanged
        Try
            If IsNumeric(DDListNPage.SelectedItem.Text) Then
                ' Chuyển hướng đến trang tin tức mới (2 chế độ: Hiển thị bản ghi mới & tìm kiếm):
                NumPage = CInt(DDListNPage.SelectedItem.Text)
                Session("twocol") = NumPage
                ' Errors are ignored here, so a failed reload leaves whatever Page_Load rendered.
                LoadDSSP()
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    Protected Sub btnXem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXem.Click
        Try
            ' A non-numeric page-size entry makes the button do nothing.
            If IsNumeric(DDListNPage.SelectedItem.Text) Then
                LoadDSSP()
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the layout fields from the store's layout.xml, or from the shared file when the store
    ''' has none. If there is no matching row, or the file or table cannot be read, the fields keep
    ''' their defaults of 0 and "".
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim dr1() As DataRow
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout") ' Get the table layout
            dr1 = dt.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                ' iStore is set to 1 only when a row for this store exists.
                iStore = 1
                ' Each value is read separately, so a missing or non-numeric column gives 0 (or ""
                ' for text) without affecting the others.
                iLanguage = GetTextXML(dr1, "language")
                idEng = GetTextXML(dr1, "idEng")
                iHoa = GetTextXML(dr1, "idHoa")
                sSanPham = GetTextXML1(dr1, "sanpham")
                sSanPham1 = GetTextXML1(dr1, "sanpham1")
                sSanPham2 = GetTextXML1(dr1, "sanpham2")
                sSanPhamCL = GetTextXML1(dr1, "sanphamcungloai")
                sMucTin = GetTextXML1(dr1, "hienthi")
                sMucTin1 = GetTextXML1(dr1, "hienthi1")
                sMucTin2 = GetTextXML1(dr1, "hienthi2")
                ishortnameSP = GetTextXML(dr1, "shortnameSP")
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads a numeric column from the first row; a missing column, an empty array or a non-numeric
    ''' value all give 0.
    ''' </summary>
    Function GetTextXML(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            GetTextXML = CInt(dr(0).Item(str).ToString)

        Catch ex As Exception
            GetTextXML = 0
        End Try
    End Function
    ''' <summary>
    ''' Text version of GetTextXML; any failure gives an empty string.
    ''' </summary>
    Function GetTextXML1(ByVal dr As DataRow(), ByVal str As String) As String
        Try
            GetTextXML1 = dr(0).Item(str).ToString
        Catch ex As Exception
            GetTextXML1 = ""
        End Try
    End Function

    'khởi tạo display record
    Function DisplayRecord(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer, ByVal FlagDetail As Integer, ByVal strSearch As String) As String
        Dim i As Integer, strImages As String = "", strPrice As String = ""
        Dim strNameDetail As String = "", strHref As String = "", strContent As String = ""
        Dim strContentName As String = "", strLink As String = "", strName As String = ""
        Dim timage As String = "", timageL As String = "", imagelink As String = ""
        Dim dGiaGoc As Double = 0
        ' Both bounds are inclusive and must be valid row indexes of DT, which LoadDSSP ensures by
        ' clamping nEnd to the last row.
        For i = nStart To nEnd
            strNameDetail = "?L=ChiTietSP&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(i).Item("id").ToString
            strHref = "?L=Box&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & _
            "&DSSP=" & DT.Rows(i).Item("id").ToString & _
            "&N=" & Request("N") & "&Mode=" & Request("Mode") & "&Page=" & Request("Page")
            ' An image value of N/A in any letter case uses the placeholder picture; other values
            ' are file names under the store's sanpham folder.
            If DT.Rows(i).Item("image").ToString.ToUpper = "N/A" Then
                strImages = "store/images/no-pic/np3.gif"
            Else
                strImages = Id_Stores & "/sanpham/" & DT.Rows(i).Item("Image").ToString
            End If
            strContentName &= "<div class='item-padding'></div>"
            strContentName &= "<div class='item-e-store-list'>"
            strContentName &= "<table width='100%'><tr>"
            strContentName &= "<td width=100 height=100 class='imaborder'>"
            ' The image cell is filled only when the path contains a dot after its first
            ' character. An empty Image value gives a path such as "2/sanpham/" and leaves the
            ' cell blank.
            If strImages.LastIndexOf(".") > 0 Then
                ' This runs one database query per displayed row to find the large image used for
                ' the hover preview.
                imagelink = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(i).Item("id").ToString))
                If imagelink.LastIndexOf(".") > 0 Then
                    ' When a large image exists, hovering the thumbnail shows it 300 pixels wide
                    ' through the ddrivetipMK script functions.
                    strLink = " onmouseover=""ddrivetipMK('<img src=" & imagelink & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
                Else
                    strLink = ""
                End If
                strContentName &= "<a " & strLink & " href='" & strNameDetail & "'>"
                strContentName &= "<img alt='' src='" & strImages & "' />"
                strContentName &= "</a>"
            End If
            strContentName &= "</td>"
            strContentName &= "<td width=10> </td>"
            strContentName &= "<td valign='top'><span class='item-name'>"
            strName = DT.Rows(i).Item("Name").ToString
            strName = strName.Replace("'", "\'")
            strName = strName.Replace("""", "&quot;")
            strContentName &= "<a href='?L=ChiTietSP&DMSP=" & DT.Rows(i).Item("id_global").ToString & _
            "&DSSP=" & DT.Rows(i).Item("id").ToString & _
            "'>"
            ' The product name is HTML-encoded where it appears as link text.
            strContentName &= Server.HtmlEncode(DT.Rows(i).Item("Name").ToString)
            strContentName &= "</a>"
            strContentName &= "</span><br />"
            strPrice = FnKH3.SetPrice(DT.Rows(i).Item("NewPrice"), DT.Rows(i).Item("UnitPrice").ToString)
            If strPrice.Length > 0 Then
                ' Commas are stripped before parsing, so "1,250,000" is read as 1250000. A result
                ' of 0.1 or less is treated as no price and the price line is omitted.
                If Double.Parse(strPrice.Replace(",", "")) > 0.1 Then
                    strPrice += " " & DT.Rows(i).Item("UnitPrice")
                Else
                    strPrice = "N/A"
                End If
            Else
                strPrice = "N/A"
            End If
            If Not strPrice.Equals("N/A") Then
                strContentName &= "Giá tham khảo: <span class='estore-name'><a>" & strPrice & "</a></span><br />"
            End If
            ' Carriage returns in the short description become line breaks; the text is inserted
            ' without encoding.
            strContentName &= DT.Rows(i).Item("shortdetail").ToString.Replace(vbCr, "<br>")
            strContentName &= "<br /><br />"
            ' The Chinese branch of LoadDSSP replaces this exact markup, so both strings must stay
            ' the same.
            strContentName &= "<a href='" & strNameDetail & "'><b>Xem chi tiết</b></a>"
            strContentName &= "</td>"
            strContentName &= "</tr></table>"
            strContentName &= "</div>"
        Next i
        Return strContentName
    End Function
    ''' <summary>
    ''' Returns the imageL value of the first row returned by dvt_LoadSmallImage for the product id.
    ''' It returns an empty string when there are no rows or the call fails.
    ''' </summary>
    Function LoadSmallImage(ByVal Index As Integer) As String
        Dim dsProduct As New DataSet()
        Dim tFullImage As String = ""
        Try
            Dim daf As New SqlClient.SqlDataAdapter("dvt_LoadSmallImage", cConn.Conn)
            ' The id parameter is added by the connection helper, which returns the adapter that
            ' is then filled.
            daf = cConn.AddIdParameter(daf, Index)
            dsProduct = New DataSet
            daf.Fill(dsProduct)
            If dsProduct.Tables(0).Rows.Count > 0 Then
                daf.Dispose()
                daf = Nothing
                Return dsProduct.Tables(0).Rows(0).Item("imageL").ToString

            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""

        End Try

    End Function
End Class
