''' <summary>
''' Tests the HomeSection view page against a single record, ID 1, which the shared constructor
''' writes once before the tests run. The tests check how every field is shown, including user
''' lookups, dates, the photo link and checkboxes. They also cover the redirect for a missing key,
''' the print export and the need for view permission. INSERT OR REPLACE lets the seed run again
''' over an existing row.
''' </summary>
<Collection("site")>
Public Class HomeSectionTests

    Shared Sub New()
        ' The dates are stored year-month-day. User 77 has no matching user record, as one of the
        ' test's checks notes.
        Site.Sql("INSERT OR REPLACE INTO [HomeSection] VALUES (1, 'Top', 'Title AR', 'Title EN', 'pic.jpg', 'Caption AR', 'Caption EN', 'Desc AR', 'Desc EN', '/ar', '/en', 'bi-star', 1, 2, 1, 0, 1, 0, 1, '2026-01-02 03:04:05', 77, '2026-02-03 14:05:06')")
    End Sub

    <Fact>
    Public Sub ViewShowsEveryFieldOfTheRecord()
        Dim html As String = Site.GetText(Site.SignedIn(), "HomeSectionview.aspx?ID=1")
        For Each value As String In {"Top", "Title AR", "Title EN", "Caption AR", "Caption EN", "Desc AR", "Desc EN", "/ar", "/en", "bi-star"}
            Assert.Contains("<div>" & value & "</div>", html)
        Next
        Assert.Contains("<div>Administrator</div>", html) ' UserID_Add as the user's FullName
        Assert.Contains("<div>77</div>", html) ' UserID_Edit with no user: the raw ID
        ' The stored value is shown with day and month swapped into day/month/year, and the time
        ' is kept.
        Assert.Contains("<div>02/01/2026 03:04:05</div>", html)
        Assert.Contains("<div>03/02/2026 14:05:06</div>", html)
        ' The stored file name becomes a link under /uploads/ that opens in a new window.
        Assert.Contains("<a href=""/uploads/pic.jpg"" target=""_blank"">pic.jpg</a>", html)
        Assert.Matches(">Show_AR</td>\s*<td>\s*<input type=""checkbox"" value=""Y"" checked", html)
        ' An unset flag shows as an unchecked box with value N.
        Assert.Matches(">Show_EN</td>\s*<td>\s*<input type=""checkbox"" value=""N"" onclick", html)
    End Sub

    <Fact>
    Public Sub UnknownKeyReturnsToTheListWithTheNoRecordMessage()
        Dim client As HttpClient = Site.SignedIn()
        Dim r As HttpResponseMessage = client.GetAsync("HomeSectionview.aspx?ID=999").Result
        ' The 302 is read directly here, so the redirect is not followed.
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/HomeSectionlist.aspx", r.Headers.Location.OriginalString)
        ' The message waits in the session for the next page that shows messages
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", Site.GetText(client, "LogUserslist.aspx"))
    End Sub

    <Fact>
    Public Sub PrintViewHasNoLinksOrScripts()
        Dim html As String = Site.GetText(Site.SignedIn(), "HomeSectionview.aspx?ID=1&export=print")
        Assert.Contains("<div>Title EN</div>", html)
        Assert.DoesNotContain("<script", html)
        Assert.DoesNotContain("Back to List", html)
        Assert.DoesNotContain("ewMenu", html)
        ' In print export the photo link carries the full host.
        Assert.Contains("href=""http://127.0.0.1", html) ' the photo link is made a full URL
    End Sub

    <Fact>
    Public Sub LevelWithoutViewPermissionGoesToTheList()
        Site.Sql("INSERT OR REPLACE INTO [Users] VALUES (2, 'lister', 'pw', 'Lister', 1); INSERT OR REPLACE INTO [UserLevelPermissions] VALUES (1, 'HomeSection', 8)")
        ' With value 8 on HomeSection, level 1 can reach the list but is sent back there from the
        ' view.
        Dim r As HttpResponseMessage = Site.SignedIn("lister", "pw").GetAsync("HomeSectionview.aspx?ID=1").Result
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/HomeSectionlist.aspx", r.Headers.Location.OriginalString)
        Site.Sql("UPDATE [UserLevelPermissions] SET [Permission] = 40 WHERE [UserLevelID] = 1 AND [TableName] = 'HomeSection'")
        ' After the change to 40, a fresh sign-in can open the view.
        Assert.Equal(HttpStatusCode.OK, Site.SignedIn("lister", "pw").GetAsync("HomeSectionview.aspx?ID=1").Result.StatusCode)
    End Sub

End Class
