' Server-side code for a sidebar user control that builds its panels as HTML strings and assigns
' them to InnerHtml. Page_Load first reads the current store's settings from layout.xml into class
' fields. On the first request it then fills the support contacts, featured products, banners and
' solution links. On every request it recomputes cart totals from the session table. SetLanguage
' runs last and rewrites the Vietnamese labels already placed in those controls, so it must follow
' every method that writes markup.
Imports System.Data.SqlClient

Partial Public Class Control_ctrlRightKH
    Inherits System.Web.UI.UserControl

#Region "Declare"
    Dim strSQL As String
    Dim Id_Parents As Integer
    Dim Id_Stores As Integer
    Public sPath As String
    Public sPathSP As String
    Dim id_StoreTemp As Integer
    ''' <summary>
    ''' Set by CountMoney and read in Page_Load right after CountMoney returns. They start at zero,
    ''' so they stay zero when the cart table is missing.
    ''' </summary>
    Dim iCountPro As Integer = 0
    ''' <summary>
    ''' Summed over the SoLg column of every cart row. It is only reset because a new control
    ''' instance is created per request.
    ''' </summary>
    Dim iSoLg As Integer = 0
    Dim sNameStore As String = ""
    ''' <summary>
    ''' Read from layout.xml by GetDataXML. A value of 5 selects the Chinese labels in SetLanguage.
    ''' </summary>
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iMap As Integer = 0
    Dim sDMSP As String = ""
    Dim sSP As String = ""
    Dim sMapImage As String = ""
    Dim sMenu As String = ""
    Dim iUpperMenuleft As Integer = 0
    Dim iHideQuangcao As Integer = 0
    Dim iShowMap As Integer = 0
    Dim iMail As Integer = 0
    Dim iClock As Integer = 0
    Dim iHideNew As Integer = 0
    Dim sMenu1 As String = ""
    Dim iGiaVang As Integer = 0
    Dim iNgoaiTe As Integer = 0
    Dim sDMSP1 As String = ""
    Dim sSP1 As String = ""
    Dim iListMusic As Integer = 0
    Dim iAutoListMusic As Integer = 0
    ''' <summary>
    ''' Raw support markup from layout.xml. When non-empty it replaces the support list that
    ''' LoadYahoo builds from the database.
    ''' </summary>
    Dim sYahoo As String = ""
    ''' <summary>
    ''' A positive value from layout.xml shows the cart panels.
    ''' </summary>
    Dim iShopping As Integer = 0
    Dim sDMSP2 As String = ""
    Dim sSP2 As String = ""
    Dim idHoa As Integer = 0
    Dim sCongthongtin As String = ""
    Dim sCongthongtin1 As String = ""
    Dim sBDStitle As String = ""
    Dim sBDStitle1 As String = ""
    Dim sBDStitle2 As String = ""
    Dim sThongke As String = ""
    Dim sThongke1 As String = ""
    Dim sThongke2 As String = ""
    Dim sThongtinweb As String = ""
    Dim sThongtinweb1 As String = ""
    Dim sThongtinweb2 As String = ""
    Dim sHotroOnline As String = ""
    Dim sHotroOnline1 As String = ""
    Dim sHotroOnline2 As String = ""
    Dim sDienthoai As String = ""
    Dim sDienthoai1 As String = ""
    Dim sDienthoai2 As String = ""

#End Region

#Region "Declare Of Control"
#End Region

#Region "Page Load"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value converts to 0, so the layout lookup then searches for store id
        ' 0.
        Id_Stores = Session("index")
        id_StoreTemp = Id_Stores
        ' Runs on postbacks too, because the settings fields are not kept between requests and the
        ' later steps read them.
        GetDataXML(Id_Stores)
        If (Not IsPostBack) Then
            If (sYahoo <> "") Then
                ' This decodes markup stored entity-encoded in layout.xml. "&amp;" is replaced
                ' last, so "&amp;lt;" ends as "&lt;" and only one level is decoded.
                sYahoo = sYahoo.Replace("&lt;", "<")
                sYahoo = sYahoo.Replace("&gt;", ">")
                sYahoo = sYahoo.Replace("&amp;", "&")
                Yahoo.InnerHtml = sYahoo
                Support.Visible = True
            Else
                LoadYahoo()
            End If
            ' Content panels are built only on the first request. Totals and language below are
            ' applied on every request.
            ListView1(Id_Stores)
            Load_SPNB(Id_Stores)
            View2(Id_Stores)
            GiaiPhap()
            If iShopping > 0 Then
                ShoppingCard.Visible = True
                Giohang.Visible = True
            End If
        End If
        ' CountMoney must run before the next two lines, since it is what sets iCountPro and
        ' iSoLg.
        Money.InnerHtml = "Tổng cộng: <b>" & CountMoney() & "</b>"
        Counter.InnerHtml = "Tổng số sản phẩm: <b>" & iCountPro & "</b>"
        SoLg.InnerHtml = "Tổng số lượng: <b>" & iSoLg & "</b>"
        SetLanguage()
    End Sub
