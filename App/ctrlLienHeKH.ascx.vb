Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class store_solredex1_ctrlLienHeKH
    Inherits System.Web.UI.UserControl
    Dim cConn As New clsConnectKH3, strSQL As String
    Dim Id_Stores As Integer 'id cua cua hang
    Dim sNameStore As String = ""  'ten cua hang
    Dim iLanguage As Integer = 0
    Dim idEng As Integer = 0
    Dim iMenuL As Integer = 0
    Dim iMenuTop As Integer = 0
    Dim iMenuBottom As Integer = 0
    Dim iUrl As Integer = 0
    Dim sDichVu As String = ""
    Dim sLienHe As String = ""
    Dim sthongtinCTy As String = ""
    Dim iStyleLanguage As Integer = 0
    Dim iHoa As Integer = 0
    Dim iQuanLy As Integer = 0
    Dim sLienHe1 As String = ""
    Dim sthongtinCTy1 As String = ""
    Dim sLienHe2 As String = ""
    Dim sthongtinCTy2 As String = ""
    Dim sFolderPic As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The whole setup runs only when the query string has L set to "LH". Otherwise every field
        ' keeps its default, and click handlers that run after Load see Id_Stores as 0 and iQuanLy
        ' as 0.
        If Request("L") = "LH" Then
            Alert.InnerHtml = ""  'reset alert message
            ' The session value is implicitly converted to Integer. Both the SQL queries and the
            ' store folder paths below are keyed on this number.
            Id_Stores = Session("index") 'lay id store tu session index
            ' GetDataXML must run before the branches below, because they read iQuanLy,
            ' iStyleLanguage and the header texts it fills. Called later, those fields would still
            ' hold their defaults.
            GetDataXML(Id_Stores) 'get data layout
            ' LoadTTKH writes the database content into Info before the label replacements below
            ' act on it. In the reverse order, the replacements would be lost when the content
            ' overwrote them.
            LoadTTKH() 'load gioi thieu
            ' Labels are only swapped on the first render. On postbacks only LoadTTKH refreshes
            ' Info.
            If (Not IsPostBack) Then
                ' The upload panel is shown only when the layout's quanly value is positive.
                If iQuanLy > 0 Then
                    divUpload.Visible = True
                End If
                ' Store 2 always gets English labels, whatever the lng query value or layout
                ' language says.
                If Id_Stores = 2 Then
                    aLH.InnerHtml = "CONTACT US"
                    thongtinCTy.InnerHtml = "ABOUT US"
                    ' These replacements only change labels that actually appear in the stored
                    ' content text. Any other text in Info stays as it is.
                    Info.InnerHtml = Info.InnerHtml.Replace("Địa chỉ", "Address")
                    Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại :", "Phone:&nbsp;&nbsp;&nbsp;&nbsp;")
                    Info.InnerHtml = Info.InnerHtml.Replace("Fax :", "Fax :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    Info.InnerHtml = Info.InnerHtml.Replace("Email :", "Email :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    ht.InnerHtml = ht.InnerHtml.Replace("Họ và tên", "Name")
                    dc.InnerHtml = dc.InnerHtml.Replace("Địa chỉ liên hệ", "Address")
                    dt.InnerHtml = dt.InnerHtml.Replace("Điện thoại bàn", "Telephone")
                    dtdd.InnerHtml = dtdd.InnerHtml.Replace("Điện thoại di động", "Mobile phone")
                    ndlh.InnerHtml = ndlh.InnerHtml.Replace("Nội dung liên hệ", "Content")
                    mkt.InnerHtml = mkt.InnerHtml.Replace("Mã kiểm tra", "Checking Code")
                    btnSend.Value = btnSend.Value.Replace("Chấp nhận", "Send")
                    Reset1.Value = Reset1.Value.Replace("Làm lại", "Reset")
                    btnRefrest.Value = btnRefrest.Value.Replace("Tạo lại mã", "Refresh")

                    'change aEnter
                    aEnter.InnerHtml = aEnter.InnerHtml.Replace("(*): phải nhập thông tin", "(*): not null")

                    'change divScript
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Tên", "Enter your name , please")
                    ' divScript holds the client-side validation script. Replacing its literal
                    ' message strings changes the text of the browser alerts without touching the
                    ' script logic.
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "Enter your address , please")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại Bàn", "Enter your telephone , please")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Nội Dung", "Enter your content , please")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Số điện thoại không hợp lệ", "Please Enter a Valid Phone Number")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Địa chỉ mail không hợp lệ", "Please Enter a Valid Mail")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "Enter checking code , please")
                ElseIf Request.QueryString("lng") = 2 Or iStyleLanguage = 5 Then
                    ' A header text configured in the layout file wins. The fixed Chinese text is
                    ' only a fallback when that value is empty.
                    If sLienHe2 <> "" Then
                        aLH.InnerHtml = sLienHe2
                    Else
                        aLH.InnerHtml = "聯繫我們"
                    End If

                    If sthongtinCTy2 <> "" Then
                        thongtinCTy.InnerHtml = sthongtinCTy2
                    Else
                        thongtinCTy.InnerHtml = "關於我們"
                    End If

                    'change Info Contact
                    Info.InnerHtml = Info.InnerHtml.Replace("Địa chỉ :", "地址 :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    Info.InnerHtml = Info.InnerHtml.Replace("Điện thoại :", "電話 :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    Info.InnerHtml = Info.InnerHtml.Replace("Fax :", "传真 :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")
                    Info.InnerHtml = Info.InnerHtml.Replace("Email :", "電子郵件 :")
                    Info.InnerHtml = Info.InnerHtml.Replace("Website :", "網址 :&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;")

                    'change divContact
                    ht.InnerHtml = ht.InnerHtml.Replace("Họ và tên", "名字")
                    dc.InnerHtml = dc.InnerHtml.Replace("Địa chỉ liên hệ", "地址")
                    dt.InnerHtml = dt.InnerHtml.Replace("Điện thoại bàn", "電話")
                    dtdd.InnerHtml = dtdd.InnerHtml.Replace("Điện thoại di động", "移動")
                    ' divFax and divMail are overwritten entirely, unlike the other labels, which
                    ' only have one phrase replaced.
                    divFax.InnerHtml = "传真 :"
                    divMail.InnerHtml = "電子郵件 :"
                    ndlh.InnerHtml = ndlh.InnerHtml.Replace("Nội dung liên hệ", "內容")
                    mkt.InnerHtml = mkt.InnerHtml.Replace("Mã kiểm tra", "檢查代碼")
                    btnSend.Value = btnSend.Value.Replace("Chấp nhận", "發送")
                    Reset1.Value = Reset1.Value.Replace("Làm lại", "重置")
                    btnRefrest.Value = btnRefrest.Value.Replace("Tạo lại mã", "刷新")

                    'change aEnter
                    aEnter.InnerHtml = aEnter.InnerHtml.Replace("(*): phải nhập thông tin", "(*): 不空")

                    'change divScript
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Tên", "輸入您的姓名，請")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Địa Chỉ", "輸入您的地址，請")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Số Điện Thoại Bàn", "輸入您的電話，請")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập Nội Dung", "輸入您的內容，請")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Bạn chưa nhập mã kiểm tra", "輸入檢查代碼，請")
                    ' The invalid-phone and invalid-mail messages both become the same short text.
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Số điện thoại không hợp lệ", "無效")
                    divScript.InnerHtml = divScript.InnerHtml.Replace("Địa chỉ mail không hợp lệ", "無效")
                Else
                    ' In the default branch the markup's own Vietnamese text stays. It is only
                    ' overridden when the layout supplies a non-empty header.
                    If sLienHe <> "" Then
                        aLH.InnerHtml = sLienHe
                    End If

                    If sthongtinCTy <> "" Then
                        thongtinCTy.InnerHtml = sthongtinCTy
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub LoadTTKH()
        'hien thi noi dung gioi thieu
        Try
            ' Reads the store's own row, and from it only the content column, which becomes the
            ' introduction shown in Info.
            Dim sSql As String = "select * from tblstores where id=" & Id_Stores
            Dim da As New SqlClient.SqlDataAdapter(sSql, cConn.Conn)
            Dim ds As New DataSet
            da.Fill(ds)

            Dim str As String = ""
            ' With no matching row Info is hidden, and InfoTitle is left as the markup set it.
            If ds.Tables.Item(0).Rows.Count > 0 Then
                str = ds.Tables.Item(0).Rows.Item(0).Item("content").ToString
                Info.InnerHtml = str
                InfoTitle.Visible = True
                Info.Visible = True
            Else
                Info.Visible = False
            End If

        Catch ex As SqlException
            ' Only SqlException is caught here, in which case a fixed message is shown instead of
            ' the content. Any other exception propagates to the caller.
            Info.InnerHtml = "Hiển thị thông tin Giới Thiệu không hoàn tất."
            Info.Visible = True
        End Try
    End Sub

    Public Sub SendData()
        Try
            'get mail cua cong ty cung cap
            Dim sSql As String = "select a.email from tblsupplier as a inner join tblstores as b on a.id=b.id_supplier where b.id=" & Id_Stores
            Dim da As New SqlClient.SqlDataAdapter(sSql, cConn.Conn)
            Dim ds As New DataSet
            da.Fill(ds)

            If ds.Tables.Item(0).Rows.Count > 0 Then
                'neu co mail va khong phai la n/a (not aplicable) thi send mail
                If ds.Tables.Item(0).Rows.Item(0).Item("email").ToString.Length > 0 AndAlso ds.Tables.Item(0).Rows.Item(0).Item("email").ToString.ToUpper <> "N/A" Then

                    ' Spaces are stripped so that an address stored with stray blanks still parses
                    ' as a recipient.
                    Dim sEmail As String = ds.Tables.Item(0).Rows.Item(0).Item("email").ToString.Replace(" ", "")
                    Dim sFrom As String = "contact@mailhost.example" 'dia chi email gui
                    Dim sSub As String = "Khach hang goi tin tu trang web webshop.example"

                    Dim sContent As String = "<p><span style=""color:blue;font-weight:bold;"">Ho ten:</span> " & txtName.Text & "</p>"
                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Dia chi:</span> " & txtAddress.Text & "</p>"
                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Dien thoai ban:</span> " & txtTel.Text & "</p>"
                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Di dong:</span> " & txtCellphone.Text & "</p>"
                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Fax:</span> " & txtFax.Text & "</p>"
                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Mail:</span> " & txtMail.Text & "</p>"

                    Dim sMessage As String = ""

                    If txtMessage.Value.Length > 0 Then
                        ' Only carriage returns become line breaks, and any line feeds stay as
                        ' whitespace in the HTML. Pairs of spaces become one &nbsp;, so four
                        ' spaces turn into two &nbsp; entities.
                        sMessage = txtMessage.Value.Replace(ControlChars.Cr, "<br>")
                        sMessage = sMessage.Replace("  ", "&nbsp;")
                    End If


                    sContent &= "<p><span style=""color:blue;font-weight:bold;"">Noi dung:</span><br><br>" & sMessage & "</p>"

                    Dim oMail As New System.Net.Mail.MailMessage(sFrom, sEmail)
                    oMail.Subject = sSub
                    oMail.Body = sContent
                    oMail.IsBodyHtml = True
                    ' The parameterless SmtpClient takes its host and credentials from the
                    ' application's configured mail settings.
                    Dim smtp As New System.Net.Mail.SmtpClient
                    smtp.Send(oMail)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns 3 when any upload fails, 0 on any exception, and otherwise the code returned by
    ''' SaveContact (0, 1 or 2).
    ''' </summary>
    Public Function SaveContactWithFiles() As Integer
        Try
            Dim sListErr As String = ""
            Dim sListFile As String = ""
            Dim tmp() As String
            Dim separator() As String = New String() {"///"}
            ' UploadPic returns "ok///" plus the stored file name, "ok///N/A" when no file was
            ' chosen, or a plain error message.
            Dim strUpload As String = UploadPic(File1)
            Alert.InnerHtml = ""
            ' With RemoveEmptyEntries, an error message containing no separator ends up whole in
            ' tmp(0). It therefore fails the "ok" test.
            tmp = strUpload.Split(separator, StringSplitOptions.RemoveEmptyEntries)
            If tmp(0).Equals("ok") = True Then
                sListFile = tmp(1) & "///"
            Else
                ' Chr(92) followed by "n" yields the two characters backslash and n, which become
                ' a line break inside the JavaScript alert string. Only the part of the client
                ' path after its last backslash is listed.
                sListErr = Chr(92) & "n" & File1.Value.Substring(File1.Value.LastIndexOf(Chr(92)) + 1)
            End If
            strUpload = UploadPic(File2)
            tmp = strUpload.Split(separator, StringSplitOptions.RemoveEmptyEntries)
            If tmp(0).Equals("ok") = True Then
                sListFile = sListFile & tmp(1) & "///"
            Else
                sListErr = sListErr & Chr(92) & "n" & File2.Value.Substring(File2.Value.LastIndexOf(Chr(92)) + 1)
            End If
            strUpload = UploadPic(File3)
            tmp = strUpload.Split(separator, StringSplitOptions.RemoveEmptyEntries)
            If tmp(0).Equals("ok") = True Then
                ' The third entry gets no trailing separator. With only File2 filled, the list
                ' reads "N/A///(stamp)name///N/A".
                sListFile = sListFile & tmp(1)
            Else
                sListErr = sListErr & Chr(92) & "n" & File3.Value.Substring(File3.Value.LastIndexOf(Chr(92)) + 1)
            End If
            ' Any failed upload aborts before the database insert, so no contact row is written
            ' with a partial file list.
            If sListErr.Length > 0 Then
                Alert.InnerHtml = "<script>alert('Các tập tin upload không hoàn tất: " & Chr(92) & "n" & sListErr & Chr(92) & "n" & Chr(92) & "nThông tin gửi không hoàn tất!')</script>"
                Return 3
            End If
            Return SaveContact(Id_Stores, txtName.Text, txtAddress.Text, txtTel.Text, txtCellphone.Text, txtFax.Text, txtMessage.Value, sListFile)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when the message is longer than 5000 characters, 2 after a successful insert, and
    ''' 0 on SqlException. The file list is stored in the data1 column.
    ''' </summary>
    Public Function SaveContact(ByVal Id_Stores As Integer, ByVal sN As String, ByVal sA As String, ByVal sT As String, ByVal sC As String, ByVal sF As String, ByVal sM As String, ByVal sFile As String) As Integer
        Dim Comm As SqlClient.SqlCommand
        Dim ds As New DataSet()
        Dim sSql As String = "INSERT INTO TblContact (Id_Store, Name, Address, Tel, Cellphone, Fax, Message,data1) VALUES(@Id_Store, @Name, @Address,@Tel ,@Cellphone ,@Fax ,@Message,@data1)"
        Try
            Comm = New SqlClient.SqlCommand(sSql, cConn.Conn)
            Comm = cConn.SetValueI(Comm, Id_Stores, "Id_Store", 4)
            ' The stored name gets the send time appended, so the name column also records when
            ' the contact arrived.
            Comm = cConn.SetValueN(Comm, sN & " &nbsp;&nbsp;&nbsp;( ngày gửi: " & DateTime.Now.ToString & " )", "Name", 70)
            Comm = cConn.SetValueN(Comm, sA, "Address", 70)
            Comm = cConn.SetValueN(Comm, sT, "Tel", 50)
            If sC.Length > 0 Then
                Comm = cConn.SetValueN(Comm, sC, "Cellphone", 50)
            Else
                Comm = cConn.SetValueN(Comm, "N/A", "Cellphone", 50)
            End If
            ' The mail address is read straight from txtMail rather than from a parameter. It is
            ' stored together with the fax number in the Fax column, separated by a line break.
            If sF.Length > 0 OrElse txtMail.Text.Length > 0 Then
                Comm = cConn.SetValueN(Comm, sF & "<br /><b>Mail : </b>" & txtMail.Text, "Fax", 50)
            Else
                Comm = cConn.SetValueN(Comm, "N/A", "Fax", 50)
            End If

            ' The length check happens before the connection is opened. Returning 1 here still
            ' runs Finally, which closes a connection that was never opened.
            If sM.Length <= 5000 Then
                Comm = cConn.SetValueNT(Comm, "Message", sM)
            Else
                Return 1
            End If
            Comm = cConn.SetValueNT(Comm, "data1", sFile)
            Comm.Connection.Open()
            Comm.ExecuteNonQuery()
            Return 2
        Catch ex As SqlException
            Return (0)
        Finally
            ' Comm is still Nothing if the command constructor threw, so it is checked before the
            ' connection is closed.
            If Comm IsNot Nothing AndAlso Comm.Connection IsNot Nothing Then
                Comm.Connection.Close()
            End If
        End Try
    End Function

    Protected Sub btnSend_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.ServerClick
        ' x ly su kien send tt
        Try
            ' A missing code field hides the whole form and asks for a new code. This only happens
            ' when the value is both shorter than five characters and not numeric.
            If hide.Value.Length < 5 AndAlso IsNumeric(hide.Value) = False Then
                LienHe.Visible = False
                Alert.InnerHtml = AlertMessage("Hãy tạo lại mã kiểm tra.")
                Exit Sub
            End If
            Dim k As Integer
            ' The typed code is compared with the last five characters of the hidden value. For
            ' example, a hidden value of "123456789" accepts only "56789".
            If txtK.Text = hide.Value.Substring(hide.Value.Length - 5, 5) Then
                ' This calls FnKH3.SaveContact, not the SaveContact defined here, and also passes
                ' the mail text and the connection. Its result is read with the same 0/1/2 codes.
                k = FnKH3.SaveContact(Id_Stores, txtName.Text, txtAddress.Text, txtTel.Text, txtCellphone.Text, txtFax.Text, txtMessage.Value, txtMail.Text, cConn.Conn) 'gui thong tin lien he
                Session.Remove("CaptchaImageText")
            Else
                txtK.Text = ""
                Alert.InnerHtml = AlertMessage("Mã kiểm tra không hợp lệ.")
                Exit Sub
            End If

            ' Codes other than 0, 1 and 2 set no alert.
            If k = 0 Then
                'loi trong qua trinh gui thong tin 
                Alert.InnerHtml = AlertMessage("Gởi thông tin không hoàn tất.")
                txtK.Text = ""
            ElseIf k = 1 Then
                'qua so  ky tu gui len
                If iQuanLy > 0 Then
                    ' The limit quoted in the message depends on iQuanLy, the same flag that shows
                    ' the upload panel.
                    Alert.InnerHtml = AlertMessage("Số ký tự gởi vượt giới hạn cho phép (<=5000 ký tự).")
                Else
                    Alert.InnerHtml = AlertMessage("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự).")
                End If
                txtK.Text = ""
            ElseIf k = 2 Then
                'thanh cong thong bao
                Alert.InnerHtml = AlertMessage("Bạn đã gởi thông tin hoàn tất.")
            End If
        Catch ex As Exception
            ' This fallback is plain HTML rather than a script alert, and it does not pass through
            ' AlertMessage, so it is never translated.
            Alert.InnerHtml = "<b>Gởi thông tin không hoàn tất(HT).</b>"
            Info.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Translates a known Vietnamese message for store 2 (English) or store 3 (Chinese), then wraps
    ''' it as a script that raises a browser alert when Alert renders it.
    ''' </summary>
    Public Function AlertMessage(ByVal str As String) As String
        Dim message As String = str
        If Id_Stores = 2 Then
            message = message.Replace("Hãy tạo lại mã kiểm tra.", "Refresh code checking,please.")
            message = message.Replace("Mã kiểm tra không hợp lệ.", "Code checking not valid.")
            message = message.Replace("Gởi thông tin không hoàn tất.", "Send not complete.")
            ' The search text leaves out the closing period, so the translated message keeps the
            ' original period after "(<=1500 charaters)".
            message = message.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "Character number send over limit (<=1500 charaters)")
            message = message.Replace("Bạn đã gởi thông tin hoàn tất.", "Send completed.")
            message = message.Replace("Gởi thông tin không hoàn tất(HT).", "Send not completed (HT).")
        ElseIf Id_Stores = 3 Then
            message = message.Replace("Hãy tạo lại mã kiểm tra.", "刷新代碼檢查，請.")
            message = message.Replace("Mã kiểm tra không hợp lệ.", "代碼檢查無效.")
            message = message.Replace("Gởi thông tin không hoàn tất.", "發送不完整.")
            message = message.Replace("Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự)", "發送字符數超過限制 (<=1500 特徵)")
            message = message.Replace("Bạn đã gởi thông tin hoàn tất.", "發送完成.")
            message = message.Replace("Gởi thông tin không hoàn tất(HT).", "發送未完成 (HT).")
        End If
        Dim str2 As String = "<script>alert('" & message & "')</script>"
        Return str2
    End Function
    ''' <summary>
    ''' Returns the box text, "N/A" when it is empty, or an empty string if reading it throws.
    ''' </summary>
    Public Function CheckText(ByVal obj As TextBox) As String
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
    ''' Returns "not ok" when the text is over 1500 characters, so callers must compare against that
    ''' marker before using the value.
    ''' </summary>
    Public Function CheckText(ByVal obj As HtmlTextArea) As String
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
    ''' Clears every input, including the typed code, but leaves the hidden code value untouched.
    ''' </summary>
    Protected Sub Reset1_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reset1.ServerClick
        'thuc hien su kien reset
        txtName.Text = ""
        txtAddress.Text = ""
        txtTel.Text = ""
        txtCellphone.Text = ""
        txtFax.Text = ""
        txtMail.Text = ""
        txtMessage.Value = ""
        txtK.Text = ""
    End Sub

    ''' <summary>
    ''' A store-specific layout file under store/&lt;id&gt; takes precedence over the shared
    ''' store/layout.xml.
    ''' </summary>
    Public Sub GetDataXML(ByVal Index As Integer)
        Try
            Dim ds As New DataSet
            ' Dir returns an empty string when the file does not exist, which selects the shared
            ' layout.
            If Dir(Server.MapPath(".") & "/store/" & Index & "/layout.xml") <> "" Then
                ds.ReadXml(Server.MapPath(".") & "/store/" & Index & "/layout.xml")
            Else
                ds.ReadXml(Server.MapPath(".") & "/store/layout.xml")
            End If
            Dim dt As DataTable = ds.Tables("layout")
            Dim dr As DataRow()

            ' Rows are matched by their id attribute text against the store number.
            dr = dt.Select("id='" & Index & "'")
            ' When no row matches, or anything above throws, every layout field keeps its declared
            ' default.
            If dr.GetLength(0) > 0 Then
                iUrl = GetTextXML1(dr, "url10s")
                sDichVu = GetTextXML(dr, "dichvu")
                sLienHe = GetTextXML(dr, "lienhe")
                sthongtinCTy = GetTextXML(dr, "thongtinCTy")
                iStyleLanguage = GetTextXML1(dr, "language")
                ' iLanguage is filled from the idEng column.
                iLanguage = GetTextXML1(dr, "idEng")
                iHoa = GetTextXML1(dr, "idHoa")
                iQuanLy = GetTextXML1(dr, "quanly")
                sLienHe1 = GetTextXML(dr, "lienhe1")
                sthongtinCTy1 = GetTextXML(dr, "thongtinCTy1")
                sLienHe2 = GetTextXML(dr, "lienhe2")
                sthongtinCTy2 = GetTextXML(dr, "thongtinCTy2")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A missing column makes Item throw, which turns into an empty string, so optional layout
    ''' entries can simply be left out.
    ''' </summary>
    Public Function GetTextXML(ByVal dr As DataRow(), ByVal str As String) As String
        Try
            Return dr(0).Item(str).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Empty or non-numeric text makes CInt throw and yields 0. A value of "5" yields 5.
    ''' </summary>
    Public Function GetTextXML1(ByVal dr As DataRow(), ByVal str As String) As Integer
        Try
            Return CInt(dr(0).Item(str).ToString)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function UploadPic(ByVal objFile As HtmlControls.HtmlInputFile) As String
        ' Each store saves its uploads into its own trangchu folder.
        sFolderPic = Server.MapPath(".") & "/store/" & Id_Stores & "/trangchu/"
        ' An empty file input counts as success with N/A, so optional upload slots never block
        ' sending.
        If objFile.Value.Length > 0 Then
            ' Spaces, slashes, colons and AM/PM markers are removed from the current time text,
            ' leaving a digit stamp. The time part "9:05:07 PM" becomes "90507". The result
            ' depends on the server culture's date format.
            Dim sTime As String = DateTime.Now.ToString
            sTime = sTime.Replace(" ", "")
            sTime = sTime.Replace("/", "")
            sTime = sTime.Replace("AM", "")
            sTime = sTime.Replace(":", "")
            sTime = sTime.Replace("PM", "")
            'ktra du lieu kieu .zip , .xls , .xlsx , .doc , .docx
            Dim ListType As New ArrayList
            ListType.Add("application/x-zip-compressed")
            ListType.Add("application/msword")
            ListType.Add("application/vnd.openxmlformats-officedocument.wordprocessingml.document")
            ListType.Add("application/vnd.ms-excel")
            ListType.Add("application/vnd.openxmlformats-officedocument.spreadsheetml.sheet")
            Try
                'ktra dinh dang file upload
                Dim str As String = objFile.PostedFile.ContentType
                Dim obj As Object
                Dim k As Integer = 0
                For Each obj In ListType
                    ' Equals compares the browser-reported content type exactly, so any difference
                    ' in letter case fails the check.
                    If objFile.PostedFile.ContentType.Equals(obj) Then
                        k = 1
                        Exit For
                    End If
                Next
                If k = 0 Then
                    Return "Tập tin upload không hợp lệ. "
                End If
                'Ktra dung luong file upload
                If objFile.PostedFile.ContentLength / 1024 > 2030 Then
                    Return "Dung lượng tập tin phải nhỏ hơn 2Mb."
                End If
                ' Removes any client-side path so that only the bare file name is kept.
                Dim sName As String = System.IO.Path.GetFileName(objFile.Value.Substring(objFile.Value.LastIndexOf(Chr(92)) + 1))
                Dim sExt As String = System.IO.Path.GetExtension(sName).ToLowerInvariant()
                ' The extension must also be in the list. A file passes only when both its content
                ' type and its extension are accepted.
                If Array.IndexOf(New String() {".zip", ".xls", ".xlsx", ".doc", ".docx"}, sExt) < 0 Then
                    Return "Tập tin upload không hợp lệ. "
                End If
                ' The timestamp is prefixed in parentheses and spaces become underscores. For
                ' example, "my file.doc" becomes "(stamp)my_file.doc".
                sTime = "(" & sTime & ")" & sName
                sTime = sTime.Replace(" ", "_")
                str = sFolderPic & sTime
                objFile.PostedFile.SaveAs(sFolderPic & sTime)
                ' The "ok///" prefix is what SaveContactWithFiles splits on to separate the status
                ' from the stored name.
                Return "ok///" & sTime
            Catch ex As Exception
                ' Any failure while checking or saving returns a message without the separator,
                ' which the caller treats as an error.
                Return "Upload hình không hoàn tất."
            End Try
        End If
        Return "ok///N/A"
    End Function
End Class
