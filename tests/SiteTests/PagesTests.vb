Imports System.Net
Imports Xunit

''' <summary>
''' Each page is fetched by a fresh browser without a session and checked for its status and one
''' marker of its content.
''' </summary>
Public Class PagesTests
    <Fact>
    Public Sub IndexIsServedWithItsFrame()
        Dim response = GetPage(NewBrowser(), "Index.aspx")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Dim page = Text(response)
        Assert.Contains("<form method=""post"" action=""Index.aspx"" id=""f"">", page)
        ' The ctl01 to ctl04 prefixes are ids ASP.NET numbers in load order, so adding a control
        ' ahead of them shifts each one.
        Assert.Contains("id=""ctl01_TopBanner""", page) ' header
        Assert.Contains("id=""ctl02_DMSP""", page) ' left column
        Assert.Contains("id=""ctl03_Support""", page) ' right column
        Assert.Contains("id=""ctl04_BannerMiddle""", page) ' home page body
        Assert.Contains("id=""BQ""", page)
    End Sub

    <Fact>
    Public Sub ZoomPicShowsTheRequestedPicture()
        Dim response = GetPage(NewBrowser(), "ZoomPic.aspx?Pic=a.jpg")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        ' The Pic query value becomes the file name in the image path under /sanpham/.
        Assert.Contains("id='image1' src=""/sanpham/a.jpg""", Text(response))
    End Sub

    <Theory>
    <InlineData("khachhang.aspx")>
    <InlineData("ExternalRedirectPage.aspx")>
    Public Sub PartnerPagesRedirect(page As String)
        Dim response = GetPage(NewBrowser(), page)
        ' The 302 is visible because NewBrowser does not follow redirects.
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("http://www.partner-site.example", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub KhAnswersWithItsForm()
        Dim response = GetPage(NewBrowser(), "kh.aspx")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("id=""form1""", Text(response))
    End Sub
End Class
