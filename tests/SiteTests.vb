Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Starts the site through start.sh on a loopback port and stops it after the tests.
Public Class Site
    Implements IDisposable
    ''' <summary>
    ''' Started by the constructor and killed in Dispose, so it lives as long as the fixture.
    ''' </summary>
    ReadOnly Server As Process

    Public Sub New()
        ' The path climbs four directories from the test output folder to reach start.sh, and
        ' every URL in these tests relies on the port set here.
        Dim info As New ProcessStartInfo("sh", IO.Path.Combine(AppContext.BaseDirectory, "../../../../start.sh"))
        info.Environment("PORT") = "8170"
        Server = Process.Start(info)
        Dim probe As New HttpClient
        ' The loop polls up to 60 times with 500 ms pauses, about 30 seconds. Errors while nothing
        ' is listening yet are swallowed, and if the site never answers the tests still run and
        ' fail on their own requests.
        For i = 1 To 60
            Try
                If probe.GetAsync("http://127.0.0.1:8170/WebForm1.aspx").Result.IsSuccessStatusCode Then Exit For
            Catch
            End Try
            Threading.Thread.Sleep(500)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing True kills the whole process tree, so processes the shell script started stop
        ' along with sh.
        Server.Kill(True)
    End Sub
End Class

Public Class SiteTests
    Implements IClassFixture(Of Site)
    ' A new client, and so no log-in cookie, for each test.
    ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8170/")}

    <Fact>
    Public Sub WebForm2AnswersOnlyAfterTheLogIn()
        ' Redirects are not followed, so the redirect to the log-in page can be read from the
        ' Location header.
        Assert.Contains("/WebForm1.aspx?ReturnUrl=", Client.GetAsync("WebForm2.aspx").Result.Headers.Location.OriginalString)
        LogIn("<password>")
        Dim answer = Client.GetAsync("WebForm2.aspx").Result
        Assert.Equal(HttpStatusCode.OK, answer.StatusCode)
        Assert.Contains("<title>WebForm2</title>", answer.Content.ReadAsStringAsync().Result)
    End Sub

    ''' <summary>
    ''' Copies the page's double-underscore hidden fields into the post. The pattern only matches
    ''' tags with name, id and value in that order.
    ''' </summary>
    Function LogIn(password As String) As HttpResponseMessage
        Dim page = Client.GetStringAsync("WebForm1.aspx").Result
        Dim fields As New Dictionary(Of String, String) From {{"txtUser", "Guest"}, {"txtPassword", password}, {"butOK", "OK"}}
        For Each m As Match In Regex.Matches(page, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = m.Groups(2).Value
        Next
        Return Client.PostAsync("WebForm1.aspx", New FormUrlEncodedContent(fields)).Result
    End Function

    <Fact>
    Public Sub GuestWithItsPasswordIsSentToWebForm2()
        Dim answer = LogIn("<password>")
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        Assert.Equal("/WebForm2.aspx", answer.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub WrongPasswordStaysWithThePasswordEmptied()
        Dim page = LogIn("wrong").Content.ReadAsStringAsync().Result
        Assert.Contains("value=""Guest"" name=""txtUser""", page)
        Assert.Contains("<input type=""text"" name=""txtPassword""", page)
        ' Still redirected, so the failed post set no log-in cookie.
        Assert.Equal(HttpStatusCode.Found, Client.GetAsync("WebForm2.aspx").Result.StatusCode)
    End Sub
End Class
