Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' The base of every page object. Its state lives on the page that it belongs to.
    ''' </summary>
    Public Class AspNetMakerPage
        ''' <summary>
        ''' The ASP.NET page whose members hold the shared state; every delegating property below
        ''' reads through it, so page constructors set it before anything else.
        ''' </summary>
        Protected m_ParentPage As AspNetMaker9_Travel_System_Centralized
        ''' <summary>
        ''' The page objects shown set this to themselves.
        ''' </summary>
        Protected m_Page As AspNetMakerPage
        Protected m_PageID As String = ""
        Protected m_PageObjName As String = ""
        Protected m_PageObjTypeName As String = ""
        ''' <summary>
        ''' The permission lookup in CheckSecurity uses this name, so it must be set before
        ''' Page_Init.
        ''' </summary>
        Protected m_TableName As String = ""
        ''' <summary>
        ''' PageUrl, IsPageRequest, the paging set-ups, SetupExport and Page_Terminate all
        ''' dereference this, so the constructor must set it.
        ''' </summary>
        Protected m_Table As cTable

        Public ReadOnly Property ParentPage() As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        Public ReadOnly Property PageObjName() As String
            Get
                Return m_PageObjName
            End Get
        End Property

        Public ReadOnly Property TableName() As String
            Get
                Return m_TableName
            End Get
        End Property

        ''' <summary>
        ''' Kept on the parent page, so every page object of one request shares the same language,
        ''' security, connection and form.
        ''' </summary>
        Public Property Language() As cLanguage
            Get
                Return m_ParentPage.Language
            End Get
            Set(ByVal v As cLanguage)
                m_ParentPage.Language = v
            End Set
        End Property

        Public Property Security() As cAdvancedSecurity
            Get
                Return m_ParentPage.Security
            End Get
            Set(ByVal v As cAdvancedSecurity)
                m_ParentPage.Security = v
            End Set
        End Property

        Public Property Conn() As cConnection
            Get
                Return m_ParentPage.Conn
            End Get
            Set(ByVal v As cConnection)
                m_ParentPage.Conn = v
            End Set
        End Property

        Public Property ObjForm() As cFormObj
            Get
                Return m_ParentPage.ObjForm
            End Get
            Set(ByVal v As cFormObj)
                m_ParentPage.ObjForm = v
            End Set
        End Property

        Public Property CurrentTable() As cTable
            Get
                Return m_ParentPage.CurrentTable
            End Get
            Set(ByVal v As cTable)
                m_ParentPage.CurrentTable = v
            End Set
        End Property

        Public Property gsExport() As String
            Get
                Return m_ParentPage.gsExport
            End Get
            Set(ByVal v As String)
                m_ParentPage.gsExport = v
            End Set
        End Property

        Public Property gsExportFile() As String
            Get
                Return m_ParentPage.gsExportFile
            End Get
            Set(ByVal v As String)
                m_ParentPage.gsExportFile = v
            End Set
        End Property

        ' Add a message to the one of its kind that waits in the session, to be shown after a redirect
        Private Sub AddSessionMessage(ByVal key As String, ByVal v As String)
            ' Reads the text already waiting under the key, passes it to ew_AddMessage with the
            ' new text, and stores the result back.
            Dim sMessage As String = Convert.ToString(ew_Session(EW_PROJECT_NAME & key))
            ew_AddMessage(sMessage, v)
            ew_Session(EW_PROJECT_NAME & key) = sMessage
        End Sub

        ''' <summary>
        ''' The getter returns the waiting text; the setter goes through AddSessionMessage rather
        ''' than replacing the text.
        ''' </summary>
        Public Property Message() As String
            Get
                Return CStr(ew_Session(EW_PROJECT_NAME & "_Message"))
            End Get
            Set(ByVal v As String)
                AddSessionMessage("_Message", v)
            End Set
        End Property

        Public Property FailureMessage() As String
            Get
                Return CStr(ew_Session(EW_PROJECT_NAME & "_Failure_Message"))
            End Get
            Set(ByVal v As String)
                AddSessionMessage("_Failure_Message", v)
            End Set
        End Property

        Public Property SuccessMessage() As String
            Get
                Return CStr(ew_Session(EW_PROJECT_NAME & "_Success_Message"))
            End Get
            Set(ByVal v As String)
                AddSessionMessage("_Success_Message", v)
            End Set
        End Property

        ' Show each waiting message once
        Public Sub ShowMessage()
            ' These three arrays are read by the same index and must stay aligned: plain, success
            ' and failure.
            Dim types As String() = {"", "success", "failure"}
            Dim keys As String() = {"_Message", "_Success_Message", "_Failure_Message"}
            Dim classes As String() = {"ewMessage", "ewSuccessMessage", "ewErrorMessage"}
            For i As Integer = 0 To 2
                Dim sMessage As String = Convert.ToString(ew_Session(EW_PROJECT_NAME & keys(i)))
                ' Message_Showing may change the text; if it empties it, nothing is written and
                ' the session value is left as it was.
                Message_Showing(sMessage, types(i))
                If ew_NotEmpty(sMessage) Then
                    ' The message is written as HTML, then cleared so that it shows only once.
                    ew_Write("<p class=""" & classes(i) & """>" & sMessage & "</p>")
                    ew_Session(EW_PROJECT_NAME & keys(i)) = "" ' Clear message
                End If
            Next
        End Sub

        Public PageHeader As String = ""
        Public PageFooter As String = ""

        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' The event may rewrite the header; an empty header writes nothing.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
        End Sub

        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' The event may rewrite the footer; an empty footer writes nothing.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
        End Sub

        ' The page's own URL, ending in "?" or "&"
        Public ReadOnly Property PageUrl() As String
            Get
                ' Callers append parameters directly. With a token it is "page.aspx?t=TableVar&";
                ' without one it is "page.aspx?".
                Dim sUrl As String = ew_CurrentPage() & "?"
                If m_Table.UseTokenInUrl Then sUrl &= "t=" & m_Table.TableVar & "&"
                Return sUrl
            End Get
        End Property

        Public Function IsPageRequest() As Boolean
            ' Without a URL token every request counts as this page's.
            If m_Table.UseTokenInUrl Then
                Dim bResult As Boolean = False
                If ObjForm IsNot Nothing Then bResult = (m_Table.TableVar = ObjForm.GetValue("t"))
                ' Checked after the form value, so a "t" in the query string decides when both are
                ' present.
                If ew_Get("t") <> "" Then bResult = (m_Table.TableVar = ew_Get("t"))
                Return bResult
            End If
            Return True
        End Function

        ' Login and the permissions of the user's level on the table, as the view page checks
        ' them; a user without the permission that the page needs goes to url
        Public Sub CheckSecurity(ByVal allowed As Func(Of Boolean), ByVal url As String)
            ' A new security object replaces any earlier one on the parent page.
            Security = New cAdvancedSecurity(Me)
            ' AutoLogin is tried first; a user who is still not logged in has the URL saved and is
            ' sent to login.aspx, which ends the request.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            ' Loads the user level's permissions for this page's TableName.
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            ' The check runs only after the permissions are loaded. An empty url means the page
            ' continues even when it is not allowed.
            If Not allowed() AndAlso url <> "" Then
                Security.SaveLastUrl()
                Page_Terminate(url)
            End If
            ' The user ID is loaded last, once the checks have passed.
            Security.UserID_Loading()
            Security.LoadUserID()
            Security.UserID_Loaded()
        End Sub

        ' The name that a lookup query gives an ID, or the ID where no row matches, HTML-encoded
        Public Function LookupValue(ByVal sql As String, ByVal value As Object) As Object
            ' An empty value returns DBNull and runs no query.
            If ew_Empty(value) Then Return System.DBNull.Value
            Dim ht As New Hashtable
            ' The query must name its parameter @value.
            ht("@value") = value
            Dim name As Object = Conn.ExecuteScalar(sql, ht)
            ' For example, CompanyID 5 with no Companies row returns "5"; the result is
            ' HTML-encoded either way.
            Return ew_HtmlEncode(IIf(name Is Nothing OrElse IsDBNull(name), value, name))
        End Function

        ' The (value, text) pairs of a lookup, after a blank choice
        Public Function SelectList(ByVal sql As String) As ArrayList
            ' The blank choice is inserted at index 0 of the list that GetRows returned, with
            ' value "" and the PleaseSelect text.
            Dim list As ArrayList = Conn.GetRows(sql)
            Dim first As New System.Collections.Specialized.OrderedDictionary
            first("value") = ""
            first("text") = Language.Phrase("PleaseSelect")
            list.Insert(0, first)
            Return list
        End Function

        ' Read a posted field into the field's current value
        Public Sub LoadFormValue(ByVal fld As cField)
            ' Posted names are "x_" plus FldVar, such as x_CompanyID.
            fld.FormValue = ObjForm.GetValue("x_" & fld.FldVar)
            fld.CurrentValue = fld.FormValue
            ' OldValue changes only when an "o_" value was posted.
            If ObjForm.HasValue("o_" & fld.FldVar) Then fld.OldValue = ObjForm.GetValue("o_" & fld.FldVar)
        End Sub

        ' Add the required-field message of each empty field to msg
        Public Sub CheckRequired(ByRef msg As String, ByVal flds As cField())
            ' Checks FormValue, so LoadFormValue must run first. Each empty field adds one
            ' message, and msg accumulates across calls.
            For Each fld As cField In flds
                If ew_Empty(fld.FormValue) Then ew_AddMessage(msg, Language.Phrase("EnterRequiredField") & " - " & fld.FldCaption)
            Next
        End Sub

        ' Paging
        Public DisplayRecs As Integer
        Public StartRec As Integer
        Public StopRec As Integer
        Public TotalRecs As Integer
        Public RecCnt As Integer
        Public RowCnt As Integer
        Public SearchWhere As String = ""
        Public Recordset As DbDataReader
        Public ExportOptions As cListOptions
        Public Pager As Object

        ' The records per page from the request or the session
        Public Sub SetUpDisplayRecs()
            ' A positive RecPerPage is stored in the session and restarts at record 1; zero, a
            ' negative number or a value that does not convert changes nothing.
            If ew_Get("RecPerPage") <> "" Then
                Dim n As Integer = ew_ConvertToInt(ew_Get("RecPerPage"))
                If n > 0 Then
                    m_Table.RecordsPerPage = n
                    m_Table.StartRecordNumber = 1
                End If
            End If
            ' When the session holds no size, DisplayRecs keeps the caller's default, such as 20.
            If m_Table.RecordsPerPage > 0 Then DisplayRecs = m_Table.RecordsPerPage
        End Sub

        ' The sort from the column header's link, kept in the session
        Public Sub SetUpSortOrder()
            ' Without an order parameter the sort stored in the session stays.
            If ew_Get("order") = "" Then Exit Sub
            ' The field name is matched case-insensitively, and the sort type is upper-cased.
            Dim fld As cField = m_Table.FieldByVar(ew_Get("order"))
            Dim orderType As String = UCase(ew_Get("ordertype"))
            ' An unknown field or a type other than ASC or DESC is ignored; a valid sort restarts
            ' at record 1.
            If fld IsNot Nothing AndAlso (orderType = "ASC" OrElse orderType = "DESC") Then
                m_Table.UpdateSort(fld, orderType)
                m_Table.StartRecordNumber = 1
            End If
        End Sub

        ' The first record of the page from start or pageno, kept in the session
        Public Sub SetUpStartRec()
            ' A zero page size would divide by zero in the arithmetic below.
            If DisplayRecs = 0 Then Exit Sub
            If IsPageRequest() Then
                ' start takes precedence over pageno.
                If ew_Get("start") <> "" AndAlso IsNumeric(ew_Get("start")) Then
                    StartRec = ew_ConvertToInt(ew_Get("start"))
                    m_Table.StartRecordNumber = StartRec
                ElseIf ew_Get("pageno") <> "" AndAlso IsNumeric(ew_Get("pageno")) Then
                    ' Page 3 at 20 rows starts at 41. With 45 rows, the last page starts at
                    ' ((45-1)\20)*20+1 = 41, so page 5 (start 81) is clamped to 41.
                    StartRec = (ew_ConvertToInt(ew_Get("pageno")) - 1) * DisplayRecs + 1
                    If StartRec <= 0 Then
                        StartRec = 1
                    ElseIf StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 Then
                        StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                    End If
                    m_Table.StartRecordNumber = StartRec
                End If
            End If
            ' Read back from the session, so a start set by an earlier request still applies.
            StartRec = m_Table.StartRecordNumber
            If StartRec <= 0 Then
                StartRec = 1
            ElseIf StartRec > TotalRecs Then
                ' A start past the end moves to the last page. With 0 rows, (-1)\20 is 0 and the
                ' start becomes 1. TotalRecs must be set before this runs.
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
            ElseIf (StartRec - 1) Mod DisplayRecs <> 0 Then
                ' Aligns to a page boundary: start 45 at 20 rows becomes 41.
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1
            End If
            m_Table.StartRecordNumber = StartRec
        End Sub

        ' The export parameter, and the printer-friendly link, hidden while exporting
        Public Sub SetupExport(ByVal sKeyUrl As String)
            If ew_Get("export") <> "" Then
                ' The export type comes only from the query string.
                m_Table.Export = ew_Get("export")
            Else
                ' Outside an export, the current URL is stored so that an export can return to it.
                m_Table.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = m_Table.Export
            gsExportFile = m_Table.TableVar
            ExportOptions = New cListOptions
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"
            Dim item As cListOption = ExportOptions.Add("print")
            ' The key part is appended after export=print, for example "...?export=print&ID=7".
            item.Body = "<a href=""" & PageUrl & "export=print" & sKeyUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            ' While exporting, the print link itself is hidden.
            If ew_NotEmpty(m_Table.Export) Then ExportOptions.HideAllOptions()
        End Sub

        Public Sub Page_Terminate(ByVal url As String)
            ' The order is: the unload events, then Page_Redirecting, which may change the URL,
            ' then disposal, then the redirect.
            Page_Unload()
            m_ParentPage.Page_Unloaded()
            Page_Redirecting(url)
            If Conn IsNot Nothing Then Conn.Dispose()
            ' Disposing the table only clears its current filter.
            If m_Table IsNot Nothing Then m_Table.Dispose()
            ' Only a non-empty URL redirects. Response.Redirect ends the request, so code after a
            ' call with a URL does not run.
            If ew_NotEmpty(url) Then
                HttpContext.Current.Response.Clear()
                HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Message Showing event
        Public Overridable Sub Message_Showing(ByRef msg As String, ByVal type As String)

        End Sub

        ' Page Data Rendering event
        Public Overridable Sub Page_DataRendering(ByRef header As String)

        End Sub

        ' Page Data Rendered event
        Public Overridable Sub Page_DataRendered(ByRef footer As String)

        End Sub

        ' Page Load event
        Public Overridable Sub Page_Load()

        End Sub

        ' Page Unload event
        Public Overridable Sub Page_Unload()

        End Sub

        ' Page Redirecting event
        Public Overridable Sub Page_Redirecting(ByRef url As String)

        End Sub
    End Class

    ''' <summary>
    ''' HTML attributes by name, written in the order they were set.
    ''' </summary>
    Public Class cAttributes
        Inherits System.Collections.Specialized.OrderedDictionary

        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder
            For Each key As Object In Keys
                Dim v As String = Convert.ToString(Me(key))
                ' Attributes with empty values are skipped; each kept one starts with a space,
                ' giving "" or something like ' class="x"'.
                If v <> "" Then sb.Append(" " & Convert.ToString(key) & "=""" & ew_HtmlEncode(v) & """")
            Next
            Return sb.ToString()
        End Function
    End Class

    Public Class cUpload
        ''' <summary>
        ''' Starts as DBNull until an upload sets it.
        ''' </summary>
        Public DbValue As Object = DBNull.Value
    End Class

    ''' <summary>
    ''' A field of a table: its values in each form, and the attributes that render it.
    ''' </summary>
    Public Class cField
        Public Table As cTable
        Public FldVar As String
        Public FldName As String
        Public FldExpression As String
        Public FldDefaultErrMsg As String = ""
        Public Visible As Boolean = True
        Public [ReadOnly] As Boolean = False
        ''' <summary>
        ''' The value that rendering and writes use; DbValue, QueryStringValue and LoadFormValue all
        ''' set it.
        ''' </summary>
        Public CurrentValue As Object
        Public OldValue As Object
        Public FormValue As Object
        Public ViewValue As Object
        Public EditValue As Object
        ''' <summary>
        ''' Empty means the field renders without a link.
        ''' </summary>
        Public HrefValue As Object = ""
        Public TooltipValue As Object = ""
        Public ViewCustomAttributes As String = ""
        Public EditCustomAttributes As String = ""
        Public LinkCustomAttributes As String = ""
        Public CustomMsg As String = ""
        Public CellAttrs As New cAttributes
        Public ViewAttrs As New cAttributes
        Public EditAttrs As New cAttributes
        Public LinkAttrs As New cAttributes
        Public Upload As New cUpload
        Public UploadPath As String = EW_UPLOAD_DEST_PATH
        Private m_DbValue As Object

        ''' <summary>
        ''' FldExpression brackets the column name: "Email" becomes "[Email]".
        ''' </summary>
        Public Sub New(ByVal table As cTable, ByVal fldVar As String, ByVal fldName As String)
            Me.Table = table
            Me.FldVar = fldVar
            Me.FldName = fldName
            FldExpression = "[" & fldName & "]"
            ' Registration order is the order of Fields, which LoadDbValues, UpdateSort and
            ' FieldByVar follow.
            table.Fields.Add(Me)
        End Sub

        ' Setting the database value sets the current value
        Public Property DbValue() As Object
            Get
                Return m_DbValue
            End Get
            Set(ByVal v As Object)
                ' Setting the database value also sets CurrentValue; setting CurrentValue alone
                ' leaves DbValue unchanged.
                m_DbValue = v
                CurrentValue = v
            End Set
        End Property

        Public Property QueryStringValue() As Object
            Get
                Return CurrentValue
            End Get
            Set(ByVal v As Object)
                CurrentValue = v
            End Set
        End Property

        ' The master key value kept in the session
        Public Property SessionValue() As Object
            Get
                ' The session key joins the project name, TableVar, FldVar and "_SessionValue".
                Return ew_Session(EW_PROJECT_NAME & "_" & Table.TableVar & "_" & FldVar & "_SessionValue")
            End Get
            Set(ByVal v As Object)
                ew_Session(EW_PROJECT_NAME & "_" & Table.TableVar & "_" & FldVar & "_SessionValue") = v
            End Set
        End Property

        ' The sort order of the field, kept in the session
        Public Property Sort() As String
            Get
                ' Holds "ASC", "DESC" or an empty string, per table and field.
                Return Convert.ToString(ew_Session(EW_PROJECT_NAME & "_" & Table.TableVar & "_" & FldVar & "_Sort"))
            End Get
            Set(ByVal v As String)
                ew_Session(EW_PROJECT_NAME & "_" & Table.TableVar & "_" & FldVar & "_Sort") = v
            End Set
        End Property

        Public ReadOnly Property FldCaption() As String
            Get
                Dim s As String = Table.Language.FieldPhrase(Table.TableVar, FldVar, "FldCaption")
                ' Falls back to the column name when no caption phrase exists.
                Return IIf(s = "", FldName, s)
            End Get
        End Property

        Public ReadOnly Property FldErrMsg() As String
            Get
                Dim s As String = Table.Language.FieldPhrase(Table.TableVar, FldVar, "FldErrMsg")
                ' Falls back to FldDefaultErrMsg when no error phrase exists.
                Return IIf(s = "", FldDefaultErrMsg, s)
            End Get
        End Property

        ' Caption of a value of a check box or option list
        Public Function FldTagCaption(ByVal i As Integer) As String
            ' The phrase key ends in the index, for example FldTagCaption1.
            Return Table.Language.FieldPhrase(Table.TableVar, FldVar, "FldTagCaption" & i)
        End Function

        Public ReadOnly Property ListViewValue() As String
            Get
                ' An empty view value renders as a non-breaking space.
                If ew_Empty(ViewValue) Then Return "&nbsp;"
                Return Convert.ToString(ViewValue)
            End Get
        End Property

        Public ReadOnly Property CellAttributes() As String
            Get
                Return CellAttrs.ToString()
            End Get
        End Property

        Public ReadOnly Property ViewAttributes() As String
            Get
                ' Custom attribute text is appended as it is, after one space.
                Return ViewAttrs.ToString() & IIf(ViewCustomAttributes = "", "", " " & ViewCustomAttributes)
            End Get
        End Property

        Public ReadOnly Property EditAttributes() As String
            Get
                Return EditAttrs.ToString() & IIf(EditCustomAttributes = "", "", " " & EditCustomAttributes)
            End Get
        End Property

        ' The attributes of the field's link; empty when it has no link
        Public ReadOnly Property LinkAttributes() As String
            Get
                ' Without an href, no link attributes are produced.
                If ew_Empty(HrefValue) Then Return ""
                Dim attrs As New cAttributes
                attrs("href") = Convert.ToString(HrefValue)
                For Each key As Object In LinkAttrs.Keys
                    ' A LinkAttrs entry named href replaces the value set above but keeps its
                    ' first position.
                    attrs(key) = LinkAttrs(key)
                Next
                Return attrs.ToString() & IIf(LinkCustomAttributes = "", "", " " & LinkCustomAttributes)
            End Get
        End Property

        Public Sub ResetAttrs()
            ' HrefValue and the custom attribute strings are not reset here.
            CellAttrs.Clear()
            ViewAttrs.Clear()
            EditAttrs.Clear()
            LinkAttrs.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' The base of the table classes: SQL, filters, sorting, URLs and the state of the current
    ''' row.
    ''' </summary>
    Public Class cTable
        Implements IDisposable

        Protected m_Page As AspNetMakerPage
        Public TableVar As String
        Public TableName As String
        Public Fields As New ArrayList
        Public SqlSelect As String
        ''' <summary>
        ''' Used only when the session holds no sort.
        ''' </summary>
        Public SqlOrderBy As String = ""
        ''' <summary>
        ''' Set by each table's constructor after its fields.
        ''' </summary>
        Public KeyFields As cField()
        Public UseTokenInUrl As Boolean = False
        Public Export As String = ""
        Public ExportAll As Boolean = True
        Public CurrentAction As String = ""
        ''' <summary>
        ''' Combined with SqlWhere by SqlFiltered; Dispose clears it.
        ''' </summary>
        Public CurrentFilter As String = ""
        ''' <summary>
        ''' The pages shown treat 1 as a view row.
        ''' </summary>
        Public RowType As Integer
        Public RowAttrs As New cAttributes
        Public CssClass As String = ""
        Public CssStyle As String = ""
        Public GridAddRowCount As Integer = 5
        Public AllowAddDeleteRow As Boolean = True
        Public EventCancelled As Boolean = False
        Public TableCustomInnerHtml As String = ""
        Public UrlPrefix As String

        Public Sub New(ByVal page As AspNetMakerPage, ByVal tableVar As String, ByVal tableName As String)
            m_Page = page
            Me.TableVar = tableVar
            Me.TableName = tableName
            ' The list URL of "Users" is "Userslist.aspx".
            UrlPrefix = tableVar
            ' The default reads the whole table; a subclass may replace it after this runs.
            SqlSelect = "SELECT * FROM [dbo].[" & tableName & "]"
        End Sub

        Public ReadOnly Property Language() As cLanguage
            Get
                Return m_Page.Language
            End Get
        End Property

        Public ReadOnly Property TableCaption() As String
            Get
                Dim s As String = Language.TablePhrase(TableVar, "TblCaption")
                ' Falls back to TableVar when no caption phrase exists.
                Return IIf(s = "", TableVar, s)
            End Get
        End Property

        Private Function SessionKey(ByVal name As String) As String
            ' Session keys are per project and table, so two tables keep separate paging and
            ' sorting.
            Return EW_PROJECT_NAME & "_" & TableVar & "_" & name
        End Function

        Public Property StartRecordNumber() As Integer
            Get
                Return ew_ConvertToInt(ew_Session(SessionKey("start")))
            End Get
            Set(ByVal v As Integer)
                ew_Session(SessionKey("start")) = v
            End Set
        End Property

        Public Property RecordsPerPage() As Integer
            Get
                Return ew_ConvertToInt(ew_Session(SessionKey("RecPerPage")))
            End Get
            Set(ByVal v As Integer)
                ew_Session(SessionKey("RecPerPage")) = v
            End Set
        End Property

        Public Property CurrentMasterTable() As String
            Get
                Return Convert.ToString(ew_Session(SessionKey("MasterTable")))
            End Get
            Set(ByVal v As String)
                ew_Session(SessionKey("MasterTable")) = v
            End Set
        End Property

        Public Property SessionOrderBy() As String
            Get
                Return Convert.ToString(ew_Session(SessionKey("OrderBy")))
            End Get
            Set(ByVal v As String)
                ew_Session(SessionKey("OrderBy")) = v
            End Set
        End Property

        Public Property ExportReturnUrl() As String
            Get
                Return Convert.ToString(ew_Session(SessionKey("ExportReturnUrl")))
            End Get
            Set(ByVal v As String)
                ew_Session(SessionKey("ExportReturnUrl")) = v
            End Set
        End Property

        ' Where an add page returns: the list page
        Public ReadOnly Property ReturnUrl() As String
            Get
                ' Same as ListUrl.
                Return ListUrl
            End Get
        End Property

        Public ReadOnly Property RowAttributes() As String
            Get
                ' Works on a copy, so RowAttrs itself is unchanged.
                Dim attrs As New cAttributes
                For Each key As Object In RowAttrs.Keys
                    attrs(key) = RowAttrs(key)
                Next
                ' CssClass is appended to any class in RowAttrs, while CssStyle replaces the
                ' style.
                If CssClass <> "" Then attrs("class") = ew_AppendClass(Convert.ToString(attrs("class")), CssClass)
                If CssStyle <> "" Then attrs("style") = CssStyle
                Return attrs.ToString()
            End Get
        End Property

        Public Sub ResetAttrs()
            RowAttrs.Clear()
            CssClass = ""
            CssStyle = ""
            For Each fld As cField In Fields
                ' Also resets every field's attributes.
                fld.ResetAttrs()
            Next
        End Sub

        ' The filter on the key fields, with the key values bound as parameters
        Public ReadOnly Property KeyFilter() As String
            Get
                ' For ID 7 this yields "[ID] = @key_ID" and stores @key_ID = 7 in the connection's
                ' parameters on each read. Several keys are joined with AND.
                Dim parts As New ArrayList
                For Each fld As cField In KeyFields
                    parts.Add(fld.FldExpression & " = @key_" & fld.FldVar)
                    ' This side effect is why reading KeyFilter must follow setting the key
                    ' fields' current values.
                    m_Page.Conn.Params("@key_" & fld.FldVar) = fld.CurrentValue
                Next
                Return String.Join(" AND ", CType(parts.ToArray(GetType(String)), String()))
            End Get
        End Property

        ' The key of the current row for a URL, such as "ID=1"
        Public ReadOnly Property KeyUrl() As String
            Get
                Dim parts As New ArrayList
                For Each fld As cField In KeyFields
                    ' For ID 7 this gives "ID=7"; several keys are joined with "&".
                    parts.Add(fld.FldVar & "=" & ew_UrlEncode(fld.CurrentValue))
                Next
                Return String.Join("&", CType(parts.ToArray(GetType(String)), String()))
            End Get
        End Property

        Public Overridable ReadOnly Property SqlWhere() As String
            Get
                ' Empty here; a subclass may return a fixed condition.
                Return ""
            End Get
        End Property

        ' The select statement for the current filter, without the sort
        Public ReadOnly Property SqlFiltered() As String
            Get
                Dim sWhere As String = SqlWhere
                ' With an empty SqlWhere and the filter "0=1", this gives "SELECT ... WHERE
                ' (0=1)"; with both present, "(where) AND (filter)".
                If CurrentFilter <> "" Then sWhere = IIf(sWhere = "", "", "(" & sWhere & ") AND ") & "(" & CurrentFilter & ")"
                Return SqlSelect & IIf(sWhere = "", "", " WHERE " & sWhere)
            End Get
        End Property

        ' The select statement for the current filter and sort
        Public ReadOnly Property SQL() As String
            Get
                ' A sort from the session wins over SqlOrderBy.
                Dim sOrderBy As String = IIf(SessionOrderBy <> "", SessionOrderBy, SqlOrderBy)
                Return SqlFiltered & IIf(sOrderBy = "", "", " ORDER BY " & sOrderBy)
            End Get
        End Property

        ' Set the fields' database values from a row
        Public Sub LoadDbValues(ByVal row As System.Collections.Specialized.OrderedDictionary)
            For Each fld As cField In Fields
                ' Reads each column by FldName; OrderedDictionary returns Nothing for a missing
                ' key, so an absent column leaves the field Nothing.
                fld.DbValue = row(fld.FldName)
            Next
        End Sub

        ' The number of rows of the current filter
        Public Function SelectRecordCount() As Integer
            ' Counts over SqlFiltered rather than SQL, because SQL Server rejects ORDER BY in a
            ' derived table without TOP.
            Return ew_ConvertToInt(m_Page.Conn.ExecuteScalar("SELECT COUNT(*) FROM (" & SqlFiltered & ") AS [ew_count]"))
        End Function

        ' Insert a row of the fields' current values
        Public Sub Insert(ByVal flds As cField())
            Dim names As New ArrayList, params As New ArrayList, ht As New Hashtable
            For Each fld As cField In flds
                names.Add(fld.FldExpression)
                params.Add("@" & fld.FldVar)
                ' Parameters are named "@" plus FldVar and take each field's current value.
                ht("@" & fld.FldVar) = fld.CurrentValue
            Next
            ' Writes go to TableName, not to SqlSelect, so the joined view's inserts target
            ' CompanyApplicationServices.
            m_Page.Conn.Execute("INSERT INTO [dbo].[" & TableName & "] (" & String.Join(", ", CType(names.ToArray(GetType(String)), String())) & ") VALUES (" & String.Join(", ", CType(params.ToArray(GetType(String)), String())) & ")", ht)
        End Sub

        ' Update the fields of the row of the current key
        Public Sub Update(ByVal flds As cField())
            Dim sets As New ArrayList, ht As New Hashtable
            For Each fld As cField In flds
                sets.Add(fld.FldExpression & " = @" & fld.FldVar)
                ht("@" & fld.FldVar) = fld.CurrentValue
            Next
            ' Field values go in ht, while KeyFilter puts the key values into the connection's own
            ' parameters.
            m_Page.Conn.Execute("UPDATE [dbo].[" & TableName & "] SET " & String.Join(", ", CType(sets.ToArray(GetType(String)), String())) & " WHERE " & KeyFilter, ht)
        End Sub

        ' Delete the row of the current key
        Public Sub Delete()
            ' The key comes only from the parameters that KeyFilter binds.
            m_Page.Conn.Execute("DELETE FROM [dbo].[" & TableName & "] WHERE " & KeyFilter)
        End Sub

        ' The link of a column header: the reverse of the field's current sort
        Public Function SortUrl(ByVal fld As cField) As String
            ' Column headers get no link during an action or an export.
            If CurrentAction <> "" OrElse Export <> "" Then Return ""
            ' ASC links to DESC; DESC or no sort links to ASC.
            Return ew_CurrentPage() & "?order=" & ew_UrlEncode(fld.FldVar) & "&ordertype=" & IIf(fld.Sort = "ASC", "DESC", "ASC")
        End Function

        ' Sort by one field; the others lose their sort
        Public Sub UpdateSort(ByVal ofld As cField, ByVal orderType As String)
            For Each fld As cField In Fields
                ' Only the chosen field keeps a sort, for example SessionOrderBy "[DateTime]
                ' DESC"; a field not in Fields clears every sort and leaves SessionOrderBy
                ' unchanged.
                If fld Is ofld Then
                    fld.Sort = orderType
                    SessionOrderBy = fld.FldExpression & " " & orderType
                Else
                    fld.Sort = ""
                End If
            Next
        End Sub

        Public Function FieldByVar(ByVal fldVar As String) As cField
            For Each fld As cField In Fields
                ' Returns the first match, ignoring case; with no match, Nothing.
                If String.Equals(fld.FldVar, fldVar, StringComparison.OrdinalIgnoreCase) Then Return fld
            Next
            Return Nothing
        End Function

        Public ReadOnly Property ListUrl() As String
            Get
                Return UrlPrefix & "list.aspx"
            End Get
        End Property

        Public ReadOnly Property AddUrl() As String
            Get
                Return UrlPrefix & "add.aspx"
            End Get
        End Property

        Public ReadOnly Property EditUrl() As String
            Get
                ' The edit, copy and delete links all use the key of the current values.
                Return UrlPrefix & "edit.aspx?" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property CopyUrl() As String
            Get
                Return UrlPrefix & "add.aspx?" & KeyUrl
            End Get
        End Property

        Public ReadOnly Property DeleteUrl() As String
            Get
                Return UrlPrefix & "delete.aspx?" & KeyUrl
            End Get
        End Property

        ' Row Selecting event
        Public Overridable Sub Row_Selecting(ByRef filter As String)

        End Sub

        ' Row Selected event
        Public Overridable Sub Row_Selected(ByRef row As System.Collections.Specialized.OrderedDictionary)

        End Sub

        ' Row Rendering event
        Public Overridable Sub Row_Rendering()

        End Sub

        ' Row Rendered event
        Public Overridable Sub Row_Rendered()

        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposal only clears the filter, so the object stays usable.
            CurrentFilter = ""
        End Sub
    End Class

End Class