#End Region

#Region "Count Money"
    ''' <summary>
    ''' Sums ThanhTienNum and SoLg over the session cart table and formats the total. The unit is
    ''' the last three characters of the last row's DonGiaKT, upper-cased; for example "150.000 vnd"
    ''' gives "VND". A missing table, an empty cart or a DonGiaKT shorter than three characters
    ''' throws, and the method returns "0".
    ''' </summary>
    Public Function CountMoney() As String
        Try
            Dim dr As DataRow
            Dim dt As DataTable
            dt = Session("table")
            Dim total As Integer = 0
            Dim DonGiaKT As String = ""
            For Each dr In dt.Rows
                total = total + dr("ThanhTienNum")
                DonGiaKT = dr("DonGiaKT")
                iSoLg = iSoLg + dr("SoLg")
            Next
            iCountPro = dt.Rows.Count
            DonGiaKT = DonGiaKT.Substring(DonGiaKT.Length - 3, 3)
            ' total is an Integer, so this binds to the Object overload of SetPrice, which is a
            ' widening conversion, rather than the String one.
            Dim tt As Object = SetPrice(total, DonGiaKT.ToUpper)
            Return tt
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Formats a number for display with the unit appended. VND uses digit grouping with no
    ''' decimals; a zero amount formats as an empty string under "###", giving " VND". Other units
    ''' use the culture's currency format with dots turned into commas, currency signs removed and a
    ''' trailing ",00" dropped. Under en-US, 12 becomes "$12.00", then "12,00", then "12 USD", while
    ''' 12.5 becomes "12,50 USD".
    ''' </summary>
    Public Function SetPrice(ByVal sPrice As Object, ByVal sUnitPrice As String) As String
        Dim s As String
        If sUnitPrice = "VND" Then
            s = String.Format("{0:###,###,###}", sPrice)
        Else
            s = String.Format("{0:C}", sPrice)
            s = s.Replace(".", ",")
        End If
        s = s.Replace("$", "")
        s = s.Replace("£", "")
        If s.LastIndexOf(",00") > 0 Then
            Dim s3 As String = s.Substring(s.Length - 3, 3)
            If s3 = ",00" Then
                s = s.Substring(0, s.Length - 3)
            End If
        End If
        Dim s1 As String = s & " " & sUnitPrice
        Return s1
    End Function
#End Region

#Region "Yahoo"
    Public Sub LoadYahoo()
        Try
            ' Support contacts are always read from the store row with id 1, whatever the current
            ' store is.
            Dim ds As DataSet = New Connector().getDataDS("select * from tblstores where id=1", Nothing, False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim s As String = ds.Tables(0).Rows(0).Item("email").ToString()
                ' Carriage returns are swapped for a marker character so that one Split call
                ' breaks the field into lines.
                s = s.Replace(Chr(13), "۩")
                Dim a As String()
                a = s.Split("۩"c)
                Dim nick As String
                s = ""
                For Each s1 As String In a
                    ' The test for "NICK:" ignores case, but the Replace on the next lines only
                    ' strips the lowercase prefix and the spaces.
                    If s1.ToUpper.IndexOf("NICK:") >= 0 Then
                        s1 = s1.Replace(" ", "")
                        nick = s1.Replace("nick:", "")
                        s = s & "<a href='ymsgr:sendIM?" & System.Web.HttpUtility.HtmlAttributeEncode(nick) & "'>"
                        s = s & "<img border='0' src='http://opi.yahoo.com/online?u=" & System.Web.HttpUtility.HtmlAttributeEncode(nick) & "&m=g&t=2&l=us' />"
                        s = s & "</a>"
                    ElseIf s1.ToUpper.IndexOf("TITLE:") >= 0 Then
                        s = s & "<div class=textmail >"
                        s = s & System.Web.HttpUtility.HtmlEncode(s1.Replace("title:", ""))
                        s = s & "</div>"
                    End If
                    ' Every line, matched or not, is followed by a 2px spacer.
                    s = s & "<div style='display:block; height:2px'></div>"
                Next
                s = s & "<div class=textmail1>" & ds.Tables(0).Rows(0).Item("email1").ToString() & "</div>"
                Yahoo.InnerHtml = s
            Else
                Support.Visible = False
            End If
        Catch ex As Exception
            ' The message is set and then immediately hidden, so a failure shows nothing.
            Support.InnerHtml = "Hiển thị Yahoo không hoàn tất."
            Support.Visible = False
        End Try
    End Sub
    ' view
    Public Function View() As String
        Try
            Dim oCommand As SqlDataAdapter = New SqlDataAdapter("dvt_LoadTTKH", New Connector().conn)

            oCommand = FnKH3.AddStoreParameter(oCommand, Id_Stores)

            Dim ds As New DataSet()
            oCommand.Fill(ds)
            Dim s As String = ""
            If ds.Tables(0).Rows.Count > 0 Then
                View = DisplaySDTEmail(ds)
            End If

        Catch sqlex As SqlException
            View = "Error"
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Builds a list from the first row only. Tel and email are each skipped when empty or "N/A",
    ''' so a row with neither gives "&lt;ul&gt;&lt;/ul&gt;". The mailto address has its spaces
    ''' removed, while the visible text keeps them.
    ''' </summary>
    Public Function DisplaySDTEmail(ByVal DS As DataSet) As String
        Dim result As String = "<ul>"
        If DS.Tables(0).Rows(0).Item("Tel").ToString.Length > 0 And DS.Tables(0).Rows(0).Item("Tel").ToString.Equals("N/A") = False Then
            result = result & "<li>" _
                & "Điện thoại : <strong>" _
                & System.Web.HttpUtility.HtmlEncode(DS.Tables(0).Rows(0).Item("Tel").ToString) _
                & " </strong> </li>"
        End If
        If DS.Tables(0).Rows(0).Item("email").ToString.Length > 0 And DS.Tables(0).Rows(0).Item("email").ToString.Equals("N/A") = False Then
            Dim email As String
            email = DS.Tables(0).Rows(0).Item("email").ToString.Replace(" ", "")
            result = result & "<li>" _
                & "Email : <a href='mailto:" _
                & System.Web.HttpUtility.HtmlAttributeEncode(email) _
                & "'><strong>"
            result = result _
                & System.Web.HttpUtility.HtmlEncode(DS.Tables(0).Rows(0).Item("email").ToString) _
                & " </strong></a> </li>"
        End If
        result = result & "</ul>"
        Return result
    End Function

