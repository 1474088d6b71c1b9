Imports System.Net
Imports System.Net.Http
Imports Xunit

' The storefront's content pages (Index.aspx?L=GT, DV, KM, DL, HDKT, GPKT, TT, ChiTietTT, LH, KHLH,
' khachhang, Banggia, RC) on rows put into the database first.
Public Class StorefrontContentTests
    ' The page's ASP.NET hidden fields plus the given fields, to post back the way the page's form does.
    Private Shared Function Postback(page As String, fields As Dictionary(Of String, String)) As Dictionary(Of String, String)
        ' TryAdd keeps the caller's values, so a hidden field the caller already set, such as
        ' __EVENTTARGET, is not overwritten; the passed dictionary itself is filled and returned.
        For Each hidden In HiddenFields(page)
            fields.TryAdd(hidden.Key, hidden.Value)
        Next
        Return fields
    End Function

    <Theory>
    <InlineData("DV", 1)>
    <InlineData("KM", 2)>
    <InlineData("HDKT", 3)>
    Public Sub SingleContentPageShowsTheStoresFirstRowOfItsStatus(route As String, status As Integer)
        ' The page shows the store's first row of that status, which may be an older row, so the
        ' expected text is read from the database; the unique insert only makes sure one row
        ' exists.
        Insert("insert into tblOthers (id_store, title, content, status) values (1, '', @p0, @p1)", "tblOthers", "<b>" & Unique(route) & "</b>", status)
        Dim first = Scalar("select content from tblothers where id_store=1 and status=@p0", status)
        Assert.Contains(first.ToString(), Text(GetPage(NewBrowser(), "Index.aspx?L=" & route)))
    End Sub

    <Fact>
    Public Sub IntroductionShowsTheStoresText()
        Dim intro = Unique("GT")
        ' Store 1's introduction is overwritten and not restored; the unique text keeps a stale
        ' value from passing.
        Scalar("update TblStores set introduce = @p0 where Id = 1", "<p>" & intro & "</p>")
        Assert.Contains("<p>" & intro & "</p>", Text(GetPage(NewBrowser(), "Index.aspx?L=GT")))
    End Sub

    <Fact>
    Public Sub AgentsListsEveryAgentWithItsFoldedText()
        Dim agent = Unique("DL"), plain = Unique("DL")
        ' The title's "&" must come back HTML-encoded as "&amp;", and the content sits in a hidden
        ' help block with a numbered id.
        Insert("insert into tblOthers (id_store, title, content, status) values (1, @p0, @p1, 5)", "tblOthers", agent & " & co", "<i>" & agent & "</i>")
        ' An agent with empty content is listed as a plain anchor with no folded block.
        Insert("insert into tblOthers (id_store, title, content, status) values (1, @p0, '', 5)", "tblOthers", plain)
        Dim page = Text(GetPage(NewBrowser(), "Index.aspx?L=DL"))
        Assert.Contains(">" & agent & " &amp; co</a>", page)
        Assert.Matches("id='help\d+' style='DISPLAY: none'><li><i>" & agent & "</i>", page)
        Assert.Contains("<li><a>" & plain & "</a></li>", page)
    End Sub

    <Fact>
    Public Sub TechnicalSolutionsLinkToTheirPage()
        Dim picture = Unique("gp") & ".jpg", content = Unique("GPKT")
        Dim id = Insert("insert into tblOthers (id_store, title, content, status) values (1, @p0, @p1, 4)", "tblOthers", picture, "<b>" & content & "</b>")
        Dim list = Text(GetPage(NewBrowser(), "Index.aspx?L=GPKT"))
        ' Status 4 rows use their title as the picture file under 1/sanpham and link to the detail
        ' page by id.
        Assert.Contains("<a href='control/CtrlGiaiphap.aspx?id=" & id & "' target=_blank><img src='1/sanpham/" & picture & "' ></a>", list)
        Assert.Contains("<b>" & content & "</b>", Text(GetPage(NewBrowser(), "control/CtrlGiaiphap.aspx?id=" & id)))
        ' An id that is no number gets the invalid-information text instead of a row.
        Assert.Contains(">Thông tin không hợp lệ.<", Text(GetPage(NewBrowser(), "control/CtrlGiaiphap.aspx?id=1x")))
    End Sub

    <Fact>
    Public Sub NewsListPagesByTen()
        Dim oldest = Unique("oldnews"), newest = ""
        Insert("insert into tblnew (id_store, Name, ShortDetail) values (1, @p0, '')", "tblnew", oldest)
        For i = 1 To 10
            newest = Unique("news")
            Insert("insert into tblnew (id_store, Name, ShortDetail) values (1, @p0, '')", "tblnew", newest)
        Next
        ' Pages is ceiling(count / 10); for example 23 rows give 3, and a whole Double prints as
        ' "3" in "Trang 1 / 3".
        Dim pages = Math.Ceiling(CInt(Scalar("select count(*) from tblnew where id_store = 1")) / 10)
        Dim first = Text(GetPage(NewBrowser(), "Index.aspx?L=TT"))
        Assert.Contains("Trang 1 / " & pages, first)
        Assert.Contains("<A HREF=?L=TT&Mode=2&Page=2>2</A>", first)
        Assert.Contains(newest, first)
        ' Ten newer rows push the oldest one to eleventh place, so with newest first it is off
        ' page 1 and on page 2.
        Assert.DoesNotContain(oldest, first)
        Assert.Contains(oldest, Text(GetPage(NewBrowser(), "Index.aspx?L=TT&Mode=2&Page=2")))
    End Sub

    <Fact>
    Public Sub NewsArticleShowsItsTextAndRefusesAnIdThatIsNoNumber()
        Dim name = Unique("article")
        Dim id = Insert("insert into tblnew (id_store, Name, Detail) values (1, @p0, @p1)", "tblnew", name, "<p>" & name & " detail</p>")
        Dim page = Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietTT&DSTT=" & id))
        Assert.Contains("<p>" & name & " detail</p>", page)
        ' A DSTT that is no number gets the invalid-link message.
        Assert.Contains("Đường dẫn trang web Chi Tiết Tin Tức không hợp lệ.", Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietTT&DSTT=1x")))
    End Sub

    ' The contact form's code is made in the browser: txtK must equal the last 5 characters of the hidden field hide.
    Private Shared Function SendContact(name As String, message As String, hide As String, code As String) As String
        Dim browser = NewBrowser()
        Dim form = Text(GetPage(browser, "Index.aspx?L=LH"))
        ' The other fields hold fixed valid values, so only name, message, hide and code change
        ' the outcome; the view state comes from the same browser's fetch.
        Dim fields = Postback(form, New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "ctl04$btnSend"}, {"__EVENTARGUMENT", ""}, {"ctl04$txtName", name}, {"ctl04$txtAddress", "12 Lê Lợi"},
            {"ctl04$txtTel", "0901234567"}, {"ctl04$txtMail", "a@b.vn"}, {"ctl04$txtMessage", message}, {"ctl04$hide", hide}, {"ctl04$txtK", code}})
        Return Text(PostForm(browser, "Index.aspx?L=LH", fields))
    End Function

    <Fact>
    Public Sub ContactAndRealEstateFormsCloseTheirScriptsBeforeTheSendButton()
        Dim contact = Text(GetPage(NewBrowser(), "Index.aspx?L=LH"))
        ' [^<]* allows no tag between the function and its closing </script>, so the script must
        ' end before the send button's input.
        Assert.Matches("function LoadCode\(\)[^<]*</script>\s*<input [^>]*id=""ctl04_btnSend""", contact)
        Assert.Matches("var e1 = document.getElementById\('ctl04_txtMail'\);\s*</script>\s*<div id=""ctl04_divScript"">\s*<script type=""text/javascript"">\s*function CK\(f\)[^<]*</script>", contact)
        Dim request = Text(GetPage(NewBrowser(), "Index.aspx?L=KHLH&KH=1"))
        Assert.Matches("var h=document.getElementById\('ctl04_hide'\);[^<]*</script>\s*<input [^>]*id=""ctl04_btnSend""", request)
    End Sub

    <Fact>
    Public Sub ContactFormSavesTheMessage()
        Dim name = Unique("lh")
        ' Hide "0.123412345" ends in "12345", the code sent here; the saved row gets Cellphone
        ' 'N/A' and store 1.
        Assert.Contains("alert('Bạn đã gởi thông tin hoàn tất.')", SendContact(name, "Xin báo giá", "0.123412345", "12345"))
        Assert.Equal("Xin báo giá", CStr(Scalar("select Message from TblContact where Name = @p0 and Id_Store = 1 and Cellphone = 'N/A'", name)))
    End Sub

    <Fact>
    Public Sub ContactFormRefusesAWrongCodeAndALongMessage()
        Dim name = Unique("lh")
        Assert.Contains("alert('Mã kiểm tra không hợp lệ.')", SendContact(name, "Xin báo giá", "0.123412345", "54321"))
        ' 1501 characters is one over the limit the alert names; neither refusal may save a row,
        ' as the count below checks.
        Assert.Contains("alert('Số ký tự gởi vượt giới hạn cho phép (<=1500 ký tự).')", SendContact(name, New String("x"c, 1501), "0.123412345", "12345"))
        Assert.Equal(0, CInt(Scalar("select count(*) from TblContact where Name = @p0", name)))
    End Sub

    <Fact>
    Public Sub RealEstateRequestRefusesAMissingOrWrongCode()
        Dim name = Unique("bds")
        Dim send = Function(browser As HttpClient)
                       Dim form = Text(GetPage(browser, "Index.aspx?L=KHLH&KH=2"))
                       Return Text(PostForm(browser, "Index.aspx?L=KHLH&KH=2", Postback(form, New Dictionary(Of String, String) From {
                           {"__EVENTTARGET", "ctl04$btnSend"}, {"__EVENTARGUMENT", ""}, {"ctl04$txtName", name}, {"ctl04$txtTel", "0901"},
                           {"ctl04$txtMuonguiban", "Nhà phố"}, {"ctl04$txtDCBDS", "Quận 1"}, {"ctl04$txtDienTich", "60"},
                           {"ctl04$txtGiaBan", "5 tỷ"}, {"ctl04$txtK", "ZZZZZ"}})))
                   End Function
        ' A browser that never fetched the captcha gets the make-a-new-code alert.
        Assert.Contains("alert('Hãy tạo lại mã kiểm tra.')", send(NewBrowser()))
        Dim withCode = NewBrowser()
        GetPage(withCode, "JpegImage.aspx")
        ' After the captcha fetch the same post is refused as a wrong code instead; txt1 of tblBDS
        ' holds the name, so a count of 0 shows nothing was saved.
        Assert.Contains("alert('Mã kiểm tra không hợp lệ.')", send(withCode))
        Assert.Equal(0, CInt(Scalar("select count(*) from tblBDS where txt1 = @p0", name)))
    End Sub

    <Fact>
    Public Sub CustomerPicturesShowOnlyAfterItsPassword()
        Dim name = Unique("kh"), picture = Unique("pic") & ".jpg"
        ' Status 6 rows are customers whose content is the password; their pictures sit in
        ' tblOthers_images under the row's id.
        Dim id = Insert("insert into tblOthers (id_store, title, content, status) values (1, @p0, 'matkhau9', 6)", "tblOthers", name)
        Insert("insert into tblOthers_images (id_others, images, title) values (@p0, @p1, '')", "tblOthers_images", id, picture)
        Dim browser = NewBrowser()
        Assert.Contains("<a href='?L=khachhang&id=" & id & "'>" & name & "</a>", Text(GetPage(browser, "Index.aspx?L=khachhang")))
        Dim url = "Index.aspx?L=khachhang&id=" & id
        ' Each attempt fetches the page again for fresh hidden fields, and the same browser is
        ' kept, so the accepted password carries over to the later GET.
        Dim enter = Function(password As String) PostForm(browser, url, Postback(Text(GetPage(browser, url)),
                        New Dictionary(Of String, String) From {{"ctl04$txtPass", password}, {"ctl04$btnEnter", "Chấp nhận"}}))
        Dim refused = enter("sai")
        Assert.Equal(HttpStatusCode.OK, refused.StatusCode)
        Assert.DoesNotContain(picture, Text(refused))
        ' The right password answers with a redirect, and only then does the page list the
        ' picture.
        Assert.Equal(HttpStatusCode.Found, enter("matkhau9").StatusCode)
        Assert.Contains("<img src='upload/" & picture & "'", Text(GetPage(browser, url)))
    End Sub

    <Fact>
    Public Sub DownloadsListTheStoresFiles()
        Dim title = Unique("bg")
        ' [file] is bracketed because FILE is a reserved word in T-SQL.
        Insert("insert into tblDownload (id_store, title, [file]) values (1, @p0, @p1)", "tblDownload", title, title & ".pdf")
        Assert.Contains("<a href='upload/" & title & ".pdf'>" & title & "</a>", Text(GetPage(NewBrowser(), "Index.aspx?L=Banggia")))
    End Sub

    <Fact>
    Public Sub RecruitmentShowsTheStoresText()
        Dim recruit = Unique("RC")
        ' Store 1's recruitment text is overwritten and not restored; the page wraps it in span
        ' and b.
        Scalar("update TblStores set ConRecuit = @p0 where Id = 1", recruit)
        Assert.Contains("<span><b>" & recruit & "</b></span>", Text(GetPage(NewBrowser(), "Index.aspx?L=RC")))
    End Sub
End Class
