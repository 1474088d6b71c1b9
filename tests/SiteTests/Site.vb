Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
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
            Insert("insert into tblLogin (name, password, session, language) values (@p0, 'matkhau1', @p1, 1)", "tblLogin", Unique("test"), session)
        Else
            Scalar("update tblLogin set session = @p0, language = 1 where id = @p1", session, accountId)
        End If
        Return browser
    End Function

    Public Function GetPage(browser As HttpClient, path As String) As HttpResponseMessage
        Return browser.GetAsync(path).GetAwaiter().GetResult()
    End Function

    ' Posts fields to path: urlencoded, or multipart when files are given (even none), each file as its control's
    ' full name, the file's name and its content.
    Public Function PostForm(browser As HttpClient, path As String, fields As IDictionary(Of String, String),
                             Optional files As IEnumerable(Of (Name As String, FileName As String, Content As Byte())) = Nothing) As HttpResponseMessage
        If files Is Nothing Then Return browser.PostAsync(path, New FormUrlEncodedContent(fields)).GetAwaiter().GetResult()
        Using content As New MultipartFormDataContent()
            For Each f In fields
                content.Add(New StringContent(f.Value), """" & f.Key & """")
            Next
            For Each f In files
                content.Add(New ByteArrayContent(f.Content), """" & f.Name & """", """" & f.FileName & """")
            Next
            Return browser.PostAsync(path, content).GetAwaiter().GetResult()
        End Using
    End Function

    ' The page's ASP.NET hidden fields (__VIEWSTATE, __EVENTVALIDATION, ...) and their values.
    Public Function HiddenFields(page As String) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(page, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return fields
    End Function

    ' The full name (UniqueID) of the first control on page named id or whose name ends with "$" and id.
    Public Function ControlName(page As String, id As String) As String
        Return Regex.Match(page, "name=""((?:[^""]*\$)?" & Regex.Escape(id) & ")""").Groups(1).Value
    End Function

    ' The prefix and eight characters of a new Guid: a text no other test uses.
    Public Function Unique(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Public Function Text(response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
    End Function
End Module
