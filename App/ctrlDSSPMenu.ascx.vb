#Region "Imports"
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO
Imports System.Collections.Generic
Imports System.Data.Common
#End Region


Partial Class jallevio_Control_ctrlDSSPMenu
    Inherits System.Web.UI.UserControl
#Region "Khai bao bien"
    ''' <summary>
    ''' Shared connection object; LoadSmallImage runs its stored procedure through it, and
    ''' DisplayRecord4 closes it when rendering fails.
    ''' </summary>
    Dim cConn As New clsConnectKH3
    Dim strSQL As String
    ' Display Mode
    Const MODE_DEFAULT As Short = 1   ' Display add neworder form
    Const MODE_RESULTS As Short = 2   ' Display order results
    ''' <summary>
    ''' Despite the constant-style name this is a variable; LoadDataSP and both paging handlers copy
    ''' NumPage into it before ListView uses it as the page size.
    ''' </summary>
    Dim RECORDS_PER_PAGE As Short
    ''' <summary>
    ''' nMode is declared next to the MODE_DEFAULT and MODE_RESULTS constants but is not read or
    ''' written anywhere in this class.
    ''' </summary>
    Dim nMode As Short                ' variable to store diplay mode
    ''' <summary>
    ''' Script_Name is passed along to the DisplayRecord functions and round-tripped through
    ''' ViewState, but nothing in this class assigns it a value.
    ''' </summary>
    Dim Script_Name As String
    Dim Id_Stores As Integer
    Dim Id_Parents As Integer
    Dim Id_Global As Integer
    Dim NumPage As Integer
    ''' <summary>
    ''' GetDataXML fills these layout settings from the store's layout.xml. Until it runs they keep
    ''' these defaults, so checks such as iRows &gt; 0 or sMucTin &lt;&gt; "" take their fallback
    ''' branches.
    ''' </summary>
    Dim iStore As Integer = 0, iStyleLanguage As Integer = 0, iLanguage As Integer = 0, iEffectFlower As Integer = 0
    Dim iBannerTopMoving As Integer = 0, sSanPham As String = "", sSanPhamCL As String = ""
    Dim sMucTin As String = "", sGiaThamKhao As String = "", sMucTin1 As String = "", sSanPham1 As String = ""
    Dim iShopping As Integer = 0, sMucTin2 As String = "", sSanPham2 As String = ""
    Dim iHoa As Integer = 0, sSP1Eng As String = "", sSP1Hoa As String = "", ilistimgbig As Integer = 0, ishortnameSP As Integer = 0
    ''' <summary>
    ''' iVideo is set by GetDataXML from the "video" column; no other code in this class reads it.
    ''' </summary>
    Dim iVideo As Integer = 0 '0: Bài viết thường_1: Bài viết thường là Video
    Dim iRows As Integer = 0, iShortDESCPro As Integer = 0
    ''' <summary>
    ''' GetDataKH sets booKhachhang and sPassword; btnEnter_ServerClick compares sPassword with the
    ''' password the user typed.
    ''' </summary>
    Dim booKhachhang As Boolean, sPassword As String = "", iKH As Integer = 0
#End Region

