' Renders a product detail page and its order form. Page_Load reads the product id (DSSP) and
' category id (DMSP) from the request. It fills the related-products area through LoadSanPham,
' then the product itself through DataList_Select, and then calls SetLanguage. SetLanguage
' rewrites the Vietnamese labels in markup those two calls already built, so it has to run last.
' Settings from a store's layout.xml arrive through GetDataXML into the private fields, and the SP
' functions read them. The order form checks a captcha code kept in Session("CaptchaImageText"),
' validates the fields and appends the order as a row to the store's shop.xml.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.HttpServerUtility

Partial Class store_solredex1_CtrlChiTietKH
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    ''' <summary>
    ''' Untyped, so they hold Object. DataList_Select and DataList_Select2 store the product's
    ''' id_Global in ID_DMSP.
    ''' </summary>
    Dim ID_Products, ID_DMSP
    ' Held while an order is read into and written back to shop.xml, so that two orders sent at the same
    ' time are both kept.
    Private Shared ReadOnly ShopFileLock As New Object
    ''' <summary>
    ''' Id_Stores is set from Session("index") on every load and decides which store folder, images
    ''' and translation apply.
    ''' </summary>
    Public Id_Parents As Integer
    Public Id_Stores As Integer
    Public Id_Global As Integer
    ''' <summary>
    ''' Layout settings that GetDataXML fills from the store's layout row. They keep these defaults
    ''' when GetDataXML is not called or cannot read the file or row.
    ''' </summary>
    Dim iStore As Integer = 0
    Dim iStyleLanguage As Integer = 0
    Dim iLanguage As Integer = 0
    Dim iEffectFlower As Integer = 0
    Dim iBannerTopMoving As Integer = 0
    Dim sSanPham As String = ""
    Dim sSanPhamCL As String = ""
    Dim sGiaThamKhao As String = ""
    Dim sSanPham1 As String = ""
    Dim sSanPhamCL1 As String = ""
    Dim iShopping As Integer = 0
    Dim sSanPham2 As String = ""
    Dim sSanPhamCL2 As String = ""
    Dim iHoa As Integer = 0
    Dim Id_StoreTemp As Integer

    ''' <summary>
    ''' ilistimgbig adds paging values to related-product links, and iOtherpro = 1 switches related
    ''' products to the SP2 list.
    ''' </summary>
    Dim ilistimgbig As Integer = 0
    Dim ishortnameSP As Integer = 0
    Dim ihideInfoCT As Integer = 0
    Dim iVideo As Integer = 0
    Dim iOtherpro As Integer = 0
    Dim aSPKM As String = ""
    Dim aSPKMeng As String = ""
    ''' <summary>
    ''' Reads the layout settings for store Index into the fields. It prefers
    ''' store/&lt;Index&gt;/layout.xml and falls back to the shared store/layout.xml. Any read or
    ''' parse failure is swallowed and leaves every field at its default.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As DataSet = New DataSet()
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim tbl As DataTable = ds.Tables("layout")
            Dim dr() As DataRow
            ' Only the first matching row is used. With no match, iStore stays 0 and nothing is
            ' loaded.
            dr = tbl.Select("id='" & Index & "'")
            If dr.GetLength(0) > 0 Then
                iStore = 1
                ' GetTextXML turns a missing column or non-numeric text into 0, and GetTextXML1
                ' turns a missing column into an empty string.
                iLanguage = GetTextXML(dr, "idEng")
                iStyleLanguage = GetTextXML(dr, "language")
                sSanPham = GetTextXML1(dr, "sanpham")
                sSanPhamCL = GetTextXML1(dr, "sanphamcungloai")
                sGiaThamKhao = GetTextXML1(dr, "giathamkhao")
                sSanPham1 = GetTextXML1(dr, "sanpham1")
                sSanPhamCL1 = GetTextXML1(dr, "sanphamcungloai1")
                iShopping = GetTextXML(dr, "shopping")
                sSanPham2 = GetTextXML1(dr, "sanpham2")
                sSanPhamCL2 = GetTextXML1(dr, "sanphamcungloai2")
                iHoa = GetTextXML(dr, "idHoa")
                ilistimgbig = GetTextXML(dr, "listimgbig")
                ishortnameSP = GetTextXML(dr, "shortnameSP")
                ihideInfoCT = GetTextXML(dr, "hideInfoCT")
                iVideo = GetTextXML(dr, "video")
                iOtherpro = GetTextXML(dr, "otherpro")
                aSPKM = GetTextXML1(dr, "aSPKM")
                aSPKMeng = GetTextXML1(dr, "aSPKMeng")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Declared As Integer, so the row's text is converted on return. A missing column, empty text
    ''' or non-numeric text throws inside the Try, and the method returns 0.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the column's text from the first row, or an empty string when the column or row is
    ''' missing.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Re-runs on every postback, so the detail markup is rebuilt and translated again before the
    ''' order buttons' handlers run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Id_StoreTemp keeps the session store id and is later used for the shop.xml path.
        Id_Stores = Session("index")
        Id_StoreTemp = Id_Stores
        If Not IsPostBack Then
            ' The code is regenerated only on the first load. Postbacks keep the code the user was
            ' shown unless a handler replaces it.
            Session("CaptchaImageText") = GenerateRandomCode(5) 'Lưu lại mã sẽ hiển thị
            imgK.Src = "../JpegImage.aspx" 'Hiển thị captcha bằng tạo ảnh
        End If

        Dim PT As String = Request("DSSP")
        ' Without a product id the control renders only its static parts, with no product, related
        ' list or translation.
        If PT = "" Then Exit Sub
        Id_Global = Request("DMSP")
        ' sSanPhamCL comes from the layout row and replaces the related-products heading when it
        ' is not empty.
        If sSanPhamCL <> "" Then
            aCL.InnerHtml = sSanPhamCL
        End If
        detailCL.Visible = True
        ' Runs before the numeric check on DSSP. SP1 converts DSSP to Integer, so a non-numeric
        ' value already ends the response inside LoadSanPham with its "Error" message.
        LoadSanPham(Id_Stores, Id_Global)
        If Not IsNumeric(PT) Then
            Response.Write("Đường dẫn trang web Chi Tiết không hợp lệ.")
            Response.End()
        End If
        aSP.InnerHtml = "<span>" & GetNameMenu() & " </span>"
        DataList_Select(PT)
        ' Must follow LoadSanPham and DataList_Select, because it works by string replacement on
        ' the markup they produced.
        SetLanguage()
    End Sub
    ''' <summary>
    ''' Store 2 gets English labels and store 3 Chinese ones; any other store keeps the Vietnamese
    ''' markup. Labels are swapped by plain Replace on the rendered HTML, so a label changed in
    ''' DataList_Select or FnKH3 output must be changed here too.
    ''' </summary>
    Sub SetLanguage()
        If Id_Stores = 2 Then
            aCL.InnerHtml = "GENERIC ADVERTISING"
            Info.InnerHtml = Info.InnerHtml.Replace("Mã số", "Code")
            Info.InnerHtml = Info.InnerHtml.Replace("Ngày cập nhật", "Date")
            Info.InnerHtml = Info.InnerHtml.Replace("Thông Tin Liên Hệ", "Contact Information")
            Info.InnerHtml = Info.InnerHtml.Replace("Địa chỉ", "Address")
            Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại", "Telephone")
            Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại di động", "Mobile phone")
            Info.InnerHtml = Info.InnerHtml.Replace("Số lượng hiện có", "Amount")
            Info.InnerHtml = Info.InnerHtml.Replace("Chất lượng", "Quality")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá tham khảo", "Reference Price")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá cũ", "Old Price")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá cũ", "Old Price")
            Info.InnerHtml = Info.InnerHtml.Replace("Xem ảnh gốc", "Full size")
            Info.InnerHtml = Info.InnerHtml.Replace("Đặt hàng", "Order")
            Info.InnerHtml = Info.InnerHtml.Replace("Ảnh gốc", "Zoom image")

            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("ngày", "Date")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Đơn giá", "Price")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Đặt hàng", "Order")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Chi tiết...", "detail...")
            ' Every link's "?" in the markup gets "lng=2&" after it, e.g. "?L=ChiTietSP&DMSP=5" becomes
            ' "?lng=2&L=ChiTietSP&DMSP=5". The check keeps a second pass from inserting it twice.
            If idSPCD.InnerHtml.IndexOf("?lng=2") <= 0 Then
                idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("href='?", "href='?lng=2&")
                Info.InnerHtml = Info.InnerHtml.Replace("href='?", "href='?lng=2&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?lng=2&")
            End If

            tdName.InnerHtml = "Name (*):"
            tdAddress.InnerHtml = "Address (*):"
            tdPhone.InnerHtml = "Phone (*):"
            tdSLg.InnerHtml = "Amount (*):"
            tdContent.InnerHtml = "Content (*):"
            tdCheck.InnerHtml = "Checking Code (*):"
            tdWant.InnerHtml = "(*): not null"
            btnSend.Value = "Send"
            btnDelete.Value = "Reset"
            btnClose.Value = "Close"
            btnRefrest.Text = "Refresh"
            Info.InnerHtml = Info.InnerHtml.Replace(">Mua hàng</a>", ">Buy</a>")

            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Tên", "Enter your name , please")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "Enter your address , please")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại", "Enter your telephone , please")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "Enter checking code , please")

        ElseIf Id_Stores = 3 Then
            ' The layout's sSanPhamCL2 heading wins over the built-in Chinese heading.
            If sSanPhamCL2 <> "" Then
                aCL.InnerHtml = sSanPhamCL2
            Else
                aCL.InnerHtml = "通用廣告"
            End If

            Info.InnerHtml = Info.InnerHtml.Replace("Mã số", "碼")
            Info.InnerHtml = Info.InnerHtml.Replace("Ngày cập nhật", "日期")
            Info.InnerHtml = Info.InnerHtml.Replace("Thông Tin Liên Hệ", "聯繫信息")
            Info.InnerHtml = Info.InnerHtml.Replace("Địa chỉ", "地址")
            Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại", "电话")
            Info.InnerHtml = Info.InnerHtml.Replace("Email", "电子邮箱")
            Info.InnerHtml = Info.InnerHtml.Replace("Website", "网站")

            Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại di động", "Mobile phone")
            Info.InnerHtml = Info.InnerHtml.Replace("Số lượng hiện có", "數量")
            Info.InnerHtml = Info.InnerHtml.Replace("Chất lượng", "質量")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá tham khảo", "參考價格")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá cũ", "Old Price")
            Info.InnerHtml = Info.InnerHtml.Replace("Giá cũ", "Old Price")
            Info.InnerHtml = Info.InnerHtml.Replace("Xem ảnh gốc", "全尺寸")

            ' For store 3, detail links get lng=1 and related-product links get lng=2.
            Info.InnerHtml = Info.InnerHtml.Replace("href='?", "href='?lng=1&").Replace("ZoomPic.aspx?", "ZoomPic.aspx?lng=1&")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("href='?", "href='?lng=2&")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Giá tham khảo", "參考價格")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("ngày", "白天")

            ' The form labels and buttons are set outright rather than replaced, so their markup
            ' text is not matched.
            tdName.InnerHtml = "名字 (*):"
            tdAddress.InnerHtml = "地址 (*):"
            tdPhone.InnerHtml = "電話 (*):"
            tdSLg.InnerHtml = "數量 (*):"
            tdContent.InnerHtml = "內容 (*):"
            tdCheck.InnerHtml = "檢查代碼 (*):"
            tdWant.InnerHtml = "(*): 非空"
            btnSend.Value = "發送"
            btnDelete.Value = "復位"
            btnClose.Value = "關閉"
            btnRefrest.Text = "刷新"
            Info.InnerHtml = Info.InnerHtml.Replace(">Mua hàng</a>", ">購買</a>")

            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Tên", "輸入你的名字")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "輸入你的地址")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại", "輸入您的電話")
            divJava.InnerHtml = divJava.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "輸入檢查代碼")
        End If
    End Sub

    ''' <summary>
    ''' Returns the catetitle of the tblglobal row whose id is DMSP, for the breadcrumb. It returns
    ''' an empty string when DMSP is not numeric, no row matches, or the query fails.
    ''' </summary>
    Function GetNameMenu() As String
        Dim iPageIndex As Integer
        If IsNumeric(Request("DMSP")) Then iPageIndex = Request("DMSP") Else Return ""
        Try
            Dim ds As DataSet = New DataSet()
            Dim str As String = ""
            ' iPageIndex is an Integer, so only a number is concatenated into the SQL text.
            Dim daMenu As SqlDataAdapter = New SqlDataAdapter("select * from tblglobal where id=" & iPageIndex, New Connector().conn)

            daMenu.Fill(ds)
            str = ds.Tables(0).Rows(0)("catetitle")
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Gets the imageL file name for product Index from dvt_LoadSmallImage. It returns an empty
    ''' string when there is no row or any error occurs.
    ''' </summary>
    Function LoadSmallImage(ByVal Index As Integer) As String
        Dim daProduct As SqlDataAdapter
        Dim dsProduct As DataSet = New DataSet()
        Dim strImageOrg As String = ""
        Try
            daProduct = New SqlDataAdapter("dvt_LoadSmallImage", New Connector().conn)
            daProduct = FnKH3.AddIdParameter(daProduct, Index)
            dsProduct = New DataSet()
            daProduct.Fill(dsProduct)
            If dsProduct.Tables(0).Rows.Count <= 0 Then Return ""
            daProduct.Dispose()
            daProduct = Nothing
            Return dsProduct.Tables(0).Rows(0)("imageL").ToString()
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Works like the non-image path of DataList_Select but fills only the Detail area and appends
    ''' the product name to aSP.
    ''' </summary>
    Sub DataList_Select2(ByVal Index As Integer)
        Dim ds As DataSet = New DataSet()
        Dim Category As String = Index
        Try
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham1", New Connector().conn)
            daProduct = FnKH3.AddIdParameter(daProduct, Index)
            daProduct.Fill(ds)
            ID_DMSP = ds.Tables(0).Rows(0)("id_Global")
            ' Removing "www/" strips that path prefix from links and images stored in the detail
            ' HTML.
            If ds.Tables(0).Rows(0)("Detail") <> "" Then
                aSP.InnerHtml &= ds.Tables(0).Rows(0)("name")
                Detail.InnerHtml = ds.Tables(0).Rows(0)("Detail")
                Detail.InnerHtml = Detail.InnerHtml.Replace("www/", "")
            Else
                Detail.InnerHtml = ""
            End If
        Catch ex As Exception
            Detail.InnerHtml = "Không hiển thị được chi tiết khuyến mãi."
        End Try
    End Sub
    ''' <summary>
    ''' Takes the first length characters of a GUID with its hyphens removed, which leaves 32 hex
    ''' characters. The default 5 gives something like five characters from 0-9 and a-f. A length
    ''' outside 1 to 32 throws.
    ''' </summary>
    Function GenerateRandomCode(ByVal length As Integer) As String
        Dim strCaptcha As String = Guid.NewGuid.ToString()
        'Loại dấu gạch nối
        strCaptcha = strCaptcha.Replace("-", String.Empty)

        If length <= 0 OrElse length > strCaptcha.Length Then
            Throw New ArgumentException("Length must be between 1 and " & strCaptcha.Length)
        End If

        Return strCaptcha.Substring(0, length)
    End Function

    ''' <summary>
    ''' Replaces the captcha code and clears the typed code, then writes a script that shows the
    ''' order form again after the postback.
    ''' </summary>
    Protected Sub btnRefrest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefrest.Click
        txtK.Text = ""
        Session("CaptchaImageText") = GenerateRandomCode(5) 'Lưu lại mã sẽ hiển thị
        imgK.Src = "../JpegImage.aspx" 'Hiển thị captcha bằng tạo ảnh
        ' The script reopens the order form after the postback.
        Alert.InnerHtml = "<script>document.getElementById(""" & divSendData.ClientID & """).style.display='';</script>"
    End Sub
    ''' <summary>
    ''' Translates the fixed Vietnamese message into English or Chinese and wraps it in a script
    ''' alert. English applies when the query has lng=1 or the layout language is 2, and Chinese
    ''' when lng=2 or the layout language is 5. Only the exact texts listed are translated, so
    ''' callers must pass them verbatim. The message goes inside single quotes without escaping.
    ''' </summary>
    Function AlertMessage(ByVal str As String) As String
        Dim str1 As String = str
        If Request.QueryString("lng") = 1 Or iStyleLanguage = 2 Then
            str1 = str1.Replace("Hãy tạo lại mã kiểm tra.", "Refresh code checking,please.")
            str1 = str1.Replace("Mã kiểm tra không hợp lệ.", "Code checking not valid.")
            str1 = str1.Replace("Gởi thông tin không hoàn tất.", "Send not complete.")
            str1 = str1.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "Character number send over limit (<=1500 charaters)")
            str1 = str1.Replace("Bạn đã gởi thông tin hoàn tất.", "Send completed.")
            str1 = str1.Replace("Gởi thông tin không hoàn tất(HT).", "Send not completed (HT).")

            str1 = str1.Replace("Bạn chưa nhập mục: Họ và Tên!", "Enter your name, please.")
            str1 = str1.Replace("Bạn chưa nhập mục: Địa Chỉ!", "Enter your address, please.")
            str1 = str1.Replace("Bạn chưa nhập mục: Số Điện Thoại!", "Enter your phone, please.")
        ElseIf Request.QueryString("lng") = 2 Or iStyleLanguage = 5 Then
            str1 = str1.Replace("Hãy tạo lại mã kiểm tra.", "刷新代碼檢查.")
            str1 = str1.Replace("Mã kiểm tra không hợp lệ.", "代碼檢查無效.")
            str1 = str1.Replace("Gởi thông tin không hoàn tất.", "發送不完整.")
            str1 = str1.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "Character number send over limit (<=1500 charaters)")
            str1 = str1.Replace("Bạn đã gởi thông tin hoàn tất.", "發送完成.")
            str1 = str1.Replace("Gởi thông tin không hoàn tất(HT).", "發送未完成 (HT).")

            str1 = str1.Replace("Bạn chưa nhập mục: Họ và Tên!", "輸入你的名字.")
            str1 = str1.Replace("Bạn chưa nhập mục: Địa Chỉ!", "輸入你的地址.")
            str1 = str1.Replace("Bạn chưa nhập mục: Số Điện Thoại!", "請輸入您的手機.")
        End If
        Dim strMessage As String = "<script>alert('" & str1 & "')</script>"
        Return strMessage
    End Function
    ''' <summary>
    ''' Checks name, then address, then phone. The first empty field sets the alert and stops the
    ''' check. Email, amount and content are not required.
    ''' </summary>
    Public Function CheckSubmit() As Boolean
        'kiểm tra ô nhập đã nhập thông tin chưa
        If Me.txtName.Value.Length <= 0 Then
            Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Họ và Tên!")
            Return False
        End If
        If Me.txtAddress.Value.Length <= 0 Then
            Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Địa Chỉ!")
            Return False
        End If
        If Me.txtTel.Value.Length <= 0 Then
            Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Số Điện Thoại!")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Saves an order. On the first load only DSSP and DMSP are in the request, and the order link
    ''' in the detail markup opens this form. The typed code must equal the session code exactly,
    ''' including case. A wrong code issues a new one. A correct code whose form then fails
    ''' CheckSubmit keeps the same code for the retry.
    ''' </summary>
    Protected Sub btnSend_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSend.ServerClick
        Dim iError As Integer
        Dim drNew As DataRow
        Dim iID As Integer
        Dim ds As DataSet
        Dim iLimit As Integer
        Dim strProduct As String
        Dim strUrl As String
        'Kiểm tra Code cua người dùng nhập vào
        Try
            ' The session value is removed after a successful order, so sending again without a
            ' refresh lands here.
            If Session("CaptchaImageText") Is Nothing Then
                Alert.InnerHtml = AlertMessage("Hãy tạo lại mã kiểm tra.")
                Return
            Else
                Dim str As String = Session("CaptchaImageText").ToString()
                If txtK.Text = str Then
                    '-----------------------------------------------------
                    If CheckSubmit() = False Then Exit Sub
                    ds = New DataSet
                    Dim xmlFile As String = Server.MapPath(".") & "/store/" & Id_StoreTemp & "/shop.xml"
                    SyncLock ShopFileLock
                        ' A store without shop.xml takes no orders. DataList_Select also hides the
                        ' buy link in that case, and leaving the SyncLock block by Exit Sub still
                        ' releases the lock.
                        If Dir(xmlFile) <> "" Then ds.ReadXml(xmlFile) Else Exit Sub

                        ' Reading, adding and writing all stay inside the lock. If two orders
                        ' overlapped, one write would replace the other's row.
                        drNew = ds.Tables("shop").NewRow()
                        ' Ids continue from the id of the file's last row, not the largest id, and
                        ' start at 1 in an empty file. Example: last row id 7 gives the new row id 8.
                        If ds.Tables("shop").Rows.Count > 0 Then
                            iID = ds.Tables("shop").Rows(ds.Tables("shop").Rows.Count - 1)("id")
                            drNew("id") = iID + 1
                        Else
                            drNew("id") = 1
                        End If
                        Dim PageMetasTitle As String = ""
                        strUrl = ""

                        strUrl += "?L=ChiTietSP&DMSP=" & Request("DMSP") & "&DSSP=" & Request("DSSP")
                        ' The product name becomes a link back to this page with the same DMSP and
                        ' DSSP. It is stored HTML-encoded, like the customer fields below.
                        PageMetasTitle = "<a href='" & strUrl & "' target='_blank' style='color:#0000FF;font-weight:bold'>" & GetNamePro() & "</a>"
                        drNew("namepro") = Server.HtmlEncode(PageMetasTitle)
                        ' The amount is stored exactly as typed, without encoding or number check.
                        drNew("countpro") = Me.txtSLg.Value
                        drNew("date") = DateTime.Now
                        drNew("name") = Server.HtmlEncode(Me.txtName.Value)
                        drNew("address") = Server.HtmlEncode(Me.txtAddress.Value)
                        drNew("phone") = Server.HtmlEncode(Me.txtTel.Value)
                        drNew("email") = Server.HtmlEncode(Me.txtEmail.Value)
                        drNew("content") = Server.HtmlEncode(Me.txtMessage.Value)
                        ds.Tables("shop").Rows.Add(drNew)
                        ' Rewrites the whole file from the DataSet, so existing rows must have
                        ' been read in full above.
                        ds.WriteXml(xmlFile)
                    End SyncLock
                    iError = 2
                    ' Dropping the code means a second send must first get a new code.
                    Session.Remove("CaptchaImageText")

                    '-----------------------------------------------------

                Else
                    ' Wrong code: a new code and image are issued, and the form is reopened
                    ' through tdStore rather than Alert, because Alert carries the error message.
                    txtK.Text = ""
                    Session("CaptchaImageText") = GenerateRandomCode(5) 'Lưu lại mã sẽ hiển thị
                    imgK.Src = "../JpegImage.aspx" 'Hiển thị captcha bằng tạo ảnh
                    Alert.InnerHtml = AlertMessage("Mã kiểm tra không hợp lệ.")
                    ' The script reopens the order form by its rendered client id.
                    tdStore.InnerHtml = "<script>document.getElementById(""" & divSendData.ClientID & """).style.display='';</script>"

                    Return
                End If
            End If
            ' On a failure message the typed code is cleared and a new captcha is issued so the
            ' user can retry. Success only shows the confirmation.
            If iError = 0 Then
                Alert.InnerHtml = AlertMessage("Gởi thông tin không hoàn tất.")
                txtK.Text = ""
                Session("CaptchaImageText") = GenerateRandomCode(5) 'Lưu lại mã sẽ hiển thị
                imgK.Src = "../JpegImage.aspx" 'Hiển thị captcha bằng tạo ảnh
                tdStore.InnerHtml = "<script>document.getElementById(""" & divSendData.ClientID & """).style.display='';</script>"
            ElseIf iError = 1 Then
                Alert.InnerHtml = AlertMessage("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự).")
                txtK.Text = ""
                Session("CaptchaImageText") = GenerateRandomCode(5) 'Lưu lại mã sẽ hiển thị
                imgK.Src = "../JpegImage.aspx" 'Hiển thị captcha bằng tạo ảnh
                tdStore.InnerHtml = "<script>document.getElementById(""" & divSendData.ClientID & """).style.display='';</script>"
            ElseIf iError = 2 Then
                Alert.InnerHtml = AlertMessage("Bạn đã gởi thông tin hoàn tất.")
            End If
        Catch ex As Exception
            ' Any exception, including XML read or write errors, shows the generic "(HT)" failure
            ' message. Only a fault thrown after the write leaves the row already saved.
            Alert.InnerHtml = AlertMessage("Gởi thông tin không hoàn tất(HT).")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Name of product DSSP through dvt_LoadSanPham1 for the order link. It returns an
    ''' empty string when DSSP is not numeric or the lookup fails.
    ''' </summary>
    Function GetNamePro() As String
        Dim iPageIndex As Integer
        If IsNumeric(Request("DSSP")) Then iPageIndex = Request("DSSP") Else Return ""
        Try
            Dim ds As DataSet = New DataSet()
            Dim str As String = ""
            Dim daMenu As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham1", New Connector().conn)
            daMenu = FnKH3.AddIdParameter(daMenu, iPageIndex)

            daMenu.Fill(ds)
            str = ds.Tables(0).Rows(0)("Name")
            Return str
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the product's main area into Info and its long description into Detail. Any
    ''' exception, including a missing product or protype row, replaces Info with a fixed error
    ''' text.
    ''' </summary>
    Sub DataList_Select(ByVal Index As Integer)
        Dim ds As DataSet = New DataSet()
        Dim Category As String = Index
        Dim ImageG As String = ""
        Dim TT As String = ""
        Try
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham1", New Connector().conn)
            daProduct = FnKH3.AddIdParameter(daProduct, Index)
            daProduct.Fill(ds)

            ' The product's status selects a tblprotype row, and that row's type decides the
            ' layout. The status is forced to Integer before it enters the SQL text.
            Dim ds1 As DataSet = New Connector().getDataDS("select * from tblprotype where id_status=" & CInt(ds.Tables(0).Rows(0)("status")), Nothing, False)
            ' Type 3 products show only one media item at 511 by 414 from the trangchu folder,
            ' with no price, zoom or order link. Detail is cleared.
            If ds1.Tables(0).Rows(0)("type") = 3 Then
                aSP.InnerHtml = ds.Tables(0).Rows(0)("name")
                ImageG = LoadSmallImage(ds.Tables(0).Rows(0)("Id"))

                Dim St = "<table width='100%'><tr><td align='center' style='padding-left:30px' >"
                St &= FnKH3.sImage_Flash(ImageG, Id_Stores & "/trangchu/", 511, 414)
                St &= "</td></tr></table>"
                Info.InnerHtml = St
                Detail.InnerHtml = ""
                Exit Sub
            End If

            ID_DMSP = ds.Tables(0).Rows(0)("id_Global")
            If ds.Tables(0).Rows(0)("Detail") <> "" Then
                Detail.InnerHtml = ds.Tables(0).Rows(0)("Detail")
                Detail.InnerHtml = Detail.InnerHtml.Replace("www/", "")
            Else
                Detail.InnerHtml = ""
            End If

            Dim strOrg As String = ""
            Dim lblPrice As String = ""
            Dim strUrlZoom As String = ""
            Dim str As String = ""
            Dim iNohinh As Integer = 0
            TT = "<span class='product-detail-image-title'><strong>" & ds.Tables(0).Rows(0)("Name") & "</strong></span>"
            TT &= "<div class='product-d1-cont'>"
            ' BuildLargeImages writes the image block. If its output contains the no-picture
            ' placeholder, iNohinh is set and the zoom and buy links are left out further down.
            TT &= FnKH3.BuildLargeImages(0, Index, New Connector().conn, Id_Stores & "/sanpham/")
            If InStr(1, TT, "../store/images/no-pic/np2.gif") > 0 Then iNohinh = 1
            TT &= "<div class='product-detail-overview'>"
            TT &= "<strong>Mã số: </strong>" & ds.Tables(0).Rows(0)("Code") & "<br>"
            ' A price line appears only when NewPrice is above zero and the layout gives no
            ' giathamkhao text. UnitPrice is appended in parentheses.
            If ds.Tables(0).Rows(0)("NewPrice") > 0 Then
                lblPrice = FnKH3.SetPrice(ds.Tables(0).Rows(0)("NewPrice"), ds.Tables(0).Rows(0)("UnitPrice"))
                If sGiaThamKhao = "" Then
                    TT += "Giá tham khảo: <font style='color:#ff0'>" & lblPrice & "</font> (" & ds.Tables(0).Rows(0)("UnitPrice") & ")"
                End If
            End If
            ' Drops a trailing ".00" from a price just before its closing font tag. For example,
            ' "1,500.00</font>" becomes "1,500</font>".
            TT = TT.Replace(".00</font>", "</font>")
            TT &= "<br>"
            ' ImageSalePromotion is inserted as raw HTML.
            TT &= ds.Tables(0).Rows(0)("ImageSalePromotion")
            TT &= "</div>"
            TT &= "</div>"
            TT &= "<div style='clear:both'></div>"
            If iNohinh = 0 Then
                strUrlZoom = "ZoomPic.aspx?pic=" & LoadSmallImage(ds.Tables(0).Rows(0)("Id"))
                TT += "<div class='zoom'><A target=_blank href='" & strUrlZoom & "'>Ảnh gốc</a>"
                Dim str1 As String = Server.MapPath(".") & "/store/" & Id_StoreTemp & "/shop.xml"
                ' The buy link is offered only when the store has shop.xml, the same file
                ' btnSend_ServerClick needs. SetLanguage later translates its ">Mua hàng</a>"
                ' text.
                If Dir(str1) <> "" Then TT &= " <a href='javascript:OpenStore()'>Mua hàng</a>"

                TT &= "</div>"
            End If
            Info.InnerHtml = TT
        Catch ex As Exception
            Info.InnerHtml = "Không hiển thị được chi tiết sản phẩm."
        End Try
    End Sub
    ''' <summary>
    ''' The parameters hide the fields with the same names, while SP1 and SP2 still read the
    ''' Id_Global field. Page_Load passes the same values, so the results agree. "Error" ends the
    ''' whole response with a message, and an empty result hides the related block.
    ''' </summary>
    Sub LoadSanPham(ByVal Id_Stores As Integer, ByVal Id_Global As Integer)
        Try
            Dim str As String = SP1(Id_Stores)

            ' SP1 always runs first and may already hide detailCL before SP2 replaces its result.
            If iOtherpro = 1 Then
                str = SP2(Id_Stores)
            ElseIf ishortnameSP = 2 Then
            End If
            If str = "Error" Then
                Response.Write("Hiển thị sản phẩm cùng loại không hoàn tất.<br>")
                Response.End()
            ElseIf str = "" Then
                idSPCD.Visible = False
            Else
                ' For example, "25.00 USD" becomes "25 USD" in the related list.
                str = str.Replace(".00 USD", " USD")
                If ilistimgbig > 0 Then
                    ' Every link's "?" gains the big-picture and paging values. Page=2 and no N turn
                    ' "?L=ChiTietSP&..." into "?pic=big&page=2&N=&L=ChiTietSP&...".
                    str = str.Replace("href='?", "href='?pic=big&page=" & HttpUtility.UrlEncode(Request.QueryString("Page")) & "&N=" & HttpUtility.UrlEncode(Request.QueryString("N")) & "&")
                End If

                idSPCD.InnerHtml = str
                idSPCD.Visible = True
            End If
        Catch ex As Exception
            Response.Write("Hiển thị sản phẩm cùng loại không hoàn tất.(HT)<br>")
            Response.End()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the related-products grid for the current category through dvt_LoadSanPham3, using
    ''' FnKH3.SP1 for each card and a clearing div after every third card. It returns "Error" on any
    ''' exception, including a non-numeric DSSP, and an empty string when the category has at most
    ''' one product.
    ''' </summary>
    Public Function SP1(ByVal Id_Stores As Integer) As String
        Try
            Dim ds As DataSet = New DataSet()
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham3", New Connector().conn)
            daProduct.SelectCommand.CommandType = CommandType.StoredProcedure
            daProduct.SelectCommand.Parameters.Add(New SqlParameter("@Id_Global", SqlDbType.Int, 4))
            daProduct.SelectCommand.Parameters("@Id_Global").Value = Id_Global
            daProduct.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim i As Integer
                Dim str As String = ""
                Dim Name As String = ""
                Dim kq As String
                Dim dt As DataTable
                str = ""
                dt = ds.Tables(0)
                Name = ""

                Dim j As Integer = 0
                Dim n As Integer = 0
                Dim tt1 As String = ""
                Dim k As Integer = 0
                Dim iDSSP As Integer = Request("DSSP")
                ' Finds the current product's position. If no row matches, i ends at Rows.Count,
                ' so the window below falls back to the first rows.
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    If ds.Tables(0).Rows(i)("ID") = iDSSP Then
                        Exit For
                    End If
                Next
                If ds.Tables(0).Rows.Count <= 1 Then detailCL.Visible = False : Return ""
                Dim strLink As String = ""
                Dim strOrg As String = ""
                Dim c As Char = " "
                Dim str1() As String

                Dim sImage As String = ""

                ' m caps the grid at 10 cards.
                Dim m As Integer = 10

                ' With more than 10 rows and the current product not last, up to 10 rows after it
                ' are shown. For example, 25 rows with the current one at index 4 show rows 5 to
                ' 14. With 15 rows and index 10, only rows 11 to 14 are shown.
                If i < dt.Rows.Count - 1 And dt.Rows.Count > +m Then
                    For j = i + 1 To dt.Rows.Count - 1
                        k = k + 1
                        If k <= +m Then
                            str += FnKH3.SP1(dt, j, Id_Stores)
                            n = n + 1
                            If n = 3 Then
                                str += "<div class=clear></div>"
                                n = 0
                            End If
                        Else
                            Exit For
                        End If
                    Next
                Else
                    ' Otherwise the first min(10, count) rows are shown, which can include the
                    ' current product. With 6 rows, rows 0 to 5 are shown.
                    If dt.Rows.Count < +m Then m = dt.Rows.Count
                    For j = 0 To m - 1

                        str += FnKH3.SP1(dt, j, Id_Stores)
                        n = n + 1
                        If n = 3 Then
                            str += "<div class=clear></div>"
                            n = 0
                        End If
                    Next

                End If
                Return str
            Else
                Return ""
            End If
        Catch
            Return "Error"
        End Try
    End Function

    ''' <summary>
    ''' Builds one product card: the name link with a hover tip, the thumbnail with a larger hover
    ''' preview, the price, a short description and detail and order links. The detail link opens
    ''' L=ChiTietSP, and the order link opens L=Box with the same DMSP and DSSP. Any exception turns
    ''' the whole card into "Error".
    ''' </summary>
    Function LoadData(ByVal DT As DataTable, ByVal i As Integer) As String
        Dim result As String = ""
        Dim strImage As String = ""
        Dim lblPrice As String = ""
        Dim strUrl1 As String = ""
        Dim strUrl2 As String = ""
        Dim nameSP As String = ""
        Dim strOrg As String = ""

        Try
            ' These links read the Id_Global column, while SP2 and SP_gold read idGlobal.
            strUrl1 = "?L=ChiTietSP&DMSP=" & DT.Rows(i)("Id_Global").ToString & "&DSSP=" & DT.Rows(i)("id").ToString
            strUrl2 = "?L=Box&DMSP=" & DT.Rows(i)("Id_Global").ToString & "&DSSP=" & DT.Rows(i)("id").ToString
            nameSP = DT.Rows(i)("Name").ToString
            ' ' becomes \' for the JavaScript string in Tip('...'), and " becomes &quot; so the
            ' name cannot close the onmouseover attribute.
            nameSP = nameSP.Replace("'", "\'")
            nameSP = nameSP.Replace("""", "&quot;")
            '----------
            result &= "<div class=product-group>"
            result &= "<DIV class=product-item1>"
            result &= "<DIV class=product-item1a>"
            result &= "<a onmouseover=""Tip('" & nameSP & "')"" href='" & strUrl1 & "'>"
            result &= FnKH3.splitString(DT.Rows(i)("Name").ToString, 50) & "</a></DIV>"
            result &= "<DIV class=product-item2a >"
            strImage = Id_Stores & "/sanpham/" & DT.Rows(i)("image").ToString()
            ' The image is shown only when the stored name has a dot past its first character, for
            ' example "a.jpg".
            If strImage.LastIndexOf(".") > 0 Then
                strOrg = Id_Stores & "/sanpham/" & LoadSmallImage(DT.Rows(i)("id").ToString())
                Dim onmouse As String
                ' The hover preview is added only when LoadSmallImage returned a file name with an extension.
                If strOrg.LastIndexOf(".") > 0 Then
                    onmouse = " onmouseover=""ddrivetipMK('<img src=" & strOrg & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
                Else
                    onmouse = ""
                End If
                result &= "<a " & onmouse & " href='" & strUrl1 & "'>"
                result &= "<img alt='' src='" & strImage & "' />"
                result &= "</a>"
            End If
            ' The price shows only when SetPrice returns text that, with commas removed, parses
            ' above 0.1. For example, "1,500" gives 1500 and is shown, while "0" is not. Text that
            ' does not parse throws and makes the card "Error".
            lblPrice = FnKH3.SetPrice(DT.Rows(i)("NewPrice"), DT.Rows(i)("UnitPrice").ToString())
            If lblPrice.Length > 0 Then
                If Double.Parse(lblPrice.Replace(",", "")) > 0.1 Then
                    result &= "<div class=product-item5a ><b>Đơn giá:</b> " & lblPrice & " " & DT.Rows(i)("UnitPrice").ToString() & "</div>"
                End If
            End If
            ' Carriage returns in shortdetail become line breaks, and the text is otherwise
            ' inserted as raw HTML.
            result &= DT.Rows(i)("shortdetail").ToString().Replace(vbCr, "<br>")
            result &= "</DIV>"
            result &= "<SPAN class=product-item3a><A href='" & strUrl1 & "'>" & "Chi tiết..." & "</A></SPAN>"
            result &= "<SPAN class=product-item4a><A href='" & strUrl2 & "'>" & "Đặt hàng" & "</A></SPAN>"
            result &= "<DIV class='divclear'></DIV>"
            result &= "</div>"
            result &= "</div>"
        Catch
            result = "Error"
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Lists related products as links with their creation date, using the same 10-row window as
    ''' SP1: after the current product when possible, otherwise the first rows. The date is the text
    ''' before the first space of DateCreate's string form. When there is at most one row it hides
    ''' detailCL and returns an empty string, and any error returns "Error".
    ''' </summary>
    Public Function SP2(ByVal Id_Stores As Integer) As String
        Dim i As Integer
        Dim j, n As Integer
        Try
            Dim ds As DataSet = New DataSet()
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham3", New Connector().conn)
            daProduct.SelectCommand.CommandType = CommandType.StoredProcedure
            daProduct.SelectCommand.Parameters.Add(New SqlParameter("@Id_Global", SqlDbType.Int, 4))
            daProduct.SelectCommand.Parameters("@Id_Global").Value = Id_Global
            daProduct.Fill(ds)
            If ds.Tables(0).Rows.Count > 1 Then
                Dim str As String = ""
                Dim Name As String = ""
                Dim DateCreate As Object
                Dim kq As String
                Dim dt As DataTable
                str = ""
                dt = ds.Tables(0)
                Name = ""


                n = 0

                Dim iDSSP As Integer = Request("DSSP")
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    If ds.Tables(0).Rows(i)("ID") = iDSSP Then
                        Exit For
                    End If
                Next

                Dim strLink As String = ""

                Dim m As Integer = 0
                j = 0 : n = 0 : m = 10
                str = "<ul >"
                ' For example, 30 rows with the current product at index 0 list rows 1 to 10.
                If i < dt.Rows.Count - 1 And dt.Rows.Count > +m Then
                    For j = i + 1 To dt.Rows.Count - 1
                        n = n + 1
                        If n <= +m Then
                            strLink = "?L=ChiTietSP&DMSP=" & dt.Rows(j)("idGlobal").ToString & "&DSSP=" & dt.Rows(j)("id").ToString

                            str += "<li><a href='" & strLink & "'>" & dt.Rows(j)("Name").ToString & "</a>"
                            ' DateCreate is typed as Object, so DateCreate(0) is resolved at run
                            ' time on the string array from Split.
                            DateCreate = dt.Rows(j)("DateCreate").ToString.Split(" ")
                            str += "&nbsp;<span class='date-update1' >(ngày: " & DateCreate(0) & ")</span></li>"

                        Else
                            Exit For
                        End If
                    Next
                Else
                    If dt.Rows.Count < +m Then m = dt.Rows.Count
                    For j = 0 To m - 1
                        strLink = "?L=ChiTietSP&DMSP=" & dt.Rows(j)("idGlobal").ToString & "&DSSP=" & dt.Rows(j)("id").ToString

                        str += "<li><a href='" & strLink & "'>" & dt.Rows(j)("Name").ToString & "</a>"
                        DateCreate = dt.Rows(j)("DateCreate").ToString.Split(" ")
                        str += "&nbsp;<span class='date-update1' >(ngày: " & DateCreate(0) & ")</span></li>"
                    Next

                End If
                str += "</ul>"
                Return str
            Else
                detailCL.Visible = False
                Return ""
            End If
        Catch
            Return "Error"

        End Try
    End Function

    ''' <summary>
    ''' Same window logic as SP1 but capped at 9 cards. Each card has a shortened name, an image and
    ''' a price block. It hides detailCL and returns an empty string for at most one row, and
    ''' returns "Error" on any exception.
    ''' </summary>
    Public Function SP_gold(ByVal Id_Stores As Integer) As String
        Try
            Dim ds As DataSet = New DataSet()
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham3", New Connector().conn)
            daProduct.SelectCommand.CommandType = CommandType.StoredProcedure
            daProduct.SelectCommand.Parameters.Add(New SqlParameter("@Id_Global", SqlDbType.Int, 4))
            daProduct.SelectCommand.Parameters("@Id_Global").Value = Id_Global
            daProduct.Fill(ds)
            If ds.Tables(0).Rows.Count > 1 Then
                Dim i As Integer
                Dim str As String = ""
                Dim Name As String
                Dim kq As String
                Dim dt As DataTable
                str = ""
                dt = ds.Tables(0)
                Name = ""

                Dim j As Integer = 0
                Dim n As Integer = 0
                Dim tt1 As String = "" : j = 0 : n = 0 : Dim m As Integer = 9 : Dim k As Integer = 0
                tt1 = "<div class='product-cont'>"
                Dim iDSSP As Integer = Request("DSSP")
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    If ds.Tables(0).Rows(i)("ID") = iDSSP Then
                        Exit For
                    End If
                Next
                Dim strLink As String = ""
                Dim strImage As String = ""
                Dim lblPrice As String

                Dim sImage As String = ""

                ' For example, 20 rows with the current product at index 3 give rows 4 to 12,
                ' which is 9 cards.
                If i < dt.Rows.Count - 1 And dt.Rows.Count > +m Then
                    For j = i + 1 To dt.Rows.Count - 1
                        k = k + 1
                        If k <= +m Then

                            strLink = "?L=ChiTietSP&DMSP=" & dt.Rows(j)("idGlobal").ToString & "&DSSP=" & dt.Rows(j)("id").ToString
                            tt1 += "<div class='product-item'>"
                            Name = dt.Rows(j)("Name").ToString
                            Name = Name.Replace("'", "\'")
                            Name = Name.Replace("""", "&quot;")
                            tt1 &= "<a onmouseover=""Tip('" & Name & "')"" href='" & strLink & "'>"
                            tt1 += FnKH3.splitString(dt.Rows(j)("Name").ToString, 20) & "</a><br />"
                            strImage = Id_Stores & "/sanpham/" & dt.Rows(j)("image").ToString()
                            tt1 &= "<a href='" & strLink & "'>"
                            tt1 &= "<img alt='' src='" & strImage & "' /></a><br />"
                            lblPrice = FnKH3.SetPrice(dt.Rows(j)("NewPrice"), dt.Rows(j)("UnitPrice").ToString())
                            ' An empty price gets placeholder lines. A price that parses to 0.1 or
                            ' less gets no price lines at all.
                            If lblPrice.Length > 0 Then
                                If Double.Parse(lblPrice.Replace(",", "")) > 0.1 Then
                                    tt1 &= "<a><b>Giá tham khảo</b></a><br/>"
                                    tt1 &= "<a class='organre'>" & lblPrice & " " & dt.Rows(j)("UnitPrice").ToString() & "</a> "
                                End If
                            Else
                                tt1 &= "<a><b>&nbsp;</b></a><br/>"
                                tt1 &= "<a class='organre'>&nbsp;</a> "
                            End If

                            tt1 &= "</div>"

                        Else
                            Exit For
                        End If
                    Next
                Else
                    If dt.Rows.Count < +m Then m = dt.Rows.Count
                    For j = 0 To m - 1
                        strLink = "?L=ChiTietSP&DMSP=" & dt.Rows(j)("idGlobal").ToString & "&DSSP=" & dt.Rows(j)("id").ToString
                        tt1 += "<div class='product-item'>"
                        Name = dt.Rows(j)("Name").ToString
                        Name = Name.Replace("'", "\'")
                        Name = Name.Replace("""", "&quot;")
                        tt1 &= "<a onmouseover=""Tip('" & Name & "')"" href='" & strLink & "'>"
                        tt1 += FnKH3.splitString(dt.Rows(j)("Name").ToString, 20) & "</a><br />"
                        strImage = Id_Stores & "/sanpham/" & dt.Rows(j)("image").ToString()
                        tt1 &= "<a href='" & strLink & "'>"
                        tt1 &= "<img alt='' src='" & strImage & "' /></a><br />"
                        lblPrice = FnKH3.SetPrice(dt.Rows(j)("NewPrice"), dt.Rows(j)("UnitPrice").ToString())
                        If lblPrice.Length > 0 Then
                            If Double.Parse(lblPrice.Replace(",", "")) > 0.1 Then
                                tt1 &= "<a><b>Giá tham khảo</b></a><br/>"
                                tt1 &= "<a class='organre'>" & lblPrice & " " & dt.Rows(j)("UnitPrice").ToString() & "</a> "
                            End If
                        Else
                            tt1 &= "<a><b>&nbsp;</b></a><br/>"
                            tt1 &= "<a class='organre'>&nbsp;</a> "
                        End If
                        tt1 &= "</div>"
                    Next
                End If
                tt1 &= "</div>"
                Return tt1
            Else
                detailCL.Visible = False
                Return ""
            End If
        Catch
            Return "Error"
        End Try
    End Function

    ''' <summary>
    ''' Lists every product of category globalId, with no window around a current product. The query
    ''' also gets the store id parameter. Unlike the other SP functions, it returns its grid even
    ''' for a single row and never changes detailCL.
    ''' </summary>
    Public Function SP_gold(ByVal Id_Stores As Integer, ByVal globalId As Integer) As String
        Try
            Dim ds As DataSet = New DataSet()
            Dim daProduct As SqlDataAdapter = New SqlDataAdapter("dvt_LoadSanPham3", New Connector().conn)
            daProduct = FnKH3.AddStoreIdParameter(daProduct, Id_Stores)
            daProduct.SelectCommand.Parameters.Add(New SqlParameter("@Id_Global", SqlDbType.Int, 4))
            daProduct.SelectCommand.Parameters("@Id_Global").Value = globalId
            daProduct.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim tt1 As String = ""
                Dim strImage As String = "" : Dim ImageG_MV As String
                Dim lblPrice As String = "" : Dim i As Integer
                tt1 = "<div class='product-cont'>"
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    tt1 += "<div class='product-item'>"
                    ' The name is put into Tip('...') as it is, without the quote escaping
                    ' LoadData and the other SP_gold use.
                    tt1 += "<a onmouseover=""Tip('" & ds.Tables(0).Rows(i)("Name").ToString() & "')"" href='?L=ChiTietSP&DMSP=" & ds.Tables(0).Rows(i)("idGlobal").ToString() & "&DSSP=" & ds.Tables(0).Rows(i)("id").ToString() & "'>"
                    tt1 += FnKH3.splitString(ds.Tables(0).Rows(i)("Name").ToString, 14) & "</a><br />"
                    ' The image path comes from FnKH3.ProductImagePath, not from the store's
                    ' sanpham folder as in the other SP functions.
                    strImage = FnKH3.ProductImagePath(ds, i)
                    tt1 += "<a href='?L=ChiTietSP&DMSP=" & ds.Tables(0).Rows(i)("idGlobal").ToString() & "&DSSP=" & ds.Tables(0).Rows(i)("id").ToString() & "'>"
                    tt1 += "<img alt='' src='" & strImage & "' class='im-border' width=98 height=98 /></a><br />"

                    ''Giá
                    lblPrice = FnKH3.SetPrice(ds.Tables(0).Rows(i)("NewPrice"), ds.Tables(0).Rows(i)("UnitPrice").ToString())
                    ' An empty price gets placeholder lines. A parsed price of 0.1 or less adds
                    ' nothing, and unparsable text makes the whole result "Error".
                    If lblPrice.Length > 0 Then
                        If Double.Parse(lblPrice.Replace(",", "")) > 0.1 Then
                            tt1 += "<a><b>Giá tham khảo</b></a><br/>"
                            tt1 += "<a class='organre'>" & lblPrice & " " & ds.Tables(0).Rows(i)("UnitPrice").ToString() & "</a> "
                        End If
                    Else
                        tt1 += "<a><b>&nbsp;</b></a><br/>"
                        tt1 += "<a class='organre'>&nbsp;</a> "
                    End If

                    tt1 += "</div>"
                Next
                tt1 += "<div style='clear:both'></div>"
                tt1 += "</div>"
                Return tt1
            Else
                Return ""
            End If
        Catch
            Return "Error"
        End Try
    End Function

End Class
