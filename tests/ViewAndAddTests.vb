''' <summary>
''' Exercises a record view page and two add pages against the running site, seeding tables directly
''' with Site.Sql and reading them back with Site.Scalar. The view tests check that each record
''' shows its own values, encoded and with names looked up, and that a bad or missing key redirects
''' to the list. The add tests check either the redirect and the stored row, or, on invalid input,
''' the field message, the kept values and that nothing was stored.
''' </summary>
<Collection("site")>
Public Class Cus_View_CompanyApplicationServicesTests

    ''' <summary>
    ''' Runs once before the first test of this class and replaces all rows of the four tables. The
    ''' second record differs from the first in every checked field, so a page showing the wrong
    ''' record fails.
    ''' </summary>
    Shared Sub New()
        Site.Sql("DELETE FROM [Companies]; DELETE FROM [Applications]; DELETE FROM [ApplicationServices]; DELETE FROM [CompanyApplicationServices];" &
            "INSERT INTO [Companies] VALUES (1, 'Acme', 'acme@example.com'), (2, 'Beta & Sons', 'beta@example.com');" &
            "INSERT INTO [Applications] VALUES (1, 'Booking'), (2, 'Fleet');" &
            "INSERT INTO [ApplicationServices] VALUES (1, 1, 'Hotels', 'h'), (2, 2, 'Cars', 'c');" &
            "INSERT INTO [CompanyApplicationServices] VALUES (1, 1, 1, 1, '2026-01-01 00:00:00', '2026-12-31 00:00:00', 1, 0, 1, '2026-01-01 09:00:00', 99, NULL)," &
            "(2, 2, 2, 77, '2026-02-01 00:00:00', '2027-01-31 00:00:00', 0, 1, 1, '2026-02-01 10:30:00', 1, '2026-03-01 11:45:00')")
    End Sub

    <Fact>
    Public Sub EachRecordShowsItsOwnValuesWithNamesLookedUp()
        Dim client As HttpClient = Site.SignedIn()
        Dim html As String = Site.GetText(client, "Cus_View_CompanyApplicationServicesview.aspx?ID=1")
        For Each value As String In {"Acme", "Booking", "Hotels", "01/01/2026", "31/12/2026", "Administrator", "01/01/2026 09:00:00", "99"}
            Assert.Contains("<div>" & value & "</div>", html)
        Next
        Assert.Contains("<a href=""mailto:acme@example.com"">acme@example.com</a>", html)
        ' Each flag renders as a checkbox: value Y and checked when set, N when not; record 1 has
        ' the first flag set and the second unset.
        Assert.Matches(">Active</td>\s*<td>\s*<input type=""checkbox"" value=""Y"" checked", html)
        Assert.Matches(">Paid</td>\s*<td>\s*<input type=""checkbox"" value=""N"" onclick", html)
        Assert.Contains("<a href=""Cus_View_CompanyApplicationServicesedit.aspx?ID=1"">Edit</a>", html)

        html = Site.GetText(client, "Cus_View_CompanyApplicationServicesview.aspx?ID=2")
        For Each value As String In {"Beta &amp; Sons", "Fleet", "77", "01/02/2026", "31/01/2027", "01/03/2026 11:45:00"}
            Assert.Contains("<div>" & value & "</div>", html)
        Next
        Assert.Matches(">Paid</td>\s*<td>\s*<input type=""checkbox"" value=""Y"" checked", html)

        ' With export=print, the mail is plain text and no links or scripts are written.
        html = Site.GetText(client, "Cus_View_CompanyApplicationServicesview.aspx?ID=2&export=print")
        Assert.Contains("beta@example.com", html)
        Assert.DoesNotContain("<a href", html)
        Assert.DoesNotContain("<script", html)
    End Sub

    <Fact>
    Public Sub UnknownOrMissingKeyReturnsToTheList()
        Dim client As HttpClient = Site.SignedIn()
        ' Both an unknown key and no key at all redirect to the list.
        For Each url As String In {"Cus_View_CompanyApplicationServicesview.aspx?ID=9", "Cus_View_CompanyApplicationServicesview.aspx"}
            Dim r As HttpResponseMessage = client.GetAsync(url).Result
            Assert.Equal(HttpStatusCode.Found, r.StatusCode)
            Assert.Equal("/Admin/Cus_View_CompanyApplicationServiceslist.aspx", r.Headers.Location.OriginalString)
        Next
        ' The message set by that redirect is shown on the next page this client loads, even a
        ' different list.
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", Site.GetText(client, "LogUserslist.aspx"))
    End Sub

End Class

