Imports System.Net
Imports System.Net.Http

' Talks to the site that ./run.sh test started (SITE_URL); it starts nothing itself.
Public Module Site
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")

    ' A new browser: its own cookies (so its own ASP.NET session), redirects not followed.
    Public Function NewBrowser() As HttpClient
        Dim handler As New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl & "/")}
    End Function

    Public Function GetPage(browser As HttpClient, path As String) As HttpResponseMessage
        Return browser.GetAsync(path).GetAwaiter().GetResult()
    End Function

    Public Function Text(response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
    End Function
End Module
