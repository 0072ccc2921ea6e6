' Renders an administrative list page of log records as HTML. The page is built from a master page
' and one content region, whose render delegate writes the whole grid. The constructor reads the
' string resource and the file dependency list once, into shared fields. FrameworkInitialize then
' installs the resource pointer and builds the control tree, so resource-backed writes can succeed
' during rendering. The render method follows a fixed order: it loads the recordset, computes the
' paging bounds, writes an upper pager, the header and one row per record, closes the recordset,
' and writes a lower pager.
Imports System.Runtime.CompilerServices
Imports System.Web.UI

Namespace ASP
''' <summary>
''' Page class that inherits the code-behind LogUserslist and adds the control tree and the render
''' logic. Shared fields are filled by the first instance and reused by every later request.
''' </summary>
<CompilerGlobalScope()>
Public Class LogUserslist
    Inherits Global.LogUserslist

    ''' <summary>
    ''' Set by the first constructor call so that the resource read and the dependency list happen
    ''' once per application domain instead of once per request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the string resource that the WriteUTF8ResourceString calls read from by offset and
    ''' length; FrameworkInitialize hands it to each instance.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list built from the six virtual paths below; every instance registers it
    ''' in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set before the one-time block so that ReadStringResource and the dependency wrapping run
        ' with this page's virtual path already known.
        Me.AppRelativeVirtualPath = "~/Admin/LogUserslist.aspx"
        ' Only the first instance enters this block; later instances rely on the shared fields it
        ' fills.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' In Visual Basic the bound is the last index, so this array has six slots, 0 through
            ' 5, matching the six assignments below.
            Dim dependencies(5) As String
            dependencies(0) = "~/Admin/LogUserslist.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/LogUserslist.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds and is reassigned on every construction, not only on the
        ' first.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent(ByVal __ctrl As Control)
        ' The content region draws nothing itself; its rendering is handed to __RenderContent
        ' through this delegate.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the full content region: title, export options, messages, the upper pager, the data
    ''' table, the lower pager and the footer. The order matters: paging values are computed before
    ''' any pager or row is written, and the recordset is closed only after the last row has been
    ''' read.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf)
        ' The validation script blocks come from the string resource and are written only when no
        ' export format is requested, so exported output carries no script.
        If ew_Empty(LogUsers.Export) Then
            Me.WriteUTF8ResourceString(__w, 11891, 523, True)
            __w.Write(vbCrLf & "LogUsers_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 12414, 420, True)
        End If
        If Not ew_Empty(LogUsers.Export) AndAlso LogUsers.Export = "print" Then
        End If
        ' The recordset is loaded first; the paging values set below read TotalRecs, and the row
        ' loop reads from this recordset.
        LogUsers_list.Recordset = LogUsers_list.LoadRecordset()
        LogUsers_list.StartRec = 1
        ' A non-positive page size means show everything. For example, DisplayRecs 0 with
        ' TotalRecs 37 gives a page size of 37, so one page holds every record.
        If LogUsers_list.DisplayRecs <= 0 Then LogUsers_list.DisplayRecs = LogUsers_list.TotalRecs
        ' Start-record setup is skipped only when exporting all records with a non-empty export
        ' type; in that case StartRec stays at 1 so the export begins at the first record.
        If Not LogUsers.ExportAll OrElse Not ew_NotEmpty(LogUsers.Export) Then LogUsers_list.SetUpStartRec()
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(LogUsers.TableCaption)
        __w.Write(vbCrLf & "&nbsp;&nbsp;")
        LogUsers_list.ExportOptions.Render("body")
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        LogUsers_list.ShowPageHeader()
        LogUsers_list.ShowMessage()
        ' Opens the outer grid table; the matching close is written near the end, after the lower
        ' panel.
        __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
        ' The whole upper panel (pager, page-size selector and Add link) is left out of exported
        ' output.
        If ew_Empty(LogUsers.Export) Then
            __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
            ' The pager form is suppressed during grid add or grid edit, so a paging link cannot
            ' be followed away from unsaved grid input.
            If LogUsers.CurrentAction <> "gridadd" AndAlso LogUsers.CurrentAction <> "gridedit" Then
                __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                ' Created lazily from StartRec, DisplayRecs and TotalRecs; the lower panel checks
                ' the same property, so both panels share one pager instance.
                If LogUsers_list.Pager Is Nothing Then LogUsers_list.Pager = New cPrevNextPager(LogUsers_list.StartRec, LogUsers_list.DisplayRecs, LogUsers_list.TotalRecs)
                ' With records present, the code writes navigation buttons and counts. Otherwise
                ' it writes one message, chosen by permission and by the search condition.
                If LogUsers_list.Pager.RecordCount > 0 Then
                    __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                    __w.Write(Language.Phrase("Page"))
                    __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                    ' Each of the four buttons follows the same rule: when enabled, it is a link
                    ' to PageUrl followed by "start=" and that button's Start value; when
                    ' disabled, it is a greyed image with no link. PageUrl is written directly
                    ' before "start=", so it must already end with a query separator.
                    If LogUsers_list.Pager.FirstButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(LogUsers_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(LogUsers_list.Pager.FirstButton.Start)
                        __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerFirst"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerFirst"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                    If LogUsers_list.Pager.PrevButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(LogUsers_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(LogUsers_list.Pager.PrevButton.Start)
                        __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerPrevious"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerPrevious"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    ' The page number box is named "pageno" and is prefilled with the pager's
                    ' CurrentPage.
                    __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                    __w.Write("pageno")
                    __w.Write(""" id=""")
                    __w.Write("pageno")
                    __w.Write(""" value=""")
                    __w.Write(LogUsers_list.Pager.CurrentPage)
                    __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                    If LogUsers_list.Pager.NextButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(LogUsers_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(LogUsers_list.Pager.NextButton.Start)
                        __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerNext"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerNext"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                    If LogUsers_list.Pager.LastButton.Enabled Then
                        __w.Write(vbCrLf & vbTab & "<td><a href=""")
                        __w.Write(LogUsers_list.PageUrl)
                        __w.Write("start=")
                        __w.Write(LogUsers_list.Pager.LastButton.Start)
                        __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerLast"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                        __w.Write(Language.Phrase("PagerLast"))
                        __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                    End If
                    __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                    __w.Write(Language.Phrase("Of"))
                    __w.Write("&nbsp;")
                    __w.Write(LogUsers_list.Pager.PageCount)
                    ' The text that follows reads "Record From To Of Count". For example, StartRec
                    ' 21 with 20 per page and 45 records would show record 21 to 40 of 45, if the
                    ' pager computes its indexes from those inputs.
                    __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                    __w.Write(Language.Phrase("Record"))
                    __w.Write("&nbsp;")
                    __w.Write(LogUsers_list.Pager.FromIndex)
                    __w.Write("&nbsp;")
                    __w.Write(Language.Phrase("To"))
                    __w.Write("&nbsp;")
                    __w.Write(LogUsers_list.Pager.ToIndex)
                    __w.Write("&nbsp;")
                    __w.Write(Language.Phrase("Of"))
                    __w.Write("&nbsp;")
                    __w.Write(LogUsers_list.Pager.RecordCount)
                    __w.Write("</span>" & vbCrLf)
                Else
                    ' Users without list permission see NoPermission; otherwise an empty result
                    ' shows either EnterSearchCriteria or NoRecord.
                    If Security.CanList Then
                        ' An exact match against this literal search condition selects the
                        ' EnterSearchCriteria phrase instead of NoRecord.
                        If LogUsers_list.SearchWhere = "0=101" Then
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("EnterSearchCriteria"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoRecord"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    Else
                        __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("NoPermission"))
                        __w.Write("</span>" & vbCrLf & vbTab)
                    End If
                End If
                __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                ' The page-size selector appears only when there is at least one record. Changing
                ' it submits the pager form at once, together with the hidden table name.
                If LogUsers_list.TotalRecs > 0 Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                    __w.Write(Language.Phrase("RecordsPerPage"))
                    __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""LogUsers"" />" & vbCrLf & "<select name=""")
                    __w.Write("RecPerPage")
                    __w.Write(""" id=""")
                    __w.Write("RecPerPage")
                    __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                    ' An option is marked selected only when DisplayRecs is exactly 20, 50 or 100.
                    ' Any other size, such as 37 from the show-everything case, leaves none
                    ' marked, and the browser shows the first option.
                    If LogUsers_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                    __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                    If LogUsers_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                    __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                    If LogUsers_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                    __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                End If
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
            ' The Add link appears only when the security object allows adding; its target comes
            ' from AddUrl.
            If Security.CanAdd Then
                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                __w.Write(LogUsers_list.AddUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("AddLink"))
                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
        End If
        ' The main post form always wraps the middle panel, even when no table is written, so the
        ' enclosing markup stays balanced.
        __w.Write(vbCrLf & "<form name=""fLogUserslist"" id=""fLogUserslist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""LogUsers"" />" & vbCrLf & "<div id=""gmp_LogUsers"" class=""ewGridMiddlePanel"">" & vbCrLf)
        ' The data table, including its header, is written only when TotalRecs is positive; an
        ' empty result leaves an empty middle panel.
        If LogUsers_list.TotalRecs > 0 Then
            __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
            __w.Write(LogUsers.TableCustomInnerHtml)
            __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            ' List options are rendered once before the header, so the left and right option
            ' columns can write their header cells around the field headers.
            LogUsers_list.RenderListOptions()
            LogUsers_list.ListOptions.Render("header", "left")
            ' Every field header follows the same rule. If the field is hidden, no cell is
            ' written. If SortUrl is empty, the cell holds a plain caption. Otherwise the cell is
            ' a clickable block that passes the sort URL to ew_Sort and shows an up or down arrow
            ' when the field's Sort is ASC or DESC. The header order here must match the cell
            ' order in the row loop.
            If LogUsers.Id.Visible Then
                If LogUsers.SortUrl(LogUsers.Id) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.Id.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.Id))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.Id.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.Id.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.Id.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule as above; keep this position aligned with the DateTime cell in the
            ' body.
            If LogUsers.DateTime.Visible Then
                If LogUsers.SortUrl(LogUsers.DateTime) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.DateTime.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.DateTime))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.DateTime.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.DateTime.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.DateTime.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule; a change in visibility must apply to both the header and the body
            ' cell, or the columns shift.
            If LogUsers.Script.Visible Then
                If LogUsers.SortUrl(LogUsers.Script) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.Script.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.Script))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.Script.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.Script.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.Script.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule for User; the body writes its cell in the same position.
            If LogUsers.User.Visible Then
                If LogUsers.SortUrl(LogUsers.User) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.User.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.User))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.User.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.User.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.User.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule for Action.
            If LogUsers.Action.Visible Then
                If LogUsers.SortUrl(LogUsers.Action) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.Action.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.Action))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.Action.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.Action.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.Action.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule for zTable; the field name is used as it stands.
            If LogUsers.zTable.Visible Then
                If LogUsers.SortUrl(LogUsers.zTable) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.zTable.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.zTable))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.zTable.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.zTable.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.zTable.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Same header rule for zField, the last field column before the right-hand list
            ' options.
            If LogUsers.zField.Visible Then
                If LogUsers.SortUrl(LogUsers.zField) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(LogUsers.zField.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                    __w.Write(LogUsers.SortUrl(LogUsers.zField))
                    __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(LogUsers.zField.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If LogUsers.zField.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf LogUsers.zField.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Right-side option header cells close the header row, mirroring the left-side call
            ' before the first field.
            LogUsers_list.ListOptions.Render("header", "right")
            __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
            ' StopRec is the last record number to render. Exporting all records takes every
            ' record; otherwise it is StartRec + DisplayRecs - 1, capped at TotalRecs. Example:
            ' StartRec 21, DisplayRecs 20 and TotalRecs 45 give 40; with TotalRecs 35 they give
            ' 35.
            If LogUsers.ExportAll AndAlso ew_NotEmpty(LogUsers.Export) Then
                LogUsers_list.StopRec = LogUsers_list.TotalRecs
            Else
                If LogUsers_list.TotalRecs > LogUsers_list.StartRec + LogUsers_list.DisplayRecs - 1 Then
                    LogUsers_list.StopRec = LogUsers_list.StartRec + LogUsers_list.DisplayRecs - 1
                Else
                    LogUsers_list.StopRec = LogUsers_list.TotalRecs
                End If
            End If
            Dim isEof As Boolean
            ' Reads and discards the records before StartRec, counting each successful read in
            ' RecCnt, so the loop below starts at the first record of the current page. For
            ' StartRec 21 this makes up to 20 reads.
            If LogUsers_list.Recordset IsNot Nothing AndAlso LogUsers_list.Recordset.HasRows Then
                For i As Integer = 1 To LogUsers_list.StartRec - 1
                    If LogUsers_list.Recordset.Read() Then
                        LogUsers_list.RecCnt += 1
                    End If
                Next
            ElseIf Not LogUsers.AllowAddDeleteRow AndAlso LogUsers_list.StopRec = 0 Then
                ' With no rows to read, and when AllowAddDeleteRow is off and StopRec is 0,
                ' StopRec takes GridAddRowCount, so the loop below still runs that many times.
                LogUsers_list.StopRec = LogUsers.GridAddRowCount
            End If
            ' Sets a row type, clears the attributes and renders once before any data row, so the
            ' data rows start from this state rather than from whatever the header left.
            LogUsers.RowType = 6
            LogUsers.ResetAttrs()
            LogUsers_list.RenderRow()
            ' RowCnt counts only the rows actually written and feeds the per-row anchor names;
            ' RecCnt counts the records consumed.
            LogUsers_list.RowCnt = 0
            isEof = False
            ' Each pass consumes one record number. A read is attempted only outside grid add and
            ' only until the first failed read; after that isEof stays True and RecCnt still
            ' advances up to StopRec.
            Do While LogUsers_list.RecCnt < LogUsers_list.StopRec
                If LogUsers.CurrentAction <> "gridadd" AndAlso Not isEof Then isEof = Not LogUsers_list.Recordset.Read()
                LogUsers_list.RecCnt += 1
                ' Records still below StartRec (possible when the skip reads above came up short)
                ' advance RecCnt but produce no output.
                If LogUsers_list.RecCnt >= LogUsers_list.StartRec Then
                    LogUsers_list.RowCnt += 1
                    LogUsers_list.KeyCount = ew_ConvertToInt(LogUsers_list.RowIndex)
                    LogUsers.ResetAttrs()
                    LogUsers.CssClass = ""
                    ' In grid add no values are loaded from the recordset; otherwise the current
                    ' record's values are copied into the table fields before rendering.
                    If LogUsers.CurrentAction = "gridadd" Then
                    Else
                        LogUsers_list.LoadRowValues(LogUsers_list.Recordset)
                    End If
                    LogUsers.RowType = 1
                    ' Each data row gets mouse-over, mouse-out and click handlers that the
                    ' row-highlight and row-select classes on the table rely on.
                    ew_SetAttr(LogUsers.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    ' RenderRow comes before RenderListOptions on every row, so the option links
                    ' are built from the values just loaded.
                    LogUsers_list.RenderRow()
                    LogUsers_list.RenderListOptions()
                    __w.Write(vbCrLf & vbTab & "<tr")
                    __w.Write(LogUsers.RowAttributes)
                    __w.Write(">" & vbCrLf)
                    LogUsers_list.ListOptions.Render("body", "left")
                    ' The Id cell also carries an anchor named PageObjName, "_row_" and RowCnt.
                    ' For example, the third row written gets the suffix "_row_3" whatever its
                    ' record number.
                    If LogUsers.Id.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.Id.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.Id.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.Id.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "<a name=""")
                        __w.Write(LogUsers_list.PageObjName & "_row_" & LogUsers_list.RowCnt)
                        __w.Write(""" id=""")
                        __w.Write(LogUsers_list.PageObjName & "_row_" & LogUsers_list.RowCnt)
                        __w.Write("""></a></td>" & vbCrLf & vbTab)
                    End If
                    ' The remaining cells follow one pattern, cell attributes, then view
                    ' attributes, then ListViewValue, in the same order as the header cells.
                    If LogUsers.DateTime.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.DateTime.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.DateTime.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.DateTime.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If LogUsers.Script.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.Script.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.Script.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.Script.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If LogUsers.User.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.User.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.User.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.User.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If LogUsers.Action.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.Action.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.Action.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.Action.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If LogUsers.zTable.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.zTable.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.zTable.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.zTable.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If LogUsers.zField.Visible Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td")
                        __w.Write(LogUsers.zField.CellAttributes)
                        __w.Write(">" & vbCrLf & "<div")
                        __w.Write(LogUsers.zField.ViewAttributes)
                        __w.Write(">")
                        __w.Write(LogUsers.zField.ListViewValue)
                        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    ' Right-side option cells close each row, matching the right-side header
                    ' cells.
                    LogUsers_list.ListOptions.Render("body", "right")
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                End If
            Loop
            __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
        End If
        __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
        ' The recordset is closed and disposed after the last row is read. The lower pager below
        ' uses only the counts, not the recordset.
        If LogUsers_list.Recordset IsNot Nothing Then
            LogUsers_list.Recordset.Close()
            LogUsers_list.Recordset.Dispose()
        End If
        ' The lower panel repeats the upper panel's pager, page-size selector and Add link. It is
        ' written only when records exist and no export is requested.
        If LogUsers_list.TotalRecs > 0 Then
            If ew_Empty(LogUsers.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                If LogUsers.CurrentAction <> "gridadd" AndAlso LogUsers.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' Normally finds the pager already created by the upper panel, so both panels
                    ' show the same page state.
                    If LogUsers_list.Pager Is Nothing Then LogUsers_list.Pager = New cPrevNextPager(LogUsers_list.StartRec, LogUsers_list.DisplayRecs, LogUsers_list.TotalRecs)
                    ' Same button, count and message rules as the upper pager; any change to one
                    ' panel should be mirrored in the other.
                    If LogUsers_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        If LogUsers_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(LogUsers_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(LogUsers_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If LogUsers_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(LogUsers_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(LogUsers_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(LogUsers_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If LogUsers_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(LogUsers_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(LogUsers_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If LogUsers_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(LogUsers_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(LogUsers_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(LogUsers_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        __w.Write(LogUsers_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(LogUsers_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(LogUsers_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        If Security.CanList Then
                            ' Same literal search-condition test as in the upper panel, choosing
                            ' between EnterSearchCriteria and NoRecord.
                            If LogUsers_list.SearchWhere = "0=101" Then
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("EnterSearchCriteria"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoRecord"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoPermission"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    End If
                    __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    If LogUsers_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""LogUsers"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        ' Same selection rule as the upper selector: only the sizes 20, 50 and 100
                        ' can be shown as selected.
                        If LogUsers_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If LogUsers_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If LogUsers_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' Same permission check as the upper Add link.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(LogUsers_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
        End If
        ' Closes the outer grid table opened after the page messages.
        __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
        If LogUsers.Export = "" AndAlso LogUsers.CurrentAction = "" Then
        End If
        ' The page footer is written for both normal and exported output, after the grid has been
        ' closed.
        LogUsers_list.ShowPageFooter()
        ' The startup script block is written only when no export format is requested.
        If ew_Empty(LogUsers.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As LogUserslist)
        ' 65001 is the UTF-8 code page; the master page supplies the layout around the single
        ' content region.
        __ctrl.CodePage = 65001
        __ctrl.MasterPageFile = "masterpage.master"
        ' Culture is initialized before the content template is added, so language-dependent
        ' phrases resolve under the request's culture.
        Me.InitializeCulture()
        ' Registers the "Content" region, whose builder only attaches the render delegate, so all
        ' of its markup comes from __RenderContent.
        Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As IParserAccessor = __ctrl
        ' The page's own control tree gets a single newline literal besides the content template.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The string resource pointer must be set before the tree is built and rendered, because
        ' the render method writes resource slices by offset.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the shared dependency list on this instance after the tree is built.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed value for this page type on every call.
        Return 220844315
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Adds nothing to the base request handling; the call passes straight through.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
