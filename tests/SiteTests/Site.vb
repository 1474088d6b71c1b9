Imports System.Net
Imports System.Net.Http
Imports Xunit

' The tests share one site and one database (the admin gate knows one session per account): one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Talks to the site that ./run.sh test started (SITE_URL); it starts nothing itself.
Public Module Site
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")

    ' A new browser: its own cookies (so its own ASP.NET session), redirects not followed.
    Public Function NewBrowser(Optional cookies As CookieContainer = Nothing) As HttpClient
        Dim handler As New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = If(cookies, New CookieContainer())}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl & "/")}
    End Function

    ' A browser whose ASP.NET session an admin account is logged in with, as Login.aspx records it after the
    ' captcha (which a test cannot read): account 1 when asked for, else a new account of its own.
    Public Function AdminBrowser(Optional accountId As Integer = 0) As HttpClient
        Dim cookies As New CookieContainer()
        Dim browser = NewBrowser(cookies)
        GetPage(browser, "JpegImage.aspx")
        Dim session = cookies.GetCookies(New Uri(BaseUrl))("ASP.NET_SessionId").Value
        If accountId = 0 Then
            Insert("insert into tblLogin (name, password, session, language) values (@p0, 'matkhau1', @p1, 1)", "tblLogin", "test" & Guid.NewGuid().ToString("N").Substring(0, 8), session)
        Else
            Scalar("update tblLogin set session = @p0, language = 1 where id = @p1", session, accountId)
        End If
        Return browser
    End Function

    Public Function GetPage(browser As HttpClient, path As String) As HttpResponseMessage
        Return browser.GetAsync(path).GetAwaiter().GetResult()
    End Function

    Public Function PostForm(browser As HttpClient, path As String, fields As IDictionary(Of String, String)) As HttpResponseMessage
        Return browser.PostAsync(path, New FormUrlEncodedContent(fields)).GetAwaiter().GetResult()
    End Function

    Public Function Text(response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
    End Function
End Module
