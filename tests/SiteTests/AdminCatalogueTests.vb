Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' The admin catalogue (Admin.aspx?L=DM, DM1, DMSP, CTSP): categories, sub-categories and products of store 1.
Public Class AdminCatalogueTests
    Private Shared Function NewCategory(parent As Integer, name As String, Optional position As Integer = 0) As Integer
        Scalar("insert into tblglobal (id_parents, id_store, catetitle, cateposition, status) values (@p0, 1, @p1, @p2, 0)", parent, name, position)
        Return CInt(Scalar("select id from tblglobal where catetitle = @p0", name))
    End Function

    ''' <summary>
    ''' Adds a product of store 1 with a fixed image name and returns its id read back by name,
    ''' which must therefore be unique in tblproduct.
    ''' </summary>
    Private Shared Function NewProduct(category As Integer, name As String) As Integer
        Scalar("insert into tblproduct (id_global, id_store, name, image) values (@p0, 1, @p1, 'a.png')", category, name)
        Return CInt(Scalar("select id from tblproduct where name = @p0", name))
    End Function

    ' The postback target of the first button named button after the text label.
    Private Shared Function Target(page As String, label As String, button As String) As String
        ' The lazy match runs from label to the nearest __doPostBack call whose &#39;-quoted
        ' target ends in button, so in a grid it picks the button of the label's row, and an empty
        ' label gives the first such button on the page. For example, Cap1x followed by
        ' __doPostBack(&#39;g$ctl03$btnDelete&#39; yields g$ctl03$btnDelete.
        Return Regex.Match(page, Regex.Escape(label) & "[\s\S]*?__doPostBack\(&#39;([^&]*" & button & ")&#39;").Groups(1).Value
    End Function

    ' Posts the page back with its hidden fields and the given name/value pairs.
    Private Shared Function Post(browser As HttpClient, path As String, page As String, ParamArray pairs As String()) As String
        Dim fields = HiddenFields(page)
        ' pairs alternate name and value, so an odd count runs past the end of the array; a pair
        ' replaces a hidden field of the same name, which is how __EVENTTARGET simulates a link
        ' click.
        For i = 0 To pairs.Length - 1 Step 2
            fields(pairs(i)) = pairs(i + 1)
        Next
        Return Text(PostForm(browser, path, fields))
    End Function

    ' Posts the product page (multipart) with its hidden fields, fields and files.
    Private Shared Function PostProduct(browser As HttpClient, path As String, page As String, fields As Dictionary(Of String, String), files As Dictionary(Of String, Byte())) As String
        ' Unlike Post, keys are sent as written, with no ControlName lookup, and every file goes
        ' out named hinh.png whatever its control.
        Dim form = HiddenFields(page)
        For Each f In fields
            form(f.Key) = f.Value
        Next
        Return Text(PostForm(browser, path, form, files.Select(Function(f) (f.Key, "hinh.png", f.Value))))
    End Function

    <Fact>
    Public Sub TopCategoryIsAddedRenamedAndDeletedOnceEmpty()
        Dim browser = AdminBrowser()
        Dim name = Unique("Cap1")
        Dim page = Text(GetPage(browser, "Admin.aspx?L=DM"))
        ' Sending btnSave with its value makes the server treat the post as a click on that
        ' button.
        page = Post(browser, "Admin.aspx?L=DM", page, ControlName(page, "STT"), "99999", ControlName(page, "Ten"), name, ControlName(page, "btnSave"), "Thêm mới")
        ' Requiring id_parents = 0 and store 1 checks that the form saved a top category of store
        ' 1.
        Dim id = CInt(Scalar("select id from tblglobal where catetitle = @p0 and id_parents = 0 and id_store = 1", name))
        Assert.Contains(name & "</a>", page)

        ' The edit click turns the row into edit boxes; the update then uses the first btnUpdate
        ' on the page (empty label), which must belong to that row.
        page = Post(browser, "Admin.aspx?L=DM", page, "__EVENTTARGET", Target(page, name, "btnEditItem"))
        page = Post(browser, "Admin.aspx?L=DM", page, ControlName(page, "stt"), "99998", ControlName(page, "name"), name & "x", "__EVENTTARGET", Target(page, "", "btnUpdate"))
        Assert.Equal(name & "x", CStr(Scalar("select catetitle from tblglobal where id = @p0 and cateposition = 99998", id)))

        ' A child category makes the delete refuse; after the child is removed in the database,
        ' the same click is repeated from the refusal page and must now delete the row.
        NewCategory(id, Unique("Con"))
        page = Post(browser, "Admin.aspx?L=DM", page, "__EVENTTARGET", Target(page, name & "x", "btnDelete"))
        Assert.Contains("Chưa xóa thông tin bên trong mục chọn.", page)
        Scalar("delete from tblglobal where id_parents = @p0", id)
        Post(browser, "Admin.aspx?L=DM", page, "__EVENTTARGET", Target(page, name & "x", "btnDelete"))
        Assert.Null(Scalar("select id from tblglobal where id = @p0", id))
    End Sub

    <Fact>
    Public Sub SubCategoryIsAddedPagedRenamedAndDeletedOnceEmpty()
        Dim browser = AdminBrowser()
        Dim parent = NewCategory(0, Unique("Cha"))
        For i = 1 To 50
            ' Fifty siblings make the new sub-category the 51st row of the parent, which the
            ' counter and paging checks below rely on.
            NewCategory(parent, Unique("Khac"), 1000)
        Next
        Dim name = Unique("Cap2")
        Dim page = Text(GetPage(browser, "Admin.aspx?L=DM1"))
        page = Post(browser, "Admin.aspx?L=DM1", page, ControlName(page, "selDM"), parent.ToString(), ControlName(page, "STT"), "500", ControlName(page, "Ten"), name, ControlName(page, "btnSave"), "Thêm mới")
        Dim id = CInt(Scalar("select id from tblglobal where catetitle = @p0 and id_parents = @p1", name, parent))
        Assert.Contains("Tổng số mẫu tin: 51", page)
        Assert.DoesNotContain(name & "</a>", page) ' 50 a page: the 51st is on page 2
        ' Setting __EVENTTARGET to the pager's own name with value 2 reproduces its change
        ' postback, so the list turns to page 2.
        page = Post(browser, "Admin.aspx?L=DM1", page, ControlName(page, "select2"), "2", "__EVENTTARGET", ControlName(page, "select2"))
        Assert.Contains(name & "</a>", page)

        page = Post(browser, "Admin.aspx?L=DM1", page, "__EVENTTARGET", Target(page, name, "btnEditItem"))
        page = Post(browser, "Admin.aspx?L=DM1", page, ControlName(page, "stt"), "501", ControlName(page, "name"), name & "x", "__EVENTTARGET", Target(page, "", "btnUpdate"))
        Assert.Equal(name & "x", CStr(Scalar("select catetitle from tblglobal where id = @p0 and cateposition = 501", id)))

        ' A product inside blocks the deletion, as a child category does for top categories.
        Dim productId = NewProduct(id, Unique("SP"))
        page = Post(browser, "Admin.aspx?L=DM1", page, "__EVENTTARGET", Target(page, name & "x", "btnDelete"))
        Assert.Contains("Chưa xóa sản phẩm bên trong mục chọn.", page)
        Scalar("delete from tblproduct where id = @p0", productId)
        Post(browser, "Admin.aspx?L=DM1", page, "__EVENTTARGET", Target(page, name & "x", "btnDelete"))
        Assert.Null(Scalar("select id from tblglobal where id = @p0", id))
        ' Removes the parent and the 50 siblings still under it.
        Scalar("delete from tblglobal where id_parents = @p0 or id = @p0", parent)
    End Sub

    <Fact>
    Public Sub SubCategoryNeedsANumericPositionAndAName()
        Dim browser = AdminBrowser()
        Dim parent = NewCategory(0, Unique("Cha"))
        Dim name = Unique("Cap2")
        Dim page = Text(GetPage(browser, "Admin.aspx?L=DM1"))
        ' Both attempts post from the original page, not from a refusal, so each refusal is
        ' checked on its own: first a non-numeric position, then an empty name with a valid
        ' position.
        Dim result = Post(browser, "Admin.aspx?L=DM1", page, ControlName(page, "selDM"), parent.ToString(), ControlName(page, "STT"), "hai", ControlName(page, "Ten"), name, ControlName(page, "btnSave"), "Thêm mới")
        Assert.Contains("Chưa nhập STT để sắp xếp", result)
        result = Post(browser, "Admin.aspx?L=DM1", page, ControlName(page, "selDM"), parent.ToString(), ControlName(page, "STT"), "2", ControlName(page, "Ten"), "", ControlName(page, "btnSave"), "Thêm mới")
        Assert.Contains("Chưa nhập tên.", result)
        ' Neither refused attempt may leave a row under the parent.
        Assert.Equal(0, CInt(Scalar("select count(*) from tblglobal where id_parents = @p0", parent)))
        Scalar("delete from tblglobal where id = @p0", parent)
    End Sub

    <Fact>
    Public Sub ProductListPagesLinksToEditingAndDeletes()
        Dim browser = AdminBrowser()
        Dim category = NewCategory(0, Unique("DS"))
        Dim older = Unique("SP"), newer = Unique("SP")
        ' The older product is inserted first; the page 2 checks below expect it there and the
        ' newer one absent, so the insertion order matters.
        Dim id = NewProduct(category, older)
        NewProduct(category, newer)
        ' Lets the delete check that the product's image rows go with it.
        Scalar("insert into tblimage (id_product, images, imagel, status) values (@p0, 'b.png', 'b.png', 0)", id)

        Dim page = Text(GetPage(browser, $"Admin.aspx?L=DMSP&DMSP={category}&N=1&Page=2"))
        Assert.Contains(older, page)
        Assert.DoesNotContain(newer, page)
        ' The edit link is a SetData call carrying the product id, the CTSP view and the category.
        Assert.Contains($"SetData('id={id}&L=CTSP&DMSP={category}&T=edit','edit')", page)

        page = Text(GetPage(browser, $"Admin.aspx?L=DMSP&DMSP={category}&Id={id}&T=del"))
        Assert.Contains("Xóa thông tin hoàn tất.", page)
        Assert.Null(Scalar("select id from tblproduct where id = @p0", id))
        Assert.Null(Scalar("select id from tblimage where id_product = @p0", id))
        Scalar("delete from tblproduct where id_global = @p0", category)
        Scalar("delete from tblglobal where id = @p0", category)
    End Sub

    ''' <summary>
    ''' Fixed picture bytes, compared byte for byte with the files the site serves back.
    ''' </summary>
    Private Shared ReadOnly Png As Byte() = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR4nGP4//8/AwAI/AL+hc2rNAAAAABJRU5ErkJggg==")

    ''' <summary>
    ''' Keys are the names the editor page posts; the lookup in the next test expects 1.500.000
    ''' stored as newprice 1500000, txtSTT 7 as level1 7 and the non-numeric txtQuality as quality
    ''' 0.
    ''' </summary>
    Private Shared Function ProductFields(name As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"txtCode", "M01"}, {"txtName", name}, {"txtMoney", "1.500.000"}, {"selMoney", "VND"}, {"txtAmount", "3"},
            {"txtQuality", "x"}, {"selLanguage", "0"}, {"selStylePro", "1"}, {"txtSTT", "7"}, {"idShortText", "Ngắn"},
            {"FreeTextBox1", "Chi tiết"}, {"FreeTextBox2", ""}, {"btnEdit", "Cập nhật"}}
    End Function

    <Fact>
    Public Sub ProductIsAddedWithItsImagesEditedAndShownOnTheStorefront()
        Dim browser = AdminBrowser()
        Dim category = NewCategory(0, Unique("CT"))
        Dim name = Unique("SP")
        ' The frame in Admin.aspx points at the editor page with id=0, which the test then posts
        ' directly to add a product.
        Assert.Contains($"src=""controlA/AdminChiTiet.aspx?DMSP={category}&amp;id=0""", Text(GetPage(browser, $"Admin.aspx?L=CTSP&DMSP={category}&id=0")))
        Dim path = $"controlA/AdminChiTiet.aspx?DMSP={category}&id=0"
        Dim page = Text(GetPage(browser, path))
        ' Both file controls carry the picture; tblproduct.image and tblimage.imagel must then
        ' each name a file served with exactly these bytes.
        Dim result = PostProduct(browser, path, page, ProductFields(name), New Dictionary(Of String, Byte()) From {{"txtFile", Png}, {"txtFile1", Png}})
        Assert.Contains("Thêm mới thông tin hoàn tất.", result)
        Dim id = CInt(Scalar("select id from tblproduct where name = @p0 and id_global = @p1 and newprice = 1500000 and amount = 3 and quality = 0 and level1 = 7", name, category))
        Dim image = CStr(Scalar("select image from tblproduct where id = @p0", id))
        Dim large = CStr(Scalar("select imagel from tblimage where id_product = @p0", id))
        Assert.Equal(Png, browser.GetByteArrayAsync("1/sanpham/" & image).GetAwaiter().GetResult())
        Assert.Equal(Png, browser.GetByteArrayAsync("1/sanpham/" & large).GetAwaiter().GetResult())

        path = $"controlA/AdminChiTiet.aspx?DMSP={category}&id={id}"
        page = Text(GetPage(browser, path))
        Assert.Contains($"value=""{name}""", page)
        ' Only txtFile is sent on edit: the product gets a new file name, the old file must be
        ' gone and the large picture in tblimage stays the same.
        result = PostProduct(browser, path, page, ProductFields(name & "x"), New Dictionary(Of String, Byte()) From {{"txtFile", Png}})
        Assert.Contains("Chỉnh sửa thông tin hoàn tất.", result)
        Dim replaced = image
        image = CStr(Scalar("select image from tblproduct where id = @p0 and name = @p1", id, name & "x"))
        Assert.NotEqual(replaced, image)
        Assert.Equal(Net.HttpStatusCode.NotFound, GetPage(browser, "1/sanpham/" & replaced).StatusCode) ' the replaced file is deleted
        Assert.Equal(large, CStr(Scalar("select imagel from tblimage where id_product = @p0", id)))

        ' An anonymous browser must see the new picture in the category list and the new name on
        ' the product page.
        Assert.Contains("1/sanpham/" & image, Text(GetPage(NewBrowser(), $"Index.aspx?L=DMSP&DMSP={category}")))
        Assert.Contains(name & "x", Text(GetPage(NewBrowser(), $"Index.aspx?L=ChiTietSP&DMSP={category}&DSSP={id}")))
        Scalar("delete from tblimage where id_product = @p0", id)
        Scalar("delete from tblproduct where id = @p0", id)
        Scalar("delete from tblglobal where id = @p0", category)
    End Sub

    <Fact>
    Public Sub ProductImageOver5MbIsRefused()
        Dim browser = AdminBrowser()
        Dim category = NewCategory(0, Unique("CT"))
        Dim name = Unique("SP")
        GetPage(browser, $"Admin.aspx?L=CTSP&DMSP={category}&id=0")
        Dim path = $"controlA/AdminChiTiet.aspx?DMSP={category}&id=0"
        ' New Byte(n) {} holds n + 1 bytes, so the file is 5 * 1024 * 1024 + 2049 = 5,244,929
        ' bytes, just over 5 MB; no product may be added.
        Dim result = PostProduct(browser, path, Text(GetPage(browser, path)), ProductFields(name), New Dictionary(Of String, Byte()) From {{"txtFile", New Byte(5 * 1024 * 1024 + 2048) {}}})
        Assert.Contains("Kích cỡ tập tin upload phải nhỏ hơn 5 mb!", result)
        Assert.Null(Scalar("select id from tblproduct where name = @p0", name))
        Scalar("delete from tblglobal where id = @p0", category)
    End Sub
End Class
