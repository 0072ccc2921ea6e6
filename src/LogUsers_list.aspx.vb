Public Class LogUserslist
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    Public LogUsers_list As cLogUsers_list

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Initialize page object
        LogUsers_list = New cLogUsers_list(Me)

        ' Active page
        CurrentPage = LogUsers_list

        ' Call Page_Init
        LogUsers_list.Page_Init()

        ' Call Page Load
        Response.Buffer = True
        ew_Header(False)
        LogUsers_list.Page_Main()

    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not LogUsers_list Is Nothing Then
            LogUsers_list.Page_Terminate("")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This is the page object for the list of LogUsers rows, a page at a time.
    ''' </summary>
    Public Class cLogUsers_list
        Inherits AspNetMakerPage

        Public AddUrl As String = ""
        Public ListOptions As cListOptions
        Public RowIndex As Object = 0
        Public KeyCount As Integer = 0

        Overloads Property LogUsers() As cLogUsers
            Get
                Return ParentPage.LogUsers
            End Get
            Set(ByVal cIO As cLogUsers)
                ParentPage.LogUsers = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"
            m_PageObjName = "LogUsers_list"
            m_PageObjTypeName = "cLogUsers_list"
            If Language Is Nothing Then Language = New cLanguage(Me)
            If LogUsers Is Nothing Then LogUsers = New cLogUsers(Me)
            m_TableName = "LogUsers"
            m_Table = LogUsers
            CurrentTable = LogUsers
            If Conn Is Nothing Then Conn = New cConnection
            ListOptions = New cListOptions
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' Without the list permission the page shows the no-permission message
            CheckSecurity(Function() True, "")
            SetupExport("")
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        '
        ' Page main
        '
        Public Sub Page_Main()
            DisplayRecs = 20
            SetUpDisplayRecs()
            SetUpSortOrder()
            AddUrl = LogUsers.AddUrl
        End Sub

        ' Load the rows of the current sort and count them
        Public Function LoadRecordset() As DbDataReader
            LogUsers.CurrentFilter = IIf(Security.CanList, "", "0=1")
            TotalRecs = LogUsers.SelectRecordCount()
            Return Conn.GetDataReader(LogUsers.SQL)
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As DbDataReader)
            If dr Is Nothing Then Exit Sub
            Dim row As System.Collections.Specialized.OrderedDictionary = Conn.GetRow(dr)
            LogUsers.Row_Selected(row)
            LogUsers.LoadDbValues(row)
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()
            LogUsers.Row_Rendering()
            If LogUsers.RowType = 1 Then ' View row
                For Each fld As cField In LogUsers.Fields
                    fld.ViewValue = fld.CurrentValue
                Next
                LogUsers.DateTime.ViewValue = ew_FormatDateTime(LogUsers.DateTime.CurrentValue, 11)
            End If
            If LogUsers.RowType <> 6 Then LogUsers.Row_Rendered()
        End Sub

        ' The list options have no links on this page
        Public Sub RenderListOptions()
            ListOptions.HideAllOptions()
        End Sub

    End Class
End Class
