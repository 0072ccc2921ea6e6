''' <summary>
''' Drives the sign-in flow over HTTP with clients that keep cookies but do not follow redirects, so
''' each 302 and its Location can be checked. One test follows a protected page to the login form
''' and back, through a failed attempt and then a correct one. The other moves only the
''' remembered-login cookie into a new client.
''' </summary>
<Collection("site")>
Public Class SignInTests

    <Fact>
    Public Sub SignInReturnsToThePageThatAskedForIt()
        Dim client As HttpClient = Site.NewClient()
        ' Without a session, the page redirects to the login form.
        Dim r As HttpResponseMessage = client.GetAsync("HomeSectionview.aspx?ID=1").Result
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/login.aspx", r.Headers.Location.OriginalString)

        r = Site.Post(client, "login.aspx", "username", "admin", "password", "wrong")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Assert.Contains("Incorrect user ID or password", r.Content.ReadAsStringAsync().Result)

        ' The same client, whose session survived the failed try, is sent back to the page it
        ' first asked for.
        r = Site.Post(client, "login.aspx", "username", "admin", "password", "admin")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/HomeSectionview.aspx?ID=1", r.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub RememberMeCookieSignsInANewSession()
        Dim jar As New CookieContainer()
        Site.Post(Site.NewClient(jar), "login.aspx", "username", "admin", "password", "admin", "rememberme", "a")
        Dim remembered As Cookie = jar.GetCookies(New Uri(Site.BaseUrl))("Travel_System_Centralized")
        Dim fresh As New CookieContainer()
        fresh.Add(New Uri(Site.BaseUrl), New Cookie(remembered.Name, remembered.Value, "/"))
        Assert.Equal(HttpStatusCode.OK, Site.NewClient(fresh).GetAsync("LogUserslist.aspx").Result.StatusCode)
        ' A cookie whose token does not match the password signs in no one
        Dim forged As New CookieContainer()
        forged.Add(New Uri(Site.BaseUrl), New Cookie(remembered.Name, "username=admin&token=x", "/"))
        Assert.Equal(HttpStatusCode.Found, Site.NewClient(forged).GetAsync("LogUserslist.aspx").Result.StatusCode)
    End Sub

End Class
