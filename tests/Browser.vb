Imports Newtonsoft.Json.Linq

''' <summary>
''' Headless Chromium driven through chromedriver's WebDriver protocol.
''' </summary>
Public Class Browser
    Implements IDisposable

    ''' <summary>
    ''' The port here must match the --port argument passed to chromedriver in the constructor.
    ''' </summary>
    Private Const DriverUrl As String = "http://127.0.0.1:19515/"
    Private ReadOnly Driver As Process
    Private ReadOnly Http As New HttpClient With {.Timeout = TimeSpan.FromSeconds(60)}
    Private ReadOnly SessionUrl As String
    ''' <summary>
    ''' A GUID-named directory per instance, so each browser starts with its own cookies and
    ''' storage.
    ''' </summary>
    Private ReadOnly Profile As String = IO.Path.Combine(IO.Path.GetTempPath(), "chromium-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Driver = Process.Start(New ProcessStartInfo("/usr/bin/chromedriver", "--port=19515") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Polls the status endpoint up to 50 times, 200 ms apart, for about 10 seconds. Connection
        ' failures surface from .Result as AggregateException and are ignored. If the driver never
        ' answers, the loop ends anyway and the session request below fails.
        For i As Integer = 1 To 50
            Try
                If Http.GetAsync(DriverUrl & "status").Result.IsSuccessStatusCode Then Exit For
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(200)
        Next
        Dim args As New JArray("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking", "--disable-component-update", "--disable-sync", "--user-data-dir=" & Profile)
        Dim caps As New JObject(New JProperty("capabilities", New JObject(New JProperty("alwaysMatch", New JObject(
            New JProperty("browserName", "chrome"), New JProperty("goog:chromeOptions", New JObject(New JProperty("binary", "/usr/bin/chromium"), New JProperty("args", args))))))))
        ' Every later command is sent under SessionUrl, which is built from the sessionId of the
        ' new-session reply.
        SessionUrl = DriverUrl & "session/" & CStr(Send(HttpMethod.Post, DriverUrl & "session", caps)("sessionId"))
    End Sub

    ''' <summary>
    ''' Blocks on the HTTP call and returns the reply's "value" member. A WebDriver error comes back
    ''' as an object with an "error" key and is raised as InvalidOperationException holding the
    ''' whole value.
    ''' </summary>
    Private Function Send(ByVal method As HttpMethod, ByVal url As String, Optional ByVal body As JObject = Nothing) As JToken
        Dim request As New HttpRequestMessage(method, url)
        If body IsNot Nothing Then request.Content = New StringContent(body.ToString(), Text.Encoding.UTF8, "application/json")
        Dim value As JToken = JObject.Parse(Http.SendAsync(request).Result.Content.ReadAsStringAsync().Result)("value")
        If TypeOf value Is JObject AndAlso value("error") IsNot Nothing Then Throw New InvalidOperationException(value.ToString())
        Return value
    End Function

    Public Sub Go(ByVal url As String)
        ' The url is relative: Site.BaseUrl is put in front of it.
        Send(HttpMethod.Post, SessionUrl & "/url", New JObject(New JProperty("url", Site.BaseUrl & url)))
    End Sub

    ' Run a script in the page and return its result
    Public Function Run(ByVal script As String) As JToken
        ' The script's own return value is what comes back. No arguments are passed.
        Return Send(HttpMethod.Post, SessionUrl & "/execute/sync", New JObject(New JProperty("script", script), New JProperty("args", New JArray())))
    End Function

    ' Wait until a script's result is true
    Public Sub WaitFor(ByVal condition As String)
        ' Up to 100 tries, 100 ms apart, for about 10 seconds. Script errors, such as those during
        ' a navigation, count as "not yet". The !! turns any result into a boolean for CBool.
        For i As Integer = 1 To 100
            Try
                If CBool(Run("return !!(" & condition & ");")) Then Exit Sub
            Catch ex As InvalidOperationException
            End Try
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException(condition)
    End Sub

    ' A real mouse click on the first element that a CSS selector finds
    Public Sub Click(ByVal selector As String)
        Dim element As JToken = Send(HttpMethod.Post, SessionUrl & "/element", New JObject(New JProperty("using", "css selector"), New JProperty("value", selector)))
        ' The find reply is an object with a single property holding the element id, taken here
        ' with First(). A selector that matches nothing makes the find call throw.
        Send(HttpMethod.Post, SessionUrl & "/element/" & CStr(CType(element, JObject).Properties().First().Value) & "/click", New JObject())
    End Sub

    Public Sub SignIn()
        Go("login.aspx")
        Run("document.getElementById('username').value = 'admin'; document.getElementById('password').value = 'admin';")
        Click("#btnSubmit")
        ' Wrong credentials keep the browser on the login page, so this wait ends in a
        ' TimeoutException.
        WaitFor("document.readyState == 'complete' && location.pathname != '/Admin/login.aspx'")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The session is deleted first. Finally ensures chromedriver is killed even when that
        ' delete throws.
        Try
            Send(HttpMethod.Delete, SessionUrl)
        Finally
            If Not Driver.HasExited Then Driver.Kill()
        End Try
    End Sub
End Class
