' Runs a property-listing contact form inside an ASP.NET user control. The query value KH (1 to 4)
' decides whether the form reads as sell, buy, want-to-rent or for-rent. The store index in
' Session("index") decides the language: store 2 gets English, every other store keeps Vietnamese.
' Page_Load rewrites the labels and the messages in divCheckSubmit by plain string replacement,
' first for KH and then for language, so the English pass must meet the KH wording. On send, the
' typed code is checked against Session("CaptchaImageText") and CheckSubmit runs. The fields are
' then handed to Connector.ExecuteQuery, and the outcome is reported by a script written into
' Alert.
Imports System.Data.SqlClient

Public Class store_solredex1_ctrlKhachhangLHKH
    Inherits System.Web.UI.UserControl

    Protected WithEvents aLH As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents divLH As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Alert As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divHT As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtName As System.Web.UI.WebControls.TextBox
    Protected WithEvents hide As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divDC As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtAddress As System.Web.UI.WebControls.TextBox
    Protected WithEvents divDT As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtTel As System.Web.UI.WebControls.TextBox
    Protected WithEvents divMail As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtMail As System.Web.UI.WebControls.TextBox
    Protected WithEvents divBanMua As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtMuonguiban As System.Web.UI.WebControls.TextBox
    Protected WithEvents divBDS As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDCBDS As System.Web.UI.WebControls.TextBox
    Protected WithEvents divDienTich As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDienTich As System.Web.UI.WebControls.TextBox
    Protected WithEvents divGiatien As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtGiaBan As System.Web.UI.WebControls.TextBox
    Protected WithEvents divGhiChu As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtMessage As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents divMKT As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtK As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnRefrest As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnSend As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Reset1 As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents bpntt As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents LienHe As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents thongtinCTy As System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents InfoTitle As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Info As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divNoiDung As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divCheckSubmit As System.Web.UI.HtmlControls.HtmlGenericControl

    Public Cnn As clsConnectKH = New clsConnectKH()
    Dim strSQL As String

    ''' <summary>
    ''' Store index taken from Session("index"). It is 0 when the session has no value, it selects
    ''' the tblstores row and the layout.xml folder, and the value 2 switches the page to English.
    ''' </summary>
    Dim Id_Stores As Integer
    Dim sNameStore As String = ""

    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0

    ''' <summary>
    ''' These four values and idEng are filled only by GetDataXML, from the first layout row whose
    ''' id matches. They stay 0 or "" when it finds nothing or fails.
    ''' </summary>
    Dim iUrl As Integer = 0
    Dim sDichVu As String = ""
    Dim sLienHe As String = ""
    Dim sthongtinCTy As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cleared on every request so that a script left in Alert by an earlier post does not run
        ' again when the control re-renders.
        Alert.InnerHtml = ""
        ' CInt turns a missing session value into 0, so the page then behaves as a Vietnamese
        ' store with index 0.
        Id_Stores = CInt(Session("index"))

        ' A missing or non-numeric KH skips everything below, so the labels keep the markup text
        ' and no store description is loaded.
        If IsNumeric(Request("KH")) Then
            If Not IsPostBack Then
                LoadTTKH()
                ' sthongtinCTy stays empty unless GetDataXML ran earlier on this instance, and
                ' then the anchor keeps its markup text.
                If sthongtinCTy <> "" Then
                    Me.thongtinCTy.InnerHtml = sthongtinCTy
                End If
            End If
            ' KH 1 sets only the heading, because the markup already holds the sell wording.
            ' Values outside 1 to 4 leave even the heading unchanged.
            Select Case CInt(Request("KH"))
                Case 1
                    aLH.InnerHtml = "THÔNG TIN GỞI BÁN"
                Case 2
                    aLH.InnerHtml = "THÔNG TIN TÌM MUA"
                    divBanMua.InnerHtml = "Cần tìm mua (*):"
                    divBDS.InnerHtml = "Quận / Huyện (*):"
                    divGiatien.InnerHtml = "Tổng giá trị (*):"
                    ' The validation messages are swapped in the HTML text itself. For KH=2, "Muốn
                    ' Gửi Bán!" becomes "Cần Tìm Mua!", and the English pass below then turns that
                    ' into "Need Buy not null!".
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Cần Tìm Mua!")
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Địa Chỉ Bất Động Sản!", "Bạn chưa nhập mục: Quận / Huyện!")
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Tổng Giá Trị!")
                Case 3
                    aLH.InnerHtml = "THÔNG TIN CẦN THUÊ"
                    divBanMua.InnerHtml = "Cần thuê (*):"
                    divGiatien.InnerHtml = "Giá thuê (*):"
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Cần Thuê!")
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Giá Thuê!")
                Case 4
                    aLH.InnerHtml = "THÔNG TIN CHO THUÊ"
                    divBanMua.InnerHtml = "Muốn gửi cho thuê (*):"
                    divGiatien.InnerHtml = "Giá cho thuê (*):"
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Muốn Gửi Cho Thuê!")
                    divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Giá Cho thuê!")
            End Select

            ' The English pass lists the wording of all four KH variants. Each Replace does
            ' nothing when its text is absent, so only the wording chosen above is translated.
            If Id_Stores = 2 Then
                btnRefrest.Value = "Refresh"
                '----------------------------------text of form
                divHT.InnerHtml = divHT.InnerHtml.Replace("Họ và tên (*):", "Name (*):")
                divDC.InnerHtml = divDC.InnerHtml.Replace("Địa chỉ&nbsp; :", "Home address :")
                divDT.InnerHtml = divDT.InnerHtml.Replace("Điện thoại (*):", "Phone (*):")
                aLH.InnerHtml = aLH.InnerHtml.Replace("THÔNG TIN GỞI BÁN", "SELL INFORMATION")
                aLH.InnerHtml = aLH.InnerHtml.Replace("THÔNG TIN TÌM MUA", "BUY INFORMATION")
                aLH.InnerHtml = aLH.InnerHtml.Replace("THÔNG TIN CẦN THUÊ", "RENT INFORMATION")
                aLH.InnerHtml = aLH.InnerHtml.Replace("THÔNG TIN CHO THUÊ", "FOR RENT INFORMATION")
                divBanMua.InnerHtml = divBanMua.InnerHtml.Replace("Muốn gửi bán (*):", "Need sell (*):")
                divBanMua.InnerHtml = divBanMua.InnerHtml.Replace("Cần tìm mua (*):", "Need buy (*):")
                divBanMua.InnerHtml = divBanMua.InnerHtml.Replace("Cần thuê (*):", "Need rent (*):")
                divBanMua.InnerHtml = divBanMua.InnerHtml.Replace("Muốn gửi cho thuê (*):", "Need for rent (*):")
                divBDS.InnerHtml = divBDS.InnerHtml.Replace("Địa chỉ BĐS (*):", "Address (*):")
                divBDS.InnerHtml = divBDS.InnerHtml.Replace("Quận / Huyện (*):", "District (*):")
                divDienTich.InnerHtml = divDienTich.InnerHtml.Replace("Diện tích (*):", "Area (*):")
                divGiatien.InnerHtml = divGiatien.InnerHtml.Replace("Giá bán (*):", "Price (*):")
                divGiatien.InnerHtml = divGiatien.InnerHtml.Replace("Tổng giá trị (*):", "Price (*):")
                divGiatien.InnerHtml = divGiatien.InnerHtml.Replace("Giá thuê (*):", "Price (*):")
                divGiatien.InnerHtml = divGiatien.InnerHtml.Replace("Giá cho thuê (*):", "Price (*):")
                divGhiChu.InnerHtml = divGhiChu.InnerHtml.Replace("Ghi chú :", "Note :")
                divMKT.InnerHtml = divMKT.InnerHtml.Replace("Mã kiểm tra (*):", "Check code (*):")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Need Sell not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Cần Tìm Mua!", "Need Buy not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Cần Thuê!", "Need Rent not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Muốn Gửi Cho Thuê!", "Need For rent not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Diện Tích!", "Area not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Địa Chỉ Bất Động Sản!", "Address not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Quận / Huyện!", "District not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra!", "Check code not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Họ và Tên!", "Name not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Số Điện Thoại!", "Phone not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Bán!", "Price not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Tổng Giá Trị!", "Price not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Thuê!", "Price not null!")
                divCheckSubmit.InnerHtml = divCheckSubmit.InnerHtml.Replace("Bạn chưa nhập mục: Giá Cho thuê!", "Price not null")
                btnSend.Value = "Send"
                Reset1.Value = "Clear"
                bpntt.InnerHtml = "(*): not null"
                Me.thongtinCTy.InnerHtml = "About us"
                Me.Info.InnerHtml = Me.Info.InnerHtml.Replace("Địa chỉ", "Address")
                ' "Fax :" and "Email :" still appear in their replacement text. Running these
                ' lines on every postback could pad the text again each time, so they run only on
                ' the first load, when LoadTTKH has just filled Info.
                If Not IsPostBack Then
                    Me.Info.InnerHtml = Me.Info.InnerHtml.Replace("Điện thoại :", "Phone:&nbsp;&nbsp;&nbsp;&nbsp;")
                    Me.Info.InnerHtml = Me.Info.InnerHtml.Replace("Fax :", "Fax :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    Me.Info.InnerHtml = Me.Info.InnerHtml.Replace("Email :", "Email :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renders each submission stored in the store's sanpham/layout.xml as its own table and
    ''' appends it to divNoiDung. It leaves without output when the file does not exist.
    ''' </summary>
    Sub LoadData()
        Dim ds As DataSet = New DataSet()
        Dim url As String = Server.MapPath(".") & "/store/" & Id_Stores & "/sanpham/layout.xml"
        ' Dir returns an empty string when no file matches the path, which is what decides whether
        ' the file is read at all.
        If Dir(url) <> "" Then
            ds.ReadXml(url)
        Else
            Exit Sub
        End If

        Dim cc As Integer = 0
        ' The first row of the "kh" table is never rendered, so at least two rows are needed
        ' before anything appears.
        If ds.Tables("kh").Rows.Count > 1 Then
            For Each dr As DataRow In ds.Tables("kh").Rows
                ' cc counts every row, including the skipped first one. It also drives the colour
                ' choice below.
                If cc > 0 Then
                    Dim strcontent As String
                    strcontent = Server.HtmlDecode(dr("ghichu").ToString())
                    ' The background alternates by row position. Row 1 gets #dedede, row 2 gets
                    ' #f2f7ff, row 3 gets #dedede again, and so on.
                    If cc Mod 2 = 0 Then
                        strcontent = "<table border=0 width=580 bgcolor='#f2f7ff' style='font-size:12px;FLOAT: left; margin-bottom:5px; border:solid #CCCCCC 1px;'>"
                    Else
                        strcontent = "<table border=0 width=580 bgcolor='#dedede' style='font-size:12px;FLOAT: left; margin-bottom:5px; border:solid #CCCCCC 1px;'>"
                    End If
                    strcontent = strcontent & "<tr><td width=100><b>Ngày gửi</b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td><div style='float:left;'>" & HtmlField(dr("ngay")) & "</div>"
                    strcontent = strcontent & "<input type='button' id='btnDelete' value='Xóa mẫu tin' style='float:right' onClick=""alert('ggggggg')"" >"
                    strcontent = strcontent & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Họ Tên </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("ten")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Địa chỉ </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("diachi")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Điện thoại </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("dienthoai")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Mail </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("mail")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Muốn gửi bán </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("muaban")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Địa chỉ BĐS </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("diachibds")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Diện tích </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("dientich")) & "</td></tr>"

                    strcontent = strcontent & "<tr><td><b>Giá bán </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("giatien")) & "</td></tr>"

                    strcontent = strcontent & "<tr valign=top><td><b>Ghi chú </b></td>"
                    strcontent = strcontent & "<td ><b> : </b></td>"
                    strcontent = strcontent & "<td>" & HtmlField(dr("ghichu")) & "</td></tr>"

                    strcontent = strcontent & "</table>"
                    ' The field values are already HTML-encoded. These replacements keep runs of
                    ' two spaces and carriage returns visible as &nbsp; pairs and <br> line
                    ' breaks.
                    strcontent = strcontent.Replace("  ", "&nbsp;&nbsp;")
                    strcontent = strcontent.Replace(vbCr, "<br>")

                    ' The new table is appended to the existing content, so a second call in the
                    ' same request would list every row twice.
                    divNoiDung.InnerHtml = divNoiDung.InnerHtml & strcontent & "<br>"
                End If
                cc = cc + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Decodes the value before encoding it, so text stored already encoded is not encoded twice.
    ''' For example, "a &amp;amp; b" decodes to "a &amp; b" and comes back as "a &amp;amp; b", not
    ''' "a &amp;amp;amp; b". A DBNull value gives "".
    ''' </summary>
    Private Function HtmlField(ByVal value As Object) As String
        Return Server.HtmlEncode(Server.HtmlDecode(value.ToString()))
    End Function

    ''' <summary>
    ''' Returns the first length characters of a new GUID with its dashes removed. That string is 32
    ''' hexadecimal characters, so length must be from 1 to 32. A length of 5 gives the GUID's first
    ''' five hex digits.
    ''' </summary>
    Public Function GenerateRandomCode(ByVal length As Integer) As String
        ' Create a globally unique identifier (GUID)
        Dim randomString As String = System.Guid.NewGuid().ToString()

        ' Remove the dash (-) characters from the GUID
        randomString = randomString.Replace("-", String.Empty)

        ' Make sure the length parameter is valid
        If (length <= 0) OrElse (length > randomString.Length) Then
            Throw New ArgumentException("Length must be between 1 and " & randomString.Length)
        End If

        ' Return the random string 
        Return randomString.Substring(0, length)
    End Function

    ''' <summary>
    ''' Reads the current store's row from tblstores and puts its content column into Info as raw
    ''' HTML. Page_Load calls it only on the first load.
    ''' </summary>
    Public Sub LoadTTKH()
        Try
            ' Id_Stores is an Integer, so the query text holds only the number, for example "where
            ' id=2".
            Dim myda As New SqlDataAdapter("select * from tblstores where id=" & Id_Stores, New Connector().conn)
            Dim myds As New DataSet
            myda.Fill(myds)
            Dim strContent As String = ""
            If myds.Tables(0).Rows.Count > 0 Then
                ' A null content column gives an empty string.
                strContent = myds.Tables(0).Rows(0).Item("content").ToString()
                Info.InnerHtml = strContent
                InfoTitle.Visible = True
                Info.Visible = True
            Else
                ' With no matching row only Info is hidden, and InfoTitle keeps whatever
                ' visibility the markup gave it.
                Info.Visible = False
            End If

        Catch ex As SqlException
            ' Only SqlException is caught here. Any other failure propagates to the caller, which
            ' is Page_Load.
            Info.InnerHtml = "Hiển thị thông tin Giới Thiệu không hoàn tất."
            Info.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Handles the send button. The steps run in order: captcha present, captcha matches,
    ''' CheckSubmit passes, then the database call. Each earlier failure writes an alert and stops
    ''' before the database is touched.
    ''' </summary>
    Protected Sub btnSend_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.ServerClick
        Dim con As New cls1KH3()
        Try
            ' The code is missing from the session if it expired, if it was never generated, or if
            ' it was removed after a previous send. The user must load a new image.
            If Session("CaptchaImageText") Is Nothing Then
                LienHe.Visible = False
                Me.Alert.InnerHtml = AlertMessage("Hãy tạo lại mã kiểm tra.")
                Exit Sub
            End If
            Dim _noti As Integer
            ' The comparison is exact, so a difference in letter case or stray spaces counts as a
            ' mismatch.
            If txtK.Text = Session("CaptchaImageText").ToString Then
                ' CheckSubmit writes its own alert, so this line only leaves.
                If Not CheckSubmit() Then Exit Sub
                Dim data As New ArrayList()
                ' Each entry is built from a name, a SQL type and a field value. The nine text
                ' fields go out as NVarChar in on-screen order, from txt1 for the name to txt9 for
                ' the note.
                data.Add(New Connector().array("@txt1", SqlDbType.NVarChar, txtName.Text))
                data.Add(New Connector().array("@txt2", SqlDbType.NVarChar, txtAddress.Text))
                data.Add(New Connector().array("@txt3", SqlDbType.NVarChar, txtTel.Text))
                data.Add(New Connector().array("@txt4", SqlDbType.NVarChar, txtMail.Text))
                data.Add(New Connector().array("@txt5", SqlDbType.NVarChar, txtMuonguiban.Text))
                data.Add(New Connector().array("@txt6", SqlDbType.NVarChar, txtDCBDS.Text))
                data.Add(New Connector().array("@txt7", SqlDbType.NVarChar, txtDienTich.Text))
                data.Add(New Connector().array("@txt8", SqlDbType.NVarChar, txtGiaBan.Text))
                data.Add(New Connector().array("@txt9", SqlDbType.NVarChar, txtMessage.Value))
                ' The KH query value is passed last, after going through FnKH3.CheckNumQ, so the
                ' stored record carries the form type.
                data.Add(New Connector().array("status", SqlDbType.Int, FnKH3.CheckNumQ(Request("KH"))))
                Dim permission As Boolean = New Connector().ExecuteQuery("dvt_AddBDS", data, True)
                ' The Boolean from ExecuteQuery is the only thing that picks between the success
                ' message and the failure message.
                If permission = True Then
                    _noti = 0
                Else
                    _noti = 2
                End If
                ' The code is removed whether the insert succeeded or not, so each code allows one
                ' database attempt. After a mismatch the code is kept and can be typed again.
                Session.Remove("CaptchaImageText")
            Else
                ' Only the typed code is cleared, so the other fields keep their values for the
                ' retry.
                Me.txtK.Text = ""
                Me.Alert.InnerHtml = AlertMessage("Mã kiểm tra không hợp lệ.")
                Exit Sub
            End If

            ' On success the alert is followed by a redirect to index.aspx, in English for store
            ' 2.
            If _noti = 0 Then
                ' Se tu dong tra ve trang chu cua khach hang
                If Id_Stores = 2 Then
                    Me.Alert.InnerHtml = "<script>alert('Send completed.'); window.location.href='index.aspx'</script>"
                Else
                    Me.Alert.InnerHtml = "<script>alert('Bạn đã gởi thông tin hoàn tất.'); window.location.href='index.aspx'</script>"
                End If
                Me.txtK.Text = ""
            ElseIf _noti = 1 Then
                Me.Alert.InnerHtml = AlertMessage("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự).")
                Me.txtK.Text = ""
            ElseIf _noti = 2 Then
                Me.Alert.InnerHtml = AlertMessage("Gởi thông tin không hoàn tất.")
            End If

        Catch ex As Exception
            ' This catches any exception from the steps above, including a database failure inside
            ' the send. Info is also hidden in that case.
            Me.Alert.InnerHtml = "<b>Gởi thông tin không hoàn tất(HT).</b>"
            Info.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same KH-specific wording swaps as Page_Load, so alerts from the server match the
    ''' labels of the current form type. It then wraps the text in a script that calls alert. CInt
    ''' throws when KH is not numeric.
    ''' </summary>
    Function AlertMessage(ByVal str As String) As String
        Dim strTemp As String = str
        Select Case CInt(Request("KH"))
            Case 2
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Cần Tìm Mua!")
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Địa Chỉ Bất Động Sản!", "Bạn chưa nhập mục: Quận / Huyện!")
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Tổng Giá Trị!")
            Case 3
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Cần Thuê!")
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Giá Thuê!")
            Case 4
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Muốn Gửi Bán!", "Bạn chưa nhập mục: Muốn Gửi Cho Thuê!")
                strTemp = strTemp.Replace("Bạn chưa nhập mục: Giá Bán!", "Bạn chưa nhập mục: Giá Cho thuê!")
        End Select
        ' The message sits inside a single-quoted JavaScript string, so it must not contain a
        ' single quote.
        Dim astr As String = "<script>alert('" & strTemp & "')</script>"
        Return astr
    End Function

    ''' <summary>
    ''' Checks the required fields in a fixed order: name, phone, want-to-sell, property address,
    ''' area, price. It reports only the first empty one. Address, mail and note are never checked,
    ''' and text of spaces alone counts as filled.
    ''' </summary>
    Function CheckSubmit() As Boolean
        If txtName.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Họ và Tên!")
            Return False
        End If

        If txtTel.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Số Điện Thoại!")
            Return False
        End If

        If txtMuonguiban.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Muốn Gửi Bán!")
            Return False
        End If

        If txtDCBDS.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Địa Chỉ Bất Động Sản!")
            Return False
        End If

        If txtDienTich.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Diện Tích!")
            Return False
        End If

        If txtGiaBan.Text.Length <= 0 Then
            Me.Alert.InnerHtml = AlertMessage("Bạn chưa nhập mục: Giá Bán!")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the text box content, or "N/A" when it is empty. Any exception, such as a Nothing
    ''' argument, gives "".
    ''' </summary>
    Function CheckText(ByVal obj As System.Web.UI.WebControls.TextBox) As String
        Try
            If obj.Text.ToString.Length > 0 Then
                Return obj.Text.ToString
            Else
                Return "N/A"
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same as the TextBox version, but it also enforces a limit of 1500 characters. A
    ''' 1501-character note returns "not ok" instead of its text.
    ''' </summary>
    Function CheckText(ByVal obj As System.Web.UI.HtmlControls.HtmlTextArea) As String
        Try
            If obj.Value.ToString.Length > 0 Then
                If obj.Value.ToString.Length <= 1500 Then
                    Return obj.Value.ToString
                Else
                    Return "not ok"
                End If
            Else
                Return "N/A"
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Clears every input, including the typed code. The code stored in the session is left as it
    ''' is.
    ''' </summary>
    Protected Sub Reset1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reset1.ServerClick
        Me.txtName.Text = ""
        Me.txtAddress.Text = ""
        Me.txtTel.Text = ""
        Me.txtMail.Text = ""
        Me.txtMuonguiban.Text = ""
        Me.txtDCBDS.Text = ""
        Me.txtDienTich.Text = ""
        Me.txtGiaBan.Text = ""
        Me.txtMessage.Value = ""
        Me.txtK.Text = ""
    End Sub

    ''' <summary>
    ''' Uses the store's own layout.xml when Dir finds it, and otherwise the shared
    ''' store/layout.xml. It then copies columns of the first "layout" row with a matching id into
    ''' the fields above. Any error, such as a missing table or file, is swallowed, and the fields
    ''' keep their earlier values.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim _row1() As DataRow
            Dim ds As DataSet = New DataSet()
            Dim url As String
            If (Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "") Then
                url = Server.MapPath(".") & "/store/" & Index & "/layout.xml"
            Else
                url = Server.MapPath(".") & "/store/layout.xml"
            End If
            ds.ReadXml(url)
            Dim dt As DataTable = ds.Tables("layout")
            ' The id is compared as quoted text, for example "id='7'", so it matches rows whose id
            ' column holds the same string.
            _row1 = dt.Select("id='" & Index & "'")
            If _row1.GetLength(0) > 0 Then
                iUrl = GetTextXML1(_row1, "url10s")
                sDichVu = GetTextXML(_row1, "dichvu")
                sLienHe = GetTextXML(_row1, "lienhe")
                sthongtinCTy = GetTextXML(_row1, "thongtinCTy")
                idEng = GetTextXML1(_row1, "idEng")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads column str of the first row as text. It gives "" when the array is empty, the column
    ''' is missing, or the read fails in any other way.
    ''' </summary>
    Public Function GetTextXML(ByVal dr As System.Data.DataRow(), ByVal str As String) As String
        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Like GetTextXML, but it converts the value with CInt. "12" gives 12, and a non-numeric or
    ''' missing value gives 0.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr As System.Data.DataRow(), ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString())
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
