Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

' The admin: log in (Login.aspx), the gate on Admin.aspx, switching store, logging out, the home page's uploads.
Public Class AdminTests
    ''' <summary>
    ''' Text that Admin.aspx shows when the request's session is not logged in; the tests expect it
    ''' for a fresh browser and never for one made by AdminBrowser.
    ''' </summary>
    Const Expired As String = "Đã hết thời gian đăng nhập"

    <Fact>
    Public Sub LoginFormPostsToLoginAndAWrongCodeIsRefused()
        ' The login page is the static dangnhap.htm, so only its markup is checked: it must post
        ' user, password and code to Login.aspx and show the captcha image served by
        ' JpegImage.aspx.
        Dim form = Text(GetPage(NewBrowser(), "dangnhap.htm"))
        Assert.Contains("action=""Login.aspx""", form)
        For Each field In {"name=""tbuser""", "name=""tbpass""", "name=""txtCode""", "src=""JpegImage.aspx"""}
            Assert.Contains(field, form)
        Next
        Dim browser = NewBrowser()
        ' Fetching the captcha image first gives this browser its session cookie and a code on the
        ' server side, so the refusal checked below is the wrong-code alert; Login.aspx answers it
        ' with 200 and a script, not a redirect.
        GetPage(browser, "JpegImage.aspx")
        Dim response = PostForm(browser, "Login.aspx", New Dictionary(Of String, String) From {{"tbuser", "admin"}, {"tbpass", "admin123"}, {"txtCode", "wrong"}})
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("alert('Mã kiểm tra không hợp lệ.", Text(response))
    End Sub

    ' Each admin page the code does not hide is one link away, once (the menus' text is the header's and the left
    ' column's own string resource, not the page's); the storefront has none of them.
    <Fact>
    Public Sub MenusLinkEveryAdminPageOnce()
        ' Assert.Single fails on a missing link and on a duplicate alike, so a menu that lists a
        ' page twice breaks this test.
        Dim page = Text(GetPage(AdminBrowser(), "Admin.aspx"))
        Assert.Single(Regex.Matches(page, "<a href=""Admin.aspx"">Trang Chủ</a>"))
        For Each route In {"GT", "KM", "DV", "HDKT", "TT", "LH", "DL", "shop", "DOWNLOAD", "MUSIC", "LINK", "LK", "hinhanh", "DM", "HTTT", "GPKT", "QC", "Company", "DMK", "THOAT"}
            ' The route goes into the pattern unescaped; none of the listed routes holds a regex
            ' metacharacter, and the query's "?" is escaped by hand.
            Assert.Single(Regex.Matches(page, "<a href=""\?L=" & route & """>"))
        Next
        Assert.DoesNotContain("href=""?L=shop""", Text(GetPage(NewBrowser(), "Index.aspx")))
    End Sub

    <Fact>
    Public Sub AdminShowsItsFrameAndHomePageOnlyToALoggedInSession()
        Assert.Contains(Expired, Text(GetPage(NewBrowser(), "Admin.aspx")))
        Dim category = Unique("a5cat")
        ' A top-level category (id_parents 0) of store 1 with a unique title, so the tree
        ' assertion can only match this row; Insert reads back max(id), which holds because tests
        ' run one at a time.
        Dim id = Insert("insert into tblglobal (id_parents, id_store, catetitle) values (0, 1, @p0)", "tblglobal", category)
        Dim page = Text(GetPage(AdminBrowser(), "Admin.aspx"))
        Assert.DoesNotContain(Expired, page)
        Assert.Contains("href=""?lng=2""", page) ' header
        Assert.Contains("href=""?L=THOAT""", page) ' left menu
        ' Tree links use single quotes where the menus use double quotes, so the expected text
        ' follows each form exactly.
        Assert.Contains("<a href='?L=DMSP&DMSP=" & id & "'>" & category & "</a>", page) ' category tree
        Assert.Contains("enctype=""multipart/form-data""", page) ' the home page's file fields
        ' The file input's name is its UniqueID ending in $File1; the prefix depends on the
        ' control tree, so the pattern accepts any.
        Assert.Matches("name=""[^""]*\$File1"" [^>]*type=""file""", page)
    End Sub

    <Fact>
    Public Sub SwitchingStoreIsKeptAndLoggingOutEndsTheSession()
        Dim cookies As New CookieContainer()
        Dim browser = NewBrowser(cookies)
        GetPage(browser, "JpegImage.aspx")
        ' The shared CookieContainer exposes the ASP.NET_SessionId issued by the captcha request,
        ' which is then bound to a new tblLogin row with language 1, as Login.aspx would record
        ' it.
        Dim session = cookies.GetCookies(New Uri(BaseUrl))("ASP.NET_SessionId").Value
        Dim id = Insert("insert into tblLogin (name, password, session, language) values (@p0, 'x', @p1, 1)", "tblLogin", Unique("a5"), session)
        Assert.Contains("<b style='color:#FFFF00'>English</b>", Text(GetPage(browser, "Admin.aspx?lng=2")))
        ' The switch to language 2 must be stored on the account row, not only shown in the
        ' header.
        Assert.Equal(2, Scalar("select language from tblLogin where id = @p0", id))
        Dim response = GetPage(browser, "Admin.aspx?L=THOAT")
        ' NewBrowser does not follow redirects, so logging out is seen as a Location header that
        ' points at the login page.
        Assert.EndsWith("dangnhap.htm", response.Headers.Location.OriginalString)
        ' Logging out blanks the stored session and puts language back to 1, so the same cookie
        ' meets the gate again.
        Assert.Equal("", CStr(Scalar("select session from tblLogin where id = @p0", id)))
        Assert.Equal(1, Scalar("select language from tblLogin where id = @p0", id))
        Assert.Contains(Expired, Text(GetPage(browser, "Admin.aspx")))
    End Sub

    <Fact>
    Public Sub ATopBannerUploadChangesTheStoreAndTheStorefrontShowsIt()
        Dim old = Scalar("select TopBanner from TblStores where id = 2")
        Try
            ' Setting 'N/A' first means the later equality can pass only through the upload; the
            ' Finally restores the old value even when an assertion fails.
            Scalar("update TblStores set TopBanner = 'N/A' where id = 2")
            ' The page fetched with lng=2 edits store 2, the row checked below.
            Dim page = Upload(AdminBrowser(), "Admin.aspx?lng=2", "File1", "Button1", "bannera5.gif")
            Assert.Contains("Cập nhật thông tin hoàn tất!", page)
            Assert.Equal("bannera5.gif", CStr(Scalar("select TopBanner from TblStores where id = 2")))
            Assert.Contains("<img src='2/trangchu/bannera5.gif'", Text(GetPage(NewBrowser(), "Index.aspx?lng=2")))
            ' The file is read back through the storefront's path (store id folder, then trangchu)
            ' and must hold the same six bytes Upload sent.
            Assert.Equal("GIF89a", Text(GetPage(NewBrowser(), "2/trangchu/bannera5.gif")))
        Finally
            Scalar("update TblStores set TopBanner = @p0 where id = 2", old)
        End Try
    End Sub

    <Fact>
    Public Sub TheIntroMustBeAPageOrFlashAndTheMapBandoJpg()
        Dim browser = AdminBrowser()
        ' One browser serves both posts, since each Upload fetches the page again for fresh hidden
        ' fields; the map field refuses any name but bando.jpg, even another .jpg.
        Assert.Contains("Tập tin không hợp lệ!", Upload(browser, "Admin.aspx", "File4", "btnIntro", "gioithieu.txt"))
        Assert.Contains("Tập tin phải có tên bando.jpg!", Upload(browser, "Admin.aspx", "File5", "btnMap", "map.jpg"))
    End Sub

    <Fact>
    Public Sub AnIntroPageIsSavedUnderItsOwnName()
        ' The site folder, reached by walking up from the test binary's directory; the intro lands
        ' there under its uploaded name and is deleted in the Finally so a rerun starts clean.
        Dim saved = Path.Combine(AppContext.BaseDirectory, "../../../../../site/a5intro.html")
        Try
            Assert.Contains("Upload tập tin hoàn tất!", Upload(AdminBrowser(), "Admin.aspx", "File4", "btnIntro", "a5intro.html"))
            Assert.Equal("GIF89a", Text(GetPage(NewBrowser(), "a5intro.html")))
        Finally
            File.Delete(saved)
        End Try
    End Sub

    ' Posts the page's form as a browser does: its hidden fields, one file and the button that sends it.
    Private Function Upload(browser As HttpClient, path As String, file As String, button As String, fileName As String) As String
        ' The page is fetched first because a WebForms postback must carry the current __VIEWSTATE
        ' and __EVENTVALIDATION.
        Dim page = Text(GetPage(browser, path))
        Dim fields = HiddenFields(page), control = ControlName(page, file)
        ' The button's name is the file control's with its id swapped: "ctl04$File1" minus "File1"
        ' plus "Button1" gives "ctl04$Button1"; if ControlName finds nothing, control is empty and
        ' Remove throws ArgumentOutOfRangeException.
        fields(control.Remove(control.Length - file.Length) & button) = "Cập nhật"
        ' The post goes to plain Admin.aspx; a language chosen with ?lng= on the fetch is already
        ' stored on the account row, so it still applies.
        Return Text(PostForm(browser, "Admin.aspx", fields, {(control, fileName, Encoding.ASCII.GetBytes("GIF89a"))}))
    End Function
End Class