#Region "Getdata"
    Public Sub ListView1(ByVal Id_Stores As Integer)
    End Sub
    Public Function LoadNews1(ByVal Id_Stores As Integer) As String

    End Function

    Public Sub Load_SPNB(ByVal ID_Stores As Integer)
        ' Featured products are the store's products with status 6, joined store to global to
        ' product, newest id first.
        strSQL = "select c.* from tblstores as a inner join tblglobal as b on a.id=b.id_store inner join tblproduct as c on b.id=c.id_global"
        strSQL = strSQL & " where a.id=" & ID_Stores & " and c.status=" & 6 & "  order by c.id desc"
        Dim ds As DataSet = New Connector().getDataDS(strSQL, Nothing, False)
        If ds.Tables(0).Rows.Count > 0 Then
            ' Image paths are relative: the store id followed by the sanpham folder.
            sPathSP = ID_Stores & "/sanpham/"
            Dim s As String = ""
            Dim i As Integer = 0
            For Each dr As DataRow In ds.Tables(0).Rows

                ' Row parity alternates the box class: the first row (i = 0) gets baner-leftNB1
                ' and the second gets baner-leftNB2.
                If (i Mod 2 = 0) Then
                    s = s & "<div class='baner-leftNB1'>"
                Else
                    s = s & "<div class='baner-leftNB2'>"
                End If
                Dim price As String
                s = s & System.Web.HttpUtility.HtmlEncode(dr("name").ToString)
                s = s & "<a href='?L=ChiTietSP&DMSP=" & System.Web.HttpUtility.UrlEncode(dr("id_global").ToString) & "&DSSP=" & System.Web.HttpUtility.UrlEncode(dr("id").ToString) & "'> <img src='" & System.Web.HttpUtility.HtmlAttributeEncode(sPathSP & dr("image").ToString) & "' /></a><br />"
                price = FnKH3.SetPrice(dr("NewPrice"), dr("UnitPrice").ToString)
                If price.Length > 0 Then
                    ' The unit is appended again after the formatted price.
                    s = s & "Giá tiền: <a class='organre'>" & System.Web.HttpUtility.HtmlEncode(price & " " & dr("UnitPrice").ToString) & "</a>"
                End If
                s = s & "</div>"
                s = s & "<hr class='baner-leftNB3'>"
                i = i + 1
            Next
            divSPNB.InnerHtml = s
            ' The panel is only switched on when at least one product exists. Otherwise it keeps
            ' its markup default.
            SPNB.Visible = True
        End If
    End Sub
    Public Function SetPrice(ByVal sPrice As String, ByVal sUnitPrice As String) As String
        Dim s As String = ""
        s = FnKH3.SetPrice(sPrice, sUnitPrice)
        Return s
    End Function
    Public Sub View2(ByVal ID_Stores As Integer)
        Dim img As String
        Dim s As String = ""
        Try
            ID_Stores = 1
            ' Banners with lr=1 are read in descending position order.
            Dim ds As DataSet = New Connector().getDataDS("select * from tblleftright where lr=1 and id_store=" & ID_Stores & " order by position desc", Nothing, False)
            If ds.Tables("Table").Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    img = ID_Stores & "/trangchu/" & dr("imagetext")
                    ' Status 0 opens the link in a new window. Any other status opens it in the
                    ' same window.
                    If dr("status") = 0 Then
                        s = s & "<a href='" & System.Web.HttpUtility.HtmlAttributeEncode(dr("url").ToString) & "' target=_blank> <img alt='' src='" & System.Web.HttpUtility.HtmlAttributeEncode(img) & "' /></a><br />"
                    Else
                        s = s & "<a href='" & System.Web.HttpUtility.HtmlAttributeEncode(dr("url").ToString) & "' > <img alt='' src='" & System.Web.HttpUtility.HtmlAttributeEncode(img) & "' /></a><br />"
                    End If
                Next
                BannerLeft.InnerHtml = s
                ' Both panels are made visible only when rows exist. The error path below writes a
                ' message without changing visibility.
                QC.Visible = True
                BannerLeft.Visible = True
            End If
        Catch ex As Exception
            BannerLeft.InnerHtml = "Hiển thị các banner không hoàn tất(2)."
        End Try

    End Sub
