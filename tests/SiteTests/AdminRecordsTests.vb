Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

' Admin records: contacts, orders, accounts, downloads, music, links, members, real-estate requests.
Public Class AdminRecordsTests
    ''' <summary>
    ''' Done is the success message the saves return; Adm prefixes the admin page codes.
    ''' </summary>
    Const Done As String = "Cập nhật thông tin hoàn tất.", Adm As String = "Admin.aspx?L="

    ' What a browser sends back from page's form: its hidden and text fields.
    Private Shared Function Fields(page As String) As Dictionary(Of String, String)
        ' Unlike the shared HiddenFields, this keeps every named input except submit, button and
        ' file types, so text boxes post back the values the page shows; select and textarea
        ' elements are not read, and a later input with the same name overwrites an earlier one.
        Dim found As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(page, "<input [^>]*>")
            ' Reads a double-quoted attribute and decodes its entities; the leading space keeps a
            ' short name such as name from matching inside a longer attribute name.
            Dim attr = Function(a As String) WebUtility.HtmlDecode(Regex.Match(tag.Value, " " & a & "=""([^""]*)""").Groups(1).Value)
            If attr("name") <> "" AndAlso Not {"submit", "button", "file"}.Contains(attr("type")) Then found(attr("name")) = attr("value")
        Next
        Return found
    End Function

    ' The UniqueName of the control with ID id (the first one after the text after).
    Private Shared Function Control(page As String, id As String, Optional after As String = "") As String
        ' Searches from the first occurrence of after, so Control(page, "btnDelete", name) gives
        ' the delete button of the row holding name; IndexOf of "" is 0, and an absent after makes
        ' Substring throw.
        Return ControlName(page.Substring(page.IndexOf(after)), id)
    End Function

    ' Posts page's form back to path with values (name, value, ...) and, given fileName, a file in File.
    Private Shared Function Submit(browser As HttpClient, path As String, page As String, values As String(), Optional fileName As String = Nothing) As String
        ' values alternate name and value and override the read fields; given fileName, the text
        ' nội dung in UTF-8 goes into the control File, and the tests later read it back from
        ' upload/.
        Dim data = Fields(page)
        For i = 0 To values.Length - 1 Step 2
            data(values(i)) = values(i + 1)
        Next
        Dim files = If(fileName Is Nothing, {}, {(Control(page, "File"), fileName, Encoding.UTF8.GetBytes("nội dung"))})
        ' The answer is entity-decoded like Fetch, so assertions can use the accented text.
        Return WebUtility.HtmlDecode(Text(PostForm(browser, path, data, files)))
    End Function

    ' The page at path as it reads (Mono writes ê and the like as character references).
    Private Shared Function Fetch(browser As HttpClient, path As String) As String
        Return WebUtility.HtmlDecode(Text(GetPage(browser, path)))
    End Function

    ' Clicks button on the page at path after setting fields (ID, value, ...).
    Private Shared Function Save(browser As HttpClient, path As String, button As String, fields As String(), Optional fileName As String = Nothing) As String
        Dim page = Fetch(browser, path)
        ' The button's name with the value x marks it as the one clicked; field ids are turned
        ' into posted names before Submit.
        Dim values As New List(Of String) From {Control(page, button), "x"}
        For i = 0 To fields.Length - 1 Step 2
            values.AddRange({Control(page, fields(i)), fields(i + 1)})
        Next
        Return Submit(browser, path, page, values.ToArray(), fileName)
    End Function

    <Fact>
    Public Sub ContactMessagesArePagedAndDeleted()
        Dim name = Unique("Khách ")
        ' The named contact is inserted before the 15 fillers, so with newest first and 15 a page
        ' it sits on page 2.
        Dim id = Insert("insert into TblContact (Id_Store, Name, Address, Tel, Message, Mail) values (2, @p0, N'Hà Nội', '0901', N'Xin báo giá', 'k@x.vn')", "TblContact", name)
        For i = 1 To 15
            Insert("insert into TblContact (Id_Store, Name, Message) values (1, @p0, 'x')", "TblContact", Unique("w8later"))
        Next
        Dim admin = AdminBrowser()
        Dim page = Fetch(admin, Adm & "LH")
        Assert.DoesNotContain(name, page) ' newest first, 15 a page
        Dim pager = Control(page, "select2")
        ' The pager is changed by a postback that names it as __EVENTTARGET with the value 2.
        page = Submit(admin, Adm & "LH", page, {"__EVENTTARGET", pager, pager, "2"})
        Assert.Contains(name & "</b> - Hà Nội - 0901", page)
        Assert.Contains("<pre>Xin báo giá</pre>", page)
        ' Clicks the delete button in the contact's own row.
        Submit(admin, Adm & "LH", page, {Control(page, "btnDelete", name), "Xóa"})
        Assert.Equal(0, Scalar("select count(*) from TblContact where Id = @p0", id))
        ' The fillers share the w8later prefix, so one statement removes them all.
        Scalar("delete from TblContact where Name like 'w8later%'")
    End Sub

    <Fact>
    Public Sub AnOrderIsListedShownWithItsLinesAndDeletedWithThem()
        Dim buyer = Unique("Mua ")
        Dim id = Insert("insert into tblcontactshoppingcard (id_store, name, address, tel, cellphone, mail, message) values (1, @p0, N'Số 1 Lê Lợi', '0902', '0912', 'mua@x.vn', N'Giao sáng')", "tblcontactshoppingcard", buyer)
        Insert("insert into tblshoppingcard (id_contact, name, count, totalmoney) values (@p0, N'Gạch 60x60', 3, '450000')", "tblshoppingcard", id)
        For i = 1 To 15 ' 16 lines: two pages of 15
            Insert("insert into tblshoppingcard (id_contact, name, count, totalmoney) values (@p0, @p1, 2, '80000')", "tblshoppingcard", id, "Keo dán " & i)
        Next
        Dim admin = AdminBrowser()
        Dim page = Fetch(admin, Adm & "shop")
        ' The shop list links the buyer's name to the order page by its id.
        Assert.Contains("<a href='Admin.aspx?L=KH&idKH=" & id & "'>" & buyer & "</a> - mua@x.vn", page)

        Dim order = Fetch(admin, Adm & "KH&idKH=" & id)
        Assert.Contains(buyer, order)
        Assert.Contains("<pre>Giao sáng</pre>", order)
        Assert.Contains("Tổng số mẫu tin: 16", order)
        Assert.Contains("Gạch 60x60 - 3 - 450000", order)
        ' With 16 lines at 15 a page, the last filler appears only after turning the order to page
        ' 2.
        Assert.DoesNotContain("Keo dán 15 -", order)
        Dim pager = Control(order, "select2")
        order = Submit(admin, Adm & "KH&idKH=" & id, order, {"__EVENTTARGET", pager, pager, "2"})
        Assert.Contains("Keo dán 15 - 2 - 80000", order)

        ' Deleting from the shop list posts the page fetched earlier and must remove the contact
        ' and all 16 of its lines.
        Submit(admin, Adm & "shop", page, {Control(page, "btnDelete", buyer), "Xóa"})
        Assert.Equal(0, Scalar("select count(*) from tblcontactshoppingcard where id = @p0", id))
        Assert.Equal(0, Scalar("select count(*) from tblshoppingcard where id_contact = @p0", id))
    End Sub

    <Fact>
    Public Sub ListsShowTheLineBreaksAndLinksThatTheShopStores()
        Dim name = Unique("Khách "), buyer = Unique("Mua ")
        Insert("insert into TblContact (Id_Store, Name, Message) values (1, @p0, N'Dòng 1<br>Dòng 2')", "TblContact", name)
        Dim id = Insert("insert into tblcontactshoppingcard (id_store, name) values (1, @p0)", "tblcontactshoppingcard", buyer)
        Insert("insert into tblshoppingcard (id_contact, name, count, totalmoney) values (@p0, N'<a target=_blank href=''Index.aspx''>Keo </a>', 1, '1000')", "tblshoppingcard", id)
        Dim admin = AdminBrowser()
        ' Markup stored in a message or a line name is written into the lists as it is, not
        ' escaped.
        Assert.Contains("<pre>Dòng 1<br>Dòng 2</pre>", Text(GetPage(admin, Adm & "LH")))
        Assert.Contains("<a target=_blank href='Index.aspx'>Keo </a> - 1 - 1000", Text(GetPage(admin, Adm & "KH&idKH=" & id)))
    End Sub

    <Fact>
    Public Sub TheFirstAccountAddsEditsAndDeletesAccountsButNotItself()
        ' Account 1 has the add button; other accounts do not, as the next test checks.
        Dim admin = AdminBrowser(1)
        Dim added = Unique("tk")
        Dim page = Save(admin, Adm & "DMK", "btnSave", {"Name", added, "Pass", "matkhau5"})
        Assert.Equal(1, Scalar("select count(*) from tblLogin where name = @p0 and password = 'matkhau5'", added))
        Scalar("delete from tblLogin where name = @p0", added)

        ' The list shows the first 15 accounts only (tests make many): this one goes first.
        Dim name = Unique("tk")
        ' Next(100000) gives 0 to 99999, so id falls between -100000 and -199999; identity_insert
        ' is switched on only around this insert to allow an explicit id.
        Dim id = -100000 - New Random().Next(100000)
        Scalar("set identity_insert tblLogin on; insert into tblLogin (id, name, password) values (@p0, @p1, 'matkhau6'); set identity_insert tblLogin off", id, name)
        page = Fetch(admin, Adm & "DMK")
        Assert.Contains("<b>" & name & "</b>", page)
        ' The list shows account names but not passwords.
        Assert.DoesNotContain("matkhau6", page)
        page = Submit(admin, Adm & "DMK", page, {Control(page, "btnEdit", name), "Sửa"})
        ' edit holds the update button and the edit boxes of the selected row; its sixth item is
        ' the password, four characters and refused first, then eight.
        Dim edit = {Control(page, "btnUpdate"), "x", Control(page, "name1"), name & "b", Control(page, "pass1"), "abcd"}
        Assert.Contains("Mật khẩu phải 5 ký tự trở lên .", Submit(admin, Adm & "DMK", page, edit))
        edit(5) = "matkhau7"
        page = Submit(admin, Adm & "DMK", page, edit)
        Assert.Equal(1, Scalar("select count(*) from tblLogin where id = @p0 and name = @p1 and password = 'matkhau7'", id, name & "b"))

        ' The admin account's row refuses deletion, while the renamed test account is deleted.
        page = Submit(admin, Adm & "DMK", page, {Control(page, "btnDelete", "<b>admin</b>"), "Xóa"})
        Assert.Contains("Không đươc xóa thông tin admin.", page)
        Submit(admin, Adm & "DMK", page, {Control(page, "btnDelete", name & "b"), "Xóa"})
        Assert.Equal(0, Scalar("select count(*) from tblLogin where id = @p0", id))
    End Sub

    <Fact>
    Public Sub AnotherAccountChangesOnlyItsOwnNameAndPasswordOfFiveCharacters()
        Dim own = AdminBrowser()
        Dim page = Fetch(own, Adm & "DMK")
        ' Another account's page has no add button.
        Assert.DoesNotContain("$btnSave", page)
        Dim name = Unique("tk")
        ' Names and passwords of four characters are refused and create nothing; Button1 then
        ' saves a valid pair, and the row must have a non-empty session column.
        Assert.Contains("Tên đăng nhập phải 5 ký tự trở lên .", Save(own, Adm & "DMK", "Button1", {"Name", "abcd", "Pass", "matkhau8"}))
        Assert.Contains("Mật khẩu phải 5 ký tự trở lên .", Save(own, Adm & "DMK", "Button1", {"Name", name, "Pass", "abcd"}))
        Assert.Equal(0, Scalar("select count(*) from tblLogin where name = @p0", name))
        Assert.Contains(Done, Save(own, Adm & "DMK", "Button1", {"Name", name, "Pass", "matkhau8"}))
        Assert.Equal(1, Scalar("select count(*) from tblLogin where name = @p0 and password = 'matkhau8' and session <> ''", name))
    End Sub

    <Fact>
    Public Sub ADownloadIsUploadedEditedShownOnTheStorefrontAndDeleted()
        Dim admin = AdminBrowser()
        Dim title = Unique("Bảng giá ")
        Dim file = Unique("bg") & ".txt"
        ' The upload keeps the chosen file name, stored in [file] and served from upload/ with the
        ' posted text.
        Assert.Contains(Done, Save(admin, Adm & "DOWNLOAD1", "btnSave", {"Title", title}, file))
        Dim id = CInt(Scalar("select id from tblDownload where title = @p0 and [file] = @p1 and id_store = 1", title, file))
        Assert.Equal("nội dung", Fetch(NewBrowser(), "upload/" & file))
        Assert.Contains(title, Fetch(admin, Adm & "DOWNLOAD"))
        Dim page = Unique("bg") & ".aspx" ' a type the server runs is not saved
        Assert.Contains("Tập tin upload không hợp lệ.", Save(admin, Adm & "DOWNLOAD1", "btnSave", {"Title", title}, page))
        ' The refused file type leaves no row.
        Assert.Equal(0, Scalar("select count(*) from tblDownload where [file] = @p0", page))

        ' Editing without a file changes the title but keeps the stored file name.
        Assert.Contains(Done, Save(admin, Adm & "DOWNLOAD1&Id=" & id, "btnSave", {"Title", title & "b"}))
        Assert.Equal(file, CStr(Scalar("select [file] from tblDownload where id = @p0 and title = @p1", id, title & "b")))
        Dim store = Fetch(NewBrowser(), "Index.aspx?L=Banggia")
        Assert.Contains(title & "b", store)
        Assert.Contains("upload/" & file, store)

        ' Deleting by a GET removes the row and the file under upload/.
        GetPage(admin, Adm & "DOWNLOAD&Id=" & id & "&T=del")
        Assert.Equal(0, Scalar("select count(*) from tblDownload where id = @p0", id))
        Assert.Equal(HttpStatusCode.NotFound, GetPage(NewBrowser(), "upload/" & file).StatusCode)
    End Sub

    <Fact>
    Public Sub EditorsRequireTheirFieldsAndKeepToTheirStore()
        Dim admin = AdminBrowser()
        ' Each editor refuses an empty title, and the link editor an empty web address, before
        ' saving anything.
        Assert.Contains("Chưa nhập tên.", Save(admin, Adm & "DOWNLOAD1", "btnSave", {"Title", ""}))
        Assert.Contains("Chưa nhập tên.", Save(admin, Adm & "MUSIC1", "btnSave", {"Title", ""}))
        Assert.Contains("Chưa nhập địa chỉ web.", Save(admin, Adm & "LK1", "btnSave", {"Title", "w8 link", "Url", ""}))
        Assert.Equal(0, Scalar("select count(*) from tblLink where name = 'w8 link'"))
        ' A download of store 2 edited through the store 1 admin gives the failure alert and keeps
        ' its title.
        Dim other = Insert("insert into tblDownload (id_store, title, [file]) values (2, @p0, 'a.txt')", "tblDownload", Unique("w8"))
        Assert.Contains("alert('Cập nhật thông tin không hoàn tất.')", Save(admin, Adm & "DOWNLOAD1&Id=" & other, "btnSave", {"Title", "w8 changed"}))
        Assert.Equal(0, Scalar("select count(*) from tblDownload where title = 'w8 changed'"))
    End Sub

    <Fact>
    Public Sub ASongIsUploadedIntoThePlaylistAndDeleted()
        Dim admin = AdminBrowser()
        Dim title = Unique("Bài hát ")
        Dim file = Unique("bh") & ".mp3"
        Assert.Contains(Done, Save(admin, Adm & "MUSIC1", "btnSave", {"Title", title}, file))
        Dim id = CInt(Scalar("select id from tblMUSIC where title = @p0 and [file] = @p1", title, file))
        ' player.xml lists each song with creator and location joined by a carriage return; the
        ' location starts with a fixed music address.
        Assert.Contains("<creator>" & title & "</creator>" & vbCr & "<location>http://music.example/store/music/" & file, Fetch(NewBrowser(), "player.xml"))
        Assert.Contains(title, Fetch(admin, Adm & "MUSIC"))
        GetPage(admin, Adm & "MUSIC&Id=" & id & "&T=del")
        Assert.Equal(0, Scalar("select count(*) from tblMUSIC where id = @p0", id))
    End Sub

    <Fact>
    Public Sub AWebLinkIsAddedListedShownOnTheStorefrontAndDeleted()
        Dim admin = AdminBrowser()
        Dim name = Unique("Liên kết ")
        ' ddlTypeLink 1 is stored as typelink 1 with Status 1, and the link appears as an option
        ' on the home page.
        Assert.Contains(Done, Save(admin, Adm & "LK1", "btnSave", {"Title", name, "Url", "http://lk.vn/" & name, "ddlTypeLink", "1"}))
        Dim id = CInt(Scalar("select id from tblLink where name = @p0 and id_store = 1 and Status = 1 and typelink = 1", name))
        Assert.Contains(name, Fetch(admin, Adm & "LK"))
        Assert.Contains(">" & name & "</option>", Fetch(NewBrowser(), "Index.aspx"))
        GetPage(admin, Adm & "LK&Id=" & id & "&T=del")
        Assert.Equal(0, Scalar("select count(*) from tblLink where id = @p0", id))
    End Sub

    <Fact>
    Public Sub AMemberAndTheirPictureAreAddedShownOnTheStorefrontAndDeleted()
        Dim admin = AdminBrowser()
        Dim name = Unique("tv")
        ' Members go into tblOthers with status 6, the password in the content column.
        Assert.Contains(Done, Save(admin, Adm & "TV1", "btnSave", {"Title", name, "Pass", "mk" & name}))
        Dim member = CInt(Scalar("select id from tblOthers where title = @p0 and content = @p1 and status = 6 and id_store = 1", name, "mk" & name))
        Assert.Contains("<a >" & name & "</a>", Fetch(admin, Adm & "TV"))
        Assert.Contains(name, Fetch(NewBrowser(), "Index.aspx?L=khachhang"))

        ' The picture is posted as anh.jpg, yet the stored name must be digits followed by .jpg,
        ' served from upload/ with the posted text.
        Assert.Contains(Done, Save(admin, Adm & "TV-IMG1&idTV=" & member, "btnSave", {"Title", "Ảnh"}, "anh.jpg"))
        Dim picture = CInt(Scalar("select id from tblOthers_images where id_others = @p0", member))
        Dim image = CStr(Scalar("select images from tblOthers_images where id = @p0", picture))
        Assert.Matches("^\d+\.jpg$", image)
        Assert.Equal("nội dung", Fetch(NewBrowser(), "upload/" & image))
        Assert.Contains("src='upload/" & image & "'", Fetch(admin, Adm & "TV-IMG&idTV=" & member))
        ' The picture is deleted by its own id under the member.
        GetPage(admin, Adm & "TV-IMG&idTV=" & member & "&Id=" & picture & "&T=del")
        Assert.Equal(0, Scalar("select count(*) from tblOthers_images where id = @p0", picture))
        GetPage(admin, Adm & "TV&Id=" & member & "x&T=del") ' not a number: kept
        Assert.Equal(1, Scalar("select count(*) from tblOthers where id = @p0", member))
        GetPage(admin, Adm & "TV&Id=" & member & "&T=del")
        Assert.Equal(0, Scalar("select count(*) from tblOthers where id = @p0", member))
    End Sub

    <Fact>
    Public Sub RealEstateRequestsAreListedByKindAndDeleted()
        Dim name = Unique("Thuê ")
        ' Status 3 places the request under KH=3 with its kind heading, and keeps it out of KH=1.
        Dim id = Insert("insert into tblBDS (txt1, txt2, txt3, txt4, txt5, txt6, txt7, txt8, txt9, status) values (@p0, N'Q1', '0903', 'thue@x.vn', N'Căn hộ', N'Quận 1', '70m2', N'10 triệu', N'Gấp', 3)", "tblBDS", name)
        Dim admin = AdminBrowser()
        Assert.DoesNotContain(name, Fetch(admin, Adm & "KHLH&KH=1"))
        Dim page = Fetch(admin, Adm & "KHLH&KH=3")
        Assert.Contains("Cần thuê</a>", page)
        Assert.Contains(name & "</b> - Q1 - 0903 - thue@x.vn", page)
        Assert.Contains("<b>Cần thuê:</b> Căn hộ<br><b>Địa chỉ BĐS:</b> Quận 1", page)
        ' Clicks delete in the request's own row.
        Submit(admin, Adm & "KHLH&KH=3", page, {Control(page, "btnDelete", name), "Xóa"})
        Assert.Equal(0, Scalar("select count(*) from tblBDS where id = @p0", id))
    End Sub
End Class