#Region "Load du lieu"
    ''' <summary>
    ''' LoadDataSP runs first because on a first request it builds DSSP through ListView, and the
    ''' label replacements below must see that HTML. Click and selection handlers run after Load, so
    ''' HTML they rebuild on a postback does not get these store 2 and 3 replacements.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, which matches neither store branch, so the
        ' Vietnamese labels stay as they are.
        Id_Stores = CInt(Session("index"))
        LoadDataSP()
        DSSP.Visible = True
        Div4.Visible = True
        aSP.InnerHtml = FnKH3.LoadTitle
        ' Store 2 switches the fixed labels and buttons to English, and store 3 switches them to
        ' Chinese. Each change is a plain text replacement, so it only takes effect where the
        ' Vietnamese wording is still present in the markup.
        If Id_Stores = 2 Then
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "See page:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  Go  ")
            ' Text1 holds the page number for btnXem; on the client, a value that CheckNum1
            ' rejects is reset to page 1.
            Text1.Attributes.Add("onchange", "if (CheckNum1(this.value)==false) { this.value='1'; };")

            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "Display: ")
            If sMucTin <> "" Then
                ' asp1 ends up holding exactly sMucTin1; the Replace on the next line finds
                ' nothing more to change once that assignment is made.
                asp1.InnerHtml = sMucTin1
                asp1.InnerHtml = asp1.InnerHtml.Replace(sMucTin, sMucTin1)
            Else : asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "products")
            End If
            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "All select")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "Unselect")

            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Đơn giá", "Price")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Cập nhật", "Update")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Đặt hàng", "Order")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Chi tiết...", "Detail...")
        ElseIf Id_Stores = 3 Then
            xemtrang.InnerHtml = xemtrang.InnerHtml.Replace("Xem trang", "見網頁:")
            btnXem.Text = btnXem.Text.Replace("Xem", "  離去  ")
            Text1.Attributes.Add("onchange", "if (CheckNum1(this.value)==false) { this.value='1'; };")

            hienthi.InnerHtml = hienthi.InnerHtml.Replace("Hiển thị", "顯示: ")
            If sMucTin <> "" Then
                asp1.InnerHtml = sMucTin2
                asp1.InnerHtml = asp1.InnerHtml.Replace(sMucTin, sMucTin2)
            Else : asp1.InnerHtml = asp1.InnerHtml.Replace("sản phẩm", "產品")
            End If
            Aselect.InnerHtml = Aselect.InnerHtml.Replace("Chọn hết", "所有選擇")
            Aselect1.InnerHtml = Aselect1.InnerHtml.Replace("Bỏ chọn", "取消")

            'Price-Update
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Giá tham khảo", "參考價格")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Cập nhật", "更新")
        End If
    End Sub
    Sub LoadDataSP()
        ' A missing or non-numeric DMSP ends the response at this point with an error message, so
        ' no later code on the page runs for that request.
        If Not IsNumeric(Request("DMSP")) Then
            Response.Write("Đường dẫn trang web Chi Tiết Sản Phẩm không hợp lệ.")
            Response.End()
        Else
            Id_Global = CInt(Request("DMSP"))
        End If
        Dim nQuery As Short
        ' Page size comes from the first source that gives a number: the N query value, then the
        ' layout "rows" setting, then the dropdown text, then 6. N above 32767 fails
        ' Short.TryParse and falls through to the next source.
        If Short.TryParse(Request("N"), nQuery) Then
            NumPage = nQuery
        ElseIf iRows > 0 Then
            NumPage = iRows
        ElseIf IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = CInt(DDListNPage.SelectedItem.Text)
        Else
            NumPage = 6
        End If
        ' This check runs after the chain above and forces 6 whenever the dropdown's selected text
        ' is not numeric, even if N supplied a value.
        If Not IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = 6
        End If
        RECORDS_PER_PAGE = NumPage

        ' The values are stored in ViewState and then read back at the end of this method, so
        ' within one request the reads return exactly these values.
        Me.ViewState("Id_Stores") = Id_Stores
        Me.ViewState("Id_Global") = Id_Global
        Me.ViewState("N") = NumPage
        Me.ViewState("Script_Name") = Script_Name

        ' Only the first request renders the list here; on postbacks the DDListNPage and btnXem
        ' handlers call ListView.
        If IsPostBack = False Then
            ListView()
        End If

        Id_Stores = Me.ViewState("Id_Stores")
        Id_Global = Me.ViewState("Id_Global")
        NumPage = Me.ViewState("N")
        Script_Name = Me.ViewState("Script_Name")
        ' Returns false for key code 13 so that pressing Enter in the page box does not submit the
        ' form.
        FnKH3.AddHtmlAttribute(Text1, "onkeydown", "if(event.which || event.keyCode){if ((event.which == 13) || (event.keyCode == 13)) {return false;}} else {return true;}; ")
    End Sub
