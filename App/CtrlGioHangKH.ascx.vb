Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class store_solredex1_CtrlGioHangKH
    Inherits System.Web.UI.UserControl

    Dim strSQL As String
    Dim ID_Products, ID_DMSP
    Public Id_Parents, Id_Stores, Id_Global As Integer

    ''' <summary>
    ''' Runs on every request: it clears the alert area and rebuilds the link prefix and the
    ''' client-side button scripts. On the first load only, the query string picks the path. L=Box1
    ''' shows the existing cart from Session("table"). Otherwise a numeric DSSP adds that product to
    ''' the cart. Either path ends with SetLanguage so captions follow Id_Stores.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        plhGioHang.Visible = True
        ' Session("index") selects the display language throughout the control. A value of 2 gives
        ' English text, 3 gives Chinese, and any other value keeps the Vietnamese defaults.
        Id_Stores = Session("index")
        ' The hidden field holds an unfinished anchor tag ending in "DMSP=". DataList_Select
        ' appends the category id, the DSSP id and the encoded product name to close it, and that
        ' finished link is stored in the cart row's Url column.
        hUrl.Value = "<a target=_blank href='" & FnKH3.GetPathHost() & "?lng=" & Id_Stores & "&L=ChiTietSP&DMSP="
        ' Each attribute is removed before it is added, so the onclick script is replaced rather
        ' than appended to on each request.
        btn_Back.Attributes.Remove("onclick")
        btn_Buy.Attributes.Remove("onclick")
        btn_Back.Attributes.Add("onclick", "javascript:history.go(-1); return false;")
        btn_Buy.Attributes.Add("onclick", "javascript:window.location='Index.aspx?lng=" & Id_Stores & "&L=Buy'; return false;")
        If Not IsPostBack Then
            Dim DSSP As String
            If Request("L") = "Box1" Then
                If Not Session("table") Is Nothing Then
                    ' On a first load GridView1 has no rows yet, so ProcessMoney's loop does
                    ' nothing. It only rebinds the grid from Session("table"). Its "delete
                    ' everything" branch cannot fire here because L is Box1.
                    ProcessMoney(GridView1)
                    Label1.InnerHtml = CountMoney()
                Else
                    ' With no cart in session, the action buttons are hidden so an empty cart
                    ' cannot be updated or paid for.
                    btn_Back.Visible = False
                    btn_Buy.Visible = False
                    btn_Update.Visible = False
                End If
                SetLanguage()
                Exit Sub
            Else
                If Request("DSSP") <> "" Then
                    DSSP = Request("DSSP")
                    Id_Global = Request("DMSP")
                    ' Only a numeric product id gets through. Anything else writes a message and
                    ' ends the response before the product lookup.
                    If IsNumeric(DSSP) = False Then
                        Response.Write("Đường dẫn trang web Chi Tiết không hợp lệ.")
                        Response.End()
                    End If
                    DataList_Select(DSSP)
                    ' Hold counts how many page entries the visitor has made on this control,
                    ' starting at 1 after a product is added.
                    Hold.Value = 1
                End If
            End If


        End If
        SetLanguage()
    End Sub
    Dim sNameStore As String = ""
    'Kiểm tra xem cần phải sử dụng tiếng mặc định nào để hiển thị
    Dim sGiohang As String = "", sGiohang1 As String = "", sGiohang2 As String = ""
    ''' <summary>
    ''' Sets captions by store language. sGiohang1 and sGiohang2 are filled only by GetDataXML, so
    ''' when it has not run the built-in English title is used. For store 3 the cart title keeps its
    ''' markup text.
    ''' </summary>
    Sub SetLanguage()
        If Id_Stores = 2 Then
            If sGiohang1 <> "" Then
                aSP.InnerHtml = sGiohang1
            Else
                aSP.InnerHtml = "Shopping cart"
            End If
            btn_Update.Value = "Update"
            btn_Back.Value = "Go back"
            btn_Buy.Value = "Payment"
            help.Visible = False
        ElseIf Id_Stores = 3 Then
            If sGiohang2 <> "" Then
                aSP.InnerHtml = sGiohang2
            End If
            btn_Update.Value = "更新"
            btn_Back.Value = "返回"
            btn_Buy.Value = "付款"
            help.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Loads one product through the dvt_LoadSanPham1 procedure, reading only the first row of the
    ''' first table. It then adds that product to the cart with quantity 1 and refreshes the total.
    ''' An empty result or a null price throws, and the catch turns that into an alert.
    ''' </summary>
    Sub DataList_Select(ByVal Index As Integer)
        Dim DS As New DataSet
        Try
            Dim sUrl As String = hUrl.Value
            Dim DA As New SqlClient.SqlDataAdapter("dvt_LoadSanPham1", New Connector().conn)
            DA = FnKH3.AddIdParameter(DA, Index)
            DA.Fill(DS)
            If DS.Tables.Count > 0 Then
                ID_DMSP = DS.Tables(0).Rows(0)("id_Global")
                Dim sdmsp As String
                If Id_Stores = 2 Then
                    ' If the link text starts directly with "href='?", a lng value is inserted
                    ' first: 1 for store 2, 2 for store 3. Otherwise Replace leaves the string
                    ' unchanged.
                    sUrl = sUrl.Replace("href='?", "href='?lng=1&")
                    sdmsp = sUrl & ID_DMSP & "&DSSP=" & DS.Tables(0).Rows(0)("id") & "'>" & Server.HtmlEncode(Convert.ToString(DS.Tables(0).Rows(0)("Name"))) & " </a>"
                ElseIf Id_Stores = 3 Then
                    sUrl = sUrl.Replace("href='?", "href='?lng=2&")
                    sdmsp = sUrl & ID_DMSP & "&DSSP=" & DS.Tables(0).Rows(0)("id") & "'>" & Server.HtmlEncode(Convert.ToString(DS.Tables(0).Rows(0)("Name"))) & " </a>"
                Else
                    sdmsp = sUrl & ID_DMSP & "&DSSP=" & DS.Tables(0).Rows(0)("id") & "'>" & Server.HtmlEncode(Convert.ToString(DS.Tables(0).Rows(0)("Name"))) & " </a>"
                End If
                ' A positive NewPrice adds the item in its own currency from UnitPrice. Otherwise
                ' the item goes in at price 0 in VND.
                If DS.Tables(0).Rows(0)("NewPrice") > 0 Then
                    CreateData(GridView1, DS.Tables(0).Rows(0)("id"), 1, DS.Tables(0).Rows(0)("NewPrice"), "cai", DS.Tables(0).Rows(0)("UnitPrice"), sdmsp)

                Else
                    CreateData(GridView1, DS.Tables(0).Rows(0)("id"), 1, 0, "cai", "VND", sdmsp)
                End If


                Label1.InnerHtml = CountMoney()

            End If
        Catch ex As Exception
            Alert.InnerHtml = "<script language='javascript'>alert('Không thể thêm sản phẩm vào giỏ hàng!');</script>"
        End Try
    End Sub
    ''' <summary>
    ''' The product id arrives as sTen and is stored in TenHang, which AddIP uses as the duplicate
    ''' key. When AddIP returns Nothing, SetHeader rebinds the unchanged session table.
    ''' </summary>
    Sub CreateData(ByVal objGrid As GridView, ByVal sTen As String, ByVal iSolg As Integer, ByVal dDonGia As Double, ByVal sDVT As String, ByVal sUnitPrice As String, ByVal sUrl As String)
        'Đặt tiêu đề cho GridView
        If Session("table") Is Nothing OrElse CType(Session("table"), DataTable).Rows.Count = 0 Then
            SetHeader(objGrid, CreateDataSource(sTen, iSolg, dDonGia, sDVT, sUnitPrice, sUrl))
        Else
            'thêm mới 1 dòng
            SetHeader(objGrid, AddIP(sTen, iSolg, dDonGia, sDVT, sUnitPrice, sUrl))
        End If
    End Sub
    ''' <summary>
    ''' Binds the grid, then overwrites the six header cells with captions for the current language.
    ''' The grid must therefore have at least six columns. If there is no header row to edit, the
    ''' binding stays and the captions are skipped.
    ''' </summary>
    Sub SetHeader(ByVal objGrid As GridView, Optional ByVal obj As ICollection = Nothing)
        If obj Is Nothing Then
            Dim table As DataTable = CType(Session("table"), DataTable)
            objGrid.DataSource = New DataView(table)
        Else
            objGrid.DataSource = obj
        End If
        objGrid.DataBind()
        If objGrid.HeaderRow Is Nothing Then Exit Sub
        If Id_Stores = 2 Then
            objGrid.HeaderRow.Cells(0).Text = "Num"
            objGrid.HeaderRow.Cells(1).Text = "Name"
            objGrid.HeaderRow.Cells(2).Text = "Amount"
            objGrid.HeaderRow.Cells(3).Text = "Price"
            objGrid.HeaderRow.Cells(4).Text = "Money"
            objGrid.HeaderRow.Cells(5).Text = "Delete"
        ElseIf Id_Stores = 3 Then
            objGrid.HeaderRow.Cells(0).Text = "編號"
            objGrid.HeaderRow.Cells(1).Text = "名字"
            objGrid.HeaderRow.Cells(2).Text = "數量"
            objGrid.HeaderRow.Cells(3).Text = "價格"
            objGrid.HeaderRow.Cells(4).Text = "金錢"
            objGrid.HeaderRow.Cells(5).Text = "刪除"
        Else
            objGrid.HeaderRow.Cells(0).Text = "STT"
            objGrid.HeaderRow.Cells(1).Text = "Tên hàng"
            objGrid.HeaderRow.Cells(2).Text = "SốLg"
            objGrid.HeaderRow.Cells(3).Text = "Đơn Giá"
            objGrid.HeaderRow.Cells(4).Text = "Thành Tiền"
            objGrid.HeaderRow.Cells(5).Text = "Bỏ ra"
        End If

    End Sub

    ''' <summary>
    ''' Starts a new cart containing one row and stores it in Session("table"). The other cart
    ''' methods write cells by index, so the column order below must not change. Example under a
    ''' culture that groups with commas: quantity 2 at 150000 VND gives ThanhTien "300,000 VND",
    ''' DonGiaKT "150,000 VND" and ThanhTienNum 300000.
    ''' </summary>
    Function CreateDataSource(ByVal sTen As String, ByVal iSolg As Integer, ByVal dDonGia As Double, ByVal sDVT As String, ByVal sUnitPrice As String, ByVal sUrl As String) As ICollection
        'Create Vairable
        Dim table As New DataTable
        Dim row As DataRow
        'Create new column STT,TenHang,SoLg,DonGia
        table.Columns.Add(New DataColumn("STT", GetType(Integer)))
        table.Columns.Add(New DataColumn("TenHang", GetType(String)))
        table.Columns.Add(New DataColumn("SoLg", GetType(Integer)))
        table.Columns.Add(New DataColumn("DonGia", GetType(Double)))
        table.Columns.Add(New DataColumn("ThanhTien", GetType(String)))
        table.Columns.Add(New DataColumn("DonGiaKT", GetType(String)))
        table.Columns.Add(New DataColumn("ThanhTienNum", GetType(Double)))
        table.Columns.Add(New DataColumn("Url", GetType(String)))
        'add rows
        Dim i As Integer = 1
        ' This loop runs exactly once, so the first row always gets STT 1.
        Do While i <= 1
            row = table.NewRow()
            row(0) = 1
            row(1) = sTen
            row(2) = iSolg
            row(3) = dDonGia
            row(4) = SetPrice(iSolg * dDonGia, sUnitPrice.ToUpper())
            row(5) = SetPrice(dDonGia, sUnitPrice.ToUpper())
            row(6) = iSolg * dDonGia
            row(7) = sUrl
            table.Rows.Add(row)
            i = i + 1
        Loop
        Session("table") = table
        Return New DataView(table)
    End Function

    ''' <summary>
    ''' Appends an item to an existing cart. A product already in the cart returns Nothing, so its
    ''' quantity is not increased. The currency check requires some existing ThanhTien to end with
    ''' the new item's unit code. That keeps all rows in one currency, which CountMoney relies on.
    ''' </summary>
    Function AddIP(ByVal sTen As String, ByVal iSolg As Integer, ByVal dDonGia As Double, ByVal sDVT As String, ByVal sUnitPrice As String, ByVal sUrl As String) As ICollection
        Dim table As DataTable = CType(Session("table"), DataTable)
        Dim rows2 As DataRow()
        rows2 = table.Select("TenHang = '" & sTen & "'")
        If rows2.GetLength(0) > 0 Then
            Return Nothing
        Else
            rows2 = table.Select("ThanhTien like '%" & sUnitPrice & "'")
            If rows2.GetLength(0) = 0 Then
                Alert.InnerHtml = "<script language='javascript'>alert('Bạn vui lòng chọn hàng theo 1 loại tiền trong giỏ hàng!');</script>"
                Return Nothing
            End If
            ' The next STT is the last row's STT plus one, so gaps left by deletions are not
            ' reused. For example, rows 1 and 3 produce a new STT of 4.
            Dim iSTT As Integer = table.Rows(table.Rows.Count - 1).Item("STT")
            Dim row As DataRow
            row = table.NewRow()
            row(0) = iSTT + 1
            row(1) = sTen
            row(2) = iSolg
            row(3) = dDonGia
            row(4) = SetPrice(iSolg * dDonGia, sUnitPrice.ToUpper())
            row(5) = SetPrice(dDonGia, sUnitPrice.ToUpper())
            row(6) = iSolg * dDonGia
            row(7) = sUrl
            table.Rows.Add(row)
            Session("table") = table
            Return New DataView(table)
        End If

    End Function

    ''' <summary>
    ''' Finds the row by STT and rewrites its quantity and both totals. The currency comes from the
    ''' last three characters of ThanhTien, so "300,000 VND" yields "VND". An STT that is not found
    ''' leaves the table unchanged.
    ''' </summary>
    Function EditIP(ByVal iSTT As Integer, ByVal iSoLg As Double, ByVal iDonGia As Double) As ICollection
        Dim table As DataTable = CType(Session("table"), DataTable)
        Dim rows2 As DataRow()
        rows2 = table.Select("stt = " & iSTT)
        If rows2.GetLength(0) > 0 Then
            rows2(0).BeginEdit()
            rows2(0).Item(2) = iSoLg
            Dim sUnit As String = rows2(0).Item(4)
            sUnit = sUnit.Substring(sUnit.Length - 3, 3)
            rows2(0).Item(4) = SetPrice(iSoLg * iDonGia, sUnit.ToUpper())
            rows2(0).Item(6) = iSoLg * iDonGia
            rows2(0).EndEdit()
            Session("table") = table
        End If
        Return New DataView(table)
    End Function
    ''' <summary>
    ''' Removes the first row with that STT. The remaining rows keep their numbers.
    ''' </summary>
    Function DeleteIP(ByVal iSTT As Integer) As ICollection
        Dim table As DataTable = CType(Session("table"), DataTable)
        Dim rows2 As DataRow()
        rows2 = table.Select("stt =" & iSTT)
        If rows2.GetLength(0) > 0 Then
            table.Rows.Remove(rows2(0))
        End If
        Session("table") = table
        Return New DataView(table)
    End Function

    ''' <summary>
    ''' Sums ThanhTienNum over all rows and formats the total in the currency taken from the last
    ''' row's DonGiaKT. For example, 300000 plus 150000 gives "450,000 VND" with the caption for the
    ''' language. An empty or missing cart makes the Substring or the cast throw, and the method
    ''' returns "0".
    ''' </summary>
    Function CountMoney() As String
        Try
            Dim table As DataTable = CType(Session("table"), DataTable)
            Dim row As DataRow
            Dim itong As Double = 0
            Dim sFormatMoney As String = "", sPrice As Object
            For Each row In table.Rows
                itong += row("ThanhTienNum")
                sFormatMoney = row("DonGiaKT")
            Next
            sFormatMoney = sFormatMoney.Substring(sFormatMoney.Length - 3, 3)
            sPrice = SetPrice(itong, sFormatMoney.ToUpper())
            If Id_Stores = 2 Then
                Return "Total : " & sPrice
            ElseIf Id_Stores = 3 Then
                Return "總 : " & sPrice
            Else
                Return "Tổng cộng : " & sPrice
            End If
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    ''' <summary>
    ''' Reads each grid row's quantity box and delete checkbox and writes the changes into the
    ''' session table. The grid is rebound only after the loop, so deleting table rows does not
    ''' shift the grid indexes being read. The first non-numeric quantity raises an alert and stops
    ''' the loop, but rows before it are already applied.
    ''' </summary>
    Sub ProcessMoney(ByVal objGrid As GridView)

        'Đặt tiêu đề cho GridView
        Dim iRowCount As Integer = objGrid.Rows.Count()
        Dim i As Object
        Dim lblSTT As Label = Nothing, lblDonGia As Label = Nothing, lblThanhTien As Label = Nothing
        Dim txtsolg As TextBox = Nothing, chkDelete As CheckBox = Nothing
        Dim iDelete As Integer = 0
        For i = 0 To iRowCount - 1
            lblSTT = CType(objGrid.Rows(i).Cells(2).FindControl("lblSTT"), Label)
            txtsolg = CType(objGrid.Rows(i).Cells(2).FindControl("txtsolg"), TextBox)
            If IsNumeric(txtsolg.Text) = False Then
                Alert.InnerHtml = "<script language='javascript'>alert('STT = " & lblSTT.Text & " ! Số lượng nhập vào không hợp lệ');</script>"
                Exit For
            End If
            lblDonGia = SetLableItem(objGrid, i, 3, "lblDonGia")
            lblThanhTien = SetLableItem(objGrid, i, 4, "lblThanhTien")
            ' Double.Parse requires the lblDonGia text to be a plain number in the current
            ' culture, not the formatted price with its currency suffix.
            lblThanhTien.Text = ((Double.Parse(lblDonGia.Text.ToString())) * Double.Parse(txtsolg.Text.ToString)).ToString()
            chkDelete = SetCheckItem(objGrid, i, 5, "chkDelete")
            If Not chkDelete.Checked Then
                EditIP(lblSTT.Text.ToString, txtsolg.Text.ToString, lblDonGia.Text.ToString)
            Else
                DeleteIP(lblSTT.Text.ToString)
                iDelete = iDelete + 1
            End If
        Next
        SetHeader(objGrid)
        '----------------------------------------------------------------
        If iDelete = iRowCount And CStr(Request("L")) <> "Box1" Then
            Session.Remove("table")
            btn_Buy.Disabled = True
        End If

    End Sub
    ''' <summary>
    ''' These three helpers look up a named control inside one cell of one grid row. A missing
    ''' control gives Nothing, and a control of another type makes the cast throw.
    ''' </summary>
    Function SetTextItem(ByVal objGrid As GridView, ByVal iRow As Integer, ByVal iCol As Integer, ByVal sFind As String) As TextBox
        Dim txt As TextBox = CType(objGrid.Rows(iRow).Cells(iCol).FindControl(sFind), TextBox)
        Return txt
    End Function
    Function SetLableItem(ByVal objGrid As GridView, ByVal iRow As Integer, ByVal iCol As Integer, ByVal sFind As String) As Label
        Dim lb As Label = CType(objGrid.Rows(iRow).Cells(iCol).FindControl(sFind), Label)
        Return lb
    End Function
    Function SetCheckItem(ByVal objGrid As GridView, ByVal iRow As Integer, ByVal iCol As Integer, ByVal sFind As String) As CheckBox
        Dim chk As CheckBox = CType(objGrid.Rows(iRow).Cells(iCol).FindControl(sFind), CheckBox)
        Return chk

    End Function

    ''' <summary>
    ''' VND amounts get digit grouping with no decimals. Other currencies use the culture's currency
    ''' format with "." changed to ",", the "$" and "£" signs stripped, and a trailing ",00"
    ''' removed. Example under en-US: 1234 in USD goes "$1,234.00", then "1,234,00", then "1,234
    ''' USD". A zero VND amount formats to an empty number, leaving " VND".
    ''' </summary>
    Function SetPrice(ByVal sPrice As Object, ByVal sUnitPrice As String) As String
        Dim sString As String
        If sUnitPrice = "VND" Then
            sString = String.Format("{0:###,###,###}", sPrice)
        Else
            sString = String.Format("{0:C}", sPrice)
            sString = sString.Replace(".", ",")
        End If
        sString = sString.Replace("$", "")
        sString = sString.Replace("£", "")
        If sString.LastIndexOf(",00") > 0 Then
            Dim sSub As String = sString.Substring(sString.Length - 3, 3)
            If sSub = ",00" Then
                sString = sString.Substring(0, sString.Length - 3)
            End If
        End If
        sString = sString & " " & sUnitPrice
        Return sString
    End Function


    ''' <summary>
    ''' Applies the grid edits and bumps Hold. Response.Redirect then reloads the same URL as a
    ''' fresh request. If DSSP is still in the query, the product is offered again, and AddIP's
    ''' duplicate check leaves the cart as it is.
    ''' </summary>
    Protected Sub btn_Update_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Update.ServerClick
        ProcessMoney(GridView1)
        Label1.InnerHtml = CountMoney()
        Dim Count As Integer = 0
        Count = Hold.Value
        Hold.Value = Count + 1
        Response.Redirect(Request.RawUrl)
        btn_Back.Attributes.Add("onclick", "javascript:history.go(-" & Hold.Value & "); return false;")
    End Sub


    Protected Sub btn_Back_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Back.ServerClick


        ' With a Page value present, the visitor returns to the category listing with its DMSP, N,
        ' Mode and Page values URL-encoded. Box1 returns to the home page, and any other case goes
        ' to the category alone.
        If Request("Page") <> "" Then
            Response.Redirect("Index.aspx?L=DMSP&DMSP=" & Server.UrlEncode(Request("DMSP")) & "&N=" & Server.UrlEncode(Request("N")) & "&Mode=" & Server.UrlEncode(Request("Mode")) & "&Page=" & Server.UrlEncode(Request("Page")))
        ElseIf Request("L") = "Box1" Then
            Response.Redirect("Index.aspx")
        Else
            Response.Redirect("Index.aspx?L=DMSP&DMSP=" & Server.UrlEncode(Request("DMSP")))
        End If
    End Sub

    ''' <summary>
    ''' Reads the store's own layout.xml, or the shared one when Dir$ finds none. It takes the row
    ''' whose id equals Index and fills the language fields and cart titles. Any failure is
    ''' swallowed, and the fields keep their defaults.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            If Dir$(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout")
            Dim rows As DataRow()
            rows = dt.Select("id='" & Index & "'")
            If rows.GetLength(0) > 0 Then
                iLanguage = GetTextXML1(rows, "language")
                idEng = GetTextXML1(rows, "idEng")
                idHoa = GetTextXML1(rows, "idHoa")
                sGiohang = GetTextXML(rows, "Giohang")
                sGiohang1 = GetTextXML(rows, "Giohang1")
                sGiohang2 = GetTextXML(rows, "Giohang2")
            End If
        Catch ex As Exception

        End Try
    End Sub
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0 '--xử lý việc hiển thị tiếng mặc định cho tất cả các store
    Dim idHoa As Integer = 0
    ''' <summary>
    ''' Returns the first row's column as text. A missing column or an empty row array gives "".
    ''' </summary>
    Public Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The text is converted implicitly to Integer. A non-numeric or empty value throws, and the
    ''' method returns 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
