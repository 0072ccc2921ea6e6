''' <summary>
''' The base page of the admin pages. It holds the state that a page and its page object share
''' for one request, and the shared ew_* functions.
''' </summary>
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits System.Web.UI.Page
    ' The compiled pages are served as handlers, which get the session only through this
    Implements System.Web.SessionState.IRequiresSessionState

    Public Const EW_CLIENT_VALIDATE As Boolean = True
    Public Const EW_PROJECT_NAME As String = "Travel_System_Centralized"
    ''' <summary>
    ''' When passed to ew_UploadPathEx it is appended to the application root, e.g. "/" and
    ''' "uploads/" give "/uploads/".
    ''' </summary>
    Public Const EW_UPLOAD_DEST_PATH As String = "uploads/"

    ' Permission bits of a user level
    Public Const EW_ALLOW_ADD As Integer = 1
    Public Const EW_ALLOW_DELETE As Integer = 2
    Public Const EW_ALLOW_EDIT As Integer = 4
    Public Const EW_ALLOW_LIST As Integer = 8
    Public Const EW_ALLOW_VIEW As Integer = 32
    ''' <summary>
    ''' This is the sum of the five bits above, 1 + 2 + 4 + 8 + 32 = 47, so a level of 47 passes a
    ''' test for any one of them.
    ''' </summary>
    Public Const EW_ALLOW_ALL As Integer = 47

    ' Per-request state, shared by the page and its page object
    Public Language As cLanguage
    Public Security As cAdvancedSecurity
    ''' <summary>
    ''' Created by a page object's constructor while still Nothing, and reused after that.
    ''' </summary>
    Public Conn As cConnection
    ''' <summary>
    ''' Each page object's Page_Init creates it, so it is Nothing before that call.
    ''' </summary>
    Public ObjForm As cFormObj
    Public CurrentPage As AspNetMakerPage
    Public CurrentTable As cTable
    Public gsExport As String = ""
    Public gsExportFile As String = ""
    Public gsMasterReturnUrl As String = ""

    ' Working fields of the rendering code
    Public selwrk As String
    Public emptywrk As Boolean
    Public alwrk As ArrayList
    Public odwrk As System.Collections.Specialized.OrderedDictionary

    ' Table objects
    Public HomeSection As cHomeSection
    Public Users As cUsers
    Public LogUsers As cLogUsers
    Public ApplicationServices As cApplicationServices
    Public Company_AboutDictionary As cCompany_AboutDictionary
    Public Company_About As cCompany_About
    Public Cus_View_CompanyApplicationServices As cCus_View_CompanyApplicationServices
    Public CompanyRequestRegeister As cCompanyRequestRegeister

    ' Page Loading event
    Public Overridable Sub Page_Loading()

    End Sub

    ' Page Unloaded event
    Public Overridable Sub Page_Unloaded()

    End Sub

