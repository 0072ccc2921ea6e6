''' <summary>
''' Shows one company's subscription to an application service, read from the joined view and chosen
''' by the ID in the query string. Page_Load builds the page object and makes it the current page.
''' It then runs Page_Init for the login, permission and export setup, and then Page_Main, which
''' loads the row through LoadRow and formats it in RenderRow. The table object, language,
''' connection and security live on the parent page and are reached through it. A missing ID, or a
''' row that cannot be loaded, sends the user back to the list page, and Page_Unload finishes with
''' Page_Terminate.
''' </summary>
Public Class Cus_View_CompanyApplicationServicesview
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    ''' <summary>
    ''' Created anew in each Page_Load; Page_Unload tests it for Nothing before calling into it.
    ''' </summary>
    Public Cus_View_CompanyApplicationServices_view As cCus_View_CompanyApplicationServices_view

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The constructor links the page object to this page, so it must run before any call that
        ' reads the shared language, connection or table.
        Cus_View_CompanyApplicationServices_view = New cCus_View_CompanyApplicationServices_view(Me)
        CurrentPage = Cus_View_CompanyApplicationServices_view
        Cus_View_CompanyApplicationServices_view.Page_Init()
        ' Buffering lets Page_Terminate clear what has been written so far before it redirects.
        Response.Buffer = True
        ew_Header(False)
        ' Runs only when Page_Init did not redirect, because Response.Redirect ends the request.
        Cus_View_CompanyApplicationServices_view.Page_Main()
    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Cus_View_CompanyApplicationServices_view Is Nothing Then
            ' An empty URL makes Page_Terminate raise the unload events and dispose the connection
            ' and table without redirecting.
            Cus_View_CompanyApplicationServices_view.Page_Terminate("")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This is the page object for viewing one subscription of a company to an application
    ''' service, chosen by the ID in the query string.
    ''' </summary>
    Public Class cCus_View_CompanyApplicationServices_view
        Inherits AspNetMakerPage

        ''' <summary>
        ''' Filled by RenderRow from the table object, for the page's edit and back-to-list links.
        ''' </summary>
        Public EditUrl As String = ""
        Public ListUrl As String = ""
        ''' <summary>
        ''' Holds the record key taken from the query string, under the name ID.
        ''' </summary>
        Public RecKey As Hashtable = New Hashtable

        ''' <summary>
        ''' Reads and writes the table object stored on the parent page, so every object of the same
        ''' parent page sees one instance.
        ''' </summary>
        Overloads Property Cus_View_CompanyApplicationServices() As cCus_View_CompanyApplicationServices
            Get
                Return ParentPage.Cus_View_CompanyApplicationServices
            End Get
            Set(ByVal cIO As cCus_View_CompanyApplicationServices)
                ParentPage.Cus_View_CompanyApplicationServices = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' Set first, because Language, Conn and CurrentTable read through the parent page and
            ' would fail without it.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "view"
            m_PageObjName = "Cus_View_CompanyApplicationServices_view"
            m_PageObjTypeName = "cCus_View_CompanyApplicationServices_view"
            ' Each shared object is created only when the parent page does not already hold one.
            If Language Is Nothing Then Language = New cLanguage(Me)
            If Cus_View_CompanyApplicationServices Is Nothing Then Cus_View_CompanyApplicationServices = New cCus_View_CompanyApplicationServices(Me)
            ' m_TableName names the table for the permission lookup in CheckSecurity; m_Table is
            ' what export setup and Page_Terminate work on.
            m_TableName = "Cus_View_CompanyApplicationServices"
            m_Table = Cus_View_CompanyApplicationServices
            CurrentTable = Cus_View_CompanyApplicationServices
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' A logged-in user without view permission on this table is sent to the list page.
            CheckSecurity(Function() Security.CanView, "Cus_View_CompanyApplicationServiceslist.aspx")
            ' The key goes into the printer-friendly link: ID 7 adds "&ID=7", so the print view
            ' opens the same record; with no ID nothing is added.
            SetupExport(IIf(ew_Get("ID") <> "", "&ID=" & ew_UrlEncode(ew_Get("ID")), ""))
            ' The parent page's loading hook runs before this object's own Page_Load event.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        '
        ' Page main
        '
        Public Sub Page_Main()
            Dim sReturnUrl As String = ""
            If ew_Get("ID") <> "" Then
                ' Setting the query-string value sets the key field's current value, which
                ' KeyFilter then binds in LoadRow.
                Cus_View_CompanyApplicationServices.ID.QueryStringValue = ew_Get("ID")
                RecKey("ID") = ew_Get("ID")
                If Not LoadRow() Then
                    ' NoRecord is added only when no other message is waiting, so an error text
                    ' from LoadRow is not followed by a second message.
                    If ew_Empty(SuccessMessage) AndAlso ew_Empty(FailureMessage) Then
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                    End If
                    sReturnUrl = "Cus_View_CompanyApplicationServiceslist.aspx"
                End If
            Else
                sReturnUrl = "Cus_View_CompanyApplicationServiceslist.aspx"
            End If
            ' A redirect ends the request, so the rendering below runs only when a row was loaded.
            If sReturnUrl <> "" Then Page_Terminate(sReturnUrl)
            Cus_View_CompanyApplicationServices.RowType = 1 ' View row
            ' Clears the attributes of the row and of every field before they are rendered again.
            Cus_View_CompanyApplicationServices.ResetAttrs()
            RenderRow()
        End Sub

        ' Load row based on key values
        Public Function LoadRow() As Boolean
            ' Reading KeyFilter also binds the key into the connection's parameters; for example,
            ' "[ID] = @key_ID" with @key_ID set to the ID.
            Dim sFilter As String = Cus_View_CompanyApplicationServices.KeyFilter
            ' The Row_Selecting event may rewrite the filter before it becomes the current filter.
            Cus_View_CompanyApplicationServices.Row_Selecting(sFilter)
            Cus_View_CompanyApplicationServices.CurrentFilter = sFilter
            Try
                Dim rs As DbDataReader = Conn.GetTempDataReader(Cus_View_CompanyApplicationServices.SQL)
                ' An empty result returns False without a message; Page_Main then adds NoRecord.
                If Not rs.Read Then Return False
                Dim row As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(rs)
                Cus_View_CompanyApplicationServices.Row_Selected(row)
                Cus_View_CompanyApplicationServices.LoadDbValues(row)
                ' Replaces the loaded values so that RenderRow can compare them with "1": a true
                ' IsActive becomes "1" and shows Y, anything else becomes "0" and shows N.
                Cus_View_CompanyApplicationServices.IsActive.DbValue = IIf(ew_ConvertToBool(row("IsActive")), "1", "0")
                Cus_View_CompanyApplicationServices.IsPaid.DbValue = IIf(ew_ConvertToBool(row("IsPaid")), "1", "0")
            Catch ex As Exception
                ' A query failure becomes the failure message and counts as no row.
                FailureMessage = ex.Message
                Return False
            Finally
                ' Runs on every path, including the early Return False, so the temporary reader is
                ' always closed.
                Conn.CloseTempDataReader()
            End Try
            Return True
        End Function

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()
            ' EditUrl carries the key, for example "...edit.aspx?ID=7"; ListUrl does not.
            EditUrl = Cus_View_CompanyApplicationServices.EditUrl
            ListUrl = Cus_View_CompanyApplicationServices.ListUrl
            Cus_View_CompanyApplicationServices.Row_Rendering()
            If Cus_View_CompanyApplicationServices.RowType = 1 Then
                With Cus_View_CompanyApplicationServices
                    ' Each lookup shows the name for the stored ID; an ID with no matching row
                    ' shows the ID itself, and an empty ID yields DBNull.
                    .CompanyID.ViewValue = LookupValue("SELECT [CompanyName] FROM [dbo].[Companies] WHERE [CompanyID] = @value", .CompanyID.CurrentValue)
                    .ApplicationID.ViewValue = LookupValue("SELECT [ApplicationName] FROM [dbo].[Applications] WHERE [ApplicationID] = @value", .ApplicationID.CurrentValue)
                    .ApplicationServiceID.ViewValue = LookupValue("SELECT [ServiceName] FROM [dbo].[ApplicationServices] WHERE [ApplicationServiceID] = @value", .ApplicationServiceID.CurrentValue)
                    ' The period's dates use format 7, while the add and edit times below use 11.
                    .FromDate.ViewValue = ew_FormatDateTime(.FromDate.CurrentValue, 7)
                    .ToDate.ViewValue = ew_FormatDateTime(.ToDate.CurrentValue, 7)
                    .IsActive.ViewValue = IIf(Convert.ToString(.IsActive.CurrentValue) = "1", "Y", "N")
                    .IsPaid.ViewValue = IIf(Convert.ToString(.IsPaid.CurrentValue) = "1", "Y", "N")
                    .zEmail.ViewValue = .zEmail.CurrentValue
                    ' A mailto link is made only when an address is present; an empty HrefValue
                    ' makes LinkAttributes return nothing.
                    .zEmail.HrefValue = IIf(ew_NotEmpty(.zEmail.CurrentValue), "mailto:" & Convert.ToString(.zEmail.CurrentValue), "")
                    .UserID_Add.ViewValue = LookupValue("SELECT [FullName] FROM [dbo].[Users] WHERE [UserID] = @value", .UserID_Add.CurrentValue)
                    .UserID_Edit.ViewValue = LookupValue("SELECT [FullName] FROM [dbo].[Users] WHERE [UserID] = @value", .UserID_Edit.CurrentValue)
                    .Date_Add.ViewValue = ew_FormatDateTime(.Date_Add.CurrentValue, 11)
                    .Date_Edit.ViewValue = ew_FormatDateTime(.Date_Edit.CurrentValue, 11)
                    ' While exporting, the link is dropped, so the address comes out as plain
                    ' text.
                    If .Export <> "" Then .zEmail.HrefValue = ""
                End With
            End If
            ' Runs after the view values are set.
            Cus_View_CompanyApplicationServices.Row_Rendered()
        End Sub

    End Class
End Class
