''' <summary>
''' Tests the LogUsers list page over HTTP with 25 seeded rows: paging, page size, sorting by User
''' in both directions, print export, the empty-table message and missing permission. Rows counts
''' the rendered data rows by their row-id pattern. Page size and sort are kept for the same client,
''' so later requests in a test depend on earlier ones.
''' </summary>
<Collection("site")>
Public Class LogUsersTests

    ' 25 rows; row i was made by user (7 i mod 25), so the order by User differs from the order by Id
    Private Shared Sub Seed()
        Dim sql As New Text.StringBuilder("DELETE FROM [LogUsers];")
        For i As Integer = 1 To 25
            ' For example, i=1 gives user07, i=4 gives user03 (28 mod 25) and i=25 gives user00.
            ' Because 7 and 25 share no factor, user00 through user24 each appear exactly once.
            sql.AppendFormat("INSERT INTO [LogUsers] VALUES ({0}, '2026-03-{0:00} 10:00:00', 'page{0}.aspx', 'user{1:00}', 'Edit', 'T{0}', 'F{0}');", i, i * 7 Mod 25)
        Next
        Site.Sql(sql.ToString())
    End Sub

    Private Shared Function Rows(ByVal html As String) As Integer
        ' The count is one per rendered data row.
        Return Text.RegularExpressions.Regex.Matches(html, "LogUsers_list_row_\d+"" id").Count
    End Function

    <Fact>
    Public Sub ListPagesSortsAndKeepsThePageSize()
        Seed()
        Dim client As HttpClient = Site.SignedIn()
        Dim html As String = Site.GetText(client, "LogUserslist.aspx")
        ' The default page holds 20 of the 25 rows.
        Assert.Equal(20, Rows(html))
        Assert.Contains("Record&nbsp;1&nbsp;to&nbsp;20&nbsp;of&nbsp;25", html)
        ' The date is shown day first.
        Assert.Contains("<div>10/03/2026 10:00:00</div>", html)
        ' Starting at record 21 leaves rows 21–25.
        html = Site.GetText(client, "LogUserslist.aspx?start=21")
        Assert.Equal(5, Rows(html))
        Assert.Contains("<div>page21.aspx</div>", html)
        Assert.Equal(5, Rows(Site.GetText(client, "LogUserslist.aspx?pageno=2")))
        Assert.Equal(25, Rows(Site.GetText(client, "LogUserslist.aspx?RecPerPage=50")))
        ' The page size of 50 set on the previous request still applies, so all 25 rows show.
        Assert.Equal(25, Rows(Site.GetText(client, "LogUserslist.aspx")))

        html = Site.GetText(client, "LogUserslist.aspx?order=User&ordertype=DESC")
        Assert.True(html.IndexOf("<div>user24</div>") < html.IndexOf("<div>user23</div>"))
        ' Descending by User puts user24 first and user00 last.
        Assert.True(html.IndexOf("<div>user23</div>") < html.IndexOf("<div>user00</div>"))
        Assert.Matches(">User</td><td style=""width: 10px;""><img src=""aspximages/sortdown.gif""", html)
        ' The header shows the down arrow, and its link flips the order to ASC.
        Assert.Contains("ew_Sort(event,'LogUserslist.aspx?order=User&ordertype=ASC',1);", html)
        ' The sort stays for the next visit, and an order without ordertype leaves it as it is
        html = Site.GetText(client, "LogUserslist.aspx")
        Assert.True(html.IndexOf("<div>user24</div>") < html.IndexOf("<div>user00</div>"))
        html = Site.GetText(client, "LogUserslist.aspx?order=User")
        Assert.True(html.IndexOf("<div>user24</div>") < html.IndexOf("<div>user00</div>"))
    End Sub

    <Fact>
    Public Sub PrintShowsAllRowsWithoutPagerOrScripts()
        Seed()
        Dim html As String = Site.GetText(Site.SignedIn(), "LogUserslist.aspx?export=print")
        ' All 25 rows are printed, and there is no pager form.
        Assert.Equal(25, Rows(html))
        Assert.DoesNotContain("ewpagerform", html)
        Assert.DoesNotContain("<script", html)
        Assert.DoesNotContain("Printer Friendly", html)
    End Sub

    <Fact>
    Public Sub EmptyTableAndMissingPermissionShowTheirMessages()
        Site.Sql("DELETE FROM [LogUsers]")
        Dim html As String = Site.GetText(Site.SignedIn(), "LogUserslist.aspx")
        ' An empty table shows the no-records text in place of rows.
        Assert.Contains("<span class=""aspnetmaker"">No records found</span>", html)
        Seed()
        ' Level 2 is given only value 32 on LogUsers.
        Site.Sql("INSERT OR REPLACE INTO [Users] VALUES (3, 'viewer', 'pw', 'Viewer', 2); INSERT OR REPLACE INTO [UserLevelPermissions] VALUES (2, 'LogUsers', 32)")
        html = Site.GetText(Site.SignedIn("viewer", "pw"), "LogUserslist.aspx")
        Assert.Contains("You do not have permission to access this page", html)
        ' The refusal message replaces the rows entirely.
        Assert.Equal(0, Rows(html))
    End Sub

End Class