#End Region

#Region "Language"
    ''' <summary>
    ''' Store 2 gets English labels. Otherwise, lng=2 in the query string or language 5 in the
    ''' layout gives Chinese labels. The lng value is compared as a number, so an absent value
    ''' counts as 0 and a non-numeric value raises a cast exception.
    ''' </summary>
    Public Sub SetLanguage()
        If Id_Stores = 2 Then
            Xemgiohang.InnerHtml = "SHOPPING CART"
            ' The query marker is inserted only when "?lng=2" is not already found after position
            ' 0. The Replace changes every "?" in the link markup.
            If aGiohang.InnerHtml.IndexOf("?lng=2") <= 0 Then
                aGiohang.InnerHtml = aGiohang.InnerHtml.Replace("?", "?lng=2&")
            End If

            Money.InnerHtml = Money.InnerHtml.Replace("Tổng cộng", "Money")
            Counter.InnerHtml = Counter.InnerHtml.Replace("Tổng số sản phẩm", "Products")
            SoLg.InnerHtml = SoLg.InnerHtml.Replace("Tổng số lượng", "Amount")
            ShoppingCard.InnerHtml = ShoppingCard.InnerHtml.Replace("Xem giỏ hàng", "SHOPPING CARD")
            aGiohang.InnerHtml = aGiohang.InnerHtml.Replace("Xem giỏ hàng", "Detail")
            sp1.InnerHtml = sp1.InnerHtml.Replace("Sản phẩm nổi bật", "PROMINENT PRODUCTS")
            giaiphapkythuat.InnerHtml = giaiphapkythuat.InnerHtml.Replace("GIẢI PHÁP KỸ THUẬT", "MENTHOD")
            QC.InnerHtml = QC.InnerHtml.Replace("QUẢNG CÁO", "ADVERTISEMENT")
            httt.InnerHtml = httt.InnerHtml.Replace("Hỗ trợ trực tuyến", "ONLINE HELP")
            Yahoo.InnerHtml = Yahoo.InnerHtml.Replace("Điện thoại", "Phone")
            TT.InnerHtml = TT.InnerHtml.Replace("<span class='news'>TIN TỨC</span>", "<span class='news'>News</span>")
        ElseIf (Request.QueryString("lng") = 2 Or iLanguage = 5) Then
            ShoppingCard.InnerHtml = ShoppingCard.InnerHtml.Replace("Xem giỏ hàng", "購物卡")
            ShoppingCard.InnerHtml = ShoppingCard.InnerHtml.Replace("?", "?lng=2&")
            aGiohang.InnerHtml = aGiohang.InnerHtml.Replace("Xem giỏ hàng", "Detail")
            aGiohang.InnerHtml = aGiohang.InnerHtml.Replace("?", "?lng=2&")
            sp1.InnerHtml = sp1.InnerHtml.Replace("Sản phẩm nổi bật", "突出的產品")
            QC.InnerHtml = QC.InnerHtml.Replace("QUẢNG CÁO", "廣告")
            ' Labels from layout fields take precedence over the built-in Chinese text when those
            ' fields are non-empty.
            If sHotroOnline2 <> "" Then
                httt.InnerHtml = httt.InnerHtml.Replace("Hỗ trợ trực tuyến", sHotroOnline2)
            Else
                httt.InnerHtml = httt.InnerHtml.Replace("Hỗ trợ trực tuyến", "在線幫助")
            End If

            If sDienthoai2 <> "" Then
                Yahoo.InnerHtml = Yahoo.InnerHtml.Replace("Điện thoại", sDienthoai2)
            Else
                Yahoo.InnerHtml = Yahoo.InnerHtml.Replace("Điện thoại", "电话")
            End If

            Yahoo.InnerHtml = Yahoo.InnerHtml.Replace("Email", "电子邮箱")
            TT.InnerHtml = TT.InnerHtml.Replace("<span class='news'>TIN TỨC</span>", "<span class='news'>新聞</span>")
            ' Only links written exactly as "<a href=?" without quotes get the language parameter.
            TT.InnerHtml = TT.InnerHtml.Replace("<a href=?", "<a href=?lng=2&")
        End If
    End Sub
#End Region
#Region "load info"
    ''' <summary>
    ''' Loads the store's own layout.xml if it exists, otherwise the shared one, then takes the
    ''' layout row whose id matches Index. Any error, including a missing table or a missing file,
    ''' is swallowed and the fields keep their defaults.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dtAll As DataTable = ds.Tables("layout")
            ' The id is compared as a string literal in the DataTable filter expression.
            Dim dr1() As DataRow = dtAll.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                iAutoListMusic = GetTextXML1(dr1, "AutoListMusic")
                iLanguage = GetTextXML1(dr1, "language")
                idEng = GetTextXML1(dr1, "idEng")
                iListMusic = GetTextXML1(dr1, "Listmusic")
                sYahoo = GetTextXML(dr1, "Yahoo")
                iShopping = GetTextXML1(dr1, "Shopping")
                idHoa = GetTextXML1(dr1, "idHoa")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Unlike GetDataXML, there is no fallback to the shared layout: without a store file, sMenu
    ''' stays unchanged.
    ''' </summary>
    Public Sub GetDataXMLeng(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                Exit Sub
            End If
            Dim dtAll As DataTable = ds.Tables("layout")
            Dim dr1() As DataRow = dtAll.Select("id='" & Index & "'")
            If dr1.GetLength(0) > 0 Then
                sMenu = GetTextXML(dr1, "menu")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the named column of the first row as text, or "" when the column is missing.
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The text is converted implicitly to Integer. A missing column, an empty value or a
    ''' non-numeric value returns 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