#End Region
#Region "Lấy dữ liệu từ file xml"
    ''' <summary>
    ''' Fills the layout fields for store Index. A layout.xml in the store's own folder takes
    ''' precedence over the shared store/layout.xml. Any read or lookup error is swallowed, and the
    ''' fields then keep their earlier values.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try


            Dim eS4 As New System.Data.DataSet
            ' Dir returns an empty string when the path does not exist, and that sends the read to
            ' the shared file.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                eS4.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else : eS4.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If

            Dim tbl As DataTable
            tbl = eS4.Tables("layout")

            Dim dr As DataRow()
            ' Picks the "layout" row whose id column equals the store number, for example id='3'
            ' for store 3.
            dr = tbl.Select("id=" & "'" & Index & "'")
            If dr.GetLength(0) > 0 Then

                ' iStore = 1 records that a matching layout row was found.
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
    ''' Converts a column of the first matching row to an integer. A missing column, an empty value
    ''' or non-numeric text all end in the catch and give 0, so an empty "rows" value leaves iRows
    ''' at 0.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0).Item(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the column as text, or "" when the column is absent from that XML row.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region
#Region "Hiển thị dữ liệu"
    ''' <summary>
    ''' Renders one page of child categories into DSSP and writes the record summary into HT. The
    ''' page number comes from Text1 when it is filled, otherwise from the Page query value.
    ''' </summary>
    Private Function ListView() As Integer
        Dim sSQL As String
        Dim ds As System.Data.DataSet
        Dim dt As System.Data.DataTable
        Dim page_number As Integer
        Dim page_size As Integer
        If Text1.Value <> "" Then
            If IsNumeric(Text1.Value) Then
                page_number = Text1.Value
            Else
                Dim mess As String = "Số trang không hợp lệ."
                HT.InnerHtml = "<font style='color:Red'>" & mess & "</font>"
                ' A non-numeric value in Text1 stops the rendering here and shows the message
                ' instead, so DSSP keeps whatever it already held.
                Exit Function
            End If
        Else
            ' A missing or non-numeric Page value leaves page_number at 0; the range check below
            ' then turns that into page 1.
            Integer.TryParse(Request.QueryString("Page"), page_number)
            ' Moves the dropdown selection to match NumPage. This relies on the list items being
            ' ordered 1, 2, 5, 10, 15, 20, 50; any other NumPage leaves the current selection
            ' unchanged.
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

        Try
            sSQL = ""
            ' Selects the child categories of the current DMSP category for this store.
            sSQL = "select * from tblglobal where id_parents=" & Id_Global & " and id_store=" & Id_Stores
            Dim cls As New Connector
            ds = cls.getDataDS(sSQL, Nothing, False)
            dt = ds.Tables(0)

            ' Despite its name, page_size holds the total number of category rows, not the size of
            ' one page.
            page_size = dt.Rows.Count
            If page_size > 0 Then
                '//Lam tron du
                Dim k As Integer = page_size \ RECORDS_PER_PAGE
                If page_size Mod RECORDS_PER_PAGE > 0 Then
                    k = k + 1
                End If
                ' Pages outside 1..k, including 0 from a missing query value, fall back to page 1.
                If page_number < 1 Or page_number > k Then
                    page_number = 1
                End If
                Dim count As Integer = k
                Div4.InnerHtml = ""
                Dim HTML As String = ""
                Dim i As Integer = (page_number - 1) * RECORDS_PER_PAGE, j As Integer = 0
                ' The slice is inclusive and clipped to the last row. With 23 rows, 5 per page and
                ' page 5, i = 20 and nEnd = min(24, 22) = 22, so rows 20 to 22 are rendered.
                Dim nEnd As Integer = Math.Min(i + RECORDS_PER_PAGE - 1, page_size - 1)
                HTML = DisplayRecord4(i, nEnd, dt, Script_Name, Id_Stores)
                ' Carriage returns in the generated markup become HTML line breaks.
                HTML = HTML.Replace(vbCr, "<br>")
                If sGiaThamKhao <> "" Then
                    ' Applies the store's own price label from layout.xml in place of the default
                    ' price caption.
                    HTML = HTML.Replace("<br />Giá tham khảo:", "<br />" & sGiaThamKhao)
                End If
                DSSP.InnerHtml = HTML
                HT.InnerHtml = FnKH3.DisplayTotalRec(page_number, DDListNPage, page_size)

                ' Must run after DSSP and HT are filled, because it rewrites their HTML for the
                ' chosen language and link parameters.
                SetLanguagePro()
            Else
                DSSP.InnerHtml = ""
            End If

        Catch ex As Exception
            ' Any failure in the query or rendering replaces the list with an error message.
            page_size = 0
            DSSP.InnerHtml = "Hiển thị thông tin khuyến mãi không hoàn tất.<br>"
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the already generated title, summary and list HTML. lng=1 in the query or layout
    ''' language 2 gives English, and lng=2 or language 5 gives Chinese; in every other case the
    ''' Vietnamese wording is normalised.
    ''' </summary>
    Sub SetLanguagePro()
        If sSanPham <> "" Then
            aSP.InnerHtml = sSanPham
        End If
        If sMucTin <> "" Then
            asp1.InnerHtml = sMucTin
            HT.InnerHtml = HT.InnerHtml.Replace("sản phẩm", sMucTin)
        End If

        ' A missing or non-numeric lng value leaves dLng at 0, so only the layout language setting
        ' can then select a translation.
        Dim dLng As Double = 0
        Double.TryParse(Request.QueryString("lng"), dLng)
        If dLng = 1 Or iStyleLanguage = 2 Then
            If sSanPham <> "" Then
                ' Replaces the store's custom title with its English counterpart from layout.xml;
                ' without a custom title, the default uppercase heading is translated instead.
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

            'Chi tiết-Mua hàng-Link
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Xem chi tiết</b>", "<b>Detail...</b>")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Mua hàng</b>", "<b>Buy</b>")

            'Trang-Mua hàng-Link
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?lng=1&")
            'Trang-Mua hàng-ToolTip
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem chi tiết.", "Click to see detail.")
            'Trang-Mua hàng-ToolTip
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem ảnh góc.", "Click to see full size.")

            'Div4 Next
            Div4.InnerHtml = Div4.InnerHtml.Replace("Trang ", "Page ")
            ' Applies the same lng=1 prefix to the links in Div4 so they keep the language as
            ' well.
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?lng=1&") 'Trang-Mua hàng-Link
        ElseIf dLng = 2 Or iStyleLanguage = 5 Then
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

            'Chi tiết-Mua hàng-Link
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Xem chi tiết</b>", "<b>細節...</b>")
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("<b>Mua hàng</b>", "<b>購買</b>")

            'Trang-Mua hàng-Link
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?lng=2&")
            'Trang-Mua hàng-ToolTip
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem chi tiết.", "點擊查看詳細.")
            'Trang-Mua hàng-ToolTip
            DSSP.InnerHtml = DSSP.InnerHtml.Replace("Nhấp vào để xem ảnh góc.", "點擊查看全尺寸.")

            'Div4 Next
            Div4.InnerHtml = Div4.InnerHtml.Replace("Trang ", "頁 ")
            ' Applies the same prefix with lng=2 to the links in Div4 so they keep the Chinese
            ' language.
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?lng=2&") 'Trang-Mua hàng-Link
        Else
            ' For Vietnamese, the summary wording is normalised to the standard phrases.
            HT.InnerHtml = HT.InnerHtml.Replace("Hiện thị", "Hiển thị")
            HT.InnerHtml = HT.InnerHtml.Replace("trong trang số", "trong tổng số")
        End If

        If Request("pic") = "big" Then
            ' Keeps the large-picture mode on the links in Div4 when the current request has
            ' pic=big.
            Div4.InnerHtml = Div4.InnerHtml.Replace("?", "?pic=big&") 'Center-Mua hàng-Link
        End If

        ' Each later Replace inserts directly after "?", so the parameter added last ends up
        ' first. With Page=2, N=10 and English, a link becomes "?N=10&Page=2&lng=1&L=...".
        If ilistimgbig > 0 Then
            If IsNumeric(Request.QueryString("Page")) Then
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?Page=" & Request.QueryString("Page") & "&") 'Center-Mua hàng-Link
            Else
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?Page=1&") 'Center-Mua hàng-Link
            End If

            If IsNumeric(Request.QueryString("N")) Then
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?N=" & Request.QueryString("N") & "&") 'Center-Mua hàng-Link
            ElseIf IsNumeric(DDListNPage.SelectedItem.Text) Then
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?N=" & DDListNPage.SelectedItem.Text & "&") 'Center-Mua hàng-Link
            Else
                ' When neither the query nor the dropdown gives a number, links carry N=5.
                DSSP.InnerHtml = DSSP.InnerHtml.Replace("?", "?N=5&") 'Center-Mua hàng-Link
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the newly chosen page size and re-renders the list. When shortnameSP is 2 in the
    ''' layout, the size is also stored in Session("twocol").
    ''' </summary>
    Protected Sub DDListNPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDListNPage.SelectedIndexChanged
        If IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = CInt(DDListNPage.SelectedItem.Text)
            Me.ViewState("N") = NumPage
            RECORDS_PER_PAGE = NumPage
            If ishortnameSP = 2 Then
                Session("twocol") = NumPage
            End If
            ListView()
        End If
    End Sub
    ''' <summary>
    ''' Re-renders using the dropdown's page size; ListView reads the requested page number from
    ''' Text1.
    ''' </summary>
    Protected Sub btnXem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnXem.Click
        If IsNumeric(DDListNPage.SelectedItem.Text) Then
            NumPage = CInt(DDListNPage.SelectedItem.Text)
            Me.ViewState("N") = NumPage
            RECORDS_PER_PAGE = NumPage
            ListView()
        End If
    End Sub
    ''' <summary>
    ''' Appends the HTML for rows nStart through nEnd inclusive; the caller must keep both indexes
    ''' inside the table. The status column chooses the layout: -2 is a text block, -1 is a zoomable
    ''' image, -3 or 1 is an article with a large image, and anything else is a product card with a
    ''' price.
    ''' </summary>
    Public Function DisplayRecord1(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim i As Integer = 0, img As String = ""
        Dim price As String
        Dim HTML As String = ""
        Dim j As Integer = nStart
        Dim link As String
        While j <= nEnd
            If DT.Rows(j).Item("status") = -2 Then
                HTML += "<div class='item-padding'></div>"
                HTML += "<div class='item-image-list'>"
                HTML += "<table width='100%'>"
                HTML += "<tr>"
                HTML += "<td width='100%' class='imaborder1'>"
                HTML += "<p >" & DT.Rows(j).Item("Detail").ToString & "</p>"
                HTML += "</td>"
                HTML += "</tr></table>"
                HTML += "</div>"
            ElseIf DT.Rows(j).Item("status") = -1 Then
                ' The comparison with "N/A" ignores case, and such rows show the placeholder
                ' picture instead of a store image.
                If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                    img = "store/images/no-pic/np3.gif"
                Else
                    img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
                End If
                HTML += "<div class='item-padding'></div>"
                HTML += "<div class='item-image-list'>"
                HTML += "<table width='100%'>"
                HTML += "<tr>"
                HTML += "<td width='100%' height=100 class='imaborder1'>"
                link = "store/solredex1/ZoomPic.aspx?iPic=" & DT.Rows(j).Item("id").ToString
                ' The click opens ZoomPic.aspx for this row's id through the page's viewproduct
                ' script, and the empty javascript href keeps the browser from navigating.
                HTML += "<a onclick=""viewproduct('Product','" & link & "'); return false;"" href='javascript:void(0)'>"
                HTML += "<img alt='Nhấp vào để xem ảnh góc.' id=" & DT.Rows(j).Item("id").ToString & " border=0 src='" & img & "' /></a>"
                If DT.Rows(j).Item("ShortDetail").ToString.Length > 0 Then
                    HTML &= "<p class=imaborder2>" + DT.Rows(j).Item("ShortDetail") & "</p>"
                End If
                HTML += "</td>"
                HTML += "</tr></table>"
                HTML += "</div>"
            ElseIf DT.Rows(j).Item("status") = -3 Or DT.Rows(j).Item("status") = 1 Then ' Bai viet + Video
                If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                    img = "store/images/no-pic/np3.gif"
                Else
                    img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
                End If
                HTML += "<div class='item-padding'></div>"
                HTML += "<div class='item-e-store-list'>"
                HTML += "<TABLE width='100%'><TBODY>"
                HTML += "  <tr><td class=item-namebig><SPAN class=item-name>"
                HTML += "<a href='?L=ChiTietSP&DMSP="
                HTML += DT.Rows(j).Item("Id_Global").ToString & "&DSSP="
                HTML += DT.Rows(j).Item("id").ToString & "'>"
                HTML += DT.Rows(j).Item("Name").ToString & "</A></SPAN></td>"
                HTML += "<td class=item-datebig>"
                ' When the ShowTime setting is "0" the row's DateCreate is shown; any other value
                ' shows today's date instead.
                If System.Configuration.ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                    HTML += "<a class='update'>Cập nhật: "
                    HTML += DT.Rows(j).Item("DateCreate").ToString() & "</a>"
                Else
                    HTML += "<a class='update'>Cập nhật: " & Date.Now.ToShortDateString & "</a>"
                End If
                HTML += "</td></tr>"
                HTML += "<TR><TD class=imaborderbig colspan='2'>"
                HTML += "<a href='?L=ChiTietSP&DMSP="
                HTML += DT.Rows(j).Item("Id_Global").ToString & "&DSSP="
                HTML += DT.Rows(j).Item("id").ToString & "'>"
                HTML += "<IMG  alt='Nhấp vào để xem chi tiết.' src='" & img & "' border=0></A></TD>"
                HTML += "</TR></TBODY></TABLE>"
                HTML += "</div>"
            Else
                If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                    img = "store/images/no-pic/np3.gif"
                Else
                    img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
                End If

                ' Commas are stripped before parsing, so "1,200,000" is read as 1200000 and gets
                ' the unit appended. Values of 0.1 or less, or an empty result, become "N/A", and
                ' the price line is then left out.
                price = FnKH3.SetPrice(DT.Rows(j).Item("NewPrice"), DT.Rows(j).Item("UnitPrice").ToString)
                If price.Length > 0 Then
                    If Double.Parse(price.Replace(",", "")) > 0.1 Then
                        price += " " & DT.Rows(j).Item("UnitPrice")
                    Else
                        price = "N/A"
                    End If
                Else
                    price = "N/A"
                End If

                HTML += "<div class='item-padding'></div>"
                HTML += "<div class='item-e-store-list'>"
                HTML += "<table width='100%'>"
                HTML += "<tr>"
                HTML += "<td width=100 height=100 class='imaborder'>" & _
                        "<a href='?L=ChiTietSP&DMSP=" & _
                            DT.Rows(j).Item("Id_Global") & "&DSSP=" & _
                            DT.Rows(j).Item("id") & "'>" & _
                                "<img id=" & DT.Rows(j).Item("id") & " border=0 src='" & img & "' width=100 height=100 /></a></td>"
                HTML += "<td width=10> </td>"
                HTML += "<td valign='top'>"
                HTML += "<span class='item-name'>" & _
                        "<a href='?L=ChiTietSP&DMSP=" & _
                            DT.Rows(j).Item("Id_Global") & "&DSSP=" & _
                            DT.Rows(j).Item("id") & "'>" & _
                                DT.Rows(j).Item("Name") & " </a></span><br />"
                HTML += "<a class='update'>Cập nhật: " & _
                        DT.Rows(j).Item("DateCreate") & "</a><br />"
                If Not price.Equals("N/A") Then
                    HTML += "Giá tham khảo: <span class='estore-name'><a>" & price & "</a></span><br />"
                End If
                HTML += DT.Rows(j).Item("ShortDetail") & "<br />"
                HTML += "<a href='?L=ChiTietSP&DMSP=" & _
                            DT.Rows(j).Item("Id_Global") & "&DSSP=" & _
                            DT.Rows(j).Item("id") & _
                        "'><b>Xem chi tiết</b></a>"
                HTML += "</td>"
                HTML += "</tr></table>"
                HTML += "</div>"
            End If
            j = j + 1
        End While
        DisplayRecord1 = HTML
    End Function

    ''' <summary>
    ''' Renders every row as an article block. The picture comes from LoadSmallImage, which means
    ''' one stored-procedure call per row.
    ''' </summary>
    Public Function DisplayRecord3(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim i As Integer = 0, img As String = ""
        Dim HTML As String = ""
        Dim j As Integer = nStart

        While j <= nEnd
            If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                img = "store/images/no-pic/np3.gif"
            Else
                ' When LoadSmallImage returns "", the src ends in "/sanpham/" with no file name.
                img = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(j).Item("id").ToString))
            End If

            HTML += "<div class='item-padding'></div>"
            HTML += "<div class='item-e-store-list'>"
            HTML += "<TABLE width='100%'><TBODY>"
            HTML += "  <tr><td class=item-namebig><SPAN class=item-name>"
            HTML += "<a href='?L=ChiTietSP&DMSP=" & _
                        DT.Rows(j).Item("Id_Global").ToString & "&DSSP=" & _
                        DT.Rows(j).Item("id").ToString & "'>" & _
                        DT.Rows(j).Item("Name").ToString & "</A></SPAN></td>"
            HTML += "<td class=item-datebig>"
            If System.Configuration.ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                HTML += "<a class='update'>Cập nhật: "
                HTML += DT.Rows(j).Item("DateCreate").ToString() & "</a>"
            Else
                HTML += "<a class='update'>Cập nhật: " & Date.Now.ToShortDateString & "</a>"
            End If
            HTML += "</td></tr>"
            HTML += "<TR><TD class=imaborderbig colspan='2'>"
            HTML += "<a href='?L=ChiTietSP&DMSP=" & _
                        DT.Rows(j).Item("Id_Global").ToString & "&DSSP=" & _
                        DT.Rows(j).Item("id").ToString & "'>"
            HTML += "<IMG  alt='Nhấp vào để xem chi tiết.' src='" & img & "' border=0></A></TD>"
            HTML += "</TR></TBODY></TABLE>"
            HTML += "</div>"
            j = j + 1
        End While
        DisplayRecord3 = HTML
    End Function
    ''' <summary>
    ''' Renders one tile for each category in the range, using the image of the first product whose
    ''' id_global matches the category id. Categories that have no products produce no tile at all.
    ''' Output always ends with a clearing div.
    ''' </summary>
    Public Function DisplayRecord4(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Try
            Dim i As Integer = 0
            Dim eS As New DataSet
            Dim img As String = ""
            Dim HTML As String = ""
            Dim name As String = "", link As String = "", content As String = "", rowcontent As String = "", linkedit As String = "", tip As String = ""
            Dim reader As SqlDataReader

            Dim j As Integer = nStart
            While j <= nEnd

                linkedit = "?L=DMSP&DMSP=" & DT.Rows(j).Item("id").ToString
                name = DT.Rows(j).Item("catetitle").ToString


                ' The shortened title is placed inside Tip('...') within a double-quoted
                ' attribute, so single quotes are backslash-escaped and double quotes become
                ' &quot;.
                tip = FnKH3.splitString(DT.Rows(j).Item("catetitle").ToString, 40)
                tip = tip.Replace("'", "\'")
                tip = tip.Replace("""", "&quot;")

                strSQL = "select top 1 * from tblproduct where id_global=" & DT.Rows(j).Item("id").ToString

                ' Runs one query per category row in the range.
                eS = New Connector().getDataDS(strSQL, Nothing, False)

                If eS.Tables(0).Rows.Count > 0 Then
                    img = Id_Stores & "/sanpham/" & eS.Tables(0).Rows(0).Item("image").ToString
                    content += "<div class='product-item'>"
                    content += "<a onMouseOver=""Tip('" & tip & "')"" href='" & linkedit & "'>" & name & "</a><br />"
                    content += "<a href='" & linkedit & "'><img alt='' src='" & img & "' /></a><br />"
                    content += "</div>"

                End If
                j = j + 1
            End While
            content += "<DIV class='divclear'></DIV>"
            Return content
        Catch ex As Exception
            ' Closes the shared connection before rethrowing, so ListView's catch then shows its
            ' error message.
            cConn.Conn.Close()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Calls the dvt_LoadSmallImage stored procedure for product Index and returns the imageL value
    ''' of the first row. It returns "" when no row comes back or when any error occurs.
    ''' SqlDataAdapter.Fill opens and closes the connection itself if it is closed.
    ''' </summary>
    Public Function LoadSmallImage(ByVal Index As Integer) As String
        Dim dA4 As SqlDataAdapter
        Dim dS4 As New DataSet

        Dim strReturn As String = ""

        Try
            dA4 = New SqlDataAdapter("dvt_LoadSmallImage", cConn.Conn)
            dA4 = cConn.AddIdParameter(dA4, Index)
            dS4 = New DataSet
            dA4.Fill(dS4)

            If dS4.Tables(0).Rows.Count <= 0 Then
                Return ""
            End If
            dA4.Dispose()
            dA4 = Nothing
            Return dS4.Tables(0).Rows(0).Item("imageL").ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
