Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class store_solredex1_ctrlHomeKH
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' This connection object is passed to SP1 and used by LoadSmallImage's stored-procedure call.
    ''' The catch blocks in SP and LoadBannerMiddle close it.
    ''' </summary>
    Dim cConn As New clsConnectKH3()
    Private strSQL As String
    ''' <summary>
    ''' Declared without a type, so the field is Object.
    ''' </summary>
    Public Id_Parents
    Public Title
    Public Id_Stores As Integer
    Dim New_BannerMiddle As Integer
    Const MODE_RESULTS As Int16 = 2
    Const RECORDS_PER_PAGE As Int16 = 5
    Private sNameStore As String = ""
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iHoa As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iUrl As Integer = 0
    Dim iInfo As Integer = 0
    ''' <summary>
    ''' GetDataXML fills sSanPham and the other layout fields from the store's layout.xml. While
    ''' they are empty, LoadSanPham leaves the default headings in place.
    ''' </summary>
    Dim sSanPham As String = ""
    Dim sUrlMiddle As String = ""
    Dim sUrlLast As String = ""
    Dim sGianhang As String = ""
    Dim sGianhang1 As String = ""
    Dim ihideIntroMain As Integer = 0
    Dim sGiaThamKhao As String = ""
    Dim ishortnameSP As Integer = 0
    Dim iAutoStart As Integer = 0
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' On a first request the banner loads before products. LoadSanPham must run before
        ' SetLanguage, because SetLanguage rewrites the markup that LoadSanPham puts into SanPham.
        Id_Stores = CInt(Session("index"))
        If (Not IsPostBack) Then
            LoadBannerMiddle(Id_Stores)
        End If
        LoadSanPham(Id_Stores)
        SetLanguage(Id_Stores)
    End Sub
    Sub LoadSanPham(ByVal Id_Stores As Integer)
        Try
            Dim strInner As String = ListView(Id_Stores)
            ' Whole-dollar prices lose their decimals, for example "1,200.00 USD" becomes "1,200
            ' USD".
            strInner = strInner.Replace(".00 USD", " USD")
            ' "Error" is the sentinel ListView returns when it throws. In that case a message is
            ' written and the response ends. An empty result instead just hides the product panel.
            If (strInner = "Error") Then
                Response.Write("Hiển thị sản phẩm chủ đạo không hoàn tất.<br>")
                Response.End()
            ElseIf strInner = "" Then
                SanPham.Visible = False
            Else
                ' Default headings are swapped for layout-configured texts only when those texts
                ' are non-empty.
                If sSanPham <> "" Then strInner = strInner.Replace("<a>Sản phẩm</a>", "<a>" + sSanPham + "</a>")
                If sGiaThamKhao <> "" Then strInner = strInner.Replace("<b>Giá tham khảo</b>", "<b>" + sGiaThamKhao + "</b>")
                ' The trailing clear div stops the floated product items from spilling past the
                ' panel.
                SanPham.InnerHtml = strInner + "<div style='clear:both'></div>"
                SanPham.Visible = True
            End If

        Catch ex As Exception
            SanPham.InnerHtml = ("Hiển thị sản phẩm chủ đạo không hoàn tất.(HT)<br>")
        End Try
    End Sub
    '-----------------------------------------------------------
    Function SP(ByVal Id_Stores As Integer, ByVal Conn As SqlConnection) As String
        Try

            ' Products are reached through store → tblglobal → tblproduct, keeping only product
            ' status 1.
            strSQL = "select c.* from tblstores as a inner join tblglobal as b on a.id=b.id_store inner join tblproduct as c on b.id=c.id_global"
            strSQL = strSQL & " where a.id=" & Id_Stores & " and c.status=1"
            Dim c As New Connector
            Dim ds As DataSet = c.getDataDS(strSQL, Nothing, False)
            If (ds.Tables(0).Rows.Count > 0) Then
                Dim i As Integer, j As Integer = 0, k As Integer = 0
                Dim Link As String = ""
                Dim Price As String
                Dim ImgSource As String
                Dim str As String = ""
                str = "<div class=product-title1><div class='product-title'><a>Sản phẩm</a></div></div><div class='product-cont'>"
                j = 0 : k = 0
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' j drives the horizontal separator: it is drawn when j is 1, and j resets to
                    ' 0 after reaching 3. Tracing rows 0..3 gives j = 1, 2, 3→0, 1, so separators
                    ' appear before items 1, 4, 7 and so on.
                    j = j + 1
                    k = k + 1
                    Price = FnKH3.SetPrice(ds.Tables(0).Rows(i)("NewPrice"), ds.Tables(0).Rows(i)("UnitPrice").ToString)
                    Link = "?L=ChiTietSP&DMSP=" & ds.Tables(0).Rows(i)("id_Global").ToString & "&DSSP=" & ds.Tables(0).Rows(i)("id").ToString
                    ImgSource = Id_Stores & "/sanpham/" & ds.Tables(0).Rows(i)("image").ToString
                    ' Any "../" in the stored image name is removed, so the path stays under the
                    ' store's sanpham folder.
                    ImgSource = ImgSource.Replace("../", "")
                    If j = 1 Then
                        str &= "<div class='blank' style='border-top:1px #333333 dotted; margin-left:5px; margin-right:5px; clear:both'></div>"
                    Else
                        If j = 3 Then j = 0
                    End If
                    str &= "<div class='product-item'>"
                    str &= "<a href='" + Link + "'>"
                    str &= "<img src='" + ImgSource + "' class='im-border' /></a><br />"
                    str &= "<a href='" + Link + "'>"
                    str &= HttpUtility.HtmlEncode(ds.Tables(0).Rows(i)("Name").ToString)
                    str &= "</a><br />"
                    If Price.Length > 0 Then
                        ' The price is parsed after removing thousands separators. It is shown
                        ' only above 0.1, so a zero price prints nothing. A non-numeric price
                        ' throws and makes the whole function return "Error".
                        If Double.Parse(Price.Replace(",", "")) > 0.1 Then
                            str &= "<span>" + Price + " " + ds.Tables(0).Rows(i)("UnitPrice").ToString + "</span> "
                        End If
                    Else
                        ' An empty price still emits placeholder lines, keeping items of equal
                        ' height.
                        str &= "<a><b>&nbsp;</b></a><br/>"
                        str &= "<a class='organre'>&nbsp;</a> "
                    End If
                    str &= "</div>"

                    ' k adds a vertical divider after the first and second items of each group of
                    ' three and resets at the third. With five items, dividers follow items 1, 2,
                    ' 4 and 5.
                    If k < 3 Then
                        str &= "<div style='border-left:dotted #666666 1px; height:195px; float:left;MARGIN-TOP: 10px; DISPLAY: inline;'></div>"
                    Else
                        k = 0
                    End If
                Next
                str &= "</div>"
                Return str
            Else
                Return ""
            End If
        Catch ex As Exception
            ' On any failure the shared connection is closed and the "Error" sentinel is returned.
            cConn.Conn.Close()
            Return "Error"
        End Try
    End Function
    Function ListView(ByVal Id_Stores As Integer) As String
        Try
            Dim strout As String = ""
            ' Each tblprotype row of type 1 yields one section built by SP1 from its ID_status and
            ' name. Sections are concatenated in the order the query returns them.
            Dim ds As DataSet = New Connector().getDataDS("select * from tblprotype where type=1", Nothing, False)
            Dim sTitle_product As String = ""

            If (ds.Tables("Table").Rows.Count > 0) Then

                For j As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    sTitle_product = ds.Tables("Table").Rows(j)("name").ToString
                    strout &= SP1(ds.Tables("Table").Rows(j)("ID_status"), sTitle_product, Id_Stores, cConn.Conn)
                Next
            End If
            Return strout
        Catch ex As Exception
            Return "Error"
        End Try
    End Function
    Function SP1(ByVal Status As Integer, ByVal sTitle As String, ByVal Id_Stores As Integer, ByVal Conn As SqlConnection) As String
        Try
            Dim ds As New DataSet
            ' Products whose status equals the section's id_status are selected for this store,
            ' newest id first.
            strSQL = "select b.* from tblprotype as a inner join tblproduct as b on a.id_status=b.status inner join tblglobal as c on c.id=b.id_global inner join tblstores as d on d.id=c.id_store"
            strSQL = strSQL & " where b.status=" & Status & " and d.id=" & Id_Stores & " order by b.id desc"
            Dim c As New Connector
            ds = c.getDataDS(strSQL, Nothing, False)
            If (ds.Tables(0).Rows.Count > 0) Then
                Dim i As Integer = 0
                Dim str As String = ""
                str = "<DIV class='newsmain'>"
                str &= "<DIV class='newsmain-title1'>"
                ' The section title is inserted as given, without encoding.
                str &= "<DIV class='newsmain-title'><A>" & sTitle & "</A></DIV></DIV>"
                str &= "<DIV class='newsmain-cont'>"

                ' Each row's markup is produced by FnKH3.SP1 from the whole table, the row index
                ' and the store id.
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    'xu ly xau dung ham SP1
                    str &= FnKH3.SP1(ds.Tables(0), i, Id_Stores)
                Next
                str &= "<DIV class='clear'></DIV>"
                str &= "</div>"
                str &= "<DIV class='clear'></DIV>"
                str &= "</DIV>"
                Return str
            Else
                Return ""
            End If
        Catch ex As Exception
            Return "Error"
        End Try
    End Function
#Region "xu ly san pho theo 2 cot"
    Function SP2(ByVal Status As Integer, ByVal sTitle As String, ByVal Id_Stores As Integer, ByVal Conn As SqlConnection) As String
        Try
            Dim ds As New DataSet
            strSQL = "select b.* from tblprotype as a inner join tblproduct as b on a.id_status=b.status inner join tblglobal as c on c.id=b.id_global inner join tblstores as d on d.id=c.id_store"
            strSQL = strSQL & " where b.status=" & Status & " and d.id=" & Id_Stores & " order by b.id desc"
            Dim c As New Connector
            ds = c.getDataDS(strSQL, Nothing, False)
            If (ds.Tables(0).Rows.Count > 0) Then
                Dim i As Integer = 0
                Dim Link As String = ""
                Dim Price As String = ""
                Dim ImgSource As String = ""
                Dim ImgSource1 As String = ""
                Dim str As String = ""
                str = "<DIV class='newsmain'>"
                str &= "<DIV class='product-title1'>"
                str &= "<DIV class='product-title'><A>" & sTitle & "</A></DIV></DIV>"
                str &= "<DIV class='product-cont'>"


                Dim sTitle_sp As String = ""
                Dim sTitle_spBox As String = ""
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' Two links per product share the same DMSP/DSSP ids: ChiTietSP for the detail
                    ' page and Box for ordering.
                    Link = "?L=ChiTietSP&DMSP=" & ds.Tables(0).Rows(i)("Id_Global").ToString & "&DSSP=" & ds.Tables(0).Rows(i)("id").ToString
                    sTitle_spBox = "?L=Box&DMSP=" & ds.Tables(0).Rows(i)("Id_Global").ToString & "&DSSP=" & ds.Tables(0).Rows(i)("id").ToString

                    ' The name is HTML-encoded and then JavaScript-escaped, because it sits inside
                    ' a quoted Tip('...') argument within an HTML attribute.
                    sTitle_sp = HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(ds.Tables(0).Rows(i)("Name").ToString))
                    str &= "<div class=product-group>"
                    str &= "<DIV class=product-item1>"
                    str &= "<DIV class=product-item1a>"
                    ' The visible link text is the name cut by splitString to 50, then
                    ' HTML-encoded.
                    str &= "<a onmouseover=""Tip('" & sTitle_sp & "')"" href='?L=ChiTietSP&DMSP=" + ds.Tables(0).Rows(i)("id_global").ToString & "&DSSP=" + ds.Tables(0).Rows(i)("id").ToString + "'>" & HttpUtility.HtmlEncode(FnKH3.splitString(ds.Tables(0).Rows(i)("Name").ToString, 50)) & "</a></DIV>"
                    str &= "<DIV class=product-item2a >"
                    ImgSource = Id_Stores & "/sanpham/" & ds.Tables(0).Rows(i)("image").ToString
                    Dim sHiddentip As String = ""
                    ' The prefix (store id plus "/sanpham/") contains no dot. So this test passes
                    ' only when the image column itself contains a dot; otherwise no image is
                    ' emitted.
                    If ImgSource.LastIndexOf(".") > 0 Then
                        ' A second image comes from LoadSmallImage. The hover preview at width 300
                        ' is attached only when that name also contains a dot.
                        ImgSource1 = Id_Stores & "/sanpham/" & LoadSmallImage(CInt(ds.Tables(0).Rows(i)("id").ToString))
                        If ImgSource1.LastIndexOf(".") > 0 Then
                            sHiddentip = " onmouseover=""ddrivetipMK('<img src=" & ImgSource1 & " width=300 border=0>', 300)""  onmouseout=hideddrivetipMK() "
                        Else
                            sHiddentip = ""
                        End If
                        str &= "<a " & sHiddentip & " href='" & Link & "'>"
                        str &= "<img alt='' src='" & ImgSource & "' />"
                        str &= "</a>"
                    End If

                    Price = FnKH3.SetPrice(ds.Tables(0).Rows(i)("NewPrice"), ds.Tables(0).Rows(i)("UnitPrice").ToString)
                    If Price.Length > 0 Then
                        ' Same rule as SP: prices at or below 0.1 are hidden, and unparsable
                        ' prices throw into the catch and return "Error".
                        If Double.Parse(Price.Replace(",", "")) > 0.1 Then
                            str &= "<div class=product-item5a ><b>Đơn giá:</b> " & Price & " " & ds.Tables(0).Rows(i)("UnitPrice").ToString & "</div>"
                        End If
                    End If

                    ' The short description is encoded and carriage returns become <br>. Line
                    ' feeds stay as they are.
                    str &= HttpUtility.HtmlEncode(ds.Tables(0).Rows(i)("shortdetail").ToString).Replace(Chr(13), "<br>")
                    str &= "</DIV>"
                    str &= "<SPAN class=product-item3a><A href='" & Link & "'>Chi tiết...</A></SPAN>"
                    str &= "<SPAN class=product-item4a><A href='" & sTitle_spBox & "'>Đặt hàng</A></SPAN>"
                    str &= "<DIV class='divclear'></DIV>"
                    str &= "</div>"
                    str &= "</div>"
                Next
                str &= "<DIV class='divclear'></DIV>"
                str &= "</div>"
                str &= "<DIV class='divclear'></DIV>"
                str &= "</DIV>"

                Return str
            Else
                Return ""
            End If
        Catch ex As Exception
            Return "Error"
        End Try
    End Function
#End Region
    Function LoadSmallImage(ByVal Index As Integer) As String
        Dim ds As New DataSet
        Dim sResult As String = ""
        Dim da As SqlDataAdapter
        Try
            ' The dvt_LoadSmallImage stored procedure is run with the product id added by
            ' cConn.AddIdParameter.
            da = New SqlDataAdapter("dvt_LoadSmallImage", cConn.Conn)
            da = cConn.AddIdParameter(da, Index)
            ds = New DataSet
            da.Fill(ds)
            If (ds.Tables(0).Rows.Count > 0) Then
                da.Dispose()
                da = Nothing
                ' Only the imageL column of the first row is used. No row, or any error, gives "",
                ' which SP2 treats as having no preview.
                Return ds.Tables(0).Rows(0)("imageL").ToString
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
#Region "Banner Middle"
    Sub LoadBannerMiddle(ByVal ID_Stores As Integer)
        Try
            ' The banner array comes from the store's MiddleBanner column via FnKH3.Banner.
            Dim arr As Array = FnKH3.Banner("SELECT TOP 1 * FROM   TblStores Where ID=" & ID_Stores, "MiddleBanner")
            Dim flash As Object
            ' With three elements, arr(2) is the source and arr(0) and arr(1) take the size
            ' positions. Otherwise arr(0) is the source with a fixed 582 × 304 size.
            If arr.Length = 3 Then
                flash = FnKH3.sImage_Flash(arr(2), ID_Stores & "/trangchu/", arr(0), arr(1))
            Else
                flash = FnKH3.sImage_Flash(arr(0), ID_Stores & "/trangchu/", 582, 304)
            End If
            BannerMiddle.InnerHtml = flash
        Catch ex As Exception
            ' A banner failure writes a message, closes the shared connection and ends the whole
            ' response, so later controls do not render.
            Response.Write("Hiển thị các banner không hoàn tất.") : cConn.Conn.Close() : Response.End()
        End Try
    End Sub
#End Region
    Sub SetLanguage(ByVal Index As Integer)

        ' Branches on the field Id_Stores, not on the Index parameter.
        If Id_Stores = 2 Then
            ' Every "href='?" gets the lng=2 prefix unless "?lng=2" already appears past the first
            ' character. A match at position 0 still triggers the prefixing.
            If (SanPham.InnerHtml.IndexOf("?lng=2") <= 0) Then
                SanPham.InnerHtml = SanPham.InnerHtml.Replace("href='?", "href='?lng=2&")
            End If

            ' The order and detail link labels produced by SP2 are given English text. The
            ' replacements match exact casing and closing tags.
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("Đặt hàng</A></SPAN>", "Order</A></SPAN>")
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("Chi tiết...</A></SPAN>", "Detail...</A></SPAN>")
            ' The four fixed section titles are shortened to their extension ranges. Any title
            ' that differs even in spacing is left unchanged.
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("<A>Tổng đài có cấu hình cố định  4 EXT – 16 EXT</A>", "<A>4 EXT – 16 EXT</A>")
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("<A>Tổng đài có cấu hình mở rộng 16 EXT – 32 EXT</A>", "<A>16 EXT – 32 EXT</A>")
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("<A>Tổng đài có cấu hình mở rộng 32 EXT – 64 EXT</A>", "<A>32 EXT – 64 EXT</A>")
            SanPham.InnerHtml = SanPham.InnerHtml.Replace("<A>Tổng đài có cấu hình mở rộng 16 EXT – 128 EXT</A>", "<A>16 EXT – 128 EXT</A>")

            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Sản phẩm", "Products")
            ' Every "?" in idSPCD is prefixed, including one in plain text. Store 2 uses lng=1
            ' here but lng=2 in SanPham.
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("?", "?lng=1&")
            idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Giá tham khảo", "Reference Price")
        Else
            If Id_Stores = 3 Then
                ' Store 3 rewrites only idSPCD and leaves SanPham unchanged.
                idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("?", "?lng=2&")
                idSPCD.InnerHtml = idSPCD.InnerHtml.Replace("Giá tham khảo", "參考價格")
            End If
        End If
    End Sub
#Region "lay du lieu xml"
    Sub GetDataXML(ByVal Index As Integer)
        Dim ds As New DataSet
        Dim myTable As DataTable
        Dim myRow() As DataRow
        Try
            ' A per-store layout.xml is used when it exists, otherwise the shared one under
            ' /store/.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/" & "layout.xml")
            End If
            myTable = ds.Tables("layout")
            ' Only the row whose id equals Index is read. With no match, or any exception (which
            ' is swallowed), the fields keep their previous values.
            myRow = myTable.Select("id='" & Index & "'")
            If (myRow.GetLength(0) > 0) Then
                iUrl = GetTextXML1(myRow, "url10s")
                iInfo = GetTextXML1(myRow, "info")
                iLanguage = GetTextXML1(myRow, "language")
                sSanPham = GetTextXML(myRow, "sanpham")
                sUrlMiddle = GetTextXML(myRow, "urlMiddle")
                sUrlLast = GetTextXML(myRow, "urlLast")
                sGianhang = GetTextXML(myRow, "gianhang")
                sGianhang1 = GetTextXML(myRow, "gianhang1")
                ihideIntroMain = GetTextXML1(myRow, "hideIntroMain")
                sGiaThamKhao = GetTextXML(myRow, "giathamkhao")
                ishortnameSP = GetTextXML1(myRow, "shortnameSP")
                iAutoStart = GetTextXML1(myRow, "AutoStart")

                idEng = GetTextXML1(myRow, "idEng")
                iHoa = GetTextXML1(myRow, "idHoa")
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Function GetTextXML(ByVal dr As DataRow(), ByVal str As String) As String
        Try
            ' Reads the named column from the first matched row. A missing column or null value
            ' returns "".
            Return dr(0)(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function GetTextXML1(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            ' Numeric text such as "1" gives 1. Empty, non-numeric or missing values give 0.
            Return CInt(dr(0)(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region
End Class
