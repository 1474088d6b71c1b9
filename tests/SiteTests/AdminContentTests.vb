Imports System.Net.Http
Imports Xunit

' Admin content: what the admin saves through Admin.aspx and its iframe pages, seen on the storefront.
Public Class AdminContentTests
    ''' <summary>
    ''' Fixed picture bytes, uploaded and compared byte for byte with what the site later serves.
    ''' </summary>
    Private Shared ReadOnly Gif As Byte() = {&H47, &H49, &H46, &H38, &H39, &H61, 1, 0, 1, 0, 0, 0, 0, &H3B}

    ' GETs path, then posts its form back: its hidden fields, plus pairs of control id and value (the control's
    ' full name is read from the page), plus an optional file for the control fileId (multipart).
    Private Shared Function Post(browser As HttpClient, path As String, Optional fileId As String = Nothing,
                                 Optional file As Byte() = Nothing, Optional fileName As String = "hinh.gif",
                                 Optional pairs As String() = Nothing) As String
        ' Each call fetches the page afresh, so its hidden fields match the page being posted;
        ' pairs hold control ids that ControlName turns into posted names, and If(pairs, {}) lets
        ' a call send no fields.
        Dim page = Text(GetPage(browser, path))
        Dim fields = HiddenFields(page)
        For i = 0 To If(pairs, {}).Length - 1 Step 2
            fields(ControlName(page, pairs(i))) = pairs(i + 1)
        Next
        ' The file goes in only when given, under the name read for fileId, so fileId must
        ' accompany file.
        Return Text(PostForm(browser, path, fields, If(file Is Nothing, Nothing, {(ControlName(page, fileId), fileName, file)})))
    End Function

    <Fact>
    Public Sub IntroductionIsSavedAndShownOnTheIntroPage()
        Dim intro = Unique("Giới thiệu ")
        ' The posted HTML must come back unescaped on the intro page for an anonymous browser,
        ' which the paragraph tags in the check show.
        Dim answer = Post(AdminBrowser(), "Admin.aspx?L=GT", pairs:={"FreeTextBox1", "<p>" & intro & "</p>", "btnEdit", "Cập nhật"})
        Assert.Contains("Cập nhật thông tin hoàn tất!", answer)
        Assert.Contains("<p>" & intro & "</p>", Text(GetPage(NewBrowser(), "Index.aspx?L=GT")))
    End Sub

    ''' <summary>
    ''' Each row pairs an admin page code with the storefront code that shows its content; only the
    ''' last row uses two different codes.
    ''' </summary>
    <Theory>
    <InlineData("DV", "DV")>
    <InlineData("KM", "KM")>
    <InlineData("DL", "HDKT")>
    Public Sub SingleContentPageIsSavedAndShown(admin As String, storefront As String)
        Dim content = Unique("Nội dung ")
        Dim answer = Post(AdminBrowser(), "Admin.aspx?L=" & admin, pairs:={"FreeTextBox1", content, "btnEdit", "Cập nhật"})
        Assert.Contains("Cập nhật thông tin hoàn tất!", answer)
        Assert.Contains(content, Text(GetPage(NewBrowser(), "Index.aspx?L=" & storefront)))
    End Sub

    <Fact>
    Public Sub NewsIsListedAndDeletedOnlyByAnIntegerId()
        Dim title = Unique("Tin ")
        ' Insert returns the new row's id, used for the links and deletes below.
        Dim id = Insert("insert into tblnew (id_store, Name, Detail, ShortDetail) values (1, @p0, 'x', 'x')", "tblnew", title)
        Dim browser = AdminBrowser()
        Assert.Contains("SetData('id=" & id & "&L=DSTT", Text(GetPage(browser, "Admin.aspx?L=TT")))
        ' The id followed by %20or%201=1 must delete nothing: the anonymous news page still shows
        ' the title until the plain id is used.
        GetPage(browser, "Admin.aspx?L=DSTT&T=del&id=" & id & "%20or%201=1")
        Assert.Contains(title, Text(GetPage(NewBrowser(), "Index.aspx?L=TT")))
        Assert.DoesNotContain(title, Text(GetPage(browser, "Admin.aspx?L=DSTT&T=del&id=" & id)))
        Assert.DoesNotContain(title, Text(GetPage(NewBrowser(), "Index.aspx?L=TT")))
    End Sub

    <Fact>
    Public Sub ArticleIsAddedWithItsPictureThenEdited()
        Dim browser = AdminBrowser()
        ' The article editor sits in a frame on Admin.aspx; id=0 on the editor page means a new
        ' article.
        Assert.Contains("src=""controlA/ctrlCTTT.aspx?id=0""", Text(GetPage(browser, "Admin.aspx?L=CTTT")))
        Dim title = Unique("Bài ")
        Dim answer = Post(browser, "controlA/ctrlCTTT.aspx?id=0", "txtFile", Gif,
                          pairs:={"txtName", title, "idShortText", "Tóm tắt", "FreeTextBox1", "<b>Chi tiết</b>", "btnEdit", "Lưu"})
        Assert.Contains("Thêm mới thông tin hoàn tất.", answer)
        Dim id = CInt(Scalar("select id from tblnew where Name = @p0", title))
        Dim image = CStr(Scalar("select Image from tblnew where id = @p0", id))
        ' The picture is served unchanged under 1/TinTucSuKien/ and listed on the news page.
        Assert.Equal(Gif, GetPage(NewBrowser(), "1/TinTucSuKien/" & image).Content.ReadAsByteArrayAsync().Result)
        Assert.Contains("1/TinTucSuKien/" & image, Text(GetPage(NewBrowser(), "Index.aspx?L=TT")))

        ' Editing sends only a new title and no file; the detail text and the stored picture name
        ' must stay as they were.
        answer = Post(browser, "controlA/ctrlCTTT.aspx?id=" & id, pairs:={"txtName", title & " sửa", "btnEdit", "Lưu"})
        Assert.Contains("Chỉnh sửa thông tin hoàn tất.", answer)
        Dim article = Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietTT&DSTT=" & id))
        Assert.Contains(title & " sửa", article)
        Assert.Contains("<b>Chi tiết</b>", article)
        Assert.Equal(image, CStr(Scalar("select Image from tblnew where id = @p0", id)))
    End Sub

    <Fact>
    Public Sub ArticlePictureIsSavedForAnotherStore()
        Dim browser = AdminBrowser()
        ' Choosing lng=2 on Admin.aspx first makes the same browser's upload land under
        ' 2/TinTucSuKien/ instead of 1/.
        GetPage(browser, "Admin.aspx?lng=2&L=CTTT")
        Dim title = Unique("News ")
        Assert.Contains("Thêm mới thông tin hoàn tất.", Post(browser, "controlA/ctrlCTTT.aspx?id=0", "txtFile", Gif, pairs:={"txtName", title, "btnEdit", "Lưu"}))
        Dim image = CStr(Scalar("select Image from tblnew where Name = @p0", title))
        Assert.Equal(Gif, GetPage(NewBrowser(), "2/TinTucSuKien/" & image).Content.ReadAsByteArrayAsync().Result)
    End Sub

    <Fact>
    Public Sub ArticleRefusesALargePictureAndANonNumericId()
        Dim browser = AdminBrowser()
        GetPage(browser, "Admin.aspx?L=CTTT")
        Dim title = Unique("Bài lớn ")
        ' New Byte(5300000) {} is 5,300,001 bytes, over 5 * 1024 * 1024 = 5,242,880, so the save
        ' is refused and no article with the title exists.
        Dim answer = Post(browser, "controlA/ctrlCTTT.aspx?id=0", "txtFile", New Byte(5300000) {}, "lon.jpg", {"txtName", title, "btnEdit", "Lưu"})
        Assert.Contains("Kích cỡ tập tin upload phải nhỏ hơn 5 mb!", answer)
        Assert.Equal(0, CInt(Scalar("select count(*) from tblnew where Name = @p0", title)))
        ' A non-numeric id on the editor page is refused with the invalid-path message.
        Assert.Contains("Đường dẫn trang web Chi Tiết không hợp lệ.", Text(GetPage(browser, "controlA/ctrlCTTT.aspx?id=1x")))
    End Sub

    <Fact>
    Public Sub BannerIsUploadedShownInTheRightColumnAndDeletedByNumericId()
        Dim browser = AdminBrowser()
        Assert.Contains("src=""ControlA/AdminQCLeftRight.aspx""", Text(GetPage(browser, "Admin.aspx?L=QC")))
        Dim url = "http://" & Unique("qc") & ".example/"
        ' ddlLR 1 puts the banner in the right column, stored as LR = 1, with its picture served
        ' under 1/trangchu/.
        Post(browser, "ControlA/AdminQCLeftRight.aspx", "File1", Gif, pairs:={"txtSTT", "5", "ddlLR", "1", "ddlLoai", "0", "txtName", url, "btnSave", "Lưu"})
        Dim id = CInt(Scalar("select id from tblLeftRight where url = @p0 and LR = 1", url))
        Dim image = CStr(Scalar("select imagetext from tblLeftRight where id = @p0", id))
        Assert.Contains("<a href='" & url & "' target=_blank> <img alt='' src='1/trangchu/" & image & "' />", Text(GetPage(NewBrowser(), "Index.aspx")))

        ' A non-numeric del value leaves the banner on the home page; only the plain id removes
        ' it.
        GetPage(browser, "ControlA/AdminQCLeftRight.aspx?del=" & id & "x")
        Assert.Contains(url, Text(GetPage(NewBrowser(), "Index.aspx")))
        GetPage(browser, "ControlA/AdminQCLeftRight.aspx?del=" & id)
        Assert.DoesNotContain(url, Text(GetPage(NewBrowser(), "Index.aspx")))
        Assert.Contains("Thông tin không hợp lệ.", Text(GetPage(NewBrowser(), "ControlA/AdminQCLeftRight.aspx"))) ' no login
    End Sub

    <Fact>
    Public Sub SlideshowPictureIsUploadedAndShownOnTheIntroPage()
        Dim browser = AdminBrowser()
        Assert.Contains("src=""ControlA/AdminBanner.aspx""", Text(GetPage(browser, "Admin.aspx?L=hinhanh")))
        Dim url = "http://" & Unique("slide") & ".example/"
        ' No column choice is posted here, yet the lookup expects LR = 2; the intro page shows
        ' these slides.
        Post(browser, "ControlA/AdminBanner.aspx", "File1", Gif, pairs:={"txtSTT", "1", "ddlLoai", "0", "txtName", url, "btnSave", "Lưu"})
        Dim image = CStr(Scalar("select imagetext from tblLeftRight where url = @p0 and LR = 2", url))
        Assert.Contains("<a href='" & url & "' target='_blank'><img  src='1/trangchu/" & image & "'", Text(GetPage(NewBrowser(), "Index.aspx?L=GT")))
        Assert.Contains("Thông tin không hợp lệ.", Text(GetPage(NewBrowser(), "ControlA/AdminBanner.aspx"))) ' no login
    End Sub

    <Fact>
    Public Sub AgentIsAddedListedShownAndDeleted()
        Dim browser = AdminBrowser()
        Dim agent = Unique("Dai ly ")
        ' Agents are stored in tblOthers with status 5, listed on Admin.aspx?L=HDKT and shown on
        ' Index.aspx?L=DL.
        Assert.Contains("Cập nhật thông tin hoàn tất.", Post(browser, "Admin.aspx?L=HDKT1", pairs:={"Title", agent, "FreeTextBox1", "Địa chỉ đại lý", "btnSave", "Lưu"}))
        Dim id = CInt(Scalar("select id from tblOthers where title = @p0 and status = 5 and id_store = 1", agent))
        Dim list = Text(GetPage(browser, "Admin.aspx?L=HDKT"))
        Assert.Contains("<a >" & agent & "</a>", list)
        Assert.Contains("SetData('id=" & id & "&L=HDKT1", list)
        Assert.Contains(agent, Text(GetPage(NewBrowser(), "Index.aspx?L=DL")))

        ' A trailing x makes the id non-numeric, so the agent is still listed.
        Assert.Contains(agent, Text(GetPage(browser, "Admin.aspx?L=HDKT&T=del&id=" & id & "x")))
        Assert.DoesNotContain(agent, Text(GetPage(browser, "Admin.aspx?L=HDKT&T=del&id=" & id)))
        Assert.DoesNotContain(agent, Text(GetPage(NewBrowser(), "Index.aspx?L=DL")))
    End Sub

    <Fact>
    Public Sub SolutionIsSavedWithItsPictureAndShown()
        Dim browser = AdminBrowser()
        Dim content = Unique("Giải pháp ")
        ' The picture goes in the control File; the lookups find the row by content with status 4
        ' and read the picture name from its title column.
        Dim answer = Post(browser, "Admin.aspx?L=GPKT1", "File", Gif, pairs:={"FreeTextBox1", content, "btnSave", "Lưu"})
        Assert.Contains("Cập nhật thông tin hoàn tất.", answer)
        Dim id = CInt(Scalar("select id from tblOthers where content = @p0 and status = 4", content))
        Dim image = CStr(Scalar("select title from tblOthers where id = @p0", id))
        Assert.Equal(Gif, GetPage(NewBrowser(), "1/sanpham/" & image).Content.ReadAsByteArrayAsync().Result)
        Assert.Contains("SetData('id=" & id & "&L=GPKT1", Text(GetPage(browser, "Admin.aspx?L=GPKT")))
        ' The home page links the picture to the solution's own page, which shows the content.
        Assert.Contains("<a href='control/ctrlgiaiphap.aspx?id=" & id & "' target=_blank><img src='1/sanpham/" & image & "' >", Text(GetPage(NewBrowser(), "Index.aspx")))
        Assert.Contains(content, Text(GetPage(NewBrowser(), "control/CtrlGiaiphap.aspx?id=" & id)))
    End Sub

    <Fact>
    Public Sub CompanyInformationIsSavedAndShownUnderItsHeading()
        Dim info = Unique("Địa chỉ : ")
        Dim answer = Post(AdminBrowser(), "Admin.aspx?L=Company", pairs:={"FreeTextBox1", info, "btnEdit", "Cập nhật"})
        Assert.Contains("Cập nhật thông tin hoàn tất!", answer)
        ' The expected markup includes the generated id ctl04_Info, so it depends on the control
        ' tree of the page.
        Assert.Contains("<div id=""ctl04_Info"" class=""ed-cont1"">" & info & "</div>", Text(GetPage(NewBrowser(), "Index.aspx?L=KHLH&KH=1")))
    End Sub

    <Fact>
    Public Sub OnlineSupportContactsAreShownInTheRightColumn()
        Dim nick = Unique("hotro")
        ' Ten holds nick: and title: lines; the home page must turn the nick into a ymsgr link and
        ' show the title and the FreeTextBox1 text.
        Post(AdminBrowser(), "Admin.aspx?L=HTTT", pairs:={"Ten", "nick:" & nick & vbCrLf & "title:Kinh doanh", "FreeTextBox1", "Điện thoại " & nick, "btnSave", "Cập nhật"})
        Dim home = Text(GetPage(NewBrowser(), "Index.aspx"))
        Assert.Contains("<a href='ymsgr:sendIM?" & nick & "'>", home)
        Assert.Contains("<div class=textmail >" & vbLf & "Kinh doanh</div>", home)
        Assert.Contains("<div class=textmail1>Điện thoại " & nick & "</div>", home)
    End Sub
End Class
