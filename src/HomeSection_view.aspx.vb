''' <summary>
''' Shows one HomeSection record, chosen by the ID query-string value, as a read-only page with
''' optional export links. The outer page's Page_Load creates the inner page object and makes it the
''' current page, then runs Page_Init and then Page_Main. Page_Init checks login, user level and
''' view permission, reads the export parameters and builds the export option links. Page_Main loads
''' the row by key, copies its columns into the HomeSection table object that both objects share,
''' and formats each field's view value, attributes and links. A missing ID, a missing row or a
''' rejected request goes back to the list page through Page_Terminate, which also runs the unload
''' hooks and disposes the connection and table objects. Messages are kept in session until
''' ShowMessage writes them once.
''' </summary>
Public Class HomeSectionview
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    '
    ' Page class
    '

    Public HomeSection_view As cHomeSection_view

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Initialize page object
        HomeSection_view = New cHomeSection_view(Me)

        ' Active page
        CurrentPage = HomeSection_view

        ' Call Page_Init
        HomeSection_view.Page_Init()

        ' Call Page Load
        Response.Buffer = True
        ' Response.Buffer is set just above, before any output, so that Page_Terminate can later
        ' call Response.Clear and redirect without sending partial HTML.
        ew_Header(False)
        ' Page_Init must run first: it does the login and permission checks and fills
        ' ExportOptions, and Page_Main then loads and renders the record.
        HomeSection_view.Page_Main()

    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Guards the case where Page_Load did not get far enough to create the page object;
        ' Dispose calls Page_Terminate with an empty URL, so no redirect happens at unload.
        If Not HomeSection_view Is Nothing Then
            HomeSection_view.Dispose()
        End If
    End Sub

#End Region

    Public Class cHomeSection_view
        Inherits AspNetMakerPage
        Implements IDisposable

#Region "Page Variables and Ajax Functions"

        Private RsWrk As ArrayList
        ''' <summary>
        ''' Scratch reader and SQL pieces reused by the two user-name lookups in RenderRow; each
        ''' lookup overwrites them and closes the reader before the next one starts.
        ''' </summary>
        Private drWrk As System.Data.Common.DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk As String()
        Private alwrk As ArrayList
        Private odwrk As System.Collections.Specialized.OrderedDictionary
        Private armultiwrk As String()

        '
        ' Message
        '
        Public Property Message() As String
            Get
                ' Reads the pending info message straight from session, so it survives a redirect
                ' until ShowMessage clears it.
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                ' The setter appends rather than replaces. The stored text is empty when nothing
                ' is stored, because Convert.ToString of Nothing is empty. It is combined with the
                ' new value by ew_AddMessage and written back, so two assignments in one request
                ' both remain.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Message") = sMessage
            End Set
        End Property

        Public Property FailureMessage() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Failure_Message"))
            End Get
            Set(ByVal v As String)
                ' Same append-to-session rule as Message, under its own key, so an exception text
                ' from LoadRow is kept alongside any earlier failure text.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMessage
            End Set
        End Property

        Public Property SuccessMessage() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Success_Message"))
            End Get
            Set(ByVal v As String)
                ' Same append rule again, under the success key; Page_Main reads this to decide
                ' whether the NoRecord phrase may be added.
                Dim sMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMessage, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMessage
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Each of the three messages goes through Message_Showing, which can rewrite it by
            ' reference. It is written only when non-empty and is then cleared by writing the
            ' session key directly, since clearing through the setter would append instead of
            ' reset.
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message
            End If
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message
            End If
            ' Failure text is written last, after the info and success paragraphs.
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message
            End If
        End Sub

        ' -----
        Public AddUrl As String = ""
        ''' <summary>
        ''' Export URLs are filled by the constructor and action URLs by RenderRow; any not assigned
        ''' there stay empty strings.
        ''' </summary>
        Public EditUrl As String = ""
        Public CopyUrl As String = ""
        Public DeleteUrl As String = ""
        Public ViewUrl As String = ""
        Public ListUrl As String = ""
        Public ExportPrintUrl As String = ""
        Public ExportHtmlUrl As String = ""
        Public ExportExcelUrl As String = ""
        Public ExportWordUrl As String = ""
        Public ExportXmlUrl As String = ""
        Public ExportCsvUrl As String = ""
        Public ExportPdfUrl As String = ""
        Public InlineAddUrl As String = ""
        Public InlineCopyUrl As String = ""
        Public InlineEditUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public MultiDeleteUrl As String = ""
        Public MultiUpdateUrl As String = ""

        ' Page header and footer
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' The result always ends in ? or &, so callers append name=value pairs directly,
                ' as the constructor does with PageUrl & "export=print".
                Dim sUrl As String = ew_CurrentPage() & "?"
                If HomeSection.UseTokenInUrl Then sUrl &= "t=" & HomeSection.TableVar & "&" ' add page token
                Return sUrl
            End Get
        End Property

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            ' Page_DataRendering may change the header by reference; an empty result writes
            ' nothing.
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>") ' Header exists, display
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' Page_DataRendered gets the same by-reference chance to change the footer before it
            ' is written.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>") ' Footer exists, display
        End Sub

        ' Validate page request
        Public Function IsPageRequest() As Boolean
            If HomeSection.UseTokenInUrl Then
                Dim bResult As Boolean = False
                ' With the token on, a query-string t is checked after the form value and so
                ' overrides it. With neither present, bResult stays False and the request is
                ' rejected.
                If ObjForm IsNot Nothing Then bResult = (HomeSection.TableVar = ObjForm.GetValue("t"))
                If ew_Get("t") <> "" Then bResult = (HomeSection.TableVar = ew_Get("t"))
                Return bResult
            Else
                ' Without a page token every request is accepted.
                Return True
            End If
        End Function

        ' Message Showing event
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)

        End Sub

        ' Page Data Rendering event
        Public Sub Page_DataRendering(ByRef header As String)

        End Sub

        ' Page Data Rendered event
        Public Sub Page_DataRendered(ByRef footer As String)

        End Sub
#End Region

#Region "Page Class"

        ' Page ID
        Public Overloads ReadOnly Property AspNetPage() As HomeSectionview
            Get
                Return DirectCast(m_ParentPage, HomeSectionview)
            End Get
        End Property

        Overloads Property HomeSection() As cHomeSection
            Get
                ' HomeSection and Users are stored on the parent page, so this object and the
                ' outer page share the same table instances.
                Return ParentPage.HomeSection
            End Get
            Set(ByVal cIO As cHomeSection)
                ParentPage.HomeSection = cIO
            End Set
        End Property

        Overloads Property Users() As cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal cIO As cUsers)
                ParentPage.Users = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)

            ' Initialize
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "view"
            m_PageObjName = "HomeSection_view"
            m_PageObjTypeName = "cHomeSection_view"

            ' Initialize language object
            If Language Is Nothing Then
                ' Created only when the parent does not already hold one, so objects built earlier
                ' in the request are reused.
                Language = New cLanguage(Me)
            End If

            ' Initialize table objects
            If HomeSection Is Nothing Then
                HomeSection = New cHomeSection(Me)
            End If
            If Users Is Nothing Then
                ' Same reuse rule for the Users table, which RenderRow's name lookups query
                ' through the shared connection.
                Users = New cUsers(Me)
            End If

            ' Table name (for backward compatibility only)
            m_TableName = "HomeSection"

            ' Initialize table object
            m_Table = HomeSection
            CurrentTable = HomeSection

            ' Initialize URLs
            Dim sKeyUrl As String = ""
            ' With ?ID=12 the key suffix becomes &ID=12 after URL encoding, so ExportPrintUrl ends
            ' in export=print&ID=12 and every export link targets the same record.
            If ew_NotEmpty(ew_Get("ID")) Then
                RecKey("ID") = ew_Get("ID")
                sKeyUrl &= "&ID=" & ew_UrlEncode(RecKey("ID"))
            End If
            ExportPrintUrl = PageUrl & "export=print" & sKeyUrl
            ExportHtmlUrl = PageUrl & "export=html" & sKeyUrl
            ExportExcelUrl = PageUrl & "export=excel" & sKeyUrl
            ExportWordUrl = PageUrl & "export=word" & sKeyUrl
            ExportXmlUrl = PageUrl & "export=xml" & sKeyUrl
            ExportCsvUrl = PageUrl & "export=csv" & sKeyUrl
            ExportPdfUrl = PageUrl & "export=pdf" & sKeyUrl

            ' Open connection
            If Conn Is Nothing Then Conn = New cConnection

            ' Export options
            ExportOptions = New cListOptions
            ' ExportOptions must exist here because Page_Init calls SetupExportOptions, which adds
            ' items to it and reads the export URLs built above.
            ExportOptions.Tag = "span"
            ExportOptions.Separator = "&nbsp;&nbsp;"

        End Sub

#End Region

        ''' <summary>
        ''' Holds the record key by field name. It is filled from the query string in the
        ''' constructor and again in Page_Main, and is serialized into the email export option.
        ''' </summary>
        Public RecKey As Hashtable = New Hashtable
        Public SearchWhere As String = ""
        Public DbMasterFilter As String
        Public DbDetailFilter As String
        Public MasterRecordExists As Boolean
        Public ExportOptions As cListOptions ' Export options
        Public Pager As Object

        '
        ' Page_Init
        '
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' AutoLogin is tried only when the user is not already logged in; if both fail, the
            ' current URL is saved and the page ends with a redirect to the login page.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            ' The user level for this table is loaded between the two permission hooks. Login is
            ' checked again afterwards, then CanView decides whether the user is sent back to the
            ' list page.
            Security.LoadCurrentUserLevel(TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            If Not Security.CanView Then
                Security.SaveLastUrl()
                Page_Terminate("HomeSectionlist.aspx") ' Exit page
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user, still framed by its loading and
            ' loaded hooks.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Get export parameters
            If ew_Get("export") <> "" Then
                ' A query-string export value wins over a posted exporttype. Only a normal,
                ' non-export request records the current URL as ExportReturnUrl.
                HomeSection.Export = ew_Get("export")
            ElseIf ew_Post("exporttype") <> "" Then
                HomeSection.Export = ew_Post("exporttype")
            Else
                HomeSection.ExportReturnUrl = ew_CurrentUrl()
            End If
            gsExport = HomeSection.Export ' Get export parameter, used in header
            gsExportFile = HomeSection.TableVar ' Get export file, used in header
            Dim sExportCharset As String = IIf(ew_NotEmpty("utf-8"), ";charset=utf-8", "")

            ' Add record key to export file name
            If ew_Get("ID") <> "" Then
                ' With ID 7 the file name becomes the table variable followed by _7; the
                ' underscore is added only when a name is already present.
                If gsExportFile <> "" Then gsExportFile &= "_"
                gsExportFile &= ew_Get("ID")
            End If

            ' Setup export options
            SetupExportOptions()

            ' Page Load event
            ParentPage.Page_Loading()

            ' Call Page Load event
            Page_Load()
        End Sub

        '
        ' Class terminate
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs Page_Terminate without a URL, so the unload hooks and disposal happen but no
            ' redirect is issued.
            Page_Terminate("")
        End Sub

        '
        ' Page_Terminate
        '
        Public Sub Page_Terminate(ByVal url As String)

            ' Page unload event
            Page_Unload()
            ' The page and parent unload hooks run while the connection and tables are still open.
            ' Page_Redirecting may then rewrite url by reference before it is used, and only after
            ' that are the connection and table objects disposed.
            ParentPage.Page_Unloaded()

            ' Page Redirecting event
            Page_Redirecting(url)

            ' Close connection
            Conn.Dispose()

            ' Dispose table objects
            HomeSection.Dispose()

            ' Users
            Users.Dispose()
            ' Go to URL if specified
            If ew_NotEmpty(url) Then
                ' Response.Clear drops the buffered output so the redirect response is not mixed
                ' with partial page HTML.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        '
        ' Page main
        '
        Public Sub Page_Main()
            Dim sReturnUrl As String = ""
            Dim bMatchRecord As Boolean = False
            If IsPageRequest() Then ' Validate request
                If ew_Get("ID") <> "" Then
                    ' The ID goes onto the field as a query-string value and is copied back into
                    ' RecKey, so LoadRow's key filter and the email export key use the same value.
                    HomeSection.ID.QueryStringValue = ew_Get("ID")
                    RecKey("ID") = HomeSection.ID.QueryStringValue
                Else
                    ' No ID means there is no record to show, so the list page becomes the return
                    ' target.
                    sReturnUrl = "HomeSectionlist.aspx" ' Return to list
                End If

                ' Get action
                HomeSection.CurrentAction = "I" ' Display form
                Select Case HomeSection.CurrentAction
                    Case "I" ' Get a record to display
                        ' An exception while reading becomes the failure message. The NoRecord phrase is
                        ' added only when no other success or failure message is pending, so it
                        ' does not stack on an earlier message.
                        If Not LoadRow() Then ' Load record based on key
                            If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                                FailureMessage = Language.Phrase("NoRecord") ' No record found
                            End If
                            sReturnUrl = "HomeSectionlist.aspx" ' No matching record, return to list
                        End If
                End Select
            Else
                sReturnUrl = "HomeSectionlist.aspx" ' Not page request, return to list
            End If
            ' A return URL from a missing ID, a missing row or a rejected request ends the page
            ' here through Page_Terminate. Rendering below works on whatever LoadRow copied into
            ' HomeSection.
            If sReturnUrl <> "" Then
                Page_Terminate(sReturnUrl)
            End If

            ' Render row
            HomeSection.RowType = 1 ' View row
            ' Row type 1 selects the view branch of RenderRow; attributes are reset first so
            ' nothing left from an earlier render carries over.
            HomeSection.ResetAttrs()
            RenderRow()
        End Sub

        ''' <summary>
        ''' Paging counters read and set by SetUpStartRec; a DisplayRecs of zero makes it return at
        ''' once.
        ''' </summary>
        Public DisplayRecs As Integer
        Public StartRec As Integer
        Public StopRec As Integer
        Public TotalRecs As Integer
        Public RecRange As Integer
        Public RecCnt As Integer

        ' Setup starting record position
        Public Sub SetUpStartRec()

            ' Exit if DisplayRecs = 0
            If DisplayRecs = 0 Then
                Exit Sub
            End If
            If IsPageRequest() Then ' Validate request
                If ew_Get("start") <> "" AndAlso IsNumeric(ew_Get("start")) Then
                    StartRec = ew_ConvertToInt(ew_Get("start"))
                    ' An explicit start record is stored as given and normalized by the checks
                    ' below.
                    HomeSection.StartRecordNumber = StartRec
                ElseIf ew_Get("pageno") <> "" AndAlso IsNumeric(ew_Get("pageno")) Then
                    Dim nPageNo As Integer = ew_ConvertToInt(ew_Get("pageno"))
                    ' Take DisplayRecs 10 and TotalRecs 35. Pageno 5 gives 41, which is clamped to
                    ' the last page start ((35 - 1) \ 10) * 10 + 1 = 31. Pageno 0 gives -9 and is
                    ' raised to 1.
                    StartRec = (nPageNo - 1) * DisplayRecs + 1
                    If StartRec <= 0 Then
                        StartRec = 1
                    ElseIf StartRec >= ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 Then
                        StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1
                    End If
                    HomeSection.StartRecordNumber = StartRec
                End If
            End If
            ' Whether or not the query string set it, the stored start record is read back and
            ' normalized below.
            StartRec = HomeSection.StartRecordNumber

            ' Check if correct start record counter
            If StartRec <= 0 Then ' Avoid invalid start record counter
                StartRec = 1 ' Reset start record counter
                HomeSection.StartRecordNumber = StartRec
            ElseIf StartRec > TotalRecs Then ' Avoid starting record > total records
                ' With 35 records and 10 per page, start=50 is beyond the total and moves to 31,
                ' the first record of the last page.
                StartRec = ((TotalRecs - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to last page first record
                HomeSection.StartRecordNumber = StartRec
            ElseIf (StartRec - 1) Mod DisplayRecs <> 0 Then
                StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1 ' Point to page boundary
                HomeSection.StartRecordNumber = StartRec
            End If
        End Sub

        ' Load row based on key values
        Public Function LoadRow() As Boolean
            Dim rs As System.Data.Common.DbDataReader = Nothing
            ' KeyFilter is built from the key set in Page_Main. Row_Selecting receives it by
            ' reference and may change it before it is stored as CurrentFilter and the SQL text is
            ' read.
            Dim sFilter As String = HomeSection.KeyFilter
            HomeSection.Row_Selecting(sFilter)

            ' Call Row Selecting event
            HomeSection.CurrentFilter = sFilter
            Dim sSql As String = HomeSection.SQL
            Try
                ' Only the first row is read, and an empty result returns False so Page_Main can
                ' add the NoRecord message. The Finally block closes the temporary reader on every
                ' path, including the early return and an exception whose text becomes
                ' FailureMessage.
                rs = Conn.GetTempDataReader(sSql)
                If Not rs.Read Then
                    Return False
                End If
                LoadRowValues(rs) ' Load row values
            Catch ex As Exception
                FailureMessage = ex.Message
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try
            Return True
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As System.Data.Common.DbDataReader)
            ' A null reader leaves all fields untouched. Otherwise Row_Selected gets the row
            ' dictionary before its values are copied into the field objects.
            If dr Is Nothing Then Exit Sub
            Dim row As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)
            HomeSection.Row_Selected(row)
                HomeSection.ID.DbValue = row("ID")
                HomeSection.Position.DbValue = row("Position")
                HomeSection.Title_AR.DbValue = row("Title_AR")
                HomeSection.Title_EN.DbValue = row("Title_EN")
                ' The photo column goes into the upload helper's DbValue, which RenderRow reads
                ' for both the view value and the link.
                HomeSection.Photo.Upload.DbValue = row("Photo")
                HomeSection.Caption_AR.DbValue = row("Caption_AR")
                HomeSection.Caption_EN.DbValue = row("Caption_EN")
                HomeSection.Description_AR.DbValue = row("Description_AR")
                HomeSection.Description_EN.DbValue = row("Description_EN")
                HomeSection.LinkAR.DbValue = row("LinkAR")
                HomeSection.LinkEN.DbValue = row("LinkEN")
                HomeSection.BootStrapIcon.DbValue = row("BootStrapIcon")
                HomeSection.Sort_AR.DbValue = row("Sort_AR")
                HomeSection.Sort_EN.DbValue = row("Sort_EN")
                ' Bit columns are normalized to the strings 1 and 0 because RenderRow compares
                ' CurrentValue against "1" when choosing the flag captions.
                HomeSection.Show_AR.DbValue = IIf(ew_ConvertToBool(row("Show_AR")), "1", "0")
                HomeSection.Show_EN.DbValue = IIf(ew_ConvertToBool(row("Show_EN")), "1", "0")
                HomeSection.Special_AR.DbValue = IIf(ew_ConvertToBool(row("Special_AR")), "1", "0")
                HomeSection.Special_EN.DbValue = IIf(ew_ConvertToBool(row("Special_EN")), "1", "0")
                HomeSection.UserID_Add.DbValue = row("UserID_Add")
                HomeSection.Date_Add.DbValue = row("Date_Add")
                HomeSection.UserID_Edit.DbValue = row("UserID_Edit")
                HomeSection.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()

            ' Initialize URLs
            AddUrl = HomeSection.AddUrl
            ' Action URLs are copied from the table object before Row_Rendering runs and before
            ' any field is formatted.
            EditUrl = HomeSection.EditUrl
            CopyUrl = HomeSection.CopyUrl
            DeleteUrl = HomeSection.DeleteUrl
            ListUrl = HomeSection.ListUrl

            ' Call Row_Rendering event
            HomeSection.Row_Rendering()

            ' Common render codes for all row types
            '
            ' Render row based on row type
            '

            If HomeSection.RowType = 1 Then
                ' View row

                ' Position
                HomeSection.Position.ViewValue = HomeSection.Position.CurrentValue
                HomeSection.Position.ViewCustomAttributes = ""

                ' Title_AR
                HomeSection.Title_AR.ViewValue = HomeSection.Title_AR.CurrentValue
                HomeSection.Title_AR.ViewCustomAttributes = ""

                ' Title_EN
                HomeSection.Title_EN.ViewValue = HomeSection.Title_EN.CurrentValue
                HomeSection.Title_EN.ViewCustomAttributes = ""

                ' Photo
                If Not IsDBNull(HomeSection.Photo.Upload.DbValue) Then
                    ' A DBNull photo gives an empty view value here and an empty link further
                    ' down.
                    HomeSection.Photo.ViewValue = HomeSection.Photo.Upload.DbValue
                Else
                    HomeSection.Photo.ViewValue = ""
                End If
                HomeSection.Photo.ViewCustomAttributes = ""

                ' Caption_AR
                HomeSection.Caption_AR.ViewValue = HomeSection.Caption_AR.CurrentValue
                HomeSection.Caption_AR.ViewCustomAttributes = ""

                ' Caption_EN
                HomeSection.Caption_EN.ViewValue = HomeSection.Caption_EN.CurrentValue
                HomeSection.Caption_EN.ViewCustomAttributes = ""

                ' Description_AR
                HomeSection.Description_AR.ViewValue = HomeSection.Description_AR.CurrentValue
                HomeSection.Description_AR.ViewCustomAttributes = ""

                ' Description_EN
                HomeSection.Description_EN.ViewValue = HomeSection.Description_EN.CurrentValue
                HomeSection.Description_EN.ViewCustomAttributes = ""

                ' LinkAR
                HomeSection.LinkAR.ViewValue = HomeSection.LinkAR.CurrentValue
                HomeSection.LinkAR.ViewCustomAttributes = ""

                ' LinkEN
                HomeSection.LinkEN.ViewValue = HomeSection.LinkEN.CurrentValue
                HomeSection.LinkEN.ViewCustomAttributes = ""

                ' BootStrapIcon
                HomeSection.BootStrapIcon.ViewValue = HomeSection.BootStrapIcon.CurrentValue
                HomeSection.BootStrapIcon.ViewCustomAttributes = ""

                ' Sort_AR
                HomeSection.Sort_AR.ViewValue = HomeSection.Sort_AR.CurrentValue
                HomeSection.Sort_AR.ViewCustomAttributes = ""

                ' Sort_EN
                HomeSection.Sort_EN.ViewValue = HomeSection.Sort_EN.CurrentValue
                HomeSection.Sort_EN.ViewCustomAttributes = ""

                ' Show_AR
                If Convert.ToString(HomeSection.Show_AR.CurrentValue) = "1" Then
                    ' A value of 1 shows tag caption 1 if one is defined, else Y. Anything else,
                    ' including null or 0, shows caption 2 or N, and the other three flags follow
                    ' the same rule.
                    HomeSection.Show_AR.ViewValue = IIf(HomeSection.Show_AR.FldTagCaption(1) <> "", HomeSection.Show_AR.FldTagCaption(1), "Y")
                Else
                    HomeSection.Show_AR.ViewValue = IIf(HomeSection.Show_AR.FldTagCaption(2) <> "", HomeSection.Show_AR.FldTagCaption(2), "N")
                End If
                HomeSection.Show_AR.ViewCustomAttributes = ""

                ' Show_EN
                If Convert.ToString(HomeSection.Show_EN.CurrentValue) = "1" Then
                    HomeSection.Show_EN.ViewValue = IIf(HomeSection.Show_EN.FldTagCaption(1) <> "", HomeSection.Show_EN.FldTagCaption(1), "Y")
                Else
                    HomeSection.Show_EN.ViewValue = IIf(HomeSection.Show_EN.FldTagCaption(2) <> "", HomeSection.Show_EN.FldTagCaption(2), "N")
                End If
                HomeSection.Show_EN.ViewCustomAttributes = ""

                ' Special_AR
                If Convert.ToString(HomeSection.Special_AR.CurrentValue) = "1" Then
                    HomeSection.Special_AR.ViewValue = IIf(HomeSection.Special_AR.FldTagCaption(1) <> "", HomeSection.Special_AR.FldTagCaption(1), "Y")
                Else
                    HomeSection.Special_AR.ViewValue = IIf(HomeSection.Special_AR.FldTagCaption(2) <> "", HomeSection.Special_AR.FldTagCaption(2), "N")
                End If
                HomeSection.Special_AR.ViewCustomAttributes = ""

                ' Special_EN
                If Convert.ToString(HomeSection.Special_EN.CurrentValue) = "1" Then
                    HomeSection.Special_EN.ViewValue = IIf(HomeSection.Special_EN.FldTagCaption(1) <> "", HomeSection.Special_EN.FldTagCaption(1), "Y")
                Else
                    HomeSection.Special_EN.ViewValue = IIf(HomeSection.Special_EN.FldTagCaption(2) <> "", HomeSection.Special_EN.FldTagCaption(2), "N")
                End If
                HomeSection.Special_EN.ViewCustomAttributes = ""

                ' UserID_Add
                If ew_NotEmpty(HomeSection.UserID_Add.CurrentValue) Then
                    ' Shows the adding user's FullName in place of the stored UserID. The filter
                    ' is wrapped in parentheses and joined with WHERE, so the query reads SELECT
                    ' [FullName] FROM [dbo].[Users] WHERE ([UserID] = '...'), with the value
                    ' passed through ew_AdjustSql first.
                    sFilterWrk = "[UserID] = '" & ew_AdjustSql(HomeSection.UserID_Add.CurrentValue) & "'"
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then
                        sSqlWrk &= " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        ' Only the first matching row is used and its name is HTML-encoded. With
                        ' no match the raw ID is shown, and the reader is closed before the next
                        ' lookup reuses drWrk.
                        HomeSection.UserID_Add.ViewValue = ew_HtmlEncode(drWrk("FullName"))
                    Else
                        HomeSection.UserID_Add.ViewValue = HomeSection.UserID_Add.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    ' An empty user ID shows as DBNull rather than an empty string.
                    HomeSection.UserID_Add.ViewValue = System.DBNull.Value
                End If
                HomeSection.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                HomeSection.Date_Add.ViewValue = HomeSection.Date_Add.CurrentValue
                ' The raw value is copied first and then replaced by its formatted form; Date_Edit
                ' below uses the same format code.
                HomeSection.Date_Add.ViewValue = ew_FormatDateTime(HomeSection.Date_Add.ViewValue, 11)
                HomeSection.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                If ew_NotEmpty(HomeSection.UserID_Edit.CurrentValue) Then
                    ' Same lookup as UserID_Add, using the editing user's ID and the same
                    ' fallbacks.
                    sFilterWrk = "[UserID] = '" & ew_AdjustSql(HomeSection.UserID_Edit.CurrentValue) & "'"
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then
                        sSqlWrk &= " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        HomeSection.UserID_Edit.ViewValue = ew_HtmlEncode(drWrk("FullName"))
                    Else
                        HomeSection.UserID_Edit.ViewValue = HomeSection.UserID_Edit.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    HomeSection.UserID_Edit.ViewValue = System.DBNull.Value
                End If
                HomeSection.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                HomeSection.Date_Edit.ViewValue = HomeSection.Date_Edit.CurrentValue
                HomeSection.Date_Edit.ViewValue = ew_FormatDateTime(HomeSection.Date_Edit.ViewValue, 11)
                HomeSection.Date_Edit.ViewCustomAttributes = ""

                '
                '  View  Row
                '

                ' Position
                HomeSection.Position.LinkCustomAttributes = ""
                HomeSection.Position.HrefValue = ""
                HomeSection.Position.TooltipValue = ""

                ' Title_AR
                HomeSection.Title_AR.LinkCustomAttributes = ""
                HomeSection.Title_AR.HrefValue = ""
                HomeSection.Title_AR.TooltipValue = ""

                ' Title_EN
                HomeSection.Title_EN.LinkCustomAttributes = ""
                HomeSection.Title_EN.HrefValue = ""
                HomeSection.Title_EN.TooltipValue = ""

                ' Photo
                HomeSection.Photo.LinkCustomAttributes = ""
                If Not IsDBNull(HomeSection.Photo.Upload.DbValue) Then
                    ' The link is the upload folder path followed by the file name, taken from the
                    ' view value or, when that is empty, the current value. The target attribute
                    ' opens it in a new window.
                    HomeSection.Photo.HrefValue = ew_UploadPathEx(False, HomeSection.Photo.UploadPath) & IIf(ew_NotEmpty(HomeSection.Photo.ViewValue), Convert.ToString(HomeSection.Photo.ViewValue), Convert.ToString(HomeSection.Photo.CurrentValue)) ' Add prefix/suffix
                    HomeSection.Photo.LinkAttrs("target") = "_blank" ' Add target
                    If HomeSection.Export <> "" Then HomeSection.Photo.HrefValue = ew_ConvertFullUrl(Convert.ToString(HomeSection.Photo.HrefValue)) ' Convert to full URL
                Else
                    ' No photo, no link.
                    HomeSection.Photo.HrefValue = ""
                End If
                HomeSection.Photo.TooltipValue = ""

                ' Caption_AR
                HomeSection.Caption_AR.LinkCustomAttributes = ""
                HomeSection.Caption_AR.HrefValue = ""
                HomeSection.Caption_AR.TooltipValue = ""

                ' Caption_EN
                HomeSection.Caption_EN.LinkCustomAttributes = ""
                HomeSection.Caption_EN.HrefValue = ""
                HomeSection.Caption_EN.TooltipValue = ""

                ' Description_AR
                HomeSection.Description_AR.LinkCustomAttributes = ""
                HomeSection.Description_AR.HrefValue = ""
                HomeSection.Description_AR.TooltipValue = ""

                ' Description_EN
                HomeSection.Description_EN.LinkCustomAttributes = ""
                HomeSection.Description_EN.HrefValue = ""
                HomeSection.Description_EN.TooltipValue = ""

                ' LinkAR
                HomeSection.LinkAR.LinkCustomAttributes = ""
                HomeSection.LinkAR.HrefValue = ""
                HomeSection.LinkAR.TooltipValue = ""

                ' LinkEN
                HomeSection.LinkEN.LinkCustomAttributes = ""
                HomeSection.LinkEN.HrefValue = ""
                HomeSection.LinkEN.TooltipValue = ""

                ' BootStrapIcon
                HomeSection.BootStrapIcon.LinkCustomAttributes = ""
                HomeSection.BootStrapIcon.HrefValue = ""
                HomeSection.BootStrapIcon.TooltipValue = ""

                ' Sort_AR
                HomeSection.Sort_AR.LinkCustomAttributes = ""
                HomeSection.Sort_AR.HrefValue = ""
                HomeSection.Sort_AR.TooltipValue = ""

                ' Sort_EN
                HomeSection.Sort_EN.LinkCustomAttributes = ""
                HomeSection.Sort_EN.HrefValue = ""
                HomeSection.Sort_EN.TooltipValue = ""

                ' Show_AR
                HomeSection.Show_AR.LinkCustomAttributes = ""
                HomeSection.Show_AR.HrefValue = ""
                HomeSection.Show_AR.TooltipValue = ""

                ' Show_EN
                HomeSection.Show_EN.LinkCustomAttributes = ""
                HomeSection.Show_EN.HrefValue = ""
                HomeSection.Show_EN.TooltipValue = ""

                ' Special_AR
                HomeSection.Special_AR.LinkCustomAttributes = ""
                HomeSection.Special_AR.HrefValue = ""
                HomeSection.Special_AR.TooltipValue = ""

                ' Special_EN
                HomeSection.Special_EN.LinkCustomAttributes = ""
                HomeSection.Special_EN.HrefValue = ""
                HomeSection.Special_EN.TooltipValue = ""

                ' UserID_Add
                HomeSection.UserID_Add.LinkCustomAttributes = ""
                HomeSection.UserID_Add.HrefValue = ""
                HomeSection.UserID_Add.TooltipValue = ""

                ' Date_Add
                HomeSection.Date_Add.LinkCustomAttributes = ""
                HomeSection.Date_Add.HrefValue = ""
                HomeSection.Date_Add.TooltipValue = ""

                ' UserID_Edit
                HomeSection.UserID_Edit.LinkCustomAttributes = ""
                HomeSection.UserID_Edit.HrefValue = ""
                HomeSection.UserID_Edit.TooltipValue = ""

                ' Date_Edit
                HomeSection.Date_Edit.LinkCustomAttributes = ""
                HomeSection.Date_Edit.HrefValue = ""
                HomeSection.Date_Edit.TooltipValue = ""
            End If

            ' Call Row Rendered event
            If HomeSection.RowType <> 6 Then
                HomeSection.Row_Rendered()
            End If
        End Sub

        '
        ' Setup export options
        '
        Public Sub SetupExportOptions()
            Dim item As cListOption
            ' Only the print link is visible. The other formats and email are registered but
            ' hidden, and each link uses the URLs built in the constructor, which carry the record
            ' key.
            item = ExportOptions.Add("print")
            item.Body = "<a href=""" & ExportPrintUrl & """>" & Language.Phrase("PrinterFriendly") & "</a>"
            item.Visible = True

            ' Export to Excel
            item = ExportOptions.Add("excel")
            item.Body = "<a href=""" & ExportExcelUrl & """>" & Language.Phrase("ExportToExcel") & "</a>"
            item.Visible = False

            ' Export to Word
            item = ExportOptions.Add("word")
            item.Body = "<a href=""" & ExportWordUrl & """>" & Language.Phrase("ExportToWord") & "</a>"
            item.Visible = False

            ' Export to Html
            item = ExportOptions.Add("html")
            item.Body = "<a href=""" & ExportHtmlUrl & """>" & Language.Phrase("ExportToHtml") & "</a>"
            item.Visible = False

            ' Export to Xml
            item = ExportOptions.Add("xml")
            item.Body = "<a href=""" & ExportXmlUrl & """>" & Language.Phrase("ExportToXml") & "</a>"
            item.Visible = False

            ' Export to Csv
            item = ExportOptions.Add("csv")
            item.Body = "<a href=""" & ExportCsvUrl & """>" & Language.Phrase("ExportToCsv") & "</a>"
            item.Visible = False

            ' Export to Pdf
            item = ExportOptions.Add("pdf")
            item.Body = "<a href=""" & ExportPdfUrl & """>" & Language.Phrase("ExportToPDF") & "</a>"
            item.Visible = False

            ' Export to Email
            item = ExportOptions.Add("email")
            ' The email option embeds RecKey as a JSON attribute so the dialog receives the
            ' current record's key.
            item.Body = "<a name=""emf_HomeSection"" id=""emf_HomeSection"" href=""javascript:void(0)"" onclick=""ew_EmailDialogShow({lnk:'emf_HomeSection',hdr:ewLanguage.Phrase('ExportToEmail'),key:" & ew_ArrayToJsonAttr(RecKey) & ",sel:false})"">" & Language.Phrase("ExportToEmail") & "</a>"
            item.Visible = False

            ' Hide options for export
            If ew_NotEmpty(HomeSection.Export) Then
                ' When the page is itself being exported, all options are hidden so the exported
                ' output carries no export links.
                ExportOptions.HideAllOptions()
            End If
        End Sub

        Public Sub ExportPDF(ByVal html As String)
            ' Deletes temporary images, writes a plain notice and ends the response; no PDF is
            ' produced here.
            ew_DeleteTmpImages()
            ew_Write("Missing PDF Export extension.")
            ew_End()
        End Sub

        ' Page Load event
        Public Sub Page_Load()

        End Sub

        ' Page Unload event
        Public Sub Page_Unload()

        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)

        End Sub

    End Class
End Class
