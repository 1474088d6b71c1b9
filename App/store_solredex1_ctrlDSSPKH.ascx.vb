Imports System.Data.SqlClient
Imports System.Data
Imports System.Configuration

Partial Class store_solredex1_ctrlDSSPKH
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Connection holder used by LoadSmallImage; the catch blocks of DisplayRecord4 and
    ''' DisplayRecord4a close its connection before they return "Error".
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    Const MODE_DEFAULT As Short = 1
    Const MODE_RESULTS As Short = 2
    ''' <summary>
    ''' Rows per page used in ListView's paging arithmetic. It is not kept in ViewState, so on each
    ''' request it must be set from NumPage (in LoadDataSP or in one of the dropdown handlers)
    ''' before ListView runs.
    ''' </summary>
    Dim RECORDS_PER_PAGE As Short

    ''' <summary>
    ''' Layout settings read from layout.xml by GetDataXML. They keep these defaults (0 or "") when
    ''' the file, the matching row or a single column is missing. ListView and SetLanguagePro read
    ''' them to choose the renderer and the label text.
    ''' </summary>
    Dim nMode As Short
    Dim Script_Name As String

    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    ''' <summary>
    ''' Page size chosen for the list. It is kept in ViewState under "N" between postbacks and
    ''' mirrored into RECORDS_PER_PAGE.
    ''' </summary>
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
    ''' <summary>
    ''' Set to True by GetDataKH when the customer file has a row for the requested id.
    ''' </summary>
    Dim booKhachhang As Boolean

    ''' <summary>
    ''' Password text loaded by GetDataKH. btnEnter_ServerClick compares it with the typed value.
    ''' </summary>
    Dim sPassword As String = ""
    Dim iKH As Integer = 0

    ''' <summary>
    ''' The control renders only when the query value L is "DMSP"; for any other value Load exits
    ''' and the markup is left as declared. The store id comes from Session("index"). The layout
    ''' must be read before LoadDataSP, because ListView picks its renderer from the layout flags
    ''' that GetDataXML fills.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Request("L") = "DMSP") Then
            Id_Stores = Session("index")
            Call GetDataXML(Id_Stores)
        Else
            Exit Sub
        End If

        ' Builds the product list on first load. On postbacks it only restores state, and the
        ' page-size handlers redraw later in the event cycle.
        LoadDataSP()
        DSSP.Visible = True
        Div4.Visible = True
        ' The title text from FnKH3.LoadTitle has every occurrence of "color" removed before it is
        ' shown.
        aSP.InnerHtml = FnKH3.LoadTitle.Replace("color", "")

        ' Stores 2 and 3 get their static labels swapped into English and Chinese by plain string
        ' replacement on the rendered markup. This runs after LoadDataSP, so on first load it also
        ' reaches the product HTML that ListView put into DSSP.
        If (Id_Stores = 2) Then
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "See page:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  Go  ")


            ' Client-side guard on the page-number box: if the script function CheckNum1 rejects
            ' the typed value, the box is reset to "1".
            Text1.Attributes.Add("onchange", "if (CheckNum1(this.value)==false) { this.value='1'; };")

            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "Display: ")
            ' When the layout supplies its own item label (hienthi), asp1 takes the English
            ' variant (hienthi1) outright. Otherwise only the default Vietnamese word is replaced.
            If (sMucTin <> "") Then
                asp1.InnerHtml = sMucTin1
                asp1.InnerHtml = asp1.InnerHtml.Replace(sMucTin, sMucTin1)
            Else
                asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "products")
            End If

            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "All select")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "Unselect")

            ' The product renderers emit Vietnamese captions, so the English words are substituted
            ' into the finished DSSP markup here. SetLanguagePro does the same for the captions it
            ' handles.
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Đơn giá", "Price")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Cập nhật", "Update")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Đặt hàng", "Order")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Chi tiết...", "Detail...")
        ElseIf Id_Stores = 3 Then
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "見網頁:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  離去  ")


            Text1.Attributes.Add("onchange", "if (CheckNum1(this.value)==false) { this.value='1'; };")
            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "顯示: ")

            ' Same label logic as store 2, using the hienthi2 variant from the layout.
            If sMucTin <> "" Then
                asp1.InnerHtml = sMucTin2
                asp1.InnerHtml = asp1.InnerHtml.Replace(sMucTin, sMucTin2)
            Else
                asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "產品")
            End If

            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "所有選擇")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "取消")

            ' For store 3 only these two DSSP captions are replaced here; the link captions and
            ' tooltips are handled in SetLanguagePro.
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Giá tham khảo", "參考價格")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Cập nhật", "更新")
        End If

    End Sub


    ''' <summary>
    ''' Validates the category id from the query and fixes the page size at 30. It saves the state
    ''' in ViewState and renders the list only when the page is not a postback. On postback the
    ''' DDListNPage and btnXem handlers call ListView after Load, so rendering here as well would
    ''' build the list twice. The values are then read back from ViewState, which also restores them
    ''' when this is called without L=DMSP, as btnEnter_ServerClick does.
    ''' </summary>
    Public Sub LoadDataSP()
        If (Request("L") = "DMSP") Then
            ' A non-numeric DMSP stops the whole response after writing the error message, so
            ' nothing below runs.
            If Not IsNumeric(Request("DMSP")) Then
                Response.Write("Đường dẫn trang web Chi Tiết Sản Phẩm không hợp lệ.")
                Response.End()
            Else
                Id_Global = CInt(Request("DMSP"))
            End If

            ' The page size is reset to 30 on every request that carries L=DMSP. A size picked in
            ' the dropdown takes effect only because its handler overwrites NumPage,
            ' ViewState("N") and RECORDS_PER_PAGE afterwards.
            NumPage = 30
            RECORDS_PER_PAGE = NumPage

            ViewState("Id_Stores") = Id_Stores
            ViewState("Id_Global") = Id_Global
            ViewState("N") = NumPage
            ViewState("Script_Name") = Script_Name
            If IsPostBack = False Then Call ListView()
        End If
        ' Reads back the ViewState values. When the L=DMSP branch ran, these are the values just
        ' written. Otherwise they come from the previous request's ViewState.
        Id_Stores = ViewState("Id_Stores")
        Id_Global = ViewState("Id_Global")
        NumPage = ViewState("N")
        Script_Name = ViewState("Script_Name")


        ' Suppresses the Enter key (code 13) in the page-number box so the browser does not submit
        ' the form from it; pages are changed through btnXem instead.
        FnKH3.AddHtmlAttribute(CType(Text1, Object), "onkeydown", "if(event.which || event.keyCode){if ((event.which == 13) || (event.keyCode == 13)) {return false;}} else {return true;}; ")

    End Sub

    ''' <summary>
    ''' Loads the store's own store/&lt;Index&gt;/layout.xml, or the shared store/layout.xml when
    ''' that file is absent. It takes the row of the "layout" table whose id equals Index and copies
    ''' its columns into the setting fields. For example, Index 3 reads .../store/3/layout.xml if it
    ''' exists. Any exception is swallowed, so a missing table leaves every setting at its default.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim myDSet As New DataSet
            Dim filePath As String = Server.MapPath(".") + "/store/" + CStr(Index) + "/layout.xml"
            Dim filePath1 As String = Server.MapPath(".") + "/store/layout.xml"
            ' Dir returns an empty string when no normal file exists at the path, which selects
            ' the shared fallback.
            If Dir(filePath, FileAttribute.Normal) <> "" Then
                myDSet.ReadXml(filePath)
            Else
                myDSet.ReadXml(filePath1)
            End If
            Dim TableLayout As DataTable = myDSet.Tables("layout")

            Dim dr() As DataRow

            ' The id column is matched as quoted text, so the row whose id is '2' is selected for
            ' store 2.
            dr = TableLayout.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                ' Marks that a layout row was found for this store.
                iStore = 1
                iStyleLanguage = GetTextXML(dr, "language")
                iLanguage = GetTextXML(dr, "idEng")
                sSanPham = GetTextXML1(dr, "sanpham")
                sSanPhamCL = GetTextXML1(dr, "sanphamcungloai")
                sMucTin = GetTextXML1(dr, "hienthi")
                iKH = GetTextXML(dr, "idKH")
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
    ''' Reads a column of the first matched row as text and converts it implicitly to Integer. A
    ''' missing column, empty text or non-numeric text throws and yields 0; for example "1" gives 1
    ''' and "" gives 0.
    ''' </summary>
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return dr(0)(str).ToString
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Text variant of GetTextXML. A missing column throws and yields "", and a DBNull value also
    ''' becomes "" through ToString.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Decides which page to show, loads every product of the store and category through
    ''' dvt_LoadDSSP, and computes the zero-based row range for that page. It then renders the range
    ''' with one of the DisplayRecord variants, post-processes the HTML and applies the language
    ''' changes. An explicit number typed into Text1 takes priority over the Page query value. No
    ''' value is returned.
    ''' </summary>
    Private Function ListView() As Integer

        Dim nPage As Integer
        Dim iPage As Integer
        ' A typed page number wins. Non-numeric input shows the red message and leaves the list as
        ' it is.
        If Text1.Value <> "" Then
            If IsNumeric(Text1.Value) Then
                iPage = CType(Text1.Value, Integer)
            Else
                HT.InnerHtml = "<font style='color:Red'>Số trang không hợp lệ.</font>"
                Exit Function
            End If
        Else
            ' TryParse leaves iPage at 0 when Page is missing or non-numeric. The range check
            ' further down then turns 0 into page 1.
            Integer.TryParse(Request.QueryString("Page"), iPage) ' so trang can hien thi
            ' Keeps the dropdown in step with NumPage for the sizes it lists (1, 2, 5, 10, 15, 20,
            ' 50 map to indices 0 to 6). The default 30 matches none of these, so the selection
            ' stays as it was.
            If NumPage = 1 Then
                DDListNPage.SelectedIndex = 0
            ElseIf NumPage = 2 Then
                DDListNPage.SelectedIndex = 1
            ElseIf NumPage = 5 Then
                DDListNPage.SelectedIndex = 2
            ElseIf NumPage = 10 Then
                DDListNPage.SelectedIndex = 3
            ElseIf NumPage = 15 Then
                DDListNPage.SelectedIndex = 4
            ElseIf NumPage = 20 Then
                DDListNPage.SelectedIndex = 5
            ElseIf NumPage = 50 Then
                DDListNPage.SelectedIndex = 6
            End If

        End If

        Dim dispend, totalpage, currentpage, rowscount, start As Integer
        Try
            Dim strSQL As String = ""
            strSQL = "dvt_LoadDSSP"
            Dim myDataAdapter As New SqlDataAdapter(strSQL, (New Connector).conn)
            ' The store id and category id are added as parameters of the dvt_LoadDSSP command by
            ' FnKH3.AddStoreProductParameters.
            myDataAdapter = FnKH3.AddStoreProductParameters(myDataAdapter, Id_Stores, Id_Global)
            Dim myDataSet As New DataSet
            myDataAdapter.Fill(myDataSet)

            Dim myDataTable As DataTable

            myDataTable = myDataSet.Tables(0)

            rowscount = myDataTable.Rows.Count

            If rowscount > 0 Then

                'Tim total page
                totalpage = rowscount \ RECORDS_PER_PAGE

                ' Ceiling division for the page count. For 65 rows at 30 per page, 65 \ 30 = 2 and
                ' 65 Mod 30 = 5, so there are 3 pages. A requested page outside 1..totalpage, such
                ' as 5 of 3 or 0, is then replaced by 1.
                If rowscount Mod RECORDS_PER_PAGE > 0 Then totalpage += 1
                'if the page which needs display > total page
                If iPage < 1 Or iPage > totalpage Then iPage = 1

                ' Writes the "Trang x/y" page indicator into both Div4 and NP. Div4 gets the pager
                ' links appended when there is more than one page.
                Div4.InnerHtml = "Trang <b>" + iPage.ToString + "</b>/" + totalpage.ToString + "&nbsp;&nbsp;&nbsp;"
                NP.InnerHtml = "Trang <b>" + iPage.ToString + "</b>/" + totalpage.ToString
                ' currentpage is handed to the pager as the total page count, not the page being
                ' shown; iPage carries that.
                currentpage = totalpage
                If totalpage > 1 Then ' Display Page at below
                    Div4.InnerHtml &= FnKH3.BuildPagerWithProduct("DMSP", iPage, Id_Stores, Script_Name, NumPage, 2, totalpage, currentpage, Id_Global)
                Else
                    ' With a single page, Div4 is emptied so that neither the indicator nor the
                    ' pager appears there.
                    Div4.InnerHtml = ""

                End If

                ' Converts the one-based page to inclusive zero-based row indices. At 30 per page,
                ' page 2 covers rows 30 to 59. With 65 rows, page 3 starts at 60 and its end is
                ' clamped from 89 to 64.
                start = CType((RECORDS_PER_PAGE * (iPage - 1)), Integer)
                nPage = start + RECORDS_PER_PAGE - 1
                If nPage > CInt(rowscount - 1) Then nPage = CInt(rowscount - 1)

                Dim StrDisplayRecord As String = ""
                ' The renderer is chosen in this order: the video flag, pic=big in the query, the
                ' status of the first row only (-1, 9 or 7), the two-column layout (shortnameSP =
                ' 2), the shopping flag, and finally the default. DisplayRecord1 then chooses a
                ' layout per row from each row's own status.
                If iVideo = 1 Then

                    StrDisplayRecord = DisplayRecord5(start, nPage, myDataTable, Script_Name, Id_Stores)
                    ' Carriage returns in the product text become HTML line breaks.
                    StrDisplayRecord = StrDisplayRecord.Replace(vbCr, "<br>")
                ElseIf Request("pic") = "big" Then
                    StrDisplayRecord = DisplayRecord3(start, nPage, myDataTable, Script_Name, Id_Stores)
                    item_tools.Visible = False
                ElseIf ((myDataSet.Tables(0).Rows(0).Item("status") = -1 Or myDataSet.Tables(0).Rows(0).Item("status") = 9 Or myDataSet.Tables(0).Rows(0).Item("status") = 7)) Then
                    StrDisplayRecord = DisplayRecord1(start, nPage, myDataTable, Script_Name, Id_Stores)
                    item_tools.Visible = False
                ElseIf ishortnameSP = 2 Then
                    StrDisplayRecord = DisplayRecord4(start, nPage, myDataTable, Script_Name, Id_Stores)
                ElseIf iShopping = 1 Then
                    StrDisplayRecord = DisplayRecord2(start, nPage, myDataTable, Script_Name, Id_Stores)
                    StrDisplayRecord = StrDisplayRecord.Replace(vbCr, "<br>")
                Else
                    StrDisplayRecord = DisplayRecord4a(start, nPage, myDataTable, Script_Name, Id_Stores)
                    StrDisplayRecord = StrDisplayRecord.Replace(vbCr, "<br>")
                End If
                ' Drops zero cents from USD prices; for example "12.00 USD" becomes "12 USD".
                StrDisplayRecord = StrDisplayRecord.Replace(".00 USD", " USD")
                If sGiaThamKhao <> "" Then
                    ' A store-specific price caption from the layout replaces the default one. The
                    ' match includes the preceding "<br />", and every renderer that prints the
                    ' caption puts one right before it.
                    StrDisplayRecord = StrDisplayRecord.Replace("<br />Giá tham khảo:", "<br />" & sGiaThamKhao)
                End If
                DSSP.InnerHtml = StrDisplayRecord
                ' FnKH3.DisplayTotalRec builds this text from the current page, the dropdown and
                ' the row count. SetLanguagePro later rewrites words in it.
                HT.InnerHtml = FnKH3.DisplayTotalRec(iPage, DDListNPage, rowscount)

                ' Must run after DSSP, HT and Div4 are filled, because it rewrites their finished
                ' HTML.
                SetLanguagePro()
            Else
                DSSP.InnerHtml = ""
            End If


        Catch ex As Exception
            ' Any failure in loading or rendering, such as a database error, a missing column or a
            ' price that is not numeric, replaces the list with this message.
            rowscount = 0
            DSSP.InnerHtml = "Hiển thị thông tin khuyến mãi không hoàn tất.<br>"
        End Try
    End Function
    ''' <summary>
    ''' Applies the layout's custom labels and then translates the generated list, summary and pager
    ''' HTML for stores 2 and 3. It inserts lng=2 or lng=3 into every relative link so that pages
    ''' reached from the list keep the language. Finally it carries pic=big, Page and N into the
    ''' links so that paging and the detail pages remember the current view.
    ''' </summary>
    Public Sub SetLanguagePro()
        If sSanPham <> "" Then aSP.InnerHtml = sSanPham
        If sMucTin <> "" Then
            asp1.InnerHtml = sMucTin
            HT.InnerHtml = HT.InnerHtml.Replace("sản phẩm", sMucTin)
        End If
        ' The English branch. It uses the sSanPham1 and sMucTin1 layout variants when the store
        ' defines custom labels, and fixed English words otherwise.
        If Id_Stores = 2 Then
            If sSanPham <> "" Then
                aSP.InnerHtml = aSP.InnerHtml.Replace(sSanPham, sSanPham1)
            Else
                aSP.InnerHtml = aSP.InnerHtml.Replace("SẢN PHẨM", "PRODUCTS")
            End If

            HT.InnerHtml = HT.InnerHtml.Replace("Hiện thị", "Display")
            HT.InnerHtml = HT.InnerHtml.Replace("Hiển thị", "Display")
            HT.InnerHtml = HT.InnerHtml.Replace("trong trang số", "in total")
            HT.InnerHtml = HT.InnerHtml.Replace("trong tổng số", "in total")
            If sMucTin <> "" Then
                HT.InnerHtml = HT.InnerHtml.Replace(sMucTin, sMucTin1)
            Else
                HT.InnerHtml = HT.InnerHtml.Replace("sản phẩm", "products")
            End If

            NP.InnerHtml = NP.InnerHtml.Replace("Trang", "Page")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Xem chi tiết</b>", "<b>Detail...</b>")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Mua hàng</b>", "<b>Buy</b>")

            ' Inserts the language right after the question mark of each relative link. For
            ' example, href='?L=ChiTietSP&DMSP=4 becomes href='?lng=2&L=ChiTietSP&DMSP=4; ZoomPic
            ' links are treated the same way.
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?lng=2&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?lng=2&")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem chi tiết.", "Click to see detail.")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem ảnh góc.", "Click to see full size.")

            Div4.InnerHtml = Div4.InnerHtml.Replace("Trang ", "Page ")
            ' Every question mark in the pager HTML gets lng=2& after it, so this relies on Div4
            ' containing no "?" other than query-string starts.
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?lng=2&")

        ElseIf Id_Stores = 3 Then
            If sSanPham <> "" Then

                aSP.InnerHtml = aSP.InnerHtml.Replace(sSanPham, sSanPham2)
            Else
                aSP.InnerHtml = aSP.InnerHtml.Replace("SẢN PHẨM", "產品")
            End If


            HT.InnerHtml = HT.InnerHtml.Replace("Hiện thị", "顯示")
            HT.InnerHtml = HT.InnerHtml.Replace("Hiển thị", "顯示")
            HT.InnerHtml = HT.InnerHtml.Replace("trong trang số", "在總")
            HT.InnerHtml = HT.InnerHtml.Replace("trong tổng số", "在總")
            If sMucTin <> "" Then
                HT.InnerHtml = HT.InnerHtml.Replace(sMucTin, sMucTin2)
            Else
                HT.InnerHtml = HT.InnerHtml.Replace("sản phẩm", "產品")
            End If

            NP.InnerHtml = NP.InnerHtml.Replace("Trang", "頁")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Xem chi tiết</b>", "<b>細節...</b>")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Mua hàng</b>", "<b>購買</b>")

            ' The same link rewriting as store 2, with language 3.
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?lng=3&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?lng=3&")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem chi tiết.", "點擊查看詳細.")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem ảnh góc.", "點擊查看全尺寸.")

            Div4.InnerHtml = Div4.InnerHtml.Replace("Trang ", "頁 ")
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?lng=3&")
        Else
            HT.InnerHtml = HT.InnerHtml.Replace("Hiện thị", "Hiển thị")
            HT.InnerHtml = HT.InnerHtml.Replace("trong trang số", "trong tổng số")
        End If
        ' Keeps big-picture mode when moving between pages.
        If Request("pic") = "big" Then
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?pic=big&")
        End If
        ' When the layout sets listimgbig, product and zoom links also carry the list's page and
        ' page size. Each insertion goes right after the "?", so the value inserted last appears
        ' first: for example ?N=10&Page=2&lng=2&L=.... The size falls back to the dropdown's text,
        ' and then to 5 when that text is not numeric.
        If ilistimgbig > 0 Then
            If IsNumeric(Request.QueryString("Page")) Then
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?Page=" & Request.QueryString("Page") & "&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?Page=" & Request.QueryString("Page") & "&")
            Else
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?Page=1&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?Page=1&")
            End If
            If IsNumeric(Request.QueryString("N")) Then
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?N=" & Request.QueryString("N") & "&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?N=" & Request.QueryString("N") & "&")
            Else
                If IsNumeric(DDListNPage.SelectedItem.Text) Then
                    DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?N=" & DDListNPage.SelectedItem.Text & "&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?N=" & DDListNPage.SelectedItem.Text & "&")
                Else
                    DSSP.InnerHtml = DSSP.InnerHtml.Replace("href='?", "href='?N=5&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?N=5&")
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' A numeric dropdown choice becomes the new page size, both for this request and in ViewState,
    ''' and the list is redrawn at once. For the two-column layout the size is also stored in
    ''' Session("twocol").
    ''' </summary>
    Protected Sub DDListNPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDListNPage.SelectedIndexChanged
        If IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = DDListNPage.SelectedItem.Text
            ViewState("N") = NumPage
            RECORDS_PER_PAGE = NumPage
            If ishortnameSP = 2 Then
                Session("twocol") = NumPage
            End If
            Call ListView()
        End If
    End Sub

    ''' <summary>
    ''' Applies the dropdown's page size and redraws. ListView reads the page to show from Text1, so
    ''' this also serves as the "go to page" action.
    ''' </summary>
    Protected Sub btnXem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXem.Click
        If IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = DDListNPage.SelectedItem.Text
            ViewState("N") = NumPage
            RECORDS_PER_PAGE = NumPage
            Call ListView()
        End If
    End Sub

    ' 1
    Public Function DisplayRecord1(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        ' Renders rows nStart to nEnd inclusive, choosing the markup by each row's status. Status
        ' 9 outputs only the Detail HTML. Status -1 outputs an image that opens ZoomPic through
        ' the viewproduct script, with ShortDetail as a caption. Status 7 or 1 outputs a large
        ' name, date and image linking to the detail page. Any other status outputs a row with a
        ' 100x100 thumbnail, an optional price, the short detail and a detail link.
        Dim k As Integer = 0
        Dim StrDisplay As String = ""
        Dim imgPath As String = ""
        Dim temp As String
        Dim strLength As String = ""
        For k = nStart To nEnd
            If DT.Rows(k).Item("status") = 9 Then ' Display sci dang list view
                StrDisplay += "<div class='item-padding'></div>"
                StrDisplay += "<div class='item-image-list'>"
                StrDisplay += "<table width='100%'>"
                StrDisplay += "<tr>"

                StrDisplay += "<td width='100%' class='imaborder1'>"
                StrDisplay += "<p >" & DT.Rows(k).Item("Detail").ToString & "</p>"
                StrDisplay += "</td>"
                StrDisplay += "</tr></table>"
                StrDisplay += "</div>"
            ElseIf DT.Rows(k).Item("status") = -1 Then ' Display san pham noi bat dang image view
                ' An image value of "N/A", in any letter case, is replaced by the shared
                ' placeholder picture. Any other value is taken as a file name under
                ' <store>/sanpham/.
                If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                    imgPath = "store/images/no-pic/np3.gif"
                Else
                    imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
                End If

                StrDisplay += "<div class='item-padding'></div>"
                StrDisplay += "<div class='item-image-list'>"
                StrDisplay += "<table width='100%'>"
                StrDisplay += "<tr>"

                ' The raw image file name is URL-encoded into the Pic parameter of the zoom page.
                Dim xem As String = "ZoomPic.aspx?Pic=" & Server.UrlEncode(DT.Rows(k).Item("Image").ToString())
                StrDisplay += "<td width='100%' height=100 class='imaborder1'>"
                StrDisplay += "<a onclick=""viewproduct('Product','" & xem & "'); return false;"" href='javascript:void(0)'>"

                StrDisplay += "<img alt='Nhấp vào để xem ảnh góc.' id=" & DT.Rows(k).Item("id").ToString() & " border=0 src='" + imgPath + "' /></a>"

                If DT.Rows(k).Item("ShortDetail").ToString.Length > 0 Then
                    StrDisplay &= "<p class=imaborder2>" + DT.Rows(k).Item("ShortDetail") & "</p>"
                End If
                StrDisplay += "</td>"
                StrDisplay += "</tr></table>"
                StrDisplay += "</div>"
            ElseIf ((DT.Rows(k).Item("status") = 7) Or (DT.Rows(k).Item("status") = 1)) Then
                If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                    imgPath = "store/images/no-pic/np3.gif"
                Else
                    imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
                End If

                StrDisplay += "<div class='item-padding'></div>"
                StrDisplay += "<div class='item-e-store-list'>"
                StrDisplay += "<TABLE width='100%'><TBODY>"
                StrDisplay += "  <tr><td class=item-namebig><SPAN class=item-name>"
                StrDisplay += "<a href='?L=ChiTietSP&DMSP="
                StrDisplay += DT.Rows(k).Item("Id_Global").ToString & "&DSSP="
                StrDisplay += DT.Rows(k).Item("id").ToString & "'>"
                StrDisplay += DT.Rows(k).Item("Name").ToString & "</A></SPAN></td>"
                StrDisplay += "<td class=item-datebig>"
                StrDisplay += "<a class='update'>Cập nhật: " & DT.Rows(k).Item("DateCreate").ToString & "</a>"

                StrDisplay += "</td></tr>"

                StrDisplay += "<TR><TD class=imaborderbig colspan='2'>"
                StrDisplay += "<a href='?L=ChiTietSP&DMSP="
                StrDisplay += DT.Rows(k).Item("Id_Global").ToString & "&DSSP="
                StrDisplay += DT.Rows(k).Item("id").ToString & "'>"
                StrDisplay += "<IMG  alt='Nhấp vào để xem chi tiết.' src='" & imgPath & "' border=0></A></TD>"

                StrDisplay += "</TR></TBODY></TABLE>"
                StrDisplay += "</div>"
            Else
                If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                    imgPath = "store/images/no-pic/np3.gif"
                Else
                    imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
                End If
                'Set price
                temp = FnKH3.SetPrice(DT.Rows(k).Item("NewPrice"), DT.Rows(k).Item("UnitPrice").ToString)
                ' FnKH3.SetPrice returns the price as text. Commas are removed before parsing, and
                ' the price is kept only above 0.1, with the UnitPrice value appended; for example
                ' "1,500" parses to 1500 and is shown as "1,500" followed by the unit. Text that
                ' is not numeric makes Double.Parse throw, which aborts the whole list through
                ' ListView's catch.
                If temp.Length > 0 Then
                    If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                        temp += " " & DT.Rows(k).Item("UnitPrice")
                    Else
                        temp = "N/A"
                    End If
                Else
                    temp = "N/A"
                End If
                StrDisplay += "<div class='item-padding'></div>"
                StrDisplay += "<div class='item-e-store-list'>"
                StrDisplay += "<table width='100%'>"
                StrDisplay += "<tr>"
                StrDisplay += "<td width=100 height=100 class='imaborder'><a href='?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "'><img id=" & DT.Rows(k).Item("id") & " border=0 src='" + imgPath + "' width=100 height=100 /></a></td>"
                StrDisplay += "<td width=10> </td>"
                StrDisplay += "<td valign='top'>"

                StrDisplay += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "'>" & DT.Rows(k).Item("Name") & " </a></span><br />"
                StrDisplay += "<a class='update'>Cập nhật: " & DT.Rows(k).Item("DateCreate") & "</a><br />"

                ' The price line is left out for rows whose price resolved to "N/A".
                If Not temp.Equals("N/A") Then
                    StrDisplay += "Giá tham khảo: <span class='estore-name'><a>" + temp + "</a></span><br />"
                End If
                StrDisplay += DT.Rows(k).Item("ShortDetail") & "<br />"
                StrDisplay += "<a href='?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "'><b>Xem chi tiết</b></a>"
                StrDisplay += "</td>"
                StrDisplay += "</tr></table>"
                StrDisplay += "</div>"
            End If
        Next
        Return StrDisplay
    End Function
    ' 3
    Public Function DisplayRecord3(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        ' Big-picture renderer. It shows each product's name, a date and the image returned by
        ' LoadSmallImage, which costs one database query per row. When the ShowTime setting is "0"
        ' the date is the row's DateCreate; otherwise it is today's date. If no image is found the
        ' path ends at "<store>/sanpham/".
        Dim k As Integer = 0
        Dim StrDisplay As String = ""
        Dim imgPath As String = ""
        Dim temp As String
        For k = nStart To nEnd
            If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                imgPath = "store/images/no-pic/np3.gif"
            Else
                imgPath = CStr(Id_Stores) & "/sanpham/" & LoadSmallImage(DT.Rows(k).Item("id").ToString)
            End If

            StrDisplay += "<div class='item-padding'></div>"
            StrDisplay += "<div class='item-e-store-list'>"
            StrDisplay += "<TABLE width='100%'><TBODY>"
            StrDisplay += "  <tr><td class=item-namebig><SPAN class=item-name>"
            StrDisplay += "<a href='?L=ChiTietSP&DMSP="
            StrDisplay += DT.Rows(k).Item("Id_Global").ToString & "&DSSP="
            StrDisplay += DT.Rows(k).Item("id").ToString & "'>"
            StrDisplay += DT.Rows(k).Item("Name").ToString & "</A></SPAN></td>"
            StrDisplay += "<td class=item-datebig>"
            If ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                StrDisplay += "<a class='update'>Cập nhật: "
                StrDisplay += DT.Rows(k).Item("DateCreate").ToString & "</a>"
            Else
                StrDisplay += "<a class='update'>Cập nhật: " & DateTime.Now.ToShortDateString & "</a>"
            End If
            StrDisplay += "</td></tr>"

            StrDisplay += "<TR><TD class=imaborderbig colspan='2'>"
            StrDisplay += "<a href='?L=ChiTietSP&DMSP="
            StrDisplay += DT.Rows(k).Item("Id_Global").ToString & "&DSSP="
            StrDisplay += DT.Rows(k).Item("id").ToString & "'>"
            StrDisplay += "<IMG  alt='Nhấp vào để xem chi tiết.' src='" & imgPath & "' border=0></A></TD>"

            StrDisplay += "</TR></TBODY></TABLE>"
            StrDisplay += "</div>"
        Next
        Return StrDisplay
    End Function
    ''' <summary>
    ''' Two-column grid renderer. Each product block has a shortened name with a full-name tooltip,
    ''' the image with an optional hover preview, a price above 0.1, the short detail, a detail link
    ''' and an order link. Any exception closes cConn's connection and returns "Error" in place of
    ''' the HTML.
    ''' </summary>
    Public Function DisplayRecord4(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Try
            Dim i, j As Integer
            j = 0
            Dim dataset As New DataSet

            Dim imgPath As String = ""
            Dim sImageSmall As String = ""
            Dim temp As String
            Dim alt As String = ""
            Dim Tooltips, morelink As String
            Tooltips = ""
            Dim smallImage As String = ""
            Dim temp1 As String = ""
            Dim link As String = ""
            Dim LinkImage As String = ""
            Dim StrDisplay As String = ""
            Dim staticImage As String = ""
            link = ""
            temp1 = ""
            For j = nStart To nEnd
                link = "?L=ChiTietSP&DMSP=" & DT.Rows(j).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(j).Item("id").ToString
                ' The order link passes the list's N, Mode and Page values through QueryValue so
                ' the order page can return to the same list position.
                temp1 = "?L=Box&DMSP=" & DT.Rows(j).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(j).Item("id").ToString & "&N=" & QueryValue("N") & "&Mode=" & QueryValue("Mode") & "&Page=" & QueryValue("Page")

                If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then

                    imgPath = "store/images/no-pic/np3.gif"

                Else

                    imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(j).Item("Image").ToString

                End If
                StrDisplay &= "<div class=product-group>"
                StrDisplay &= "<DIV class=product-item1>"
                StrDisplay &= "<DIV class=product-item1a>"

                Dim SProductName As String = DT.Rows(j).Item("Name").ToString
                ' The name goes inside a single-quoted JavaScript string inside a double-quoted
                ' attribute, so single quotes become \' and double quotes become &quot;.
                SProductName = SProductName.Replace("'", "\'")
                SProductName = SProductName.Replace("""", "&quot;")
                StrDisplay &= "<a onmouseover=""Tip('" & SProductName & "')"" href='?L=ChiTietSP&DMSP=" + DT.Rows(j).Item("id_global").ToString & "&DSSP=" + DT.Rows(j).Item("id").ToString + "'>"
                StrDisplay &= FnKH3.splitString(DT.Rows(j).Item("Name").ToString, 50)
                StrDisplay &= "</a>"
                StrDisplay &= "</DIV>"
                StrDisplay &= "<DIV class=product-item2a >"

                ' The path is rebuilt from the raw image column, discarding the placeholder chosen
                ' above. The dot test that follows therefore hides the picture for "N/A" and for
                ' any file name without an extension, because the "<store>/sanpham/" prefix
                ' contains no dot.
                imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(j).Item("image").ToString

                If imgPath.LastIndexOf(".") > 0 Then
                    sImageSmall = CStr(Id_Stores) & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(j).Item("id").ToString))

                    ' The hover preview is attached only when LoadSmallImage returned a file name
                    ' containing a dot.
                    If sImageSmall.LastIndexOf(".") > 0 Then
                        LinkImage = " onmouseover=""ddrivetipMK('<img src=" & sImageSmall & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
                    Else
                        LinkImage = ""
                    End If
                    StrDisplay &= "<a " & LinkImage & " href='" + link + "'>"
                    StrDisplay &= "<img alt='' src='" & imgPath & "' />"
                    StrDisplay &= "</a>"
                End If

                temp = FnKH3.SetPrice(DT.Rows(j).Item("NewPrice"), DT.Rows(j).Item("UnitPrice").ToString)
                If temp.Length > 0 Then
                    ' Unlike the list renderers, a price of 0.1 or less simply shows no price line
                    ' rather than marking the row "N/A".
                    If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                        StrDisplay &= "<div class=product-item5a ><b>Đơn giá:</b> " & temp & " " & DT.Rows(j).Item("UnitPrice").ToString & "</div>"
                    End If
                End If
                StrDisplay &= DT.Rows(j).Item("shortdetail").ToString.Replace(vbCr, "<br>")
                StrDisplay &= "</DIV>"
                StrDisplay &= "<SPAN class=product-item3a><A href='" & link + "'>Chi tiết...</A></SPAN>"
                StrDisplay &= "<SPAN class=product-item4a><A href='" & temp1 & "'>Đặt hàng</A></SPAN>"
                StrDisplay &= "<DIV class='divclear'></DIV>"
                StrDisplay &= "</div>"
                StrDisplay &= "</div>"
            Next
            StrDisplay &= "<DIV class='divclear'></DIV>"
            Return StrDisplay
        Catch
            cConn.Conn.Close()
            Return "Error"
        End Try

    End Function
    ''' <summary>
    ''' Copies a request value into a generated link, URL-encoded for the query string and then
    ''' HTML-encoded for the attribute it is placed in.
    ''' </summary>
    Private Function QueryValue(ByVal name As String) As String
        Return Server.HtmlEncode(Server.UrlEncode(Request(name)))
    End Function
    ''' <summary>
    ''' Runs dvt_LoadSmallImage with the product id through cConn and returns the imageL column of
    ''' the first row. It returns "" when there are no rows or when any error occurs. Callers
    ''' prepend "&lt;store&gt;/sanpham/" to the result.
    ''' </summary>
    Public Function LoadSmallImage(ByVal Index As Integer) As String
        Dim myDataSet As New DataSet
        Dim SmallImage As String = ""
        Try
            Dim myDataAdapter As New SqlDataAdapter("dvt_LoadSmallImage", cConn.Conn)
            myDataAdapter = cConn.AddIdParameter(myDataAdapter, Index)
            myDataSet = New DataSet
            myDataAdapter.Fill(myDataSet)
            If myDataSet.Tables(0).Rows.Count <= 0 Then
                Return ""
            Else
                myDataAdapter.Dispose()
                myDataAdapter = Nothing
                Return myDataSet.Tables(0).Rows(0).Item("imageL").ToString
            End If
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads store/&lt;Index&gt;/khachhang.xml and finds the "layout" row whose id equals iRecord.
    ''' It sets booKhachhang and loads that row's password. A missing file or a missing row leaves
    ''' sPassword as it was, and errors are swallowed.
    ''' </summary>
    Public Sub GetDataKH(ByVal Index As Integer, ByVal iRecord As Integer)
        Try
            Dim myDSet As New DataSet
            Dim filePath As String = Server.MapPath(".") + "/store/" + CStr(Index) + "/khachhang.xml"
            If Dir(filePath, FileAttribute.Normal) <> "" Then
                myDSet.ReadXml(filePath)
            Else
                Exit Sub
            End If
            Dim TableLayout As DataTable = myDSet.Tables("layout")

            Dim dr() As DataRow

            dr = TableLayout.Select("id='" & iRecord & "'")
            If dr.GetLength(0) > 0 Then
                booKhachhang = True
                sPassword = GetTextXML1(dr, "pass")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Loads the password of the customer named by DMSP and compares it with the typed one. On a
    ''' match it records Session(&lt;DMSP value&gt;) = "Open", swaps the password panel for the exit
    ''' panel and redraws the list. On a mismatch it writes an alert script into tdAlert.
    ''' </summary>
    Protected Sub btnEnter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.ServerClick
        GetDataKH(Id_Stores, Request("DMSP"))
        If sPassword = txtPass.Value Then
            Session(Request("DMSP")) = "Open"
            divExit.Visible = True
            divPass.Visible = False
            LoadDataSP()
            ListKH.Visible = False
            divDisplay.Visible = True
            display_item.Visible = True
            item_tools.Visible = False
            DSSP.Visible = True
            Div4.Visible = True
        Else
            tdAlert.InnerHtml = "<script>alert('Mật khẩu không hợp lệ.')</script>"
        End If
    End Sub
    ''' <summary>
    ''' Builds an HTML table listing every customer in store/&lt;Index&gt;/khachhang.xml. Each name
    ''' links to ?L=DMSP&amp;DMSP=&lt;id&gt;. Numbering starts at 1, and even and odd numbers get
    ''' alternating row classes. A missing file or any error returns "".
    ''' </summary>
    Public Function GetDanhSachKH(ByVal Index As Integer) As String
        Dim bHeaderSkipped As Boolean
        Try
            Dim myDSet As New DataSet
            Dim filePath As String = Server.MapPath(".") + "/store/" + CStr(Index) + "/khachhang.xml"
            If Dir(filePath, FileAttribute.Normal) <> "" Then
                myDSet.ReadXml(filePath)
            Else
                Return ""
            End If
            Dim TableLayout As DataTable = myDSet.Tables("layout")
            Dim Row As DataRow
            Dim i As Integer = 0
            Dim str As String = ""
            str = "<table class='tblListKH' border=0>"
            str &= "<tr ><th colspan='2' align=center>Danh sách khách hàng</th></tr>"
            str &= "<tr class='trTitleKH'><td align=center>STT</td><td ><a>Tên khách hàng</a></td></tr>"
            For Each Row In TableLayout.Rows
                ' The first row of the table is always skipped; the flag is set only after the
                ' first pass, so numbering starts from the second row.
                If bHeaderSkipped Then
                    i = i + 1
                    If i Mod 2 = 0 Then
                        str &= "<tr class='trListKH'><td align=center>" + CStr(i) + "</td>"
                    Else
                        str &= "<tr class='trListKH1'><td align=center>" + CStr(i) + "</td>"
                    End If

                    str &= "<td><a href='?L=DMSP&DMSP=" & Row("id") & "'>" & Row("name") & "</a></td></tr>"
                End If
                bHeaderSkipped = True
            Next
            str &= "</table>"
            Return str

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Removes this customer's session entry and leaves for the customer home page.
    ''' </summary>
    Protected Sub btnExit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.ServerClick
        Session(Request("DMSP")) = Nothing
        Response.Redirect("khachhang.aspx?L=Trangchu")
    End Sub



    ' Hien thi sci va 2 nut Mua hang va Xem chi tiet
    Public Function DisplayRecord2(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        ' Shopping-mode renderer. Each row has a thumbnail with a hover preview from
        ' LoadSmallImage (one query per row), the name, a date chosen by the ShowTime setting, a
        ' price above 0.1, the short detail, and Buy and Detail buttons. The hover preview is
        ' attached even when no small image exists.
        Dim k As Integer
        Dim imgPath, temp, link, LinkImage As String
        Dim smallImage As String = ""
        Dim StrDisplay As String = ""
        Dim link1 As String = ""
        LinkImage = ""
        link = ""
        For k = nStart To nEnd
            If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                imgPath = "store/images/no-pic/np3.gif"
            Else
                imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
            End If
            'Set price
            temp = FnKH3.SetPrice(DT.Rows(k).Item("NewPrice"), DT.Rows(k).Item("UnitPrice").ToString)
            ' Same price rule as in DisplayRecord1: strip commas, keep the price above 0.1 and
            ' append the UnitPrice value, otherwise "N/A".
            If temp.Length > 0 Then
                If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                    temp += " " & DT.Rows(k).Item("UnitPrice")
                Else
                    temp = "N/A"
                End If
            Else
                temp = "N/A"
            End If
            StrDisplay += "<div class='item-padding'></div>"
            StrDisplay += "<div class='item-e-store-list'>"
            StrDisplay += "<table width='100%'>"
            StrDisplay += "<tr>"

            smallImage = CStr(Id_Stores) & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(k).Item("id").ToString))
            LinkImage = " onmouseover=""ddrivetipMK('<img src=" & smallImage & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
            link = "?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id")
            StrDisplay += "<td width=100 height=100 class='imaborder'><a " + LinkImage + " href='" & link & "'><img id=" & DT.Rows(k).Item("id") & " border=0 src='" + imgPath + "' width=100 height=100 /></a></td>"
            StrDisplay += "<td width=10> </td>"
            StrDisplay += "<td valign='top'>"
            StrDisplay += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "'>" & DT.Rows(k).Item("Name") & " </a></span><br />"
            If ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                StrDisplay += "<a class='update'>Cập nhật: " & DT.Rows(k).Item("DateCreate") & "</a><br />"
            Else
                StrDisplay += "<a class='update'>Cập nhật: " & DateTime.Now.ToShortDateString & "</a><br />"
            End If


            If Not temp.Equals("N/A") Then
                StrDisplay += "Giá tham khảo: <span class='estore-name'><a>" + temp + "</a></span><br />"
            End If
            StrDisplay += DT.Rows(k).Item("ShortDetail") & "<br />"
            ' The Buy link goes to the Box page and carries the list's N, Mode and Page through
            ' QueryValue.
            StrDisplay += "<a class='giohang1' href='?L=Box&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "&N=" & QueryValue("N") & "&Mode=" & QueryValue("Mode") & "&Page=" & QueryValue("Page") & "'><b>Mua hàng</b></a>"
            StrDisplay += "<a class='giohang2' href='?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id") & "'><b>Xem chi tiết</b></a>"
            StrDisplay += "</td>"
            StrDisplay += "</tr></table>"
            StrDisplay += "</div>"
        Next
        Return StrDisplay
    End Function
    ''' <summary>
    ''' Video-mode renderer. It uses the same row layout as DisplayRecord2 without the Buy button,
    ''' and its detail links add L1=Video so the detail page opens in video mode.
    ''' </summary>
    Public Function DisplayRecord5(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim k As Integer
        Dim imgPath, temp, link, LinkImage As String
        Dim smallImage As String = ""
        Dim StrDisplay As String = ""
        Dim link1 As String = ""
        LinkImage = ""
        link = ""
        For k = nStart To nEnd

            ' One link serves the thumbnail, the name and the detail button, so all of them lead
            ' to the video detail view.
            link = "?L=ChiTietSP&L1=Video&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id")

            smallImage = CStr(Id_Stores) & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(k).Item("id").ToString))
            LinkImage = " onmouseover=""ddrivetipMK('<img src=" & smallImage & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "

            If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                imgPath = "store/images/no-pic/np3.gif"
            Else
                imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
            End If
            'Set price
            temp = FnKH3.SetPrice(DT.Rows(k).Item("NewPrice"), DT.Rows(k).Item("UnitPrice").ToString)
            If temp.Length > 0 Then
                If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                    temp += " " & DT.Rows(k).Item("UnitPrice")
                Else
                    temp = "N/A"
                End If
            Else
                temp = "N/A"
            End If
            StrDisplay += "<div class='item-padding'></div>"
            StrDisplay += "<div class='item-e-store-list'>"
            StrDisplay += "<table width='100%'>"
            StrDisplay += "<tr>"

            StrDisplay += "<td width=100 height=100 class='imaborder'><a " + LinkImage + " href='" & link & "'><img id=" & DT.Rows(k).Item("id") & " border=0 src='" + imgPath + "' width=100 height=100 /></a></td>"
            StrDisplay += "<td width=10> </td>"
            StrDisplay += "<td valign='top'>"
            StrDisplay += "<span class='item-name'><a href='" & link & "'>" & DT.Rows(k).Item("Name") & " </a></span><br />"
            If ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                StrDisplay += "<a class='update'>Cập nhật: " & DT.Rows(k).Item("DateCreate") & "</a><br />"
            Else
                StrDisplay += "<a class='update'>Cập nhật: " & DateTime.Now.ToShortDateString & "</a><br />"
            End If


            If Not temp.Equals("N/A") Then
                StrDisplay += "Giá tham khảo: <span class='estore-name'><a>" + temp + "</a></span><br />"
            End If
            StrDisplay += DT.Rows(k).Item("ShortDetail") & "<br />"
            StrDisplay += "<a href='" & link & "'><b>Xem chi tiết</b></a>"
            StrDisplay += "</td>"
            StrDisplay += "</tr></table>"
            StrDisplay += "</div>"
        Next
        Return StrDisplay
    End Function
    ''' <summary>
    ''' Same output as DisplayRecord5 but with the normal detail link, without L1=Video.
    ''' </summary>
    Public Function DisplayRecord6(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim k As Integer
        Dim imgPath, temp, link, LinkImage As String
        Dim smallImage As String = ""
        Dim StrDisplay As String = ""
        Dim link1 As String = ""
        LinkImage = ""
        link = ""
        For k = nStart To nEnd
            If DT.Rows(k).Item("image").ToString.ToUpper = "N/A" Then
                imgPath = "store/images/no-pic/np3.gif"
            Else
                imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(k).Item("Image").ToString
            End If
            'Set price
            temp = FnKH3.SetPrice(DT.Rows(k).Item("NewPrice"), DT.Rows(k).Item("UnitPrice").ToString)
            If temp.Length > 0 Then
                If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                    temp += " " & DT.Rows(k).Item("UnitPrice")
                Else
                    temp = "N/A"
                End If
            Else
                temp = "N/A"
            End If
            StrDisplay += "<div class='item-padding'></div>"
            StrDisplay += "<div class='item-e-store-list'>"
            StrDisplay += "<table width='100%'>"
            StrDisplay += "<tr>"

            smallImage = CStr(Id_Stores) & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(k).Item("id").ToString))
            LinkImage = " onmouseover=""ddrivetipMK('<img src=" & smallImage & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
            link = "?L=ChiTietSP&DMSP=" & DT.Rows(k).Item("Id_Global") & "&DSSP=" & DT.Rows(k).Item("id")
            StrDisplay += "<td width=100 height=100 class='imaborder'><a " + LinkImage + " href='" & link & "'><img id=" & DT.Rows(k).Item("id") & " border=0 src='" + imgPath + "' width=100 height=100 /></a></td>"
            StrDisplay += "<td width=10> </td>"
            StrDisplay += "<td valign='top'>"
            StrDisplay += "<span class='item-name'><a href='" & link & "'>" & DT.Rows(k).Item("Name") & " </a></span><br />"
            If ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                StrDisplay += "<a class='update'>Cập nhật: " & DT.Rows(k).Item("DateCreate") & "</a><br />"
            Else
                StrDisplay += "<a class='update'>Cập nhật: " & DateTime.Now.ToShortDateString & "</a><br />"
            End If


            If Not temp.Equals("N/A") Then
                StrDisplay += "Giá tham khảo: <span class='estore-name'><a>" + temp + "</a></span><br />"
            End If
            StrDisplay += DT.Rows(k).Item("ShortDetail") & "<br />"
            StrDisplay += "<a href='" & link & "'><b>Xem chi tiết</b></a>"
            StrDisplay += "</td>"
            StrDisplay += "</tr></table>"
            StrDisplay += "</div>"
        Next
        Return StrDisplay
    End Function
    ''' <summary>
    ''' Returns the catetitle of the category given by a numeric DMSP value. A non-numeric value, a
    ''' missing row or any other error returns "".
    ''' </summary>
    Function GetNameMenu() As String
        Dim Id As Integer
        If IsNumeric(Request("DMSP")) Then
            Id = CInt(Request("DMSP"))
        Else
            Return ""
        End If
        Try
            Dim objcConn As New clsConnectKH3
            Dim ds As New DataSet
            Dim strSQL As String = ""
            Dim caption As String = ""
            Dim mydataadapter As New SqlDataAdapter("select * from tblglobal where id=" & Id, objcConn.Conn)
            mydataadapter.Fill(ds)
            caption = ds.Tables(0).Rows(0).Item("catetitle")
            Return caption
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the type column for the given status id from tblprotype, or 0 when there is no row
    ''' or the query fails.
    ''' </summary>
    Function GetStatus(ByVal Id As Integer) As Integer
        Try
            Dim conn As New Connector
            Dim strS As String = "select type from tblprotype where id_status=" & Id
            Dim ds As DataSet = conn.getDataDS(strS, Nothing, False)
            Return CInt(ds.Tables(0).Rows(0).Item("type"))
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Default renderer. It concatenates one SP2 block per row in the inclusive range and ends with
    ''' a clearing div. SP2 catches its own errors, so a bad row becomes the text "error" while the
    ''' other rows still render.
    ''' </summary>
    Public Function DisplayRecord4a(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Try
            Dim i As Integer
            i = 0
            Dim dataset As New DataSet
            Dim imgPath As String = ""
            Dim sImageSmall As String = ""
            Dim temp As String
            Dim alt As String = ""
            Dim Tooltips, morelink As String
            Tooltips = ""
            Dim smallImage As String = ""
            Dim temp1, link, LinkImage, StrDisplay, staticImage As String
            temp1 = ""
            link = ""
            LinkImage = ""
            StrDisplay = ""
            staticImage = ""
            For i = nStart To nEnd
                StrDisplay &= SP2(DT, i, Id_Stores)
            Next
            StrDisplay &= "<DIV class='divclear'></DIV>"
            Return StrDisplay
        Catch
            cConn.Conn.Close()
            Return "Error"
        End Try
    End Function

    ''' <summary>
    ''' Builds the HTML for one product row. It is Shared, so it takes the small image from
    ''' FnKH3.LoadSmallImage instead of the instance method. The thumbnail appears only when the
    ''' image file name contains a dot, which excludes "N/A", and the hover preview only when the
    ''' small image name does too. Any exception returns "error" for this row alone.
    ''' </summary>
    Public Shared Function SP2(ByVal DT As DataTable, ByVal i As Integer, ByVal Id_Stores As Integer) As String
        Dim link As String = ""
        Dim imgPath As String = ""
        Dim sImageSmall As String = ""
        Dim temp As String = ""
        Dim LinkImage As String = ""
        Dim link1 As String = ""
        Dim morelink As String = ""

        Try
            link = "?L=ChiTietSP&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(i).Item("id").ToString

            link1 = "?L=Box&DMSP=" & DT.Rows(i).Item("Id_Global").ToString & "&DSSP=" & DT.Rows(i).Item("id").ToString
            morelink = DT.Rows(i).Item("Name").ToString
            morelink = morelink.Replace("'", "\'")
            morelink = morelink.Replace("""", "&quot;")
            Dim strSP As String = ""

            strSP &= "<div class='item-padding'></div>"
            strSP &= "<div class='item-e-store-list'>"
            strSP &= "<table width='100%'><tr>"
            strSP &= "<td width=100 height=100 class='imaborder'>"
            ' There is no placeholder fallback here. For "N/A" the dot test fails and the
            ' thumbnail cell stays empty.
            imgPath = CStr(Id_Stores) & "/sanpham/" & DT.Rows(i).Item("image").ToString
            If imgPath.LastIndexOf(".") > 0 Then

                sImageSmall = CStr(Id_Stores) & "/sanpham/" & FnKH3.LoadSmallImage(Convert.ToInt32(DT.Rows(i).Item("id").ToString))

                If sImageSmall.LastIndexOf(".") > 0 Then
                    LinkImage = " onmouseover=""ddrivetipMK('<img src=" & sImageSmall & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
                Else
                    LinkImage = ""
                End If
                strSP &= "<a " & LinkImage & " href='" + link + "'>"
                strSP &= "<img alt='' src='" & imgPath & "' />"
                strSP &= "</a>"
            End If
            strSP &= "</td>"
            strSP &= "<td width=10> </td>"
            strSP &= "<td valign='top'><span class='item-name'>"

            strSP &= "<a href='?L=ChiTietSP&DMSP=" + DT.Rows(i).Item("id_global").ToString & "&DSSP=" + DT.Rows(i).Item("id").ToString + "'>"
            ' The displayed name is shortened by FnKH3.splitString with a limit of 50.
            strSP &= FnKH3.splitString(DT.Rows(i).Item("Name").ToString, 50)
            strSP &= "</a>"
            strSP &= "</span><br />"

            temp = FnKH3.SetPrice(DT.Rows(i).Item("NewPrice"), DT.Rows(i).Item("UnitPrice").ToString)
            If temp.Length > 0 Then
                If Double.Parse(temp.Replace(",", "")) > 0.1 Then
                    temp += " " & DT.Rows(i).Item("UnitPrice")
                Else
                    temp = "N/A"
                End If
            Else
                temp = "N/A"
            End If
            If Not temp.Equals("N/A") Then
                strSP &= "Giá tham khảo: <span class='estore-name'><a>" + temp + "</a></span><br />"
            End If
            ' Carriage returns in the short description become HTML line breaks before it is
            ' appended.
            strSP &= DT.Rows(i).Item("shortdetail").ToString.Replace(vbCr, "<br>")
            strSP &= "<br /><br />"
            strSP &= "<a href='" & link & "'><b>Xem chi tiết</b></a>"

            strSP &= "</td>"
            strSP &= "</tr></table>"
            strSP &= "</div>"


            Return strSP

        Catch ex As Exception
            Return "error"
        End Try
    End Function

End Class
