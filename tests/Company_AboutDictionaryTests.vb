''' <summary>
''' Exercises the Company_AboutDictionary list page over HTTP: master/detail filtering, sorting and
''' paging, print export, grid add, grid edit and permissions. Seed sets known rows; Titles reads
''' the row order from the returned HTML; Table reads the stored rows straight from the SQLite file.
''' Row and Post build the field list that the grid form would post. Settings chosen on one request
''' (master record, sort, page size) stay for the same client's later requests, so the order of
''' requests inside a test matters.
''' </summary>
<Collection("site")>
Public Class Company_AboutDictionaryTests

    ' Two Company_About records with 3 and 2 dictionary rows
    Private Shared Sub Seed()
        ' Dictionary IDs 1–5. About 1 holds Alpha, Charlie and Bravo; about 2 holds Echo and
        ' Delta.
        Site.Sql("DELETE FROM [Languages]; DELETE FROM [Company_About]; DELETE FROM [Company_AboutDictionary];" &
            "INSERT INTO [Languages] VALUES (1, 'English'), (2, 'Arabic');" &
            "INSERT INTO [Company_About] VALUES (1, 10, 'About A'), (2, 20, 'About B');" &
            "INSERT INTO [Company_AboutDictionary] VALUES (1, 1, 1, 'Alpha', 'd1'), (2, 1, 2, 'Charlie', 'd2'), (3, 1, 1, 'Bravo', 'd3'), (4, 2, 2, 'Echo', 'd4'), (5, 2, 1, 'Delta', 'd5')")
    End Sub

    ''' <summary>
    ''' Only the known titles are matched, in page order, joined with commas. A page with none gives
    ''' "".
    ''' </summary>
    Private Shared Function Titles(ByVal html As String) As String
        Dim list As New List(Of String)
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(html, "<div>(Alpha|Bravo|Charlie|Delta|Echo|New\d|Added|Changed)</div>")
            list.Add(m.Groups(1).Value)
        Next
        Return String.Join(",", list)
    End Function

    ''' <summary>
    ''' Column 0, DictionaryID, is skipped. Each row becomes About:Language:Title:Description, and
    ''' rows are joined by spaces in ID order; the first seeded row gives "1:1:Alpha:d1".
    ''' </summary>
    Private Shared Function Table() As String
        Dim list As New List(Of String)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(Site.Root, "src/App_Data/travel.db"))
            conn.Open()
            Using dr As Data.IDataReader = New Mono.Data.Sqlite.SqliteCommand("SELECT * FROM [Company_AboutDictionary] ORDER BY [DictionaryID]", conn).ExecuteReader()
                While dr.Read()
                    list.Add(String.Format("{0}:{1}:{2}:{3}", dr(1), dr(2), dr(3), dr(4)))
                End While
            End Using
        End Using
        Return String.Join(" ", list)
    End Function

    ' The fields of grid row n as the page's form posts them
    Private Shared Function Row(ByVal n As Integer, ByVal action As String, ByVal key As String, ByVal about As String, ByVal language As String, ByVal title As String, ByVal description As String) As String()
        ' For example, Row(3,"insert","","2","","","") gives k3_action=insert and x3_AboutID=2
        ' with every other value empty, plus o3_AboutID=2 and empty o3_ fields. The
        ' x{n}_DictionaryID pair is added only when a key is given.
        Dim fields As New List(Of String) From {"k" & n & "_action", action, "x" & n & "_AboutID", about, "x" & n & "_LanguageID", language, "x" & n & "_Title", title, "x" & n & "_Description", description}
        If key <> "" Then fields.AddRange({"x" & n & "_DictionaryID", key})
        If action = "insert" Then fields.AddRange({"o" & n & "_AboutID", about, "o" & n & "_LanguageID", "", "o" & n & "_Title", "", "o" & n & "_Description", ""})
        Return fields.ToArray()
    End Function

    Private Shared Function Post(ByVal client As HttpClient, ByVal url As String, ByVal list As String, ByVal rows As String()()) As String
        ' key_count tells the server how many numbered rows to read, here one per row array.
        Dim fields As New List(Of String) From {"t", "Company_AboutDictionary", "a_list", list, "key_count", CStr(rows.Length)}
        For Each r As String() In rows
            fields.AddRange(r)
        Next
        Dim response As HttpResponseMessage = Site.Post(client, url, fields.ToArray())
        ' Checking for 200 first makes a server error fail here rather than in a later HTML check.
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub ListShowsRowsUnderTheirMaster()
        Seed()
        Dim client As HttpClient = Site.SignedIn()
        Dim html As String = Site.GetText(client, "Company_AboutDictionarylist.aspx")
        Assert.Equal("Alpha,Charlie,Bravo,Echo,Delta", Titles(html))
        ' Lookups show the master's text and the language name in place of the stored IDs 1 and 1.
        Assert.Matches("<div>About A</div>[\s\S]*<div>English</div>[\s\S]*<div>Alpha</div>", html)
        Assert.DoesNotContain("Master Record", html)
        Assert.Equal("Alpha,Bravo,Charlie,Delta,Echo", Titles(Site.GetText(client, "Company_AboutDictionarylist.aspx?order=Title&ordertype=ASC")))
        ' This DESC sort stays in the session, which explains the orders expected further down.
        Assert.Equal("Echo,Delta,Charlie,Bravo,Alpha", Titles(Site.GetText(client, "Company_AboutDictionarylist.aspx?order=Title&ordertype=DESC")))
        ' Two rows per page with DESC still in force gives Echo,Delta.
        Assert.Equal("Echo,Delta", Titles(Site.GetText(client, "Company_AboutDictionarylist.aspx?RecPerPage=2")))

        ' RecPerPage=20 lifts the page-size limit of 2 left by the previous request.
        html = Site.GetText(client, "Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=1&RecPerPage=20")
        ' Master 1's three titles, still in DESC order.
        Assert.Equal("Charlie,Bravo,Alpha", Titles(html))
        Assert.Contains("Master Record: Company About", html)
        Assert.Contains("<a href=""Company_Aboutlist.aspx"">Back to master page</a>", html)
        Assert.Contains("<td>1</td><td>10</td><td>About A</td>", html)
        html = Site.GetText(client, "Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=1&export=print")
        Assert.Equal("Charlie,Bravo,Alpha", Titles(html))
        Assert.Contains("<td>About A</td>", html)
        ' Print export removes every link, including the one back to the master page.
        Assert.DoesNotContain("<a href", html)

        ' An unknown master ID shows no rows and no master header.
        html = Site.GetText(client, "Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=99")
        Assert.Equal("", Titles(html))
        Assert.DoesNotContain("Master Record", html)
        ' A plain visit shows all rows again
        Assert.Equal(5, Titles(Site.GetText(client, "Company_AboutDictionarylist.aspx")).Split(","c).Length)
    End Sub

    <Fact>
    Public Sub GridAddInsertsTheFilledRowsUnderTheMaster()
        Seed()
        ' The name with & and <> checks that the language option is HTML-encoded.
        Site.Sql("INSERT INTO [Languages] VALUES (3, 'Arabic & <Farsi>')")
        Dim client As HttpClient = Site.SignedIn()
        ' Selects master AboutID 2 for this client, so the new rows below are filed under it.
        Site.GetText(client, "Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=2")
        Dim form As String = Site.GetText(client, "Company_AboutDictionarylist.aspx?a=gridadd")
        Assert.Matches("<option value=""3"">\s*Arabic &amp; &lt;Farsi&gt;\s*</option>", form)
        ' Each blank row carries the master ID in a hidden field. key_count 5 means five rows, and
        ' the r0 row with the $rowindex$ placeholder is the template for added rows.
        Assert.Contains("<input type=""hidden"" id=""x5_AboutID"" name=""x5_AboutID"" value=""2"">", form)
        Assert.Contains("<input type=""hidden"" name=""key_count"" id=""key_count"" value=""5"" />", form)
        Assert.Contains("data-rowindex=""$rowindex$"" id=""r0_Company_AboutDictionary""", form)

        Dim html As String = Post(client, "Company_AboutDictionarylist.aspx?a=gridadd", "gridinsert", {
            Row(1, "insert", "", "2", "1", "New1", "D1"), Row(2, "insert", "", "2", "2", "New2", "D2"),
            Row(3, "insert", "", "2", "", "", ""), Row(4, "insert", "", "2", "", "", ""), Row(5, "insert", "", "2", "", "", "")})
        Assert.Contains("<p class=""ewSuccessMessage"">Insert succeeded</p>", html)
        ' Rows 3–5 hold only the master ID and are skipped. The page then lists master 2's rows,
        ' with the two new ones after Echo and Delta.
        Assert.Equal("Echo,Delta,New1,New2", Titles(html))
        Assert.EndsWith("2:1:New1:D1 2:2:New2:D2", Table())
    End Sub

    <Fact>
    Public Sub GridAddWithAMissingTitleInsertsNothing()
        Seed()
        Dim client As HttpClient = Site.SignedIn()
        ' Row 2 has a description but no title, so it is not blank and fails the required check.
        ' The whole batch is refused, Kept included, and the form comes back with the posted
        ' values.
        Dim html As String = Post(client, "Company_AboutDictionarylist.aspx?showmaster=&a=gridadd", "gridinsert", {
            Row(1, "insert", "", "1", "1", "Kept", "KeptD"), Row(2, "insert", "", "1", "2", "", "NoTitle")})
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Title</p>", html)
        Assert.Contains("name=""x1_Title"" id=""x1_Title"" size=""30"" maxlength=""500"" value=""Kept""", html)
        Assert.Contains(">NoTitle</textarea>", html)
        Assert.Equal(5, Table().Split(" "c).Length)
    End Sub

    <Fact>
    Public Sub GridEditUpdatesDeletesAndInsertsOnlyWhatWasAsked()
        Seed()
        Dim client As HttpClient = Site.SignedIn()
        Site.GetText(client, "Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=2")
        Dim form As String = Site.GetText(client, "Company_AboutDictionarylist.aspx?a=gridedit")
        Assert.Contains("<input type=""hidden"" name=""x1_DictionaryID"" id=""x1_DictionaryID"" value=""4"" />", form)
        ' Row 1 has no action and updates ID 4. Row 2 deletes ID 5 (Delta). Row 3 inserts Added
        ' under master 2.
        Dim html As String = Post(client, "Company_AboutDictionarylist.aspx?a=gridedit", "gridupdate", {
            Row(1, "", "4", "2", "2", "Changed", "d4"), Row(2, "delete", "5", "2", "1", "Delta", "d5"), Row(3, "insert", "", "2", "1", "Added", "new")})
        Assert.Contains("<p class=""ewSuccessMessage"">Update succeeded</p>", html)
        Assert.Equal("1:1:Alpha:d1 1:2:Charlie:d2 1:1:Bravo:d3 2:2:Changed:d4 2:1:Added:new", Table())
        ' A failed check changes nothing and shows the rows again
        html = Post(client, "Company_AboutDictionarylist.aspx?a=gridedit", "gridupdate", {Row(1, "", "4", "2", "2", "", "d4"), Row(2, "delete", "6", "2", "1", "Added", "new")})
        Assert.Contains("Please enter required field - Title", html)
        Assert.Equal("1:1:Alpha:d1 1:2:Charlie:d2 1:1:Bravo:d3 2:2:Changed:d4 2:1:Added:new", Table())
    End Sub

    <Fact>
    Public Sub GridActionsNeedTheirPermissions()
        Seed()
        ' User level 3 has only permission value 8 on this table.
        Site.Sql("INSERT OR REPLACE INTO [Users] VALUES (4, 'reader', 'pw', 'Reader', 3); INSERT OR REPLACE INTO [UserLevelPermissions] VALUES (3, 'Company_AboutDictionary', 8)")
        Dim client As HttpClient = Site.SignedIn("reader", "pw")
        Dim html As String = Post(client, "Company_AboutDictionarylist.aspx?a=gridadd", "gridinsert", {Row(1, "insert", "", "1", "1", "Sneaky", "x")})
        ' The post comes back as a page without the Grid Add link, and the table still has its
        ' five seeded rows.
        Assert.DoesNotContain(">Grid Add</a>", html)
        Assert.DoesNotContain("name=""a_list""", Site.GetText(client, "Company_AboutDictionarylist.aspx?a=gridedit"))
        Assert.Equal(5, Table().Split(" "c).Length)
    End Sub

End Class