#Region "Shared functions"

    ''' <summary>
    ''' Needs a session; the IRequiresSessionState marker above gives these pages one.
    ''' </summary>
    Public Shared Property ew_Session(ByVal name As String) As Object
        Get
            Return HttpContext.Current.Session(name)
        End Get
        Set(ByVal value As Object)
            HttpContext.Current.Session(name) = value
        End Set
    End Property

    Public Shared Function ew_Get(ByVal name As String) As String
        Return Convert.ToString(HttpContext.Current.Request.QueryString(name))
    End Function

    Public Shared Function ew_Post(ByVal name As String) As String
        Return Convert.ToString(HttpContext.Current.Request.Form(name))
    End Function

    Public Shared Sub ew_Write(ByVal value As Object)
        HttpContext.Current.Response.Write(Convert.ToString(value))
    End Sub

    Public Shared Sub ew_End()
        HttpContext.Current.Response.End()
    End Sub

    Public Shared Function ew_Empty(ByVal value As Object) As Boolean
        ' Nothing, DBNull and text of only spaces all count as empty, e.g. "  " is empty but "0"
        ' is not.
        Return value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToString(value).Trim() = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal value As Object) As Boolean
        Return Not ew_Empty(value)
    End Function

    Public Shared Function ew_SameStr(ByVal v1 As Object, ByVal v2 As Object) As Boolean
        ' The comparison is trimmed and case-sensitive; Nothing and DBNull both convert to "", so
        ' ew_SameStr(Nothing, " ") is True.
        Return String.Equals(Convert.ToString(v1).Trim(), Convert.ToString(v2).Trim())
    End Function

    Public Shared Function ew_IsArrayList(ByVal value As Object) As Boolean
        Return TypeOf value Is ArrayList
    End Function

    Public Shared Function ew_ConvertToInt(ByVal value As Object) As Integer
        Dim result As Integer
        ' Anything TryParse rejects gives 0, e.g. "12a", "1.5" or a value past Integer.MaxValue.
        If Integer.TryParse(Convert.ToString(value), result) Then Return result
        Return 0
    End Function

    Public Shared Function ew_ConvertToBool(ByVal value As Object) As Boolean
        If value Is Nothing OrElse IsDBNull(value) Then Return False
        ' A real Boolean is used as it is; text counts as true only for 1, true, y or yes in any
        ' case, so "on" or "2" gives False.
        If TypeOf value Is Boolean Then Return CBool(value)
        Dim s As String = Convert.ToString(value).Trim().ToLowerInvariant()
        Return s = "1" OrElse s = "true" OrElse s = "y" OrElse s = "yes"
    End Function

    Public Shared Function ew_HtmlEncode(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value))
    End Function

    Public Shared Function ew_UrlEncode(ByVal value As Object) As String
        Return HttpUtility.UrlEncode(Convert.ToString(value))
    End Function

    ' Encode a value for a JavaScript string literal
    Public Shared Function ew_JsEncode2(ByVal value As Object) As String
        Dim s As String = Convert.ToString(value)
        ' Backslashes are doubled first so the backslashes added by the later replacements are not
        ' doubled again, e.g. a"b becomes a\"b.
        s = s.Replace("\", "\\").Replace("""", "\""").Replace("'", "\'")
        ' Escaping "</" keeps a "</script>" inside the literal from ending an enclosing script
        ' block.
        Return s.Replace(vbCr, "\r").Replace(vbLf, "\n").Replace("</", "<\/")
    End Function

    Public Shared Function ew_AdjustSql(ByVal value As Object) As String
        ' Trims and doubles single quotes for a single-quoted SQL literal, e.g. it's becomes
        ' it''s.
        Return Convert.ToString(value).Trim().Replace("'", "''")
    End Function

    Public Shared Function ew_BtnCaption(ByVal caption As String) As String
        Return ew_HtmlEncode(caption)
    End Function

    ' Add a message to the messages already waiting, one line each
    Public Shared Sub ew_AddMessage(ByRef msg As String, ByVal msgToAdd As String)
        ' Empty messages are dropped, and "<br />" goes only between messages: "A" then "B" gives
        ' "A<br />B".
        If ew_Empty(msgToAdd) Then Exit Sub
        If ew_NotEmpty(msg) Then msg &= "<br />"
        msg &= msgToAdd
    End Sub

    Public Shared Function ew_AppendClass(ByVal classes As String, ByVal newClass As String) As String
        ' Splitting drops empty entries, so repeated spaces collapse: "a  b" plus "b" gives "a b",
        ' and plus "c" gives "a b c".
        Dim list As New ArrayList(Convert.ToString(classes).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        If Not list.Contains(newClass) Then list.Add(newClass)
        Return String.Join(" ", CType(list.ToArray(GetType(String)), String()))
    End Function

    Public Shared Sub ew_SetAttr(ByVal attrs As cAttributes, ByVal values As String(,))
        ' Each row of values is one name and value pair, set in row order.
        For i As Integer = 0 To values.GetUpperBound(0)
            attrs(values(i, 0)) = values(i, 1)
        Next
    End Sub

    ' Record key as an HTML-encoded JSON object
    Public Shared Function ew_ArrayToJsonAttr(ByVal ht As Hashtable) As String
        Dim parts As New ArrayList
        ' Keys come in Hashtable order, which is not defined; each key and value is escaped for a
        ' single-quoted JavaScript string, and the whole is HTML-encoded so it can sit in an
        ' attribute.
        For Each key As Object In ht.Keys
            parts.Add("'" & ew_JsEncode2(key) & "':'" & ew_JsEncode2(ht(key)) & "'")
        Next
        Return ew_HtmlEncode("{" & String.Join(",", CType(parts.ToArray(GetType(String)), String())) & "}")
    End Function

    ' File name of the current page
    Public Shared Function ew_CurrentPage() As String
        ' Folders and the query string are dropped, e.g. /Admin/list.aspx gives list.aspx.
        Return System.IO.Path.GetFileName(HttpContext.Current.Request.Path)
    End Function

    ' Path and query string of the current request
    Public Shared Function ew_CurrentUrl() As String
        Return HttpContext.Current.Request.RawUrl
    End Function

    Public Shared Function ew_AppRoot() As String
        Dim root As String = HttpContext.Current.Request.ApplicationPath
        ' ApplicationPath is "/" at the site root but has no trailing slash in a virtual folder,
        ' e.g. /app becomes /app/.
        If Not root.EndsWith("/") Then root &= "/"
        Return root
    End Function

    ' Upload folder, as a physical path or as a URL path
    Public Shared Function ew_UploadPathEx(ByVal physical As Boolean, ByVal path As String) As String
        ' MapPath turns the root-relative URL into a folder on the server's disk.
        If physical Then Return HttpContext.Current.Server.MapPath(ew_AppRoot() & path)
        Return ew_AppRoot() & path
    End Function

    Public Shared Function ew_ConvertFullUrl(ByVal url As String) As String
        ' Empty values and URLs with a scheme come back unchanged, and a relative one is resolved
        ' against the current request, e.g. list.aspx from /Admin/add.aspx gives the same host
        ' with /Admin/list.aspx.
        If ew_Empty(url) OrElse url.Contains("://") Then Return url
        Dim uri As Uri = HttpContext.Current.Request.Url
        Return New Uri(uri, url).ToString()
    End Function

    ' Delete the temporary images that exports of this session made
    Public Shared Sub ew_DeleteTmpImages()
        ' The list lives in the session under the project-name key; TryCast gives Nothing when it
        ' is missing or of another type.
        Dim list As ArrayList = TryCast(ew_Session(EW_PROJECT_NAME & "_TmpImages"), ArrayList)
        If list Is Nothing Then Exit Sub
        For Each f As String In list
            If System.IO.File.Exists(f) Then System.IO.File.Delete(f)
        Next
        ' The list object stays in the session but empty, so a second call deletes nothing.
        list.Clear()
    End Sub

    ' Write the response headers: no caching unless asked, UTF-8
    Public Shared Sub ew_Header(ByVal cache As Boolean)
        Dim response As HttpResponse = HttpContext.Current.Response
        If Not cache Then
            response.Cache.SetCacheability(HttpCacheability.NoCache)
            response.Cache.SetNoStore()
            response.AppendHeader("Pragma", "no-cache")
        End If
        response.ContentEncoding = System.Text.Encoding.UTF8
        response.Charset = "utf-8"
    End Sub

    ' Format a date: 7 = dd/mm/yyyy, 11 = dd/mm/yyyy hh:mm:ss
    Public Shared Function ew_FormatDateTime(ByVal value As Object, ByVal format As Integer) As Object
        ' Nothing, DBNull and text that does not parse come back unchanged, so callers get the
        ' input back instead of an error.
        If value Is Nothing OrElse IsDBNull(value) Then Return value
        Dim dt As DateTime
        If TypeOf value Is DateTime Then
            dt = CType(value, DateTime)
        ElseIf Not DateTime.TryParse(Convert.ToString(value), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dt) Then
            Return value
        End If
        Select Case format
            Case 7
                Return dt.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            Case 11
                Return dt.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
            Case Else
                ' Any other format code gives the invariant culture's general form.
                Return dt.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Select
    End Function

    ' Parse a dd/mm/yyyy date; Nothing when it is not one
    Public Shared Function ew_UnFormatEuroDate(ByVal value As String) As Object
        Dim dt As DateTime
        ' Day and month may have one or two digits, and a time with or without seconds may follow;
        ' the result is a boxed DateTime or Nothing.
        If DateTime.TryParseExact(Convert.ToString(value).Trim(), New String() {"d/M/yyyy", "d/M/yyyy H:m:s", "d/M/yyyy H:m"}, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dt) Then Return dt
        Return Nothing
    End Function

    Public Shared Function ew_CheckEuroDate(ByVal value As String) As Boolean
        ' An empty value passes, so a required date needs its own required check.
        Return ew_Empty(value) OrElse ew_UnFormatEuroDate(value) IsNot Nothing
    End Function

    Public Shared Function ew_CheckEmail(ByVal value As String) As Boolean
        Return ew_Empty(value) OrElse System.Text.RegularExpressions.Regex.IsMatch(value.Trim(), "^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$")
    End Function

#End Region

End Class
