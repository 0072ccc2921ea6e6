''' <summary>
''' Lists Company_AboutDictionary rows, optionally limited to one Company_About master record, and
''' lets the user add, edit or delete many rows in one post. Page_Load builds the nested page
''' object, whose table properties read and write the outer page's objects, so the page, the list
''' code and the Company_Aboutmaster control share one Company_About instance. Page_Init must run
''' before Page_Main, because it creates the form object that Page_Main reads. Page_Main settles the
''' master record, the current action and any posted grid save. GridSave checks every posted row
''' before it writes any, and RenderListOptions emits the per-row action field that GridSave reads
''' back.
''' </summary>
Public Class Company_AboutDictionarylist
    Inherits AspNetMaker9_Travel_System_Centralized

#Region "Page class"

    Public Company_AboutDictionary_list As cCompany_AboutDictionary_list
    Public MasterTable_Company_About As Company_Aboutmaster

    '
    ' Page main
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The page object must exist before it becomes CurrentPage, and Page_Init must finish
        ' before ew_Header and Page_Main run.
        Company_AboutDictionary_list = New cCompany_AboutDictionary_list(Me)
        CurrentPage = Company_AboutDictionary_list
        Company_AboutDictionary_list.Page_Init()
        Response.Buffer = True
        ew_Header(False)
        Company_AboutDictionary_list.Page_Main()
    End Sub

    '
    ' Page unload event
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The field stays Nothing if Page_Load failed before assigning it, so termination is
        ' skipped then.
        If Not Company_AboutDictionary_list Is Nothing Then
            Company_AboutDictionary_list.Page_Terminate("")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' This is the page object for the list of Company_AboutDictionary rows, under their
    ''' Company_About master record when one is chosen, with grid add and grid edit.
    ''' </summary>
    Public Class cCompany_AboutDictionary_list
        Inherits AspNetMakerPage

        Public AddUrl As String = ""
        Public GridAddUrl As String = ""
        Public GridEditUrl As String = ""
        Public ListOptions As New cListOptions
        ''' <summary>
        ''' Both filters stay empty unless Company_About is the current master table, and
        ''' LoadRecordset then applies the empty detail filter.
        ''' </summary>
        Public DbMasterFilter As String = ""
        Public DbDetailFilter As String = ""
        Public MasterRecordExists As Boolean
        ''' <summary>
        ''' Used as text in each row's action field name, for example 3 gives "k3_action".
        ''' </summary>
        Public RowIndex As Object = 0
        Public RowAction As String = ""
        Public KeyCount As Integer = 0
        Public EditRowCnt As Integer = 0
        Public MultiSelectKey As String = ""

        ''' <summary>
        ''' Both properties forward to ParentPage, so an instance created here is the one the outer
        ''' page and the master control see.
        ''' </summary>
        Overloads Property Company_AboutDictionary() As cCompany_AboutDictionary
            Get
                Return ParentPage.Company_AboutDictionary
            End Get
            Set(ByVal cIO As cCompany_AboutDictionary)
                ParentPage.Company_AboutDictionary = cIO
            End Set
        End Property

        Overloads Property Company_About() As cCompany_About
            Get
                Return ParentPage.Company_About
            End Get
            Set(ByVal cIO As cCompany_About)
                ParentPage.Company_About = cIO
            End Set
        End Property

        '
        ' Page class constructor
        '
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "list"
            m_PageObjName = "Company_AboutDictionary_list"
            m_PageObjTypeName = "cCompany_AboutDictionary_list"
            If Language Is Nothing Then Language = New cLanguage(Me)
            ' New table objects are created only when the parent page does not already hold one.
            If Company_AboutDictionary Is Nothing Then Company_AboutDictionary = New cCompany_AboutDictionary(Me)
            If Company_About Is Nothing Then Company_About = New cCompany_About(Me)
            m_TableName = "Company_AboutDictionary"
            m_Table = Company_AboutDictionary
            CurrentTable = Company_AboutDictionary
            If Conn Is Nothing Then Conn = New cConnection
            ' The only list option added; RenderListOptions fills it for each row and hides it
            ' outside grid add and grid edit.
            Dim item As cListOption = ListOptions.Add("griddelete")
            item.OnLeft = True
        End Sub

        '
        ' Page_Init
        '
        Public Sub Page_Init()
            ' Without the list permission the page shows the no-permission message
            CheckSecurity(Function() True, "")
            ObjForm = New cFormObj
            SetupExport("")
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ''' <summary>
        ''' The four editable fields, in the order used for restoring, comparing, inserting and
        ''' updating; the DictionaryID key is handled separately.
        ''' </summary>
        Private ReadOnly Property FormFields() As cField()
            Get
                With Company_AboutDictionary
                    Return New cField() {.AboutID, .LanguageID, .Title, .Description}
                End With
            End Get
        End Property

        '
        ' Page main
        '
        Public Sub Page_Main()
            ' The default of 20 is in place before SetUpDisplayRecs runs.
            DisplayRecs = 20
            SetUpDisplayRecs()
            SetUpMasterParms()
            If ew_Get("a") <> "" Then Company_AboutDictionary.CurrentAction = ew_Get("a")
            ' A cancel from the query string falls back to the plain list.
            If Company_AboutDictionary.CurrentAction = "cancel" Then Company_AboutDictionary.CurrentAction = ""
            ' A successful save clears the action so the list shows normally; otherwise the grid
            ' action stays and the posted rows show again.
            Select Case ObjForm.GetValue("a_list")
                Case "gridinsert"
                    Company_AboutDictionary.CurrentAction = "gridadd"
                    If Security.CanAdd AndAlso GridSave() Then Company_AboutDictionary.CurrentAction = ""
                Case "gridupdate"
                    Company_AboutDictionary.CurrentAction = "gridedit"
                    If Security.CanEdit AndAlso GridSave() Then Company_AboutDictionary.CurrentAction = ""
            End Select
            ' Grid add and grid edit need the add and edit permissions
            If Company_AboutDictionary.CurrentAction = "gridadd" AndAlso Not Security.CanAdd Then Company_AboutDictionary.CurrentAction = ""
            ' A query such as a=gridedit without the edit permission also falls back to the plain
            ' list.
            If Company_AboutDictionary.CurrentAction = "gridedit" AndAlso Not Security.CanEdit Then Company_AboutDictionary.CurrentAction = ""
            SetUpSortOrder()
            AddUrl = Company_AboutDictionary.AddUrl
            GridAddUrl = PageUrl & "a=gridadd"
            GridEditUrl = PageUrl & "a=gridedit"
        End Sub

        ' The master record from showmaster, kept in the session until another master or a plain
        ' request to the page
        Public Sub SetUpMasterParms()
            ' A showmaster parameter or an empty query string resets the master:
            ' showmaster=Company_About&AboutID=5 makes 5 the master, and a bare request clears it.
            ' A request such as a=gridadd keeps the master held in the session.
            If HttpContext.Current.Request.QueryString("showmaster") IsNot Nothing OrElse HttpContext.Current.Request.QueryString.Count = 0 Then
                Company_AboutDictionary.CurrentMasterTable = ""
                Company_AboutDictionary.AboutID.SessionValue = ""
                If ew_Get("showmaster") = "Company_About" AndAlso ew_Get("AboutID") <> "" Then
                    Company_AboutDictionary.CurrentMasterTable = "Company_About"
                    Company_AboutDictionary.AboutID.SessionValue = ew_Get("AboutID")
                End If
                Company_AboutDictionary.StartRecordNumber = 1
            End If
            ' With no Company_About master, the filters stay empty and no master row is read.
            If Company_AboutDictionary.CurrentMasterTable <> "Company_About" Then Exit Sub
            ' The master key goes in as a parameter shared by both filters rather than being
            ' joined into the SQL text.
            Conn.Params("@master_AboutID") = Company_AboutDictionary.AboutID.SessionValue
            DbMasterFilter = "[AboutID] = @master_AboutID"
            DbDetailFilter = "[AboutID] = @master_AboutID"
            Company_About.CurrentFilter = DbMasterFilter
            Using dr As DbDataReader = Conn.GetDataReader(Company_About.SQL)
                ' When no row matches, MasterRecordExists is False and Company_About gets no
                ' values from the database here.
                MasterRecordExists = dr.Read()
                If MasterRecordExists Then
                    Company_About.LoadDbValues(Conn.GetRow(dr))
                End If
            End Using
        End Sub

        ' Load the rows of the master record and the current sort, and count them
        Public Function LoadRecordset() As DbDataReader
            Dim sFilter As String = DbDetailFilter
            ' Without the list permission, "0=1" matches no row, so TotalRecs is 0 and the reader
            ' returns nothing.
            If Not Security.CanList Then sFilter = "0=1"
            Company_AboutDictionary.CurrentFilter = sFilter
            TotalRecs = Company_AboutDictionary.SelectRecordCount()
            Return Conn.GetDataReader(Company_AboutDictionary.SQL)
        End Function

        ' Load row values from recordset; past its end, a blank row
        Public Sub LoadRowValues(ByRef dr As DbDataReader)
            ' With no reader, no values load at all, not even defaults.
            If dr Is Nothing Then Exit Sub
            Dim row As System.Collections.Specialized.OrderedDictionary
            Try
                ' An InvalidOperationException from GetRow is taken as having no current row, and
                ' the row gets defaults instead.
                row = Conn.GetRow(dr)
            Catch ex As InvalidOperationException
                LoadDefaultValues()
                Exit Sub
            End Try
            Company_AboutDictionary.Row_Selected(row)
            For Each fld As cField In Company_AboutDictionary.Fields
                fld.DbValue = row(fld.FldName)
                ' OldValue starts equal to the loaded value so later edits can be compared against
                ' it.
                fld.OldValue = fld.DbValue
            Next
        End Sub

        ' The values of a new row: the master key, when there is one, and blanks
        Public Sub LoadDefaultValues()
            For Each fld As cField In Company_AboutDictionary.Fields
                fld.CurrentValue = Nothing
            Next
            ' A new row under a master gets its key prefilled, for example AboutID 5 when the
            ' session holds 5.
            If ew_NotEmpty(Company_AboutDictionary.AboutID.SessionValue) Then Company_AboutDictionary.AboutID.CurrentValue = Company_AboutDictionary.AboutID.SessionValue
            For Each fld As cField In Company_AboutDictionary.Fields
                fld.OldValue = fld.CurrentValue
            Next
        End Sub

        ' Show a row again with what was posted for it
        Public Sub RestoreCurrentRowFormValues(ByVal idx As Object)
            ' Setting the index makes the following form reads come from posted row idx.
            ObjForm.Index = ew_ConvertToInt(idx)
            For Each fld As cField In FormFields
                LoadFormValue(fld)
            Next
            If ObjForm.HasValue("x_DictionaryID") Then Company_AboutDictionary.DictionaryID.CurrentValue = ObjForm.GetValue("x_DictionaryID")
        End Sub

        ' A posted row whose fields all still hold their old values
        Public Function EmptyRow() As Boolean
            For Each fld As cField In FormFields
                ' A field counts as changed only when both its new and old values were posted and
                ' differ; a new row posting Title "" against an old "" stays empty and is skipped
                ' as an insert.
                If ObjForm.HasValue("x_" & fld.FldVar) AndAlso ObjForm.HasValue("o_" & fld.FldVar) AndAlso Not ew_SameStr(ObjForm.GetValue("x_" & fld.FldVar), ObjForm.GetValue("o_" & fld.FldVar)) Then Return False
            Next
            Return True
        End Function

        ' Check every posted row, then insert, update and delete them in one transaction. On a
        ' failed check nothing is written and the rows show again.
        Public Function GridSave() As Boolean
            ' Decides the default action for rows that post no action, and which success message
            ' is shown.
            Dim bGridAdd As Boolean = Company_AboutDictionary.CurrentAction = "gridadd"
            ObjForm.Index = 0
            ' The row count comes from index 0; a count of 0 saves nothing and still reports
            ' success.
            Dim nRows As Integer = ew_ConvertToInt(ObjForm.GetValue("key_count"))
            Dim sFormError As String = ""
            ' Pass 0 only checks required fields; pass 1 writes. Any error after pass 0 returns
            ' before pass 1, so nothing is written.
            For bWrite As Integer = 0 To 1
                If bWrite = 1 Then Conn.Execute("BEGIN TRANSACTION")
                Try
                    For i As Integer = 1 To nRows
                        ObjForm.Index = i
                        ' A row with no posted action is an insert in grid add and an update in
                        ' grid edit; a checked delete box on an added row posts "insertdelete",
                        ' which is skipped.
                        Dim sAction As String = IIf(ObjForm.HasValue("k_action"), ObjForm.GetValue("k_action"), IIf(bGridAdd, "insert", ""))
                        If sAction = "insertdelete" Then Continue For
                        If sAction = "insert" AndAlso EmptyRow() Then Continue For
                        ' The key is set before the delete branch, which reads no other posted
                        ' value.
                        Company_AboutDictionary.DictionaryID.CurrentValue = ObjForm.GetValue("x_DictionaryID")
                        If sAction = "delete" Then
                            If bWrite = 1 Then Company_AboutDictionary.Delete()
                            Continue For
                        End If
                        RestoreCurrentRowFormValues(i)
                        ' The master key overrides whatever AboutID the row posted.
                        If ew_NotEmpty(Company_AboutDictionary.AboutID.SessionValue) Then Company_AboutDictionary.AboutID.CurrentValue = Company_AboutDictionary.AboutID.SessionValue
                        If bWrite = 0 Then
                            ' Errors accumulate in sFormError across all rows, so every failing
                            ' row is reported together.
                            CheckRequired(sFormError, New cField() {Company_AboutDictionary.LanguageID, Company_AboutDictionary.Title})
                        ElseIf sAction = "insert" Then
                            Company_AboutDictionary.Insert(FormFields)
                        Else
                            Company_AboutDictionary.Update(FormFields)
                        End If
                    Next
                    ' The commit comes only after every row was written, so the rows succeed or
                    ' fail together.
                    If bWrite = 1 Then Conn.Execute("COMMIT TRANSACTION")
                Catch ex As Exception
                    ' An exception in pass 1 undoes every write of the pass; in either pass its
                    ' message becomes the form error.
                    If bWrite = 1 Then Conn.Execute("ROLLBACK TRANSACTION")
                    sFormError = ex.Message
                End Try
                If sFormError <> "" Then
                    ' Resetting the index makes later form reads use the page-level values again.
                    ObjForm.Index = 0
                    FailureMessage = sFormError
                    Company_AboutDictionary.EventCancelled = True
                    Return False
                End If
            Next
            ObjForm.Index = 0
            SuccessMessage = Language.Phrase(IIf(bGridAdd, "InsertSuccess", "UpdateSuccess"))
            Return True
        End Function

        ' The choices of the AboutID and LanguageID select boxes, read once for all rows
        Private AboutList, LanguageList As ArrayList

        '
        ' Render row values based on field settings
        '
        Public Sub RenderRow()
            Company_AboutDictionary.Row_Rendering()
            With Company_AboutDictionary
                ' AboutID gets its display text on view rows, and on any row when a master key is
                ' in the session.
                If .RowType = 1 OrElse ew_NotEmpty(.AboutID.SessionValue) Then
                    .AboutID.ViewValue = LookupValue("SELECT [Title] FROM [dbo].[Company_About] WHERE [AboutID] = @value", .AboutID.CurrentValue)
                End If
                If .RowType = 1 Then ' View row
                    ' The lookup binds the row's value to @value rather than joining it into the
                    ' SQL text.
                    .LanguageID.ViewValue = LookupValue("SELECT [LanguageName] FROM [dbo].[Languages] WHERE [LanguageID] = @value", .LanguageID.CurrentValue)
                    .Title.ViewValue = .Title.CurrentValue
                    .Description.ViewValue = .Description.CurrentValue
                ElseIf .RowType = 2 OrElse .RowType = 3 Then ' Add or edit row
                    ' Both choice lists are read on the first add or edit row and reused for the
                    ' rest of the request.
                    If AboutList Is Nothing Then
                        AboutList = SelectList("SELECT [AboutID], [Title] FROM [dbo].[Company_About] ORDER BY [AboutID]")
                        LanguageList = SelectList("SELECT [LanguageID], [LanguageName] FROM [dbo].[Languages] ORDER BY [LanguageID]")
                    End If
                    .AboutID.EditValue = AboutList
                    .LanguageID.EditValue = LanguageList
                    .Title.EditValue = ew_HtmlEncode(.Title.CurrentValue)
                    .Description.EditValue = ew_HtmlEncode(.Description.CurrentValue)
                End If
            End With
            ' Row type 6 skips Row_Rendered, while every row type runs Row_Rendering.
            If Company_AboutDictionary.RowType <> 6 Then Company_AboutDictionary.Row_Rendered()
        End Sub

        ' In grid add and grid edit, each row carries its action and a box that marks it for
        ' deletion
        Public Sub RenderListOptions()
            Dim item As cListOption = ListOptions("griddelete")
            item.Visible = Company_AboutDictionary.CurrentAction = "gridadd" OrElse Company_AboutDictionary.CurrentAction = "gridedit"
            If Not item.Visible Then Exit Sub
            ' Added rows carry "insert" and edited rows an empty action, which GridSave treats as
            ' an update.
            Dim sAction As String = IIf(Company_AboutDictionary.RowType = 2, "insert", "")
            Dim sName As String = "k" & Convert.ToString(RowIndex) & "_action"
            ' Checking the box appends "delete": "insertdelete" on an added row, which GridSave
            ' skips, or "delete" on an edited row, which GridSave deletes. Unchecking restores the
            ' plain action.
            item.Body = "<input type=""hidden"" name=""" & sName & """ id=""" & sName & """ value=""" & sAction & """ />" &
                "<label><input type=""checkbox"" onclick=""this.form.elements['" & sName & "'].value = this.checked ? '" & sAction & "delete' : '" & sAction & "';"" />" & Language.Phrase("DeleteLink") & "</label>"
        End Sub

    End Class
End Class

''' <summary>
''' The master record of the Company_AboutDictionary list: the Company_About row that the list
''' page loaded.
''' </summary>
Public Class Company_Aboutmaster
    Inherits System.Web.UI.UserControl

    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' The Company_About object read here is the one SetUpMasterParms loaded through the parent
        ' page.
        Dim tbl As AspNetMaker9_Travel_System_Centralized.cCompany_About = CType(Page, AspNetMaker9_Travel_System_Centralized).Company_About
        writer.Write("<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent""><table cellspacing=""0"" class=""ewTable ewTableSeparate""><thead><tr class=""ewTableHeader"">")
        For Each fld As AspNetMaker9_Travel_System_Centralized.cField In tbl.Fields
            writer.Write("<td>" & fld.FldCaption & "</td>")
        Next
        writer.Write("</tr></thead><tbody><tr>")
        For Each fld As AspNetMaker9_Travel_System_Centralized.cField In tbl.Fields
            ' Each value is HTML-encoded and written in the same field order as the caption row
            ' above it.
            writer.Write("<td>" & AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(fld.CurrentValue) & "</td>")
        Next
        writer.Write("</tr></tbody></table></td></tr></table><br />")
    End Sub
End Class
