''' <summary>
''' Handles the add form for an application service: Page_Load builds the nested page object, which
''' checks add rights, reads the form, validates and inserts, then renders the row. The page and its
''' page object share the ApplicationServices table object through a property that stores it on the
''' parent page, and they share ObjForm, which Page_Init creates before Page_Main reads it. A posted
''' a_add of "A" with all three fields filled leads to an insert, while a missing value or a failed
''' check leaves the action at "I" and redisplays the form. Page_Unload calls Page_Terminate only
''' when the page object was created.
''' </summary>
Public Class ApplicationServicesadd
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    Public ApplicationServices_add As cApplicationServices_add

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplicationServices_add = New cApplicationServices_add(Me)
        CurrentPage = ApplicationServices_add
        ApplicationServices_add.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        ApplicationServices_add.Page_Main()
    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ApplicationServices_add Is Nothing Then
            ApplicationServices_add.Page_Terminate("")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This is the page object for adding an application service.
    ''' </summary>
    Public Class cApplicationServices_add
        Inherits AspNetMakerPage

        Overloads Property ApplicationServices() As cApplicationServices
            Get
                Return ParentPage.ApplicationServices
            End Get
            Set(ByVal cIO As cApplicationServices)
                ParentPage.ApplicationServices = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "add"
            m_PageObjName = "ApplicationServices_add"
            m_PageObjTypeName = "cApplicationServices_add"
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' Created only while it is still Nothing, so an instance already on the parent page is
            ' reused.
            If ApplicationServices Is Nothing Then ApplicationServices = New cApplicationServices(Me)
            m_TableName = "ApplicationServices"
            m_Table = ApplicationServices
            CurrentTable = ApplicationServices
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            CheckSecurity(Function() Security.CanAdd, "ApplicationServiceslist.aspx")
            ObjForm = New cFormObj
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ''' <summary>
        ''' Built afresh on each call; the same three fields, in this order, are loaded, required
        ''' and inserted.
        ''' </summary>
        Private ReadOnly Property FormFields() As cField()
            Get
                Return New cField() {ApplicationServices.ApplicationID, ApplicationServices.ServiceName, ApplicationServices.ServiceDescription}
            End Get
        End Property

        '
        ' Page main
        '
        Public Sub Page_Main()
            If ObjForm.GetValue("a_add") <> "" Then
                ApplicationServices.CurrentAction = ObjForm.GetValue("a_add")
                For Each fld As cField In FormFields
                    LoadFormValue(fld)
                Next
                Dim sFormError As String = ""
                ' Every form field is required here, ApplicationID included.
                CheckRequired(sFormError, FormFields)
                If sFormError <> "" Then
                    FailureMessage = sFormError
                    ' Resetting to "I" keeps the insert below from running and redisplays the
                    ' posted values.
                    ApplicationServices.CurrentAction = "I"
                    ApplicationServices.EventCancelled = True
                End If
            Else
                ApplicationServices.CurrentAction = "I" ' Display blank record
            End If
            ' Only "A" inserts; a posted value such as "I" skips the insert and just renders the
            ' form.
            If ApplicationServices.CurrentAction = "A" Then
                Dim bInserted As Boolean = False
                Try
                    ApplicationServices.Insert(FormFields)
                    bInserted = True
                Catch ex As Exception
                    ' The exception text becomes the failure message, and the form is shown again
                    ' with the posted values.
                    FailureMessage = ex.Message
                    ApplicationServices.EventCancelled = True
                End Try
                If bInserted Then
                    SuccessMessage = Language.Phrase("AddSuccess")
                    Page_Terminate(ApplicationServices.ReturnUrl)
                End If
            End If
            ApplicationServices.RowType = 2 ' Render add type
            ApplicationServices.ResetAttrs()
            RenderRow()
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()
            ApplicationServices.Row_Rendering()
            ' ApplicationID is offered as a list of Applications rows ordered by name rather than
            ' as encoded text, while the other two fields are HTML-encoded.
            ApplicationServices.ApplicationID.EditValue = SelectList("SELECT [ApplicationID], [ApplicationName] FROM [dbo].[Applications] ORDER BY [ApplicationName]")
            ApplicationServices.ServiceName.EditValue = ew_HtmlEncode(ApplicationServices.ServiceName.CurrentValue)
            ApplicationServices.ServiceDescription.EditValue = ew_HtmlEncode(ApplicationServices.ServiceDescription.CurrentValue)
            ApplicationServices.Row_Rendered()
        End Sub

    End Class
End Class