#End Region
#Region "Lấy dữ liệu khách hàng"
    ''' <summary>
    ''' Looks up record iRecord in the store's khachhang.xml. If the file is missing the method
    ''' returns at once, and booKhachhang and sPassword keep their current values; errors are
    ''' swallowed in the same way.
    ''' </summary>
    Sub GetDataKH(ByVal Index As Integer, ByVal iRecord As Integer)
        Try

            Dim eS4 As New System.Data.DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/khachhang.xml") <> "" Then
                eS4.ReadXml(Server.MapPath(".") & "/store/" & Index & "/khachhang.xml")
            Else
                Exit Sub
            End If

            Dim tbl As DataTable
            tbl = eS4.Tables("layout")

            Dim dr As DataRow()
            dr = tbl.Select("id=" & "'" & iRecord & "'")
            If dr.GetLength(0) > 0 Then

                booKhachhang = True
                sPassword = GetTextXML1(dr, "pass")
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Nhập mã bảo mật"
    ''' <summary>
    ''' Loads the password for the DMSP record and compares it with the typed value. On a match, the
    ''' session entry keyed by the DMSP value is set to "Open" and the panels switch to the list
    ''' view.
    ''' </summary>
    Protected Sub btnEnter_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.ServerClick
        GetDataKH(Id_Stores, CInt(Request("DMSP")))
        If sPassword = txtPass.Value Then
            Session(Request("DMSP")) = "Open"
            divExit.Visible = True
            divPass.Visible = False
            ' Because this is a postback, LoadDataSP does not call ListView here; it only
            ' refreshes the paging state.
            LoadDataSP()
            ListKH.Visible = False
            divDisplay.Visible = True
            display_item.Visible = True
            item_tools.Visible = False
            DSSP.Visible = True
            Div4.Visible = True
        Else
            ' The failure message is written into tdAlert as a script element, and the browser
            ' shows it as an alert.
            Dim sAlert As String = "<script>alert('Mật khẩu không hợp lệ.')</script>"
            tdAlert.InnerHtml = sAlert
        End If
    End Sub
    ''' <summary>
    ''' Builds an HTML table linking to each customer category listed in khachhang.xml. It returns
    ''' "" if the file is missing or reading fails.
    ''' </summary>
    Function GetDanhSachKH(ByVal Index As Integer) As String
        Try
            Dim eS4 As New System.Data.DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/khachhang.xml") <> "" Then
                eS4.ReadXml(Server.MapPath(".") & "/store/" & Index & "/khachhang.xml")
            Else
                Return ""
            End If
            Dim tbl As DataTable
            tbl = eS4.Tables("layout")
            Dim r As DataRow
            Dim stt As Integer = 0
            Dim strHTML As String = ""
            strHTML = "<table class='tblListKH' border=0>"
            strHTML += "<tr ><th colspan='2' align=center>Danh sách khách hàng</th></tr>"
            strHTML += "<tr class='trTitleKH'><td align=center>STT</td><td ><a>Tên khách hàng</a></td></tr>"
            Dim chuyen As Boolean
            For Each r In tbl.Rows
                ' chuyen is False only on the first pass, so the first XML row is skipped.
                ' Numbering starts at 1 with class trListKH1, and the classes then alternate by
                ' parity.
                If chuyen Then
                    stt += 1
                    If stt Mod 2 = 0 Then
                        strHTML += "<tr class='trListKH'><td align=center>" & stt & "</td>"

                    Else
                        strHTML += "<tr class='trListKH1'><td align=center>" & stt & "</td>"

                    End If
                    strHTML &= "<td><a href='?L=DMSP&DMSP=" & r("id") & "'>" & r("name") & "</a></td></tr>"
                End If
                chuyen = True
            Next
            strHTML += "</table>"

            Return strHTML
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Clears the session entry keyed by the DMSP value and sends the user to the customer home
    ''' page; Response.Redirect ends processing for this request.
    ''' </summary>
    Protected Sub btnExit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.ServerClick
        Session(Request("DMSP")) = Nothing
        Response.Redirect("khachhang.aspx?L=Trangchu")
    End Sub
