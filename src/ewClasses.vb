Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' The database connection named "ConnectionString" in web.config, opened through its
    ''' provider factory. With the SQLite stand-in, the database file that the "DboDatabase"
    ''' setting names is attached as schema dbo right after opening.
    ''' </summary>
    Public Class cConnection
        Implements IDisposable

        ''' <summary>
        ''' Opened in the constructor and closed and set to Nothing by Dispose; every query method
        ''' goes through it, so none of them can be used after Dispose.
        ''' </summary>
        Public Conn As DbConnection
        ' Values for the @names that a filter uses, bound to every command that names them
        Public Params As New Hashtable
        ''' <summary>
        ''' Holds at most one open reader at a time; GetTempDataReader replaces it, and
        ''' CloseTempDataReader or Dispose closes it.
        ''' </summary>
        Private TempReader As DbDataReader

        ''' <summary>
        ''' Reads the provider name and connection string from the ConnectionString entry and opens
        ''' the connection at once, so construction throws if the entry is missing or the database
        ''' cannot be reached.
        ''' </summary>
        Public Sub New()
            Dim cs As System.Configuration.ConnectionStringSettings = System.Configuration.ConfigurationManager.ConnectionStrings("ConnectionString")
            Conn = DbProviderFactories.GetFactory(cs.ProviderName).CreateConnection()
            Conn.ConnectionString = cs.ConnectionString
            Conn.Open()
            ' When DboDatabase is set, its app-relative path is mapped to a file path and attached
            ' as schema dbo, so queries that name [dbo].[Users] and the like resolve against that
            ' file; the path goes in as the parameter @file rather than being spliced into the
            ' SQL.
            Dim dbo As String = System.Configuration.ConfigurationManager.AppSettings("DboDatabase")
            If ew_NotEmpty(dbo) Then
                Dim ht As New Hashtable
                ht("@file") = System.Web.Hosting.HostingEnvironment.MapPath(dbo)
                Execute("ATTACH DATABASE @file AS dbo", ht)
            End If
        End Sub

        ' Command with the parameters that the SQL names
        Public Function GetCommand(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As DbCommand
            ' Parameters are built from the SQL text itself, so a caller only supplies values and
            ' never adds DbParameters by hand.
            Dim cmd As DbCommand = Conn.CreateCommand()
            cmd.CommandText = sql
            Dim names As New ArrayList
            ' Every @word in the SQL is taken as a parameter name; for example 'WHERE a = @x OR b
            ' = @x' yields the single name @x.
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(sql, "@\w+")
                ' A repeated name gets only one parameter, which then serves every place the name
                ' appears.
                If names.Contains(m.Value) Then Continue For
                names.Add(m.Value)
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = m.Value
                ' The per-call values table wins over Params when both hold a name, and a Nothing
                ' value is sent as DBNull.
                If values IsNot Nothing AndAlso values.ContainsKey(m.Value) Then
                    p.Value = IIf(values(m.Value) Is Nothing, DBNull.Value, values(m.Value))
                ElseIf Params.ContainsKey(m.Value) Then
                    p.Value = IIf(Params(m.Value) Is Nothing, DBNull.Value, Params(m.Value))
                Else
                    ' A name found in neither table gets no parameter, so it stays unbound when
                    ' the command runs.
                    Continue For
                End If
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        Public Function Execute(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As Integer
            ' The command is disposed once it has run, and the affected-row count comes from the
            ' provider.
            Using cmd As DbCommand = GetCommand(sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As Object
            Using cmd As DbCommand = GetCommand(sql, values)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ' A reader that the caller closes
        Public Function GetDataReader(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As DbDataReader
            ' The command is not disposed here; the caller must close the reader, while the
            ' connection stays open for later calls.
            Return GetCommand(sql, values).ExecuteReader()
        End Function

        ' The one temporary reader; a new one closes the last
        Public Function GetTempDataReader(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As DbDataReader
            ' Closing first keeps at most one temporary reader open, so a reader that a caller got
            ' from an earlier call is closed by this one.
            CloseTempDataReader()
            TempReader = GetDataReader(sql, values)
            Return TempReader
        End Function

        Public Sub CloseTempDataReader()
            If TempReader IsNot Nothing Then
                TempReader.Close()
                TempReader = Nothing
            End If
        End Sub

        ' The current row of a reader by column name
        Public Function GetRow(ByVal dr As DbDataReader) As System.Collections.Specialized.OrderedDictionary
            ' Keys ignore case, so row("userid") finds a UserID column; a repeated column name
            ' keeps the later value in the first column's position. DBNull values are kept as
            ' DBNull.
            Dim row As New System.Collections.Specialized.OrderedDictionary(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To dr.FieldCount - 1
                row(dr.GetName(i)) = dr.GetValue(i)
            Next
            Return row
        End Function

        ' (value, text) pairs of a lookup query, for a select box
        Public Function GetRows(ByVal sql As String, Optional ByVal values As Hashtable = Nothing) As ArrayList
            ' Every row is read into memory before the reader closes, so the list stays usable
            ' afterwards; each entry holds all selected columns of its row, and an empty result
            ' gives an empty list.
            Dim list As New ArrayList
            Using dr As DbDataReader = GetDataReader(sql, values)
                While dr.Read()
                    list.Add(GetRow(dr))
                End While
            End Using
            Return list
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The temporary reader is closed before the connection, and both steps check for
            ' Nothing, so Dispose may run more than once.
            CloseTempDataReader()
            If Conn IsNot Nothing Then
                Conn.Close()
                Conn = Nothing
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The phrases of the one language file, App_Data/english.xml: global phrases, and table and
    ''' field captions under project/table[@id]/field[@id].
    ''' </summary>
    Public Class cLanguage
        ''' <summary>
        ''' Shared by all instances and requests: the first constructor loads it and it is never
        ''' reloaded, so changes to the file show only in a new application domain.
        ''' </summary>
        Private Shared Doc As System.Xml.XmlDocument

        Public Sub New(ByVal page As AspNetMakerPage)
            If Doc Is Nothing Then
                Dim d As New System.Xml.XmlDocument
                d.Load(HttpContext.Current.Server.MapPath("~/App_Data/english.xml"))
                Doc = d
            End If
        End Sub

        Private Function Find(ByVal xpath As String) As String
            Dim node As System.Xml.XmlNode
            ' The shared document is locked around each selection, so concurrent requests query it
            ' one at a time.
            SyncLock Doc
                node = Doc.SelectSingleNode(xpath)
            End SyncLock
            ' A missing node gives an empty string rather than an error; the text comes from the
            ' node's value attribute.
            If node Is Nothing Then Return ""
            Return node.Attributes("value").Value
        End Function

        Public Function Phrase(ByVal id As String) As String
            ' The id goes between single quotes in the XPath; for example Phrase("Login") selects
            ' /ew-language/global/phrase[@id='Login'].
            Return Find("/ew-language/global/phrase[@id='" & id & "']")
        End Function

        Public Function TablePhrase(ByVal tblVar As String, ByVal id As String) As String
            Return Find("/ew-language/project/table[@id='" & tblVar & "']/phrase[@id='" & id & "']")
        End Function

        Public Function FieldPhrase(ByVal tblVar As String, ByVal fldVar As String, ByVal id As String) As String
            ' For example FieldPhrase("Trips", "Title", "FldCaption") looks under table Trips,
            ' then field Title, then phrase FldCaption.
            Return Find("/ew-language/project/table[@id='" & tblVar & "']/field[@id='" & fldVar & "']/phrase[@id='" & id & "']")
        End Function
    End Class

    ''' <summary>
    ''' Login state in the session, the remember-me cookie, and the permissions of the user's
    ''' level on the current table.
    ''' </summary>
    Public Class cAdvancedSecurity
        ''' <summary>
        ''' All session keys and the cookie name start with EW_PROJECT_NAME, so entries from this
        ''' class share that prefix.
        ''' </summary>
        Private Const SESSION_STATUS As String = EW_PROJECT_NAME & "_Status"
        Private Const SESSION_USER_NAME As String = EW_PROJECT_NAME & "_Status_UserName"
        Private Const SESSION_USER_ID As String = EW_PROJECT_NAME & "_Status_UserID"
        Private Const SESSION_USER_LEVEL_ID As String = EW_PROJECT_NAME & "_Status_UserLevel"
        Private Const SESSION_LAST_URL As String = EW_PROJECT_NAME & "_LastUrl"
        Public Const COOKIE_NAME As String = EW_PROJECT_NAME

        Private m_Page As AspNetMakerPage
        ''' <summary>
        ''' Permission bit flags for one table, set by LoadCurrentUserLevel and tested by the Can
        ''' properties; the value is 0 until that method runs.
        ''' </summary>
        Private m_Permission As Integer
        Public UserIDList As String = ""

        Public Sub New(ByVal page As AspNetMakerPage)
            m_Page = page
        End Sub

        Public Function IsLoggedIn() As Boolean
            ' Only the exact value "login" counts; a missing session entry converts to an empty
            ' string and so reads as logged out.
            Return Convert.ToString(ew_Session(SESSION_STATUS)) = "login"
        End Function

        Public ReadOnly Property CurrentUserName() As String
            Get
                Return Convert.ToString(ew_Session(SESSION_USER_NAME))
            End Get
        End Property

        Public ReadOnly Property CurrentUserID() As String
            Get
                Return Convert.ToString(ew_Session(SESSION_USER_ID))
            End Get
        End Property

        Public ReadOnly Property CurrentUserLevelID() As Integer
            Get
                Return ew_ConvertToInt(ew_Session(SESSION_USER_LEVEL_ID))
            End Get
        End Property

        ' The token that the remember-me cookie holds for a user
        Public Shared Function LoginToken(ByVal userName As String, ByVal password As String) As String
            ' The token is the Base64 form of the SHA-256 of user name, colon and password in
            ' UTF-8, so it changes whenever the password does; user ann with password pw hashes
            ' the bytes of "ann:pw".
            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                Return Convert.ToBase64String(sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(userName & ":" & password)))
            End Using
        End Function

        ' Check a user name and password against [dbo].[Users]; on success the user is logged in
        Public Function ValidateUser(ByVal userName As String, ByVal password As String, ByVal isToken As Boolean) As Boolean
            If ew_Empty(userName) Then Return False
            Dim ht As New Hashtable
            ' The name is trimmed for the lookup, and the session then stores the name as the
            ' database holds it.
            ht("@UserName") = userName.Trim()
            Using dr As DbDataReader = m_Page.Conn.GetDataReader("SELECT [UserID], [UserName], [Password], [UserLevel] FROM [dbo].[Users] WHERE [UserName] = @UserName", ht)
                If Not dr.Read() Then Return False
                Dim sPassword As String = Convert.ToString(dr("Password"))
                ' In token mode the stored name and password are hashed and compared to the given
                ' token; otherwise the given password must equal the stored one exactly, case
                ' included.
                Dim ok As Boolean = IIf(isToken, LoginToken(Convert.ToString(dr("UserName")), sPassword) = password, sPassword = password)
                If Not ok Then Return False
                ' The session is written only after a match, so a failed attempt leaves any
                ' earlier login state as it was.
                ew_Session(SESSION_STATUS) = "login"
                ew_Session(SESSION_USER_NAME) = Convert.ToString(dr("UserName"))
                ew_Session(SESSION_USER_ID) = Convert.ToString(dr("UserID"))
                ew_Session(SESSION_USER_LEVEL_ID) = ew_ConvertToInt(dr("UserLevel"))
            End Using
            Return True
        End Function

        ' Log in from the remember-me cookie that the login page set
        Public Function AutoLogin() As Boolean
            ' A missing cookie returns False without touching the session; otherwise the cookie's
            ' username and token subkeys go to ValidateUser in token mode.
            Dim cookie As HttpCookie = HttpContext.Current.Request.Cookies(COOKIE_NAME)
            If cookie Is Nothing Then Return False
            Return ValidateUser(cookie("username"), cookie("token"), True)
        End Function

        Public Sub SaveLastUrl()
            ' Stores the current URL so that a later page can send the user back to it through
            ' LastUrl.
            ew_Session(SESSION_LAST_URL) = ew_CurrentUrl()
        End Sub

        Public ReadOnly Property LastUrl() As String
            Get
                Return Convert.ToString(ew_Session(SESSION_LAST_URL))
            End Get
        End Property

        ' Permissions of the user's level on a table; the administrator level has them all
        Public Sub LoadCurrentUserLevel(ByVal table As String)
            ' Reset first, so a logged-out user or a new table never keeps permissions from an
            ' earlier call.
            m_Permission = 0
            If Not IsLoggedIn() Then Exit Sub
            ' Level -1 gets EW_ALLOW_ALL without any query.
            If CurrentUserLevelID = -1 Then
                m_Permission = EW_ALLOW_ALL
                Exit Sub
            End If
            Dim ht As New Hashtable
            ht("@UserLevelID") = CurrentUserLevelID
            ht("@TableName") = table
            ' One Permission value is read for each pair of level and table name.
            m_Permission = ew_ConvertToInt(m_Page.Conn.ExecuteScalar("SELECT [Permission] FROM [dbo].[UserLevelPermissions] WHERE [UserLevelID] = @UserLevelID AND [TableName] = @TableName", ht))
        End Sub

        ''' <summary>
        ''' Each Can property is true only when every bit of its flag is set in m_Permission.
        ''' </summary>
        Public ReadOnly Property CanAdd() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_ADD) = EW_ALLOW_ADD
            End Get
        End Property

        Public ReadOnly Property CanDelete() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_DELETE) = EW_ALLOW_DELETE
            End Get
        End Property

        Public ReadOnly Property CanEdit() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_EDIT) = EW_ALLOW_EDIT
            End Get
        End Property

        Public ReadOnly Property CanList() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_LIST) = EW_ALLOW_LIST
            End Get
        End Property

        Public ReadOnly Property CanView() As Boolean
            Get
                Return (m_Permission And EW_ALLOW_VIEW) = EW_ALLOW_VIEW
            End Get
        End Property

        ' The IDs of the records the user owns: the user's own ID
        Public Sub LoadUserID()
            ' The ID passes through ew_AdjustSql and is wrapped in single quotes, so the list
            ' holds one SQL string literal, for example '42' for user ID 42.
            UserIDList = "'" & ew_AdjustSql(CurrentUserID) & "'"
        End Sub

        ' Table Permission Loading event
        Public Sub TablePermission_Loading()

        End Sub

        ' Table Permission Loaded event
        Public Sub TablePermission_Loaded()

        End Sub

        ' User ID Loading event
        Public Sub UserID_Loading()

        End Sub

        ' User ID Loaded event
        Public Sub UserID_Loaded()

        End Sub
    End Class

    ''' <summary>
    ''' The posted form. With Index n, a field name such as x_Title is read as x{n}_Title.
    ''' </summary>
    Public Class cFormObj
        Public Index As Integer = 0

        Public Function GetIndexedName(ByVal name As String) As String
            ' Only the first underscore counts: with Index 3, x_Title becomes x3_Title and x_a_b
            ' becomes x3_a_b, while Index 0 or a name without an underscore is used unchanged.
            Dim pos As Integer = name.IndexOf("_")
            If Index = 0 OrElse pos < 0 Then Return name
            Return name.Substring(0, pos) & Index & name.Substring(pos)
        End Function

        Public Function HasValue(ByVal name As String) As Boolean
            ' A field absent from the post gives False, but a field posted empty gives True.
            Return HttpContext.Current.Request.Form(GetIndexedName(name)) IsNot Nothing
        End Function

        Public Function GetValue(ByVal name As String) As String
            Return HttpContext.Current.Request.Form(GetIndexedName(name))
        End Function
    End Class

    ''' <summary>
    ''' A row of option links (list options, export options).
    ''' </summary>
    Public Class cListOptions
        Public Items As New ArrayList
        Public Tag As String = "td"
        Public Separator As String = ""

        Public Function Add(ByVal name As String) As cListOption
            Dim item As New cListOption(name)
            Items.Add(item)
            Return item
        End Function

        ''' <summary>
        ''' Linear search by exact, case-sensitive name; if names repeat the first match wins, and
        ''' an unknown name gives Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As cListOption
            Get
                For Each opt As cListOption In Items
                    If opt.Name = name Then Return opt
                Next
                Return Nothing
            End Get
        End Property

        Public Sub HideAllOptions()
            For Each opt As cListOption In Items
                opt.Visible = False
            Next
        End Sub

        ' Write the visible options of a part ("header" or "body") on one side ("left", "right"
        ' or either when empty)
        Public Sub Render(ByVal part As String, Optional ByVal pos As String = "")
            ' With Tag td each option becomes a no-wrap cell and empty content becomes &nbsp; so
            ' the cell keeps its size; any other tag wraps the content unchanged.
            Dim parts As New ArrayList
            For Each opt As cListOption In Items
                If Not opt.Visible Then Continue For
                ' Any pos other than "left" or "right" lets options from both sides through.
                If pos = "left" AndAlso Not opt.OnLeft Then Continue For
                If pos = "right" AndAlso opt.OnLeft Then Continue For
                Dim content As String = IIf(part = "header", opt.Header, opt.Body)
                If Tag = "td" Then
                    parts.Add("<td style=""white-space: nowrap;"">" & IIf(ew_Empty(content), "&nbsp;", content) & "</td>")
                Else
                    parts.Add("<" & Tag & ">" & content & "</" & Tag & ">")
                End If
            Next
            ' The parts are joined by Separator and written in one call; for example two visible
            ' body options A and B, with Tag span and Separator " ", give <span>A</span>
            ' <span>B</span>.
            ew_Write(String.Join(Separator, CType(parts.ToArray(GetType(String)), String())))
        End Sub
    End Class

    ''' <summary>
    ''' One option in a cListOptions row; Render writes Header or Body as HTML, unescaped.
    ''' </summary>
    Public Class cListOption
        Public Name As String
        Public Body As String = ""
        Public Header As String = ""
        Public Visible As Boolean = True
        Public OnLeft As Boolean = False

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' First, previous, next and last buttons for a page of records.
    ''' </summary>
    Public Class cPrevNextPager
        Public FirstButton, PrevButton, NextButton, LastButton As cPagerItem
        Public FromIndex, ToIndex, RecordCount, PageSize, CurrentPage, PageCount As Integer

        ''' <summary>
        ''' For example startRec 21, displayRecs 10 and totalRecs 45 give ToIndex 30, CurrentPage 3,
        ''' PageCount 5 and last start 41, with First at 1, Prev at 11, Next at 31 and Last at 41,
        ''' all enabled.
        ''' </summary>
        Public Sub New(ByVal startRec As Integer, ByVal displayRecs As Integer, ByVal totalRecs As Integer)
            RecordCount = totalRecs
            ' PageSize is kept at least 1 so the divisions below never divide by zero, and a
            ' startRec below 1 is read as 1.
            PageSize = Math.Max(displayRecs, 1)
            FromIndex = Math.Max(startRec, 1)
            ToIndex = Math.Min(FromIndex + PageSize - 1, RecordCount)
            CurrentPage = (FromIndex - 1) \ PageSize + 1
            ' With no records PageCount is still 1, because (0 - 1) \ PageSize is 0; ToIndex
            ' becomes 0 and all four buttons are disabled.
            PageCount = (RecordCount - 1) \ PageSize + 1
            Dim lastStart As Integer = (PageCount - 1) * PageSize + 1
            FirstButton = New cPagerItem(1, FromIndex > 1)
            PrevButton = New cPagerItem(Math.Max(FromIndex - PageSize, 1), FromIndex > 1)
            NextButton = New cPagerItem(Math.Min(FromIndex + PageSize, lastStart), FromIndex < lastStart)
            LastButton = New cPagerItem(lastStart, FromIndex < lastStart)
        End Sub
    End Class

    ''' <summary>
    ''' One pager button: Start is the 1-based index of the first record its page shows, and Enabled
    ''' is False on the first or last page as set by cPrevNextPager.
    ''' </summary>
    Public Class cPagerItem
        Public Start As Integer
        Public Enabled As Boolean

        Public Sub New(ByVal start As Integer, ByVal enabled As Boolean)
            Me.Start = start
            Me.Enabled = enabled
        End Sub
    End Class

End Class
