' Takes a buyer's order from the cart kept in session and reports the outcome in the language
' picked by the store number in session (2 English, 3 Chinese, anything else the Vietnamese markup
' as written). On submit it checks a captcha, then, under a shared lock, SetData1 inserts the
' contact, GetMaxContact reads back its id, and SaveShoppingCard stores each cart line against
' that id while building an HTML table in sShoppingCard. SendData builds an HTML mail from the
' form fields and that table, so the table is there only after SaveShoppingCard has run in the
' same request. GetDataXML fills per-store settings, including payment text, from a layout XML
' file.
Imports System.Net.Mail
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.SessionState
Imports System.Xml

Partial Class store_solredex1_CtrlMuaHangKH
    Inherits System.Web.UI.UserControl

    Private strSQL As String
    ''' <summary>
    ''' Set from Session("index") at the start of each Page_Load; a missing value becomes 0 through
    ''' CInt and so gets the Vietnamese text.
    ''' </summary>
    Private Id_Stores As Integer
    ''' <summary>
    ''' Cart table HTML for the current request, built by SaveShoppingCard and appended to the mail
    ''' body by SendData.
    ''' </summary>
    Private sShoppingCard As String = ""
    Private sNameStore As String = ""
    ' Held from a contact's insert until its lines are saved, so that GetMaxContact reads that contact's id
    ' and not the id of a contact another buyer sends at the same time.
    Private Shared ReadOnly OrderLock As New Object
    ''' <summary>
    ''' iLanguage and idEng are filled by GetDataXML from the store's layout row and stay 0 when no
    ''' row or column is found.
    ''' </summary>
    Dim iLanguage As Integer = 0, idEng As Integer = 0
    Dim iMenuL As Integer = 0, iMenuTop As Integer = 0, iMenuBottom As Integer = 0, iUrl As Integer = 0
    Dim sDichVu As String = "", sLienHe As String = "", sthongtinCTy As String = ""
    Dim iStyleLanguage As Integer = 0

    ''' <summary>
    ''' Payment text for the default store, store 2 and store 3 in that order; GetDataXML fills them
    ''' and Page_Load HTML-decodes the chosen one into PhuongThucThanhToan.
    ''' </summary>
    Dim sPhuongThucThanhToan As String = ""
    Dim sPhuongThucThanhToan1 As String = ""
    Dim sPhuongThucThanhToan2 As String = ""

    ''' <summary>
    ''' The grid is bound before any label is translated, and Id_Stores must be read first because
    ''' LoadShoppingcard picks its header language from it.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alert.InnerHtml = ""
        Id_Stores = CInt(Session("index"))
        LoadShoppingcard()
        ' Each Replace matches the Vietnamese markup text exactly, so a label whose markup differs
        ' is left untranslated.
        If Id_Stores = 2 Then
            aLH.InnerHtml = "Contact Us"
            ht.InnerHtml = ht.InnerHtml.Replace("Họ tên", "Name")
            dc.InnerHtml = dc.InnerHtml.Replace("Địa chỉ giao hàng", "Address")
            dt.InnerHtml = dt.InnerHtml.Replace("Điện thoại", "Telephone")
            dtdd.InnerHtml = dtdd.InnerHtml.Replace("Điện thoại di động", "Mobile phone")
            ndlh.InnerHtml = ndlh.InnerHtml.Replace("Ghi chú", "Content")
            mkt.InnerHtml = mkt.InnerHtml.Replace("Mã kiểm tra", "Checking Code")
            btnSend.Value = btnSend.Value.Replace("Chấp nhận", "Send")
            Reset1.Value = Reset1.Value.Replace("Làm lại", "Reset")
            btnRefrest.Value = btnRefrest.Value.Replace("Tạo lại mã", "Refresh")
            aEnter.InnerHtml = aEnter.InnerHtml.Replace("(*): phải nhập thông tin", "(*): not null")


            ' divScript holds the client-side validation messages; they are translated as text
            ' inside the script before the page is sent.
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Tên", "Enter your name , please")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "Enter your address , please")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại Bàn", "Enter your telephone , please")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Nội Dung", "Enter your content , please")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "Enter checking code , please")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Số điện thoại không hợp lệ", "Not valid")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Địa chỉ mail không hợp lệ", "Not valid")
            A1.InnerHtml = "List products"
            PhuongThucThanhToan.InnerHtml = Server.HtmlDecode(sPhuongThucThanhToan1)
        ElseIf Id_Stores = 3 Then
            ht.InnerHtml = ht.InnerHtml.Replace("Họ tên", "名字")
            dc.InnerHtml = dc.InnerHtml.Replace("Địa chỉ giao hàng", "地址")
            dt.InnerHtml = dt.InnerHtml.Replace("Điện thoại", "電話")
            dtdd.InnerHtml = dtdd.InnerHtml.Replace("Điện thoại di động", "移動")
            ndlh.InnerHtml = ndlh.InnerHtml.Replace("Ghi chú", "內容")
            mkt.InnerHtml = mkt.InnerHtml.Replace("Mã kiểm tra", "檢查代碼")
            btnSend.Value = btnSend.Value.Replace("Chấp nhận", "發送")
            Reset1.Value = Reset1.Value.Replace("Làm lại", "重置")
            btnRefrest.Value = btnRefrest.Value.Replace("Tạo lại mã", "刷新")
            aEnter.InnerHtml = aEnter.InnerHtml.Replace("(*): phải nhập thông tin", "(*): 不空")


            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Tên", "輸入您的姓名，請")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "輸入您的地址，請")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại Bàn", "輸入您的電話，請")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Nội Dung", "輸入您的內容，請")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "輸入檢查代碼，請")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Số điện thoại không hợp lệ", "無效")
            divScript.InnerHtml = divScript.InnerHtml.Replace("Địa chỉ mail không hợp lệ", "無效")
            A1.InnerHtml = "產品列表"
            PhuongThucThanhToan.InnerHtml = Server.HtmlDecode(sPhuongThucThanhToan2)
        Else
            PhuongThucThanhToan.InnerHtml = Server.HtmlDecode(sPhuongThucThanhToan)
        End If

    End Sub
    ''' <summary>
    ''' Binds the session cart to the grid and overwrites the five header cells, so the cart table
    ''' must yield at least five columns.
    ''' </summary>
    Sub LoadShoppingcard()
        Try
            Dim dt As DataTable = CType(Session("table"), DataTable)
            GridView1.DataSource = New DataView(dt)
            GridView1.DataBind()
            If Id_Stores = 2 Then
                GridView1.HeaderRow.Cells(0).Text = "Num"
                GridView1.HeaderRow.Cells(1).Text = "Name"
                GridView1.HeaderRow.Cells(2).Text = "Amount"
                GridView1.HeaderRow.Cells(3).Text = "Price"
                GridView1.HeaderRow.Cells(4).Text = "Money"
            ElseIf Id_Stores = 3 Then
                GridView1.HeaderRow.Cells(0).Text = "編號"
                GridView1.HeaderRow.Cells(1).Text = "名字"
                GridView1.HeaderRow.Cells(2).Text = "數量"
                GridView1.HeaderRow.Cells(3).Text = "價格"
                GridView1.HeaderRow.Cells(4).Text = "金錢"
            Else
                GridView1.HeaderRow.Cells(0).Text = "STT"
                GridView1.HeaderRow.Cells(1).Text = "Tên hàng"
                GridView1.HeaderRow.Cells(2).Text = "SốLg"
                GridView1.HeaderRow.Cells(3).Text = "Đơn Giá"
                GridView1.HeaderRow.Cells(4).Text = "Thành Tiền"
            End If
        Catch ex As Exception
            ' Any error while binding or labelling, for example no header row to write into,
            ' clears Div2 and LienHe rather than stopping the page.
            Div2.InnerHtml = ""
            LienHe.InnerHtml = ""
        End Try
    End Sub
    Function GetCountMessage() As Integer
        Dim ds As New DataSet
        ' Counts the contact rows stored for the current store only.
        Dim SQLadpt As New SqlDataAdapter("select * from tblcontactshoppingcard where id_store=" & Id_Stores, New Connector().conn)
        SQLadpt.Fill(ds)
        Return ds.Tables(0).Rows.Count
    End Function
    ''' <summary>
    ''' IdMax must be the id of the contact just inserted, since every line is saved against it; any
    ''' failure is rethrown to btnSend_ServerClick.
    ''' </summary>
    Public Sub SaveShoppingCard(ByVal IdMax As Integer)
        Try
            sShoppingCard = "<table width=500  bordercolor='#CCCCCC' border=1 cellspacing=0><tr>"
            sShoppingCard &= "<th>Ten san pham</th>"
            sShoppingCard &= "<th>Soluong</th>"
            sShoppingCard &= "<th>Gia tien</th></tr>"

            Dim dr As DataRow
            Dim dt As DataTable = CType(Session("table"), DataTable)

            Dim Unit As String
            Dim TotalMoney As String
            For Each dr In dt.Rows
                Unit = dr("DonGiaKT")
                ' Unit is a space plus the upper-cased last three characters of DonGiaKT, so
                ' "150,000 vnd" gives " VND". A value shorter than three characters throws, and
                ' the error is passed on to the caller, leaving the remaining lines unsaved and the
                ' mail table unfinished.
                Unit = " " & Unit.Substring(Unit.Length - 3, 3)
                TotalMoney = SetPrice(dr("ThanhTienNum"), Unit.ToUpper)
                ' The line is stored before its HTML row is added, so a failing line never appears
                ' in the mail table.
                SetData(IdMax, dr("Url"), dr("SoLg"), TotalMoney)
                sShoppingCard &= "<tr>"
                sShoppingCard &= "<td align='left'>" & dr("Url") & "</td>"
                sShoppingCard &= "<td align='left'>" & dr("SoLg") & "</td>"
                sShoppingCard &= "<td align='left'>" & TotalMoney & "</td>"
                sShoppingCard &= "</tr>"

            Next
            sShoppingCard &= "</table>"
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Formats a price with the current culture and appends the unit; "VND" gets grouped digits
    ''' with no decimals, any other unit gets the currency format with "." turned into "," and "$"
    ''' and "£" removed.
    ''' </summary>
    Function SetPrice(ByVal sPrice As Object, ByVal sUnitPrice As String) As String
        Dim strPrice As String
        Dim Str As String
        sUnitPrice = sUnitPrice.Trim()
        If sUnitPrice = "VND" Then
            ' With a culture grouping by commas, 150000 gives "150,000 VND"; a zero price gives an
            ' empty number, since "#" prints no digit for zero, so the result is " VND".
            strPrice = String.Format("{0:###,###,###}", sPrice)
        Else
            ' Under en-US, 12.5 with unit "USD" gives "$12.50", then "$12,50", then "12,50 USD".
            strPrice = String.Format("{0:C}", sPrice)
            strPrice = strPrice.Replace(".", ",")
        End If
        strPrice = strPrice.Replace("$", "")
        strPrice = strPrice.Replace("£", "")
        ' A trailing ",00" is cut: en-US 1000 goes "$1,000.00", "1,000,00", then "1,000". "1,000"
        ' from the VND path also contains ",00", so the last three characters ("000") are checked
        ' before anything is cut.
        If strPrice.LastIndexOf(",00") > 0 Then
            Str = strPrice.Substring(strPrice.Length - 3, 3)
            If Str = ",00" Then
                strPrice = strPrice.Substring(0, strPrice.Length - 3)
            End If
        End If
        SetPrice = strPrice & " " & sUnitPrice
        Return SetPrice
    End Function
    ''' <summary>
    ''' Mails the buyer's details and the cart table from divFrom to divTo; every error is caught
    ''' here and nothing tells the caller.
    ''' </summary>
    Public Sub SendData()
        Try
            Dim myMessage As MailMessage
            Dim strbody As String
            Dim mysmtpMail As SmtpClient
            Dim strFrom As String
            Dim strTo As String
            Dim strSubject As String
            Dim ustrtem As String
            ' The host name comes from the connection string named "url" and is used in the
            ' subject and to make cart links absolute.
            Dim linkk As String = ConfigurationManager.ConnectionStrings("url").ConnectionString
            strTo = divTo.InnerHtml
            strFrom = divFrom.InnerHtml

            strSubject = "Khach hang dat hang tu trang web " & linkk
            ' Each field is HTML-encoded because the body is sent as HTML.
            strbody = "<p><span style=""color:blue;font-weight:bold;"">Ho ten:</span> " & Server.HtmlEncode(txtName.Text) & "</p>"
            strbody = strbody & "<p><span style=""color:blue;font-weight:bold;"">Dia chi:</span> " & Server.HtmlEncode(txtAddress.Text) & "</p>"
            strbody = strbody & "<p><span style=""color:blue;font-weight:bold;"">Dien thoai ban:</span> " & Server.HtmlEncode(txtTel.Text) & "</p>"
            strbody = strbody & "<p><span style=""color:blue;font-weight:bold;"">Di dong:</span> " & Server.HtmlEncode(txtCellphone.Text) & "</p>"
            strbody = strbody & "<p><span style=""color:blue;font-weight:bold;"">Mail:</span> " & Server.HtmlEncode(txtMail.Text) & "</p>"


            ustrtem = ""
            If txtMessage.Value.Length > 0 Then
                ' Only CR becomes <br>, and LF is left as is. Each pair of spaces becomes a single
                ' &nbsp;.
                ustrtem = Server.HtmlEncode(txtMessage.Value).Replace(vbCr, "<br>")
                ustrtem = ustrtem.Replace("  ", "&nbsp;")
            End If

            strbody = strbody & "<p><span style=""color:blue;font-weight:bold;"">Noi dung:</span><br><br>" & ustrtem & "</p>"


            myMessage = New MailMessage(strFrom, strTo)
            myMessage.Subject = strSubject
            sShoppingCard = sShoppingCard.Replace("?", "http://" & linkk & "?")
            strbody = strbody & sShoppingCard
            myMessage.Body = strbody

            myMessage.IsBodyHtml = True

            ' The parameterless SmtpClient takes its host and credentials from the application's
            ' mail settings.
            mysmtpMail = New SmtpClient()
            mysmtpMail.Send(myMessage)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Stores one cart line for a contact through dvt_AddShoppingCard, with the line's Url value as
    ''' its name.
    ''' </summary>
    Sub SetData(ByVal Id_contact As Integer, ByVal sName As String, ByVal iCount As Integer, ByVal TotalMoney As String)

        Try
            ' Any error is passed on to the caller.
            Dim cmd As New SqlCommand("dvt_AddShoppingCard", New Connector().conn)
            cmd.CommandType = CommandType.StoredProcedure
            Dim param As New SqlParameter("@Id_contact", SqlDbType.Int)
            param.Value = Id_contact
            cmd.Parameters.Add(param)

            param = New SqlParameter("@Name", SqlDbType.NText)
            param.Value = sName
            cmd.Parameters.Add(param)


            param = New SqlParameter("@count", SqlDbType.Int)
            param.Value = iCount
            cmd.Parameters.Add(param)


            param = New SqlParameter("@TotalMoney", SqlDbType.NVarChar)
            param.Value = TotalMoney
            cmd.Parameters.Add(param)

            ' The Finally closes the connection even when the insert fails, before the error
            ' reaches the outer Catch.
            cmd.Connection.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Returns 2 after the contact row is inserted, 1 when the message exceeds 1500 characters, and
    ''' 0 on any error.
    ''' </summary>
    Function SetData1() As Integer
        Try

            Dim cmd As New SqlCommand("dvt_AddContactShoppingCard", New Connector().conn)
            cmd.CommandType = CommandType.StoredProcedure
            Dim param As New SqlParameter("@Name", SqlDbType.NVarChar)
            param.Value = txtName.Text

            cmd.Parameters.Add(param)


            param = New SqlParameter("@Address", SqlDbType.NVarChar)
            param.Value = txtAddress.Text
            cmd.Parameters.Add(param)


            param = New SqlParameter("@Tel", SqlDbType.NVarChar)
            param.Value = txtTel.Text
            cmd.Parameters.Add(param)


            param = New SqlParameter("@Cellphone", SqlDbType.NVarChar)
            param.Value = txtCellphone.Text
            cmd.Parameters.Add(param)


            param = New SqlParameter("@Mail", SqlDbType.NVarChar)
            param.Value = txtMail.Text
            cmd.Parameters.Add(param)


            param = New SqlParameter("@Message", SqlDbType.NText)
            param.Value = txtMessage.Value

            ' The limit is checked before the connection opens, so an over-long message stores
            ' nothing: 1500 characters pass and 1501 return 1.
            If txtMessage.Value.Length > 1500 Then
                Return 1
            End If

            cmd.Parameters.Add(param)

            param = New SqlParameter("@DateCard", SqlDbType.DateTime)
            param.Value = System.DateTime.Now
            cmd.Parameters.Add(param)

            cmd.Connection.Open()
            Try
                cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try
            Return 2

        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Reads the largest id in the whole contact table, across all stores; btnSend_ServerClick
    ''' calls it only inside OrderLock, right after SetData1 returns 2.
    ''' </summary>
    Function GetMaxContact() As Integer
        Dim ds As New DataSet
        Dim SQLadpt As New SqlDataAdapter("select max(id) as id from tblcontactshoppingcard ", New Connector().conn)
        SQLadpt.Fill(ds)
        ' When the table is empty the max is DBNull and the conversion to Integer throws.
        Return ds.Tables(0).Rows(0).Item("id")
    End Function

    ''' <summary>
    ''' Checks the captcha, stores the order and reports the result; the contact insert and the line
    ''' saves run under OrderLock so that GetMaxContact sees this request's contact.
    ''' </summary>
    Protected Sub btnSend_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.ServerClick
        Try

            ' With no captcha text in session, the form is hidden and the buyer is asked to
            ' refresh the code.
            If Session("CaptchaImageText") Is Nothing Then
                LienHe.Visible = False
                Alert.InnerHtml = AlertMessage("Hãy tạo lại mã kiểm tra.")
                Exit Sub
            End If
            Dim iResult As Integer
            ' The comparison is exact and case-sensitive.
            If txtK.Text = Session("CaptchaImageText").ToString Then
                SyncLock OrderLock
                    iResult = SetData1()
                    If iResult = 2 Then
                        SaveShoppingCard(GetMaxContact())
                    End If
                End SyncLock
                ' The captcha text is removed once used so that one code cannot submit twice; when
                ' SaveShoppingCard throws, this line is skipped and the code stays.
                Session.Remove("CaptchaImageText")
            Else
                ' A wrong code clears the entry and leaves the session captcha in place for
                ' another try.
                txtK.Text = ""
                Alert.InnerHtml = AlertMessage("Mã kiểm tra không hợp lệ.")
                Exit Sub
            End If

            ' An error from SaveShoppingCard lands in the Catch below instead, after the contact
            ' row may already be stored.
            If iResult = 0 Then
                Alert.InnerHtml = AlertMessage("Gởi thông tin không hoàn tất.")
                txtK.Text = ""
            ElseIf iResult = 1 Then
                Alert.InnerHtml = AlertMessage("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự).")
                txtK.Text = ""
            ElseIf iResult = 2 Then
                If Id_Stores = 2 Then
                    LienHe.InnerHtml = "<b>Thanks for send.</b>"
                ElseIf Id_Stores = 3 Then
                    LienHe.InnerHtml = "<b>感謝您發送.</b>"
                Else
                    LienHe.InnerHtml = "<b>Xin cảm ơn bạn đã đặt và mua hàng của chúng tôi.<br>Chúng tôi sẽ kiểm tra và gửi mail báo giá đến quý khách trong thời gian sớm nhất.<br>Cám ơn Quý Khách.</b>"
                End If
                ' On success the form and cart sections are hidden and the session cart is
                ' dropped.
                Div1.Visible = False
                Div2.Visible = False
                Session.Remove("table")
            ElseIf iResult = 3 Then
                Alert.InnerHtml = AlertMessage("Đơn hàng của Bạn gởi không gởi được. Vui lòng liên hệ trực tiếp với doanh nghiệp.")
            End If
        Catch ex As Exception
            Alert.InnerHtml = "<b>Gởi thông tin không hoàn tất(HT).</b>"
        End Try
    End Sub
    ''' <summary>
    ''' Translates the known Vietnamese messages for stores 2 and 3 by exact text replacement,
    ''' leaves any other text as is, and wraps the result in a script that shows it as a browser
    ''' alert.
    ''' </summary>
    Function AlertMessage(ByVal str As String) As String
        Dim stemp As String = str
        If Id_Stores = 2 Then
            stemp = stemp.Replace("Hãy tạo lại mã kiểm tra.", "Refresh code checking,please.")
            stemp = stemp.Replace("Mã kiểm tra không hợp lệ.", "Code checking not valid.")
            stemp = stemp.Replace("Gởi thông tin không hoàn tất.", "Send not complete.")
            stemp = stemp.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "limit 15000 charaters")
            stemp = stemp.Replace("Bạn đã gởi thông tin hoàn tất.", "Send completed.")
            stemp = stemp.Replace("Gởi thông tin không hoàn tất(HT).", "Send not completed (HT).")

        ElseIf Id_Stores = 3 Then
            stemp = stemp.Replace("Hãy tạo lại mã kiểm tra.", "刷新代碼檢查.")
            stemp = stemp.Replace("Mã kiểm tra không hợp lệ.", "代碼檢查無效.")
            stemp = stemp.Replace("Gởi thông tin không hoàn tất.", "發送不完整.")
            stemp = stemp.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "限額 15000")
            stemp = stemp.Replace("Bạn đã gởi thông tin hoàn tất.", "發送完成.")
            stemp = stemp.Replace("Gởi thông tin không hoàn tất(HT).", "發送未完成 (HT).")
        End If
        ' The text sits inside single quotes in the script, so a message containing a quote would
        ' end the string early.
        Return "<script>alert('" & stemp & "')</script>"
    End Function

    ''' <summary>
    ''' Returns the box's text, "N/A" when it is empty, or "" if reading it throws.
    ''' </summary>
    Function CheckText(ByVal obj As TextBox) As String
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
    ''' Like the TextBox form, but returns "not ok" above 1500 characters, the same limit SetData1
    ''' applies.
    ''' </summary>
    Function CheckText(ByVal obj As HtmlTextArea) As String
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
    ''' Clears the inputs only; the cart and the captcha in session are kept.
    ''' </summary>
    Protected Sub Reset1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reset1.ServerClick
        txtName.Text = ""
        txtAddress.Text = ""
        txtTel.Text = ""
        txtCellphone.Text = ""
        txtMail.Text = ""
        txtMessage.Value = ""
        txtK.Text = ""
    End Sub
    ''' <summary>
    ''' Loads the store's layout row into the settings fields, using store/&lt;Index&gt;/layout.xml
    ''' when present and otherwise the shared store/layout.xml; any error leaves the fields at their
    ''' defaults.
    ''' </summary>
    Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' Dir returns an empty string when the file does not exist.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout")
            Dim rowa() As DataRow
            ' Only the first row whose id equals Index is used.
            rowa = dt.Select("id='" & Index & "'")
            If rowa.GetLength(0) > 0 Then
                iUrl = GetTextXML1(rowa, "url10s")

                sDichVu = GetTextXML(rowa, "dichvu")
                sLienHe = GetTextXML(rowa, "lienhe")
                sthongtinCTy = GetTextXML(rowa, "thongtinCTy")
                iLanguage = GetTextXML1(rowa, "language")
                idEng = GetTextXML1(rowa, "idEng")
                sPhuongThucThanhToan = GetTextXML(rowa, "PhuongThucThanhToan")
                sPhuongThucThanhToan1 = GetTextXML(rowa, "PhuongThucThanhToan1")
                sPhuongThucThanhToan2 = GetTextXML(rowa, "PhuongThucThanhToan2")

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A missing column or row gives "" instead of an error.
    ''' </summary>
    Function GetTextXML(ByVal dr() As DataRow, ByVal str As String) As String
        Try
            Return dr(0)(str).ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' A missing or non-numeric value gives 0.
    ''' </summary>
    Function GetTextXML1(ByVal dr() As DataRow, ByVal str As String) As Integer
        Try
            Return CInt(dr(0)(str).ToString())
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
