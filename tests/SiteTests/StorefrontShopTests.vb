Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' The storefront's shop (Index.aspx: home, store switch, frame, categories, products, search, cart, checkout)
' on rows put into the database first.
Public Class StorefrontShopTests
    ''' <summary>
    ''' Adds a category row for the given store under the given parent and returns what Insert gives
    ''' back, which the tests use as the category's id in DMSP and as a later parent. These tests
    ''' pass 0 as the parent of a top-level category.
    ''' </summary>
    Private Shared Function Category(store As Integer, parent As Integer, title As String) As Integer
        Return Insert("insert into tblglobal (id_parents, id_store, catetitle) values (@p0, @p1, @p2)", "tblglobal", parent, store, title)
    End Function

    ''' <summary>
    ''' By default a product costs 1500 VND, has status -2 and has the image "N/A". Tests pass
    ''' status 1, 6 or -1 where a page picks products by status, and pass price and unit where the
    ''' cart's totals and its one-currency rule matter.
    ''' </summary>
    Private Shared Function Product(cat As Integer, name As String, Optional price As Integer = 1500, Optional unit As String = "VND", Optional status As Integer = -2, Optional image As String = "N/A") As Integer
        ' The store is read from the category row, so a product always lands in its category's
        ' store. The category must therefore exist before Product is called.
        Dim store = Scalar("select id_store from tblglobal where id = @p0", cat)
        ' The price goes to NewPrice and the currency to UnitPrice, which the "2,500,000 (VND)"
        ' and mixed-currency checks below rely on.
        Return Insert("insert into TblProduct (Id_Global, Id_Store, Name, ShortDetail, Code, NewPrice, UnitPrice, Status, Image) values (@p0, @p1, @p2, '', 'C1', @p3, @p4, @p5, @p6)",
                      "TblProduct", cat, store, name, price, unit, status, image)
    End Function

    ' The page's ASP.NET hidden fields plus the given fields, each named by the end of its control's UniqueID
    ' (__EVENTTARGET's value too: the control that posts back).
    Private Shared Function Postback(page As String, fields As Dictionary(Of String, String)) As Dictionary(Of String, String)
        ' The given fields are written over the hidden ones, so a given field whose resolved name
        ' matches a hidden field replaces it.
        Dim form = HiddenFields(page)
        For Each f In fields
            ' __EVENTTARGET keeps its own key and only its value, such as "btnSend", is resolved
            ' to a full control name. Every other key is resolved instead, and its value is sent
            ' as given.
            If f.Key = "__EVENTTARGET" Then form(f.Key) = ControlName(page, f.Value) Else form(ControlName(page, f.Key)) = f.Value
        Next
        Return form
    End Function

    ' A browser whose requests come from a storefront page, as the cart needs (it reads the Referer).
    Private Shared Function Shopper() As HttpClient
        Dim browser = NewBrowser()
        ' The header sits on DefaultRequestHeaders, so it goes with every later GetPage and
        ' PostForm call made through this client.
        browser.DefaultRequestHeaders.Referrer = New Uri(BaseUrl & "/Index.aspx?L=DMSP&DMSP=1")
        Return browser
    End Function

    <Fact>
    Public Sub HomePageShowsNewProductsInItsFrame()
        ' Products go under the child category, so the home page's links are expected to carry the
        ' child's id as DMSP.
        Dim top = Category(1, 0, Unique("top")), child = Category(1, top, Unique("child"))
        Dim newName = Unique("new"), featured = Unique("hot"), banner = Unique("b"), link = Unique("link"), nick = Unique("nick")
        ' A status-1 product appears in the new-products frame with a link carrying its DSSP id.
        ' For the status-6 product the test only checks that its name appears somewhere on the
        ' page.
        Dim id = Product(child, newName, status:=1)
        Product(child, featured, status:=6)
        ' The name is longer than 50 characters, so the page cuts it: the check expects its first
        ' 50 characters followed by "...".
        Dim model = Unique("Model-") & "-Smart-TV-4K-55-inch-Ultra-HD-2019-edition"
        Product(child, model, status:=1)
        ' LR 0 and LR 1 make the left and right banners. Both are expected under "1/trangchu/",
        ' the folder of store 1.
        Insert("insert into tblLeftRight (id_store, LR, url, imagetext) values (1, 0, 'http://l.example', @p0)", "tblLeftRight", banner & "L.jpg")
        Insert("insert into tblLeftRight (id_store, LR, url, imagetext) values (1, 1, 'http://r.example', @p0)", "tblLeftRight", banner & "R.jpg")
        Insert("insert into tblLink (id_store, name, url) values (1, @p0, 'http://w.example')", "tblLink", link)
        ' Scalar also runs this update. The email column holds "nick:" plus the nick, and the page
        ' is expected to show only the nick in a ymsgr link.
        Scalar("update TblStores set TopBanner = @p0, email = @p1 where Id = 1", banner & "T.jpg", "nick:" & nick)
        Dim browser = NewBrowser()
        Dim page = Text(GetPage(browser, "Index.aspx?lng=1"))
        Assert.Contains("<a onmouseover=""Tip('" & newName & "')"" href='?L=ChiTietSP&DMSP=" & child & "&DSSP=" & id & "'>", page)
        Assert.Contains(">" & model.Substring(0, 50) & "...</a>", page)
        Assert.Contains("<img src='1/trangchu/" & banner & "T.jpg'", page)
        Assert.Contains("<a href='?L=DMSP&DMSP=" & child & "'>", page)
        Assert.Contains("<img alt='' src='1/trangchu/" & banner & "L.jpg' />", page)
        Assert.Contains("<img alt='' src='1/trangchu/" & banner & "R.jpg' />", page)
        Assert.Contains("<option value=""http://w.example"">" & link & "</option>", page)
        Assert.Contains("ymsgr:sendIM?" & nick, page)
        Assert.Contains(featured, page)
        ' Reads the total visit count. A second request from the same browser must raise it, so
        ' the count grows within one session.
        Dim counter = Function(p As String) CInt(Regex.Match(p, "Tổng số lượt: (\d+)").Groups(1).Value)
        Assert.Matches("Đang truy cập : \d+", page)
        ' The visitor line only has to hold some number, since other tests run at the same time.
        Assert.True(counter(Text(GetPage(browser, "Index.aspx"))) > counter(page))
        Assert.Contains("<script src=""control/shop.js""", page)
    End Sub

    <Fact>
    Public Sub StoreSwitchLastsForTheSessionAndIdsMustBeNumbers()
        ' The English store adds lng=2 to its links, not to a question mark in a product's name.
        Dim english = Unique("en") & "? 4K", vietnamese = Unique("vi")
        Product(Category(2, 0, Unique("cat")), english, status:=1)
        Product(Category(1, 0, Unique("cat")), vietnamese, status:=1)
        Dim browser = NewBrowser()
        ' lng=2 selects store 2. The next request has no lng, yet it still shows store 2's product
        ' and not store 1's, so the choice lasts for the session. lng=3 and lng=1 then switch
        ' again.
        Assert.Contains(english, Text(GetPage(browser, "Index.aspx?lng=2")))
        Dim page = Text(GetPage(browser, "Index.aspx"))
        Assert.Contains(english, page)
        Assert.DoesNotContain(vietnamese, page)
        Assert.Contains("日期: ", Text(GetPage(browser, "Index.aspx?lng=3")))
        Assert.Contains(vietnamese, Text(GetPage(browser, "Index.aspx?lng=1")))
        ' Pages that failed before (a broken view state) leave the next refusals on their threads whole.
        For i = 1 To 40
            ' Every request uses a fresh browser, so no session links the broken posts to the
            ' refusals that follow. Only state kept by the server outside a session could carry
            ' over.
            Dim broken = PostForm(NewBrowser(), "Index.aspx", New Dictionary(Of String, String) From {{"__VIEWSTATE", "x"}})
            Assert.Equal(HttpStatusCode.InternalServerError, broken.StatusCode)
        Next
        For i = 1 To 25
            For Each key In {"lng", "N", "Page", "DMSP"}
                ' A non-numeric value such as "1x" in any of these four query keys must give a
                ' page that starts with the refusal text rather than an error.
                Assert.StartsWith("Đường dẫn không hợp lệ.", Text(GetPage(NewBrowser(), "Index.aspx?L=DMSP&" & key & "=1x")))
            Next
        Next
    End Sub

    <Fact>
    Public Sub CategoryOverviewShowsSubcategoriesWithAPicture()
        ' Of the two subcategories under top, only the first gets a product whose picture is named
        ' after its title.
        Dim top = Category(1, 0, Unique("top")), title = Unique("sub"), second = Unique("sub")
        Dim child = Category(1, top, title)
        Product(child, Unique("p"), image:=title & ".jpg")
        Product(Category(1, top, second), Unique("p"))
        ' L=DM lists top's subcategories. Each one's picture is taken from a product's image under
        ' store 1's "1/sanpham/" folder.
        Dim page = Text(GetPage(NewBrowser(), "Index.aspx?L=DM&DMSP=" & top))
        Assert.Contains("<a onMouseOver=""Tip('" & title & "')"" href='?L=DMSP&DMSP=" & child & "'>" & title & "</a>", page)
        Assert.Contains("<img alt='' src='1/sanpham/" & title & ".jpg' />", page)
        ' N=1 shows one subcategory per page. Page 2 must hold the second subcategory and not the
        ' first.
        page = Text(GetPage(NewBrowser(), "Index.aspx?L=DM&DMSP=" & top & "&N=1&Page=2"))
        Assert.Contains("<a onMouseOver=""Tip('" & second & "')""", page)
        Assert.DoesNotContain("<a onMouseOver=""Tip('" & title & "')""", page)
    End Sub

    <Fact>
    Public Sub ProductListPagesByThirty()
        ' The test adds 31 products, the oldest first. With 30 to a page, page 1 shows "1/2" and
        ' lacks the oldest one, so the list runs newest first.
        Dim cat = Category(1, 0, Unique("list")), oldest = Unique("old")
        Product(cat, oldest)
        For i = 1 To 30
            Product(cat, Unique("p"))
        Next
        Dim browser = NewBrowser()
        Dim page = Text(GetPage(browser, "Index.aspx?L=DMSP&DMSP=" & cat))
        Assert.Contains("Trang <b>1</b>/2", page)
        ' The link to page 2 carries N=30 and Mode=2. Opening that same URL must show the oldest
        ' product.
        Assert.Contains("<A HREF=?L=DMSP&DMSP=" & cat & "&N=30&Mode=2&Page=2>2</A>", page)
        Assert.DoesNotContain(oldest, page)
        Assert.Contains(oldest, Text(GetPage(browser, "Index.aspx?L=DMSP&DMSP=" & cat & "&N=30&Mode=2&Page=2")))
    End Sub

    <Fact>
    Public Sub PictureListZoomsThePictureOfItsStore()
        Dim picture = Unique("pic") & ".jpg"
        Dim cat = Category(1, 0, Unique("pics"))
        ' With status -1 the list shows a picture link that opens ZoomPic.aspx. The same browser
        ' then asks ZoomPic, which resolves the name inside store 1's folder.
        Product(cat, Unique("p"), status:=-1, image:=picture)
        Dim browser = NewBrowser()
        Dim page = Text(GetPage(browser, "Index.aspx?L=DMSP&DMSP=" & cat))
        Assert.Contains("viewproduct('Product','ZoomPic.aspx?Pic=" & picture & "')", page)
        Assert.Contains("src=""1/sanpham/" & picture & """", Text(GetPage(browser, "ZoomPic.aspx?Pic=" & picture)))
    End Sub

    <Fact>
    Public Sub ProductDetailShowsItsPictureOrderLinkAndSimilarProducts()
        Dim cat = Category(1, 0, Unique("cat")), name = Unique("detail"), similar = Unique("similar"), large = Unique("l") & ".jpg"
        ' 2500000 is expected with thousands separators, as "2,500,000", followed by "(VND)".
        Dim id = Product(cat, name, 2500000)
        Product(cat, similar)
        ' This TblImage row supplies the large image that the detail page's ZoomPic link points
        ' at.
        Insert("insert into TblImage (Id_Product, ImageS, ImageL) values (@p0, 's.jpg', @p1)", "TblImage", id, large)
        ' Both routes must render the same detail: name, price, links and similar products.
        For Each route In {"ChiTietSP", "ChiTietKM"}
            Dim page = Text(GetPage(NewBrowser(), "Index.aspx?L=" & route & "&DMSP=" & cat & "&DSSP=" & id))
            Assert.Contains("<strong>" & name & "</strong>", page)
            Assert.Contains("2,500,000</font> (VND)", page)
            Assert.Contains("<A target=_blank href='ZoomPic.aspx?pic=" & large & "'>Ảnh gốc</a> <a href='javascript:OpenStore()'>Mua hàng</a>", page)
            Assert.Contains(similar, page)
        Next
        ' A bad DSSP on a detail route gets the detail page's own refusal text instead of the
        ' general one.
        Assert.Contains("Đường dẫn trang web Chi Tiết không hợp lệ.", Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietSP&DMSP=" & Category(1, 0, Unique("empty")) & "&DSSP=1x")))
    End Sub

    <Fact>
    Public Sub OrderEnquiryRefusesAWrongCodeAndWritesNothing()
        Dim id = Product(Category(1, 0, Unique("cat")), Unique("p"))
        ' Five levels up from the test output lies the site. The shop file's text is compared
        ' before and after, so a refused enquiry must leave it unchanged.
        Dim shop = Path.Combine(AppContext.BaseDirectory, "../../../../../site/store/1/shop.xml")
        Dim before = File.ReadAllText(shop)
        Dim browser = NewBrowser(), url = "Index.aspx?L=ChiTietSP&DMSP=1&DSSP=" & id
        Dim page = Text(GetPage(browser, url))
        ' The detail page is fetched first so that its hidden fields go with the post. btnSend is
        ' the control that posts back, and txtK holds a wrong code.
        Dim answer = Text(PostForm(browser, url, Postback(page, New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "btnSend"}, {"txtName", "An"}, {"txtAddress", "Hà Nội"}, {"txtTel", "0901"}, {"txtK", "wrong"}})))
        Assert.Contains("alert('Mã kiểm tra không hợp lệ.')", answer)
        ' The answer must show the send form again (its client id has the ctl04_ prefix), so it
        ' stays open after the refusal.
        Assert.Contains("document.getElementById(""ctl04_divSendData"").style.display=''", answer)
        Assert.Equal(before, File.ReadAllText(shop))
    End Sub

    <Fact>
    Public Sub SearchFindsTheStoresProductsTwentyFiveAPage()
        Dim word = Unique("w"), cat = Category(1, 0, Unique("cat"))
        ' 26 matching products in store 1 and one in store 2 give 25 results on page 1 and 1 on
        ' page 2, and store 2's product never appears.
        For i = 1 To 26
            Product(cat, word & " " & i)
        Next
        Product(Category(2, 0, Unique("cat")), word & " other store")
        Dim browser = NewBrowser()
        Dim page = Text(GetPage(browser, "Index.aspx?L=Search&k=" & word))
        Assert.Contains("Trang <b>1</b>/2", page)
        Assert.Equal(25, Regex.Matches(page, "'>" & word & " \d+</a>").Count)
        Assert.DoesNotContain("other store", page)
        ' Page 2's URL has no k, so the search word must come from the browser's session, which is
        ' why the same browser is used.
        page = Text(GetPage(browser, "Index.aspx?L=Search&ST=1&N=25&Mode=2&Page=2"))
        Assert.Equal(1, Regex.Matches(page, "'>" & word & " \d+</a>").Count)
    End Sub

    <Fact>
    Public Sub CartAddsOneCurrencyChangesAQuantityAndRemovesARow()
        Dim cat = Category(1, 0, Unique("cat")), first = Unique("a"), second = Unique("b"), dollars = Unique("usd")
        ' a costs 1000 VND, b costs 500 VND and c costs 20 USD.
        Dim a = Product(cat, first, 1000), b = Product(cat, second, 500), c = Product(cat, dollars, 20, "USD")
        Dim browser = Shopper()
        Assert.Contains(first, Text(GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & a)))
        ' c is refused with an alert because the cart already holds VND. After b is added the
        ' total is 1000 + 500 = 1,500.
        Assert.Contains("alert('Bạn vui lòng chọn hàng theo 1 loại tiền trong giỏ hàng!')", Text(GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & c)))
        GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & b)
        Dim cart = Text(GetPage(browser, "Index.aspx?L=Box1"))
        Assert.Contains("Tổng cộng : 1,500 VND", cart)
        Assert.DoesNotContain(dollars, cart)
        ' "x" as the first row's quantity is ignored: the total stays 1,500, so a keeps quantity
        ' 1.
        PostForm(browser, "Index.aspx?L=Box1", Postback(cart, New Dictionary(Of String, String) From {
            {"ctl02$txtSolg", "x"}, {"ctl03$txtSolg", "1"}, {"btn_Update", "Cập nhật"}}))
        Assert.Contains("Tổng cộng : 1,500 VND", Text(GetPage(browser, "Index.aspx?L=Box1")))
        ' This post reuses the earlier cart page's hidden fields. It sets a's quantity to 3 and
        ' deletes b, giving 3 × 1000 = 3,000, and it is answered with a redirect.
        Dim update = PostForm(browser, "Index.aspx?L=Box1", Postback(cart, New Dictionary(Of String, String) From {
            {"ctl02$txtSolg", "3"}, {"ctl03$txtSolg", "1"}, {"ctl03$chkDelete", "on"}, {"btn_Update", "Cập nhật"}}))
        Assert.Equal(HttpStatusCode.Found, update.StatusCode)
        cart = Text(GetPage(browser, "Index.aspx?L=Box1"))
        Assert.Contains("Tổng cộng : 3,000 VND", cart)
        Assert.DoesNotContain(second, cart)
        Dim back = PostForm(browser, "Index.aspx?L=Box1", Postback(cart, New Dictionary(Of String, String) From {{"btn_Back", "Tiếp tục mua hàng"}}))
        ' "Continue shopping" redirects to the site root's Index.aspx.
        Assert.Equal("/Index.aspx", back.Headers.Location.OriginalString)
        Assert.Contains("Đường dẫn trang web Chi Tiết không hợp lệ.", Text(GetPage(browser, "Index.aspx?L=Box&DSSP=1x")))
    End Sub

    <Fact>
    Public Sub CartOpensFromTheHomePageAndTakesProductsAgainOnceEmptied()
        Dim cat = Category(1, 0, Unique("cat")), first = Unique("a"), second = Unique("b")
        Dim a = Product(cat, first), b = Product(cat, second)
        Dim browser = NewBrowser()
        Assert.Contains("<a href=""?L=Box1"">Xem giỏ hàng</a>", Text(GetPage(browser, "Index.aspx")))
        ' The Referer is set only after the home page has been fetched and before the product is
        ' added, which the cart needs.
        browser.DefaultRequestHeaders.Referrer = New Uri(BaseUrl & "/Index.aspx")
        Assert.Contains(first, Text(GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & a)))
        Dim cart = Text(GetPage(browser, "Index.aspx?L=Box1"))
        ' Deleting the only row empties the cart. Adding b afterwards must raise no alert, so no
        ' currency is left over from a.
        Dim update = PostForm(browser, "Index.aspx?L=Box1", Postback(cart, New Dictionary(Of String, String) From {
            {"ctl02$txtSolg", "1"}, {"ctl02$chkDelete", "on"}, {"btn_Update", "Cập nhật"}}))
        Assert.Equal(HttpStatusCode.Found, update.StatusCode)
        Assert.DoesNotContain(first, Text(GetPage(browser, "Index.aspx?L=Box1")))
        cart = Text(GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & b))
        Assert.Contains(second, cart)
        Assert.DoesNotContain("alert(", cart)
    End Sub

    <Fact>
    Public Sub CheckoutAsksForACodeAndRefusesAWrongOne()
        Dim cat = Category(1, 0, Unique("cat")), name = Unique("buyer"), item = Unique("item")
        Dim browser = Shopper()
        ' The product is created and put in the cart in the same step, using the category made
        ' above.
        GetPage(browser, "Index.aspx?L=Box&DMSP=" & cat & "&DSSP=" & Product(cat, item))
        Dim page = Text(GetPage(browser, "Index.aspx?L=Buy"))
        Assert.Contains(item, page)
        ' [^<]* requires that the script reading ctl04_txtMail closes with no tag between that
        ' line and </script>.
        Assert.Matches("var e1 = document.getElementById\('ctl04_txtMail'\);[^<]*</script>", page)
        Dim order = New Dictionary(Of String, String) From {{"__EVENTTARGET", "btnSend"}, {"txtName", name}, {"txtAddress", "Hà Nội"}, {"txtTel", "0901"}, {"txtK", "wrong"}}
        ' Before any JpegImage.aspx request the post is refused with a different message, as there
        ' is no code yet. After the request the same post is refused as a wrong code, and the
        ' order still lists the item.
        Assert.Contains("alert('Hãy tạo lại mã kiểm tra.')", Text(PostForm(browser, "Index.aspx?L=Buy", Postback(page, order))))
        GetPage(browser, "JpegImage.aspx")
        Dim answer = Text(PostForm(browser, "Index.aspx?L=Buy", Postback(page, order)))
        Assert.Contains("alert('Mã kiểm tra không hợp lệ.')", answer)
        Assert.Contains(item, answer)
        ' No row carries the buyer's name, so neither refused post stored an order.
        Assert.Equal(0, CInt(Scalar("select count(*) from tblcontactshoppingcard where name = @p0", name)))
    End Sub
End Class
