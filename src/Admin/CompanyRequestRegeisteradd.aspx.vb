Partial Class CompanyRequestRegeisteradd
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    ''' <summary>
    ''' Stays Nothing if the constructor throws, so Page_Unload tests it before calling
    ''' Page_Terminate.
    ''' </summary>
    Public CompanyRequestRegeister_add As cCompanyRequestRegeister_add

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The order matters: the page object must exist and be set as CurrentPage before Page_Init
        ' runs its security check and creates ObjForm, and Page_Main reads ObjForm, so it comes
        ' last.
        CompanyRequestRegeister_add = New cCompanyRequestRegeister_add(Me)
        CurrentPage = CompanyRequestRegeister_add
        CompanyRequestRegeister_add.Page_Init()
        ' Buffering and ew_Header(False) come before Page_Main so that the no-cache headers are
        ' set before any output is written.
        Response.Buffer = True
        ew_Header(False)
        CompanyRequestRegeister_add.Page_Main()
    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not CompanyRequestRegeister_add Is Nothing Then
            CompanyRequestRegeister_add.Page_Terminate("")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This is the page object for adding a company's registration request.
    ''' </summary>
    Public Class cCompanyRequestRegeister_add
        Inherits AspNetMakerPage

        ''' <summary>
        ''' Reads and writes the parent page's field, so the page and its page object share one
        ''' table object for the request.
        ''' </summary>
        Overloads Property CompanyRequestRegeister() As cCompanyRequestRegeister
            Get
                Return ParentPage.CompanyRequestRegeister
            End Get
            Set(ByVal cIO As cCompanyRequestRegeister)
                ParentPage.CompanyRequestRegeister = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "add"
            m_PageObjName = "CompanyRequestRegeister_add"
            m_PageObjTypeName = "cCompanyRequestRegeister_add"
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' Each shared object is created only while it is still Nothing, so an instance already
            ' set for this request is reused.
            If CompanyRequestRegeister Is Nothing Then CompanyRequestRegeister = New cCompanyRequestRegeister(Me)
            m_TableName = "CompanyRequestRegeister"
            m_Table = CompanyRequestRegeister
            CurrentTable = CompanyRequestRegeister
            If Conn Is Nothing Then Conn = New cConnection
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' Security.CanAdd is wrapped in a lambda so that CheckSecurity decides when to read
            ' it, and the list page's URL is passed along with it.
            CheckSecurity(Function() Security.CanAdd, "CompanyRequestRegeisterlist.aspx")
            ObjForm = New cFormObj
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ''' <summary>
        ''' A new array is built on each call, in one fixed order, and loading, inserting and
        ''' rendering all walk it, so a field added here is loaded, saved and shown.
        ''' </summary>
        Private ReadOnly Property FormFields() As cField()
            Get
                With CompanyRequestRegeister
                    Return New cField() {.CompanyName, .CompanyMail, .CompanyPhone, .CompnyAddress, .CompanyPassword, .IsConfirmed, .RegisterDate}
                End With
            End Get
        End Property

        '
        ' Page main
        '
        Public Sub Page_Main()
            ' Starts as "I" and is replaced by the posted a_add value; only "A" reaches the insert
            ' below, and any other posted value just redisplays the form.
            CompanyRequestRegeister.CurrentAction = "I" ' Display blank record
            If ObjForm.GetValue("a_add") <> "" Then
                CompanyRequestRegeister.CurrentAction = ObjForm.GetValue("a_add")
                For Each fld As cField In FormFields
                    LoadFormValue(fld)
                Next
                With CompanyRequestRegeister
                    ' This is a checkbox value: "1" after trimming stays "1", and anything else,
                    ' an empty value included, is stored as "0".
                    .IsConfirmed.CurrentValue = IIf(ew_SameStr(.IsConfirmed.FormValue, "1"), "1", "0")
                    ' The same checks as the page's client script
                    Dim sFormError As String = ""
                    ' IsConfirmed is left out because the line above always gives it a value;
                    ' RegisterDate is listed because ew_CheckEuroDate accepts an empty value.
                    CheckRequired(sFormError, New cField() {.CompanyName, .CompanyMail, .CompanyPhone, .CompnyAddress, .CompanyPassword, .RegisterDate})
                    If Not ew_CheckEmail(.CompanyMail.FormValue) Then ew_AddMessage(sFormError, .CompanyMail.FldErrMsg)
                    If Not ew_CheckEuroDate(.RegisterDate.FormValue) Then ew_AddMessage(sFormError, .RegisterDate.FldErrMsg)
                    ' Any message sends the action back to "I", so the insert is skipped and the
                    ' posted values are shown again with the errors.
                    If sFormError <> "" Then
                        FailureMessage = sFormError
                        .CurrentAction = "I"
                        .EventCancelled = True
                    End If
                End With
            End If
            If CompanyRequestRegeister.CurrentAction = "A" Then
                Dim bInserted As Boolean = False
                Try
                    ' The insert gets the parsed DateTime, not the dd/mm/yyyy text; non-empty text
                    ' that ew_UnFormatEuroDate cannot read was already rejected by the checks
                    ' above.
                    CompanyRequestRegeister.RegisterDate.CurrentValue = ew_UnFormatEuroDate(CompanyRequestRegeister.RegisterDate.FormValue)
                    CompanyRequestRegeister.Insert(FormFields)
                    bInserted = True
                Catch ex As Exception
                    FailureMessage = ex.Message
                    ' On failure the typed text is put back, so the form shows what the user
                    ' entered instead of the parsed DateTime.
                    CompanyRequestRegeister.RegisterDate.CurrentValue = CompanyRequestRegeister.RegisterDate.FormValue
                    CompanyRequestRegeister.EventCancelled = True
                End Try
                ' Only a successful insert sets the success phrase and hands ReturnUrl to
                ' Page_Terminate.
                If bInserted Then
                    SuccessMessage = Language.Phrase("AddSuccess")
                    Page_Terminate(CompanyRequestRegeister.ReturnUrl)
                End If
            End If
            CompanyRequestRegeister.RowType = 2 ' Render add type
            CompanyRequestRegeister.ResetAttrs()
            RenderRow()
        End Sub

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()
            CompanyRequestRegeister.Row_Rendering()
            For Each fld As cField In FormFields
                ' Every value is HTML-encoded for display, e.g. "<b>" becomes "&lt;b&gt;", so
                ' typed markup is shown as text.
                fld.EditValue = ew_HtmlEncode(fld.CurrentValue)
            Next
            CompanyRequestRegeister.Row_Rendered()
        End Sub

    End Class
End Class
