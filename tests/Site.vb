''' <summary>
''' The site started as the README starts it, on a fresh database, with a client that keeps its
''' cookies and does not follow redirects.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Four directories above the test assembly's base directory; start.sh and the database file
    ''' are both resolved from here.
    ''' </summary>
    Public Shared ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Public Const Port As Integer = 18080
    Public Shared ReadOnly BaseUrl As String = "http://127.0.0.1:" & Port & "/Admin/"

    ''' <summary>
    ''' Created once by xUnit for the site collection. It stops any running site, deletes the
    ''' database file and starts the site on Port, so every test class begins from a fresh database.
    ''' </summary>
    Public Sub New()
        Run("stop")
        IO.File.Delete(IO.Path.Combine(Root, "src/App_Data/travel.db"))
        Run(CStr(Port))
    End Sub

    Private Shared Sub Run(ByVal arg As String)
        ' WaitForExit blocks until the script returns, so the constructor and Dispose finish only
        ' after the script does.
        Using p As Process = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(Root, "start.sh") & " " & arg) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ' Run SQL on the site's database
    Public Shared Sub Sql(ByVal text As String)
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(Root, "src/App_Data/travel.db"))
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(text, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row; SQLite counts come back as Long, which is why
    ''' tests compare with 0L.
    ''' </summary>
    Public Shared Function Scalar(ByVal text As String) As Object
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.Combine(Root, "src/App_Data/travel.db"))
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(text, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Shared Function NewClient(Optional ByVal jar As CookieContainer = Nothing) As HttpClient
        ' Redirects are not followed, so tests can check 302 responses and their Location; passing
        ' a jar lets a test read the cookies afterwards.
        Dim handler As New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = If(jar, New CookieContainer())}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl)}
    End Function

    ' A client signed in with a user name and password
    Public Shared Function SignedIn(Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As HttpClient
        Dim client As HttpClient = NewClient()
        Dim r As HttpResponseMessage = Post(client, "login.aspx", "username", user, "password", password)
        Assert.Equal(HttpStatusCode.Found, r.StatusCode)
        Return client
    End Function

    Public Shared Function Post(ByVal client As HttpClient, ByVal url As String, ParamArray pairs As String()) As HttpResponseMessage
        Dim fields As New List(Of KeyValuePair(Of String, String))
        For i As Integer = 0 To pairs.Length - 1 Step 2
            fields.Add(New KeyValuePair(Of String, String)(pairs(i), pairs(i + 1)))
        Next
        Return client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
    End Function

    Public Shared Function GetText(ByVal client As HttpClient, ByVal url As String) As String
        Dim r As HttpResponseMessage = client.GetAsync(url).Result
        ' A redirect, such as to the login page, fails the test here instead of returning that
        ' page's text.
        Assert.Equal(HttpStatusCode.OK, r.StatusCode)
        Return r.Content.ReadAsStringAsync().Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("stop")
    End Sub
End Class

''' <summary>
''' Ties Site to the collection name, so all classes marked site share one instance and xUnit runs
''' them one at a time.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class