#End Region
    ''' <summary>
    ''' Renders product cards like DisplayRecord1's default branch, and adds a hover preview from
    ''' LoadSmallImage and a "Mua hàng" link. SetLanguagePro translates both link captions later.
    ''' </summary>
    Function DisplayRecord2(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim i As Integer = 0, img As String = "", price As String
        Dim HTML As String = "", delete As String = "", URLtoImage As String = ""
        Dim j As Integer = nStart
        While j <= nEnd
            If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                img = "store/images/no-pic/np3.gif"
            Else
                img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
            End If

            price = FnKH3.SetPrice(DT.Rows(j).Item("NewPrice"), DT.Rows(j).Item("UnitPrice").ToString)
            If price.Length > 0 Then
                If Double.Parse(price.Replace(",", "")) > 0.1 Then
                    price += " " & DT.Rows(j).Item("UnitPrice")
                Else
                    price = "N/A"
                End If
            Else
                price = "N/A"
            End If

            HTML += "<div class='item-padding'></div>"
            HTML += "<div class='item-e-store-list'>"
            HTML += "<table width='100%'>"
            HTML += "<tr>"
            URLtoImage = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(j).Item("id").ToString))
            ' On hover, the page's ddrivetipMK script shows a 300-pixel preview of the small
            ' image, and hideddrivetipMK hides it again when the pointer leaves.
            delete = " onmouseover=""ddrivetipMK('<img src=" + URLtoImage + " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "

            Dim link As String = "?L=ChiTietSP&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id")

            HTML += "<td width=100 height=100 class='imaborder'><a " + delete + " href='" + link + "'><img id=" & DT.Rows(j).Item("id") & " border=0 src='" & img & "' width=100 height=100 /></a></td>"

            HTML += "<td width=10> </td>"
            HTML += "<td valign='top'>"
            HTML += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id") & "'>" & DT.Rows(j).Item("Name") & " </a></span><br />"

            If System.Configuration.ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                HTML += "<a class='update'>Cập nhật: " & DT.Rows(j).Item("DateCreate") & "</a><br />"
            Else
                HTML += "<a class='update'>Cập nhật: " & Date.Now.ToShortDateString & "</a><br />"
            End If

            If Not price.Equals("N/A") Then
                HTML += "Giá tham khảo: <span class='estore-name'><a>" & price & "</a></span><br />"
            End If

            HTML += DT.Rows(j).Item("ShortDetail") & "<br />"
            ' The buy link carries the current N, Mode and Page request values, passed through
            ' QueryValue. A missing value becomes an empty parameter, for example "&Mode=".
            HTML += "<a class='giohang1' href='?L=Box&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id") & "&N=" & QueryValue(Request("N")) & "&Mode=" & QueryValue(Request("Mode")) & "&Page=" & QueryValue(Request("Page")) & "'><b>Mua hàng</b></a>"
            HTML += "<a class='giohang2' href='?L=ChiTietSP&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id") & "'><b>Xem chi tiết</b></a>"
            HTML += "</td>"
            HTML += "</tr></table>"
            HTML += "</div>"
            j = j + 1
        End While
        DisplayRecord2 = HTML
    End Function
    ''' <summary>
    ''' URL-encodes the value for the query string and then attribute-encodes it for use inside the
    ''' quoted href. For example, "a b" becomes "a+b".
    ''' </summary>
    Private Function QueryValue(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return System.Web.HttpUtility.HtmlAttributeEncode(System.Web.HttpUtility.UrlEncode(value))
    End Function
    ''' <summary>
    ''' Same card as DisplayRecord6, except that every link adds L1=Video to the detail URL.
    ''' </summary>
    Function DisplayRecord5(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim i As Integer = 0, img As String = "", price As String
        Dim HTML As String = "", link As String = ""
        Dim j As Integer = nStart
        While j <= nEnd
            link = "?L=ChiTietSP&L1=Video&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id")
            Dim URLtoImage As String = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(j).Item("id").ToString))
            Dim delete As String = " onmouseover=""ddrivetipMK('<img src=" + URLtoImage + " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "

            If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                img = "store/images/no-pic/np3.gif"
            Else
                img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
            End If


            price = FnKH3.SetPrice(DT.Rows(j).Item("NewPrice"), DT.Rows(j).Item("UnitPrice").ToString)
            If price.Length > 0 Then
                If Double.Parse(price.Replace(",", "")) > 0.1 Then
                    price += " " & DT.Rows(j).Item("UnitPrice")
                Else
                    price = "N/A"
                End If
            Else
                price = "N/A"
            End If

            HTML += "<div class='item-padding'></div>"
            HTML += "<div class='item-e-store-list'>"
            HTML += "<table width='100%'>"
            HTML += "<tr>"
            HTML += "<td width=100 height=100 class='imaborder'><a " + delete + " href='" + link + "'><img id=" & DT.Rows(j).Item("id") & " border=0 src='" & img & "' width=100 height=100 /></a></td>"
            HTML += "<td width=10> </td>"
            HTML += "<td valign='top'>"
            HTML += "<span class='item-name'><a href='" & link & "'>" & DT.Rows(j).Item("Name") & " </a></span><br />"
            If System.Configuration.ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                HTML += "<a class='update'>Cập nhật: " & DT.Rows(j).Item("DateCreate") & "</a><br />"
            Else
                HTML += "<a class='update'>Cập nhật: " & Date.Now.ToShortDateString & "</a><br />"
            End If
            If Not price.Equals("N/A") Then
                HTML += "Giá tham khảo: <span class='estore-name'><a>" & price & "</a></span><br />"
            End If
            HTML += DT.Rows(j).Item("ShortDetail") & "<br />"
            HTML += "<a href='" & link & "'><b>Xem chi tiết</b></a>"
            HTML += "</td>"
            HTML += "</tr></table>"
            HTML += "</div>"
            j = j + 1
        End While
        DisplayRecord5 = HTML
    End Function
    ''' <summary>
    ''' Product cards with a hover preview and a detail link, without the buy link that
    ''' DisplayRecord2 adds.
    ''' </summary>
    Function DisplayRecord6(ByVal nStart As Integer, ByVal nEnd As Integer, ByVal DT As DataTable, ByVal Script_Name As String, ByVal Id_Stores As Integer) As String
        Dim i As Integer = 0, img As String = "", price As String
        Dim HTML As String = "", link As String = ""
        Dim j As Integer = nStart
        While j <= nEnd
            If DT.Rows(j).Item("image").ToString.ToUpper = "N/A" Then
                img = "store/images/no-pic/np3.gif"
            Else
                img = Id_Stores & "/sanpham/" & DT.Rows(j).Item("Image").ToString
            End If


            price = FnKH3.SetPrice(DT.Rows(j).Item("NewPrice"), DT.Rows(j).Item("UnitPrice").ToString)
            If price.Length > 0 Then
                If Double.Parse(price.Replace(",", "")) > 0.1 Then
                    price += " " & DT.Rows(j).Item("UnitPrice")
                Else
                    price = "N/A"
                End If
            Else
                price = "N/A"
            End If

            HTML += "<div class='item-padding'></div>"
            HTML += "<div class='item-e-store-list'>"
            HTML += "<table width='100%'>"
            HTML += "<tr>"

            Dim URLtoImage As String = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(DT.Rows(j).Item("id").ToString))
            Dim delete As String = " onmouseover=""ddrivetipMK('<img src=" + URLtoImage + " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
            link = "?L=ChiTietSP&DMSP=" & DT.Rows(j).Item("Id_Global") & "&DSSP=" & DT.Rows(j).Item("id")

            HTML += "<td width=100 height=100 class='imaborder'><a " + delete + " href='" + link + "'><img id=" & DT.Rows(j).Item("id") & " border=0 src='" & img & "' width=100 height=100 /></a></td>"

            HTML += "<td width=10> </td>"
            HTML += "<td valign='top'>"
            HTML += "<span class='item-name'><a href='" + link + "'>" & DT.Rows(j).Item("Name") & " </a></span><br />"

            If System.Configuration.ConfigurationManager.AppSettings("ShowTime").Equals("0") Then
                HTML += "<a class='update'>Cập nhật: " & DT.Rows(j).Item("DateCreate") & "</a><br />"
            Else
                HTML += "<a class='update'>Cập nhật: " & Date.Now.ToShortDateString & "</a><br />"
            End If

            If Not price.Equals("N/A") Then
                HTML += "Giá tham khảo: <span class='estore-name'><a>" & price & "</a></span><br />"
            End If
            HTML += DT.Rows(j).Item("ShortDetail") & "<br />"

            HTML += "<a href='" + link + "'><b>Xem chi tiết</b></a>"
            HTML += "</td>"
            HTML += "</tr></table>"
            HTML += "</div>"
            j = j + 1
        End While
        DisplayRecord6 = HTML
    End Function

    ''' <summary>
    ''' Returns the catetitle of the tblglobal row whose id is DMSP. It returns "" when DMSP is not
    ''' numeric, when no row matches, or when the title cannot be read.
    ''' </summary>
    Public Function GetNameMenu() As String

        Dim iID As Integer
        If IsNumeric(Request("DMSP")) Then
            iID = Request("DMSP")
        Else
            Return ""
        End If

        Try

            Dim cn1 As clsConnectKH3 = New clsConnectKH3
            Dim dA1 As SqlDataAdapter
            Dim dS1 As New DataSet

            Dim str As String = ""
            dA1 = New SqlDataAdapter("select * from tblglobal where id=" & iID, cn1.Conn)
            dA1.Fill(dS1)
            str = dS1.Tables(0).Rows(0).Item("catetitle")
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