<Collection("site")>
Public Class ApplicationServicesAddTests

    <Fact>
    Public Sub AddsTheServiceAndReturnsToTheList()
        ' Emptying the table lets the group_concat check see only the posted row; the second
        ' application name checks that the dropdown encodes &, < and >.
        Site.Sql("DELETE FROM [ApplicationServices]; INSERT OR REPLACE INTO [Applications] VALUES (1, 'Booking'), (2, 'Fleet & Rail <EU>')")
        Dim client As HttpClient = Site.SignedIn()
        Dim html As String = Site.GetText(client, "ApplicationServicesadd.aspx")
        Assert.Matches("<option value=""1"">\s*Booking\s*</option>\s*<option value=""2"">\s*Fleet &amp; Rail &lt;EU&gt;\s*</option>", html)
        Dim r As HttpResponseMessage = Site.Post(client, "ApplicationServicesadd.aspx", "a_add", "A", "x_ApplicationID", "2", "x_ServiceName", "Trains", "x_ServiceDescription", "Rail")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/ApplicationServiceslist.aspx", r.Headers.Location.OriginalString)
        ' With a single row, group_concat yields one entry: ApplicationID, name and description
        ' joined by bars. Any extra row would add a comma and a second entry.
        Assert.Equal("2|Trains|Rail", Site.Scalar("SELECT group_concat([ApplicationID] || '|' || [ServiceName] || '|' || [ServiceDescription]) FROM [ApplicationServices]"))
        Assert.Contains("<p class=""ewSuccessMessage"">Add succeeded</p>", Site.GetText(client, "LogUserslist.aspx"))
    End Sub

    <Fact>
    Public Sub EmptyServiceNameAddsNothingAndKeepsTheValues()
        Site.Sql("DELETE FROM [ApplicationServices]; INSERT OR REPLACE INTO [Applications] VALUES (1, 'Booking'), (2, 'Fleet')")
        ' An empty required name re-renders the form with status 200 instead of redirecting,
        ' keeping the posted values: option 2 selected and the description in its textarea.
        Dim r As HttpResponseMessage = Site.Post(Site.SignedIn(), "ApplicationServicesadd.aspx", "a_add", "A", "x_ApplicationID", "2", "x_ServiceName", "", "x_ServiceDescription", "Rail")
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Dim html As String = r.Content.ReadAsStringAsync().Result
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Service Name</p>", html)
        Assert.Contains("<option value=""2"" selected=""selected"">", html)
        Assert.Contains(">Rail</textarea>", html)
        Assert.Equal(0L, Site.Scalar("SELECT COUNT(*) FROM [ApplicationServices]"))
    End Sub

End Class

<Collection("site")>
Public Class CompanyRequestRegeisterAddTests

    Private Shared Function Post(ByVal mail As String, ByVal confirmed As Boolean, ByVal registerDate As String) As HttpResponseMessage
        ' Field names must match the page's own. The checkbox field is sent only when confirmed,
        ' as a browser omits an unchecked one, and the omission is stored as 0.
        Dim fields As New List(Of String) From {"a_add", "A", "x_CompanyName", "Co", "x_CompanyMail", mail, "x_CompanyPhone", "123", "x_CompnyAddress", "Street 1", "x_CompanyPassword", "secret", "x_RegisterDate", registerDate}
        If confirmed Then fields.AddRange({"x_IsConfirmed", "1"})
        Return Site.Post(Site.SignedIn(), "CompanyRequestRegeisteradd.aspx", fields.ToArray())
    End Function

    <Fact>
    Public Sub AddsTheRequestWithItsDateAndConfirmation()
        Site.Sql("DELETE FROM [CompanyRequestRegeister]")
        Dim r As HttpResponseMessage = Post("co@example.com", True, "25/12/2026")
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Assert.Equal("/Admin/CompanyRequestRegeisterlist.aspx", r.Headers.Location.OriginalString)
        ' This date uses single digits and is read day first, so it is stored zero padded with
        ' month 02 and day 01.
        Assert.Equal(HttpStatusCode.Found, Post("co@example.com", False, "1/2/2027").StatusCode)
        ' group_concat joins both rows with a comma, each date stored with the time 00:00:00.
        Assert.Equal("Co|co@example.com|123|Street 1|secret|1|2026-12-25 00:00:00,Co|co@example.com|123|Street 1|secret|0|2027-02-01 00:00:00",
            Site.Scalar("SELECT group_concat([CompanyName] || '|' || [CompanyMail] || '|' || [CompanyPhone] || '|' || [CompnyAddress] || '|' || [CompanyPassword] || '|' || [IsConfirmed] || '|' || [RegisterDate]) FROM [CompanyRequestRegeister]"))
    End Sub

    <Fact>
    Public Sub BadMailOrDateAddsNothingAndShowsTheFieldMessage()
        Site.Sql("DELETE FROM [CompanyRequestRegeister]")
        ' An invalid mail keeps the entered values in the form, except the password, which is
        ' rendered empty.
        Dim html As String = Post("not-a-mail", True, "25/12/2026").Content.ReadAsStringAsync().Result
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect email</p>", html)
        Assert.Contains("name=""x_CompanyName"" id=""x_CompanyName"" size=""80"" value=""Co""", html)
        Assert.Contains("value=""25/12/2026""", html)
        Assert.Contains("<input type=""password"" name=""x_CompanyPassword"" id=""x_CompanyPassword"" size=""0"" />", html)
        ' Day 31 does not exist in month 2, so this date is rejected.
        html = Post("co@example.com", False, "31/02/2026").Content.ReadAsStringAsync().Result
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect date, format = dd/mm/yyyy</p>", html)
        Assert.Contains("value=""co@example.com""", html)
        Assert.Equal(0L, Site.Scalar("SELECT COUNT(*) FROM [CompanyRequestRegeister]"))
    End Sub

End Class
