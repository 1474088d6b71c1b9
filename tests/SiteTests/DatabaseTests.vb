Imports Xunit

Public Class DatabaseTests
    <Fact>
    Public Sub CategoryAndProductFromTheDatabaseShowOnTheStorefront()
        Dim category = Insert("insert into tblglobal (id_parents, id_store, catetitle, cateposition, status) values (0, 1, @p0, 1, 0)",
                              "tblglobal", "Gạch men thử")
        Dim product = Insert("insert into TblProduct (Id_Global, Id_Store, Name, Code, NewPrice, UnitPrice, Status) values (@p0, 1, @p1, 'MS01', 1500000, 'VND', 1)",
                             "TblProduct", category, "Gạch lát nền 60x60")

        Dim home = Text(GetPage(NewBrowser(), "Index.aspx"))
        Assert.Contains("?L=DMSP&DMSP=" & category, home)
        Assert.Contains("Gạch men thử", home)
        Assert.Contains("Gạch lát nền 60x60", home)

        Dim detail = Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietSP&DMSP=" & category & "&DSSP=" & product))
        Assert.Contains("<strong>Gạch lát nền 60x60</strong>", detail)
        Assert.Contains("1,500,000", detail)
    End Sub

    <Fact>
    Public Sub EveryPageRecordsTheVisitorAndCountsTheVisit()
        Dim before = CInt(Scalar("select counter from TblStores where Id = 1"))
        GetPage(NewBrowser(), "Index.aspx")
        Assert.True(CInt(Scalar("select counter from TblStores where Id = 1")) > before)
        Assert.True(CInt(Scalar("select count(*) from tblKHonline where Id_Store = 1")) > 0)
    End Sub

    <Fact>
    Public Sub MalformedProductIdIsRefused()
        Dim page = Text(GetPage(NewBrowser(), "Index.aspx?L=ChiTietSP&DMSP=1&DSSP=abc"))
        Assert.Contains("Đường dẫn trang web Chi Tiết không hợp lệ.", page)
    End Sub
End Class
