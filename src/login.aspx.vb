''' <summary>
''' The login page: the user name and password are checked against [dbo].[Users]; the right pair
''' goes back to the page that sent the user here.
''' </summary>
Public Class login
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Assigned in Page_Load and checked in Page_Unload. It stays Nothing if Page_Load did not get
    ''' as far as creating it.
    ''' </summary>
    Public Login_page As cLogin

    ''' <summary>
    ''' Creates the inner page object and makes it the CurrentPage. It turns response buffering on
    ''' before ew_Header writes anything, then runs Page_Main, which may end the request through
    ''' Page_Terminate.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Login_page = New cLogin(Me)
        CurrentPage = Login_page
        Response.Buffer = True
        ew_Header(False)
        Login_page.Page_Main()
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passes an empty URL. The Nothing check covers an unload that comes after Page_Load
        ' failed before assigning the field.
        If Not Login_page Is Nothing Then Login_page.Page_Terminate("")
    End Sub

    Public Class cLogin
        Inherits AspNetMakerPage

        Public UserName As String = ""

        ''' <summary>
        ''' Language and Conn are created only when still Nothing, so an existing one is reused.
        ''' Security is always replaced.
        ''' </summary>
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "login"
            m_PageObjName = "Login_page"
            m_PageObjTypeName = "cLogin"
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Conn Is Nothing Then Conn = New cConnection
            Security = New cAdvancedSecurity(Me)
        End Sub

        Public Sub Page_Main()
            ' Any request that is not a POST returns here, so a plain visit only shows the form.
            If HttpContext.Current.Request.HttpMethod <> "POST" Then Exit Sub
            UserName = ew_Post("username")
            Dim sPassword As String = ew_Post("password")
            ' On failure the message is set and UserName keeps the posted value.
            If Not Security.ValidateUser(UserName, sPassword, False) Then
                FailureMessage = Language.Phrase("InvalidUidPwd")
                Exit Sub
            End If
            ' Any non-empty rememberme value writes the cookie.
            If ew_Post("rememberme") <> "" Then
                Dim cookie As New HttpCookie(cAdvancedSecurity.COOKIE_NAME)
                cookie("username") = Security.CurrentUserName
                cookie("token") = cAdvancedSecurity.LoginToken(Security.CurrentUserName, sPassword)
                ' The cookie lasts 365 days, and HttpOnly keeps it out of reach of page scripts.
                cookie.Expires = DateTime.Now.AddDays(365)
                cookie.HttpOnly = True
                HttpContext.Current.Response.Cookies.Add(cookie)
            End If
            Dim sUrl As String = Security.LastUrl
            ' With no stored last URL, the user is sent to "LogUserslist.aspx".
            Page_Terminate(IIf(sUrl = "", "LogUserslist.aspx", sUrl))
        End Sub
    End Class
End Class