#Region "Giai Phap"
    Public Sub GiaiPhap()
        Try
            ' Solution entries are the store's tblothers rows with status 4, newest first. The
            ' title column holds the image file name.
            Dim ds As DataSet = New Connector().getDataDS("select * from tblothers where id_store=" & Id_Stores & " and status=" & 4 & " order by id desc", Nothing, False)
            ' Cleared first, because each entry is appended to the existing InnerHtml.
            div1.InnerHtml = ""
            For Each dr As DataRow In ds.Tables(0).Rows
                div1.InnerHtml = div1.InnerHtml & "<a href='control/ctrlgiaiphap.aspx?id=" & System.Web.HttpUtility.UrlEncode(dr("id").ToString()) & "' target=_blank>"
                div1.InnerHtml = div1.InnerHtml & "<img src='" & System.Web.HttpUtility.HtmlAttributeEncode(Id_Stores & "/sanpham/" & dr("title").ToString()) & "' >"
                div1.InnerHtml = div1.InnerHtml & "</a>"
            Next
        Catch ex As Exception
            ' On error the section heading itself is replaced with an error link, and SetLanguage
            ' later finds no heading text to translate.
            giaiphapkythuat.InnerHtml = "<a href='#' target=_blank>error</a>"
        End Try
    End Sub
#End Region
End Class
