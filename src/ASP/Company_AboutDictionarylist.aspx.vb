Imports System.Web.UI.WebControls
Imports System
Imports System.Web
Imports System.Web.UI

Namespace ASP

    ''' <summary>
    ''' This page lists Company_AboutDictionary entries, optionally under their Company_About master
    ''' record. It handles browse, print and export output, plus grid add and grid edit with per-row
    ''' numbered form fields.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class Company_AboutDictionarylist
        Inherits Global.Company_AboutDictionarylist

        ''' <summary>
        ''' These fields are filled once, on the first construction, and shared by every later
        ''' instance of the page.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Read once in the constructor and given to SetStringResourcePointer in
        ''' FrameworkInitialize. Every WriteUTF8ResourceString call in __RenderContent takes a
        ''' fragment from it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the eight dependency paths. FrameworkInitialize adds it to
        ''' every instance, not only the first.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The virtual path is assigned on every construction, before the shared one-time
            ' block, so each instance has its own path even when the shared fields already exist.
            Me.AppRelativeVirtualPath = "~/Admin/Company_AboutDictionarylist.aspx"
            If Not __initialized Then
                ' The resource is read only on the first construction. __initialized is set last,
                ' after both shared fields hold values.
                __stringResource = Me.ReadStringResource()
                ' New String(7) creates eight slots, indices 0 to 7. Adding another dependency
                ' needs the bound raised.
                Dim dependencies As String() = New String(7) {}
                dependencies(0) = "~/Admin/Company_AboutDictionarylist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/Company_AboutDictionarylist.aspx.vb"
                dependencies(6) = "~/Admin/Company_Aboutmaster.ascx"
                dependencies(7) = "~/Admin/Company_Aboutmaster.ascx.vb"
                ' A change to any file listed above invalidates this page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds. 30000000 seconds is about 347 days, so long requests
            ' such as full exports are in effect never cut off. The value is set on every
            ' construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' This creates the master-record control, stores it in MasterTable_Company_About so page
        ''' code can reach it, and binds it to this page with InitializeAsUserControl before giving
        ''' it its ID. __BuildControlContent then adds it to the content container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlMasterTable_Company_About() As Company_Aboutmaster
            Dim ctrl As Company_Aboutmaster = New Company_Aboutmaster()
            MasterTable_Company_About = ctrl
            ctrl.InitializeAsUserControl(Me.Page)
            ctrl.ID = "MasterTable_Company_About"
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs when the "Content" template is instantiated. The master control is added as a
        ''' parsed child before the render delegate is set, so in __RenderContent it is Controls(0).
        ''' Because a render delegate replaces normal child rendering, the control appears only
        ''' where __RenderContent calls RenderControl on it. When the master heading branch is
        ''' skipped, it is not rendered at all.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            Dim ctrl As Company_Aboutmaster = Me.__BuildControlMasterTable_Company_About()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        ''' <summary>
        ''' This writes the whole content area. Export modes suppress the scripts, pager and action
        ''' links but keep the grid.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The content area starts with a line break in every mode, export included.
            __w.Write(vbCrLf)
            ' The client-side validation script is emitted only for normal browsing. Field
            ' captions are JavaScript-encoded because they are placed inside JavaScript string
            ' literals.
            If ew_Empty(Company_AboutDictionary.Export) Then
                Me.WriteUTF8ResourceString(__w, 20506, 1214, True)
                __w.Write(ew_JsEncode2(Company_AboutDictionary.LanguageID.FldCaption))
                ' The element name is built as "x" + infix + "_Title", matching the row field
                ' names "x" & RowIndex & "_Title" written below. With infix "3" the check looks at
                ' x3_Title. A missing value returns ew_OnError with the EnterRequiredField phrase,
                ' a dash and the caption.
                __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Title""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
                __w.Write(ew_JsEncode2(Company_AboutDictionary.Title.FldCaption))
                Me.WriteUTF8ResourceString(__w, 21720, 1506, True)
                ' The client object named Company_AboutDictionary_list is the same one that the
                ' grid insert and save links pass to ew_SubmitForm.
                __w.Write(vbCrLf & "Company_AboutDictionary_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 23226, 1314, True)
            End If
            ' The master-record heading appears in normal and print views only, not in other
            ' export formats.
            If ew_Empty(Company_AboutDictionary.Export) OrElse Company_AboutDictionary.Export = "print" Then
                ' The return URL is reset to the master list page on every render. The
                ' "?showmaster=" suffix is appended to this fresh value, so it cannot pile up
                ' across renders.
                gsMasterReturnUrl = "Company_Aboutlist.aspx"
                ' It is shown only when a master filter is active and the current master table is
                ' Company_About.
                If Company_AboutDictionary_list.DbMasterFilter <> "" AndAlso Company_AboutDictionary.CurrentMasterTable = "Company_About" Then
                    ' With a master filter set but no master record found, nothing of the master
                    ' block is written: no heading, no export options and no master control.
                    If Company_AboutDictionary_list.MasterRecordExists Then
                        ' "?showmaster=" is appended to the return URL only when the current
                        ' master table equals this table's own variable name.
                        If Company_AboutDictionary.CurrentMasterTable = Company_AboutDictionary.TableVar Then gsMasterReturnUrl &= "?showmaster="
                        ' The heading joins the MasterRecord phrase and the master table caption
                        ' with nothing between them. The export options follow on the same line
                        ' after two non-breaking spaces.
                        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
                        __w.Write(Language.Phrase("MasterRecord"))
                        __w.Write(Company_About.TableCaption)
                        __w.Write(vbCrLf & "&nbsp;&nbsp;")
                        Company_AboutDictionary_list.ExportOptions.Render("body")
                        __w.Write(vbCrLf & "</p>" & vbCrLf)
                        ' Print output keeps the master heading and the master control but leaves
                        ' out the back link.
                        If ew_Empty(Company_AboutDictionary.Export) Then
                            __w.Write(vbCrLf & "<p class=""aspnetmaker""><a href=""")
                            __w.Write(gsMasterReturnUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("BackToMasterPage"))
                            __w.Write("</a></p>" & vbCrLf)
                        End If
                        ' This places the master-record control inside the heading block. It
                        ' relies on it being child 0, as added in __BuildControlContent.
                        parameterContainer.Controls(0).RenderControl(__w)
                        __w.Write(vbCrLf)
                    End If
                End If
            End If
            ' Grid add loads no recordset. It shows GridAddRowCount blank rows and sets TotalRecs
            ' to the same number so the table section below, which needs TotalRecs > 0, is
            ' rendered. If GridAddRowCount is 0, no table is rendered in grid add.
            If Company_AboutDictionary.CurrentAction = "gridadd" Then
                Company_AboutDictionary_list.StartRec = 1
                Company_AboutDictionary_list.DisplayRecs = Company_AboutDictionary.GridAddRowCount
                Company_AboutDictionary_list.TotalRecs = Company_AboutDictionary_list.DisplayRecs
                Company_AboutDictionary_list.StopRec = Company_AboutDictionary_list.DisplayRecs
            Else
                ' Outside grid add, the reader is opened here. It is not read until the skip step
                ' and the row loop, after the title and the upper panel have been written.
                Company_AboutDictionary_list.Recordset = Company_AboutDictionary_list.LoadRecordset()
                Company_AboutDictionary_list.StartRec = 1
                ' A DisplayRecs of zero or less means "all", so the page size becomes the full
                ' record count.
                If Company_AboutDictionary_list.DisplayRecs <= 0 Then Company_AboutDictionary_list.DisplayRecs = Company_AboutDictionary_list.TotalRecs
                ' The start record is set up from the request unless this is an export of all
                ' records. Only the combination of ExportAll with a non-empty Export skips it.
                If Not Company_AboutDictionary.ExportAll OrElse Not ew_NotEmpty(Company_AboutDictionary.Export) Then Company_AboutDictionary_list.SetUpStartRec()
            End If
            ' The title line is the TblTypeTABLE phrase followed by the table caption. It is kept
            ' on one line by white-space: nowrap.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(Company_AboutDictionary.TableCaption)
            __w.Write(vbCrLf)
            ' With a master table set, the export options were already rendered beside the master
            ' heading, so they are not repeated here.
            If ew_Empty(Company_AboutDictionary.CurrentMasterTable) Then
                __w.Write(vbCrLf & "&nbsp;&nbsp;")
                Company_AboutDictionary_list.ExportOptions.Render("body")
            End If
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' The page header and message are written after the title and before the grid, in
            ' every mode, export included.
            Company_AboutDictionary_list.ShowPageHeader()
            Company_AboutDictionary_list.ShowMessage()
            ' The outer grid table opened here is closed only at the very end, after the lower
            ' panel. The upper panel, the form and the lower panel all sit inside its single cell.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' The upper panel, holding the pager, page-size select and action links, exists only
            ' in normal browsing. Export and print output go straight to the grid form.
            If ew_Empty(Company_AboutDictionary.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' The pager and the records-per-page form appear only in browse mode, not while a
                ' grid add or grid edit is in progress.
                If Company_AboutDictionary.CurrentAction <> "gridadd" AndAlso Company_AboutDictionary.CurrentAction <> "gridedit" Then
                    ' This pager form has no action or method, so the pageno box and the
                    ' RecPerPage select submit with GET to the current URL.
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' The pager is created once. The lower panel reuses this instance when it
                    ' exists.
                    If Company_AboutDictionary_list.Pager Is Nothing Then Company_AboutDictionary_list.Pager = New cPrevNextPager(Company_AboutDictionary_list.StartRec, Company_AboutDictionary_list.DisplayRecs, Company_AboutDictionary_list.TotalRecs)
                    ' With no records, the message depends on rights: no list right shows
                    ' NoPermission. With the right, a SearchWhere of exactly "0=101" asks for
                    ' search criteria, and anything else shows NoRecord.
                    If Company_AboutDictionary_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' Each of the four navigation buttons checks its own Enabled flag. An
                        ' enabled button links to PageUrl plus "start=" and the button's Start
                        ' value. A disabled one shows the "disab" image with the same alt text and
                        ' 16 by 16 size, so the pager keeps its layout.
                        If Company_AboutDictionary_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            ' PageUrl must already end in "?" or "&", because "start=" is appended
                            ' directly. The same holds for the "a=cancel" links below.
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Company_AboutDictionary_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If Company_AboutDictionary_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Company_AboutDictionary_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' The page box shows CurrentPage. It sits in the GET pager form, so
                        ' submitting it sends pageno rather than start.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(Company_AboutDictionary_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        If Company_AboutDictionary_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Company_AboutDictionary_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If Company_AboutDictionary_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(Company_AboutDictionary_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' After the buttons comes "Of" and PageCount, then the record range from
                        ' FromIndex to ToIndex out of RecordCount, all taken from the same pager
                        ' instance.
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(Company_AboutDictionary_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        __w.Write(Company_AboutDictionary_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(Company_AboutDictionary_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(Company_AboutDictionary_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        If Security.CanList Then
                            If Company_AboutDictionary_list.SearchWhere = "0=101" Then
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
                    ' The records-per-page selector is shown only when records exist. If
                    ' DisplayRecs is not 20, 50 or 100, no option is marked selected and the
                    ' browser shows the first option, 20.
                    If Company_AboutDictionary_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        ' The hidden t field travels with RecPerPage when the select changes. The
                        ' form has no method, so it submits with GET.
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""Company_AboutDictionary"" />" & vbCrLf & "<select name=""")
                        ' The select's name and id are both RecPerPage, the parameter the GET
                        ' submit carries, along with the hidden t field.
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        If Company_AboutDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If Company_AboutDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If Company_AboutDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    ' This closes the pager row, its table and the pager form, before the link
                    ' bar.
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                ' The link bar div is written in normal browsing even when no right or action
                ' produces a link in it.
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' Add and grid add need the add right. Grid edit needs the edit right and at least
                ' one record.
                If Company_AboutDictionary.CurrentAction <> "gridadd" AndAlso Company_AboutDictionary.CurrentAction <> "gridedit" Then
                    ' The add right brings two links: AddUrl for single-record add and GridAddUrl
                    ' for grid add.
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(Company_AboutDictionary_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(Company_AboutDictionary_list.GridAddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("GridAddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    ' The grid edit link also needs at least one record, so an empty list never
                    ' offers it.
                    If Security.CanEdit Then
                        If Company_AboutDictionary_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(Company_AboutDictionary_list.GridEditUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("GridEditLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                    End If
                Else
                    ' In grid add, a blank row can be added only when AllowAddDeleteRow is set. In
                    ' grid edit it also needs the add right.
                    If Company_AboutDictionary.CurrentAction = "gridadd" Then
                        If Company_AboutDictionary.AllowAddDeleteRow Then
                            ' The href "javascript:void(0);" keeps the link from navigating. Only
                            ' the ew_AddGridRow call in onclick acts.
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                            __w.Write(Language.Phrase("AddBlankRow"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        ' The link's href is empty and the onclick returns the result of
                        ' ew_SubmitForm. That result decides whether the browser follows the link
                        ' after posting the main form.
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(Company_AboutDictionary_list, ew_GetForm('fCompany_AboutDictionarylist'));"">")
                        __w.Write(Language.Phrase("GridInsertLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        ' Cancel is a plain GET link made of PageUrl followed by "a=cancel". It
                        ' posts no form, so values typed into the grid are not sent.
                        __w.Write(Company_AboutDictionary_list.PageUrl)
                        __w.Write("a=cancel"">")
                        __w.Write(Language.Phrase("GridCancelLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    If Company_AboutDictionary.CurrentAction = "gridedit" Then
                        If Company_AboutDictionary.AllowAddDeleteRow Then
                            If Security.CanAdd Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                __w.Write(Language.Phrase("AddBlankRow"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                        End If
                        ' The save link uses the same ew_SubmitForm call as grid insert. The
                        ' hidden a_list field inside the form decides whether the post is an
                        ' update or an insert.
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(Company_AboutDictionary_list, ew_GetForm('fCompany_AboutDictionarylist'));"">")
                        __w.Write(Language.Phrase("GridSaveLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(Company_AboutDictionary_list.PageUrl)
                        __w.Write("a=cancel"">")
                        __w.Write(Language.Phrase("GridCancelLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                End If
                ' This closes the link bar and the upper panel div.
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' This form posts back to the same URL. All numbered row fields and the hidden a_list
            ' and key_count fields must stay inside it.
            __w.Write(vbCrLf & "<form name=""fCompany_AboutDictionarylist"" id=""fCompany_AboutDictionarylist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""Company_AboutDictionary"" />" & vbCrLf & "<div id=""gmp_Company_AboutDictionary"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' The grid table is rendered only when TotalRecs is above zero; in grid add that is
            ' GridAddRowCount.
            If Company_AboutDictionary_list.TotalRecs > 0 Then
                ' The data- attributes carry the CSS class names for highlighted, selected and
                ' edited rows.
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                ' TableCustomInnerHtml is written as is, right after the opening table tag and
                ' before the header.
                __w.Write(Company_AboutDictionary.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' List options are rendered before the header so their left and right columns line
                ' up with the option cells of each body row.
                Company_AboutDictionary_list.RenderListOptions()
                Company_AboutDictionary_list.ListOptions.Render("header", "left")
                ' Columns come in a fixed order: AboutID, LanguageID, Title, Description. The body
                ' rows and the template row use the same order and the same Visible tests, so a
                ' field hidden in the header is hidden in every row.
                If Company_AboutDictionary.AboutID.Visible Then
                    ' An empty SortUrl means the column is not sortable, so only its caption is
                    ' written.
                    If Company_AboutDictionary.SortUrl(Company_AboutDictionary.AboutID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Company_AboutDictionary.AboutID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        ' A sortable column calls ew_Sort on mousedown with its SortUrl and 1. The
                        ' caption and a 10-pixel arrow cell sit in a small inner table.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Company_AboutDictionary.SortUrl(Company_AboutDictionary.AboutID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Company_AboutDictionary.AboutID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        ' A sort arrow is shown only for the exact values "ASC" and "DESC". Any
                        ' other value shows none.
                        If Company_AboutDictionary.AboutID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Company_AboutDictionary.AboutID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' LanguageID's header uses the same rule: plain caption when SortUrl is empty,
                ' otherwise the ew_Sort wrapper with its own Sort arrow.
                If Company_AboutDictionary.LanguageID.Visible Then
                    If Company_AboutDictionary.SortUrl(Company_AboutDictionary.LanguageID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Company_AboutDictionary.LanguageID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Company_AboutDictionary.SortUrl(Company_AboutDictionary.LanguageID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Company_AboutDictionary.LanguageID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Company_AboutDictionary.LanguageID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Company_AboutDictionary.LanguageID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Title's header follows the same sortable-or-plain rule, with the arrow taken
                ' from Title.Sort.
                If Company_AboutDictionary.Title.Visible Then
                    If Company_AboutDictionary.SortUrl(Company_AboutDictionary.Title) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Company_AboutDictionary.Title.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Company_AboutDictionary.SortUrl(Company_AboutDictionary.Title))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Company_AboutDictionary.Title.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Company_AboutDictionary.Title.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Company_AboutDictionary.Title.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Description's header follows the same rule, with the arrow taken from
                ' Description.Sort.
                If Company_AboutDictionary.Description.Visible Then
                    If Company_AboutDictionary.SortUrl(Company_AboutDictionary.Description) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(Company_AboutDictionary.Description.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(Company_AboutDictionary.SortUrl(Company_AboutDictionary.Description))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(Company_AboutDictionary.Description.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If Company_AboutDictionary.Description.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf Company_AboutDictionary.Description.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The right-side option cells close the header row after the last field column,
                ' mirroring the "body", "right" call in each row.
                Company_AboutDictionary_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' When exporting all records, every record is written. Otherwise the last row is
                ' capped at the end of the page. Example: StartRec 41 and DisplayRecs 20 give a
                ' page end of 60. With TotalRecs 100, StopRec is 60; with TotalRecs 50, StopRec is
                ' 50.
                If Company_AboutDictionary.ExportAll AndAlso ew_NotEmpty(Company_AboutDictionary.Export) Then
                    Company_AboutDictionary_list.StopRec = Company_AboutDictionary_list.TotalRecs
                Else
                    If Company_AboutDictionary_list.TotalRecs > Company_AboutDictionary_list.StartRec + Company_AboutDictionary_list.DisplayRecs - 1 Then
                        Company_AboutDictionary_list.StopRec = Company_AboutDictionary_list.StartRec + Company_AboutDictionary_list.DisplayRecs - 1
                    Else
                        Company_AboutDictionary_list.StopRec = Company_AboutDictionary_list.TotalRecs
                    End If
                End If
                ' After a grid post-back (gridadd, gridedit or "F"), the posted key_count replaces
                ' the StopRec worked out above. This renders every row the client sent back,
                ' including rows added in the browser. Example: a grid of 3 records posted with 2
                ' extra blank rows sends key_count 5, so StopRec becomes 5. ObjForm.Index is reset
                ' to 0 first so key_count is read at form level rather than from a numbered row.
                If ObjForm IsNot Nothing Then
                    ObjForm.Index = 0
                    If ObjForm.HasValue("key_count") AndAlso (Company_AboutDictionary.CurrentAction = "gridadd" OrElse Company_AboutDictionary.CurrentAction = "gridedit" OrElse Company_AboutDictionary.CurrentAction = "F") Then
                        ' KeyCount is first taken from the post here. Inside the loop it is
                        ' overwritten with each shown row's RowIndex, so after the loop it
                        ' reflects the rows actually numbered, not the posted count.
                        Company_AboutDictionary_list.KeyCount = ew_ConvertToInt(ObjForm.GetValue("key_count"))
                        Company_AboutDictionary_list.StopRec = Company_AboutDictionary_list.KeyCount
                    End If
                End If
                ' This skips the records before the current page by reading and discarding them,
                ' counting each in RecCnt. Example: StartRec 41 means 40 reads, leaving RecCnt at
                ' 40, so the loop below starts at record 41. If fewer records exist, RecCnt stays
                ' lower and the check on RecCnt >= StartRec keeps those rows out of the output.
                If Company_AboutDictionary_list.Recordset IsNot Nothing AndAlso Company_AboutDictionary_list.Recordset.HasRows Then
                    For i As Integer = 1 To Company_AboutDictionary_list.StartRec - 1
                        If Company_AboutDictionary_list.Recordset.Read() Then
                            Company_AboutDictionary_list.RecCnt += 1
                        End If
                    Next
                ElseIf Not Company_AboutDictionary.AllowAddDeleteRow AndAlso Company_AboutDictionary_list.StopRec = 0 Then
                    Company_AboutDictionary_list.StopRec = Company_AboutDictionary.GridAddRowCount
                End If
                ' RowType is set to 6 and RenderRow is called once before the data rows. Each row
                ' then sets its own RowType, so this value does not carry into them.
                Company_AboutDictionary.RowType = 6
                ' ResetAttrs is called here and again at the start of each data row, so every
                ' RenderRow pass starts after a reset.
                Company_AboutDictionary.ResetAttrs()
                Company_AboutDictionary_list.RenderRow()
                ' RowCnt counts the rows shown on this page from 1. RowIndex is reset only in grid
                ' add and grid edit; in other modes it keeps its current value.
                Company_AboutDictionary_list.RowCnt = 0
                If Company_AboutDictionary.CurrentAction = "gridadd" Then Company_AboutDictionary_list.RowIndex = 0
                If Company_AboutDictionary.CurrentAction = "gridedit" Then Company_AboutDictionary_list.RowIndex = 0
                ' rsEof starts False and only ever becomes True. After that, no more Read calls
                ' are made in this loop.
                Dim rsEof As Boolean = False
                ' Rows are produced until RecCnt reaches StopRec. Outside gridadd each pass reads
                ' the next record, so Recordset must be set whenever the action is not gridadd.
                ' Once Read returns False, rsEof stays True and Read is not called again, but the
                ' loop keeps counting until StopRec.
                While Company_AboutDictionary_list.RecCnt < Company_AboutDictionary_list.StopRec
                    ' In grid add the reader is never read, so grid add rows come only from
                    ' default values.
                    If Company_AboutDictionary.CurrentAction <> "gridadd" AndAlso Not rsEof Then rsEof = Not Company_AboutDictionary_list.Recordset.Read()
                    ' RecCnt advances on every pass, even after the reader is exhausted, so the
                    ' loop always ends once RecCnt reaches StopRec.
                    Company_AboutDictionary_list.RecCnt += 1
                    ' Only records at or past StartRec are shown.
                    If Company_AboutDictionary_list.RecCnt >= Company_AboutDictionary_list.StartRec Then
                        Company_AboutDictionary_list.RowCnt += 1
                        ' The three modes "gridadd", "gridedit" and "F" number their rows and take
                        ' a per-row action from the post. Other modes leave RowIndex and RowAction
                        ' untouched here.
                        If Company_AboutDictionary.CurrentAction = "gridadd" OrElse Company_AboutDictionary.CurrentAction = "gridedit" OrElse Company_AboutDictionary.CurrentAction = "F" Then
                            ' RowIndex is converted with ew_ConvertToInt before the increment
                            ' because it can also hold the "$rowindex$" string. Setting
                            ' ObjForm.Index makes HasValue and GetValue read this row's numbered
                            ' fields, such as k_action for row 3. ObjForm must be set in these
                            ' three actions, because it is used here without a null check.
                            Company_AboutDictionary_list.RowIndex = ew_ConvertToInt(Company_AboutDictionary_list.RowIndex) + 1
                            ObjForm.Index = ew_ConvertToInt(Company_AboutDictionary_list.RowIndex)
                            ' A posted k_action decides the row's action. Without one, gridadd
                            ' rows default to "insert" and every other mode uses an empty action.
                            If ObjForm.HasValue("k_action") Then
                                ' The posted k_action is taken as is through CStr. The values the
                                ' rest of the loop compares against are "insert", "delete" and
                                ' "insertdelete".
                                Company_AboutDictionary_list.RowAction = CStr(ObjForm.GetValue("k_action"))
                            ElseIf Company_AboutDictionary.CurrentAction = "gridadd" Then
                                Company_AboutDictionary_list.RowAction = "insert"
                            Else
                                Company_AboutDictionary_list.RowAction = ""
                            End If
                        End If
                        ' KeyCount is taken from RowIndex inside the loop, after the row number
                        ' has been advanced. It ends up as the number of the last data row and is
                        ' written to the hidden key_count field, so the next post-back knows how
                        ' many numbered row field sets to read. It must be captured here because
                        ' RowIndex is replaced by the "$rowindex$" placeholder after the loop.
                        Company_AboutDictionary_list.KeyCount = ew_ConvertToInt(Company_AboutDictionary_list.RowIndex)
                        Company_AboutDictionary.ResetAttrs()
                        ' CssClass is cleared for every row. It is set again to ewTableEditRow
                        ' only when CurrentAction is "edit".
                        Company_AboutDictionary.CssClass = ""
                        ' Grid add rows start from default values. Every other mode loads the
                        ' current reader row.
                        If Company_AboutDictionary.CurrentAction = "gridadd" Then
                            Company_AboutDictionary_list.LoadDefaultValues()
                        Else
                            ' LoadRowValues takes the reader's current row, which the Read call at
                            ' the top of this pass moved to.
                            Company_AboutDictionary_list.LoadRowValues(Company_AboutDictionary_list.Recordset)
                        End If
                        ' Row types drive the cell code below: 1 writes view divs, 2 writes insert
                        ' controls with o-prefixed hidden fields, and 3 writes edit controls. Grid
                        ' add makes every row 2, and grid edit chooses between 2 and 3 below.
                        Company_AboutDictionary.RowType = 1
                        If Company_AboutDictionary.CurrentAction = "gridadd" Then Company_AboutDictionary.RowType = 2
                        ' When a grid insert was cancelled, each row gets back the values the user
                        ' posted, so their input is shown again. Rows posted with k_blankrow are
                        ' left at their defaults.
                        If Company_AboutDictionary.CurrentAction = "gridadd" AndAlso Company_AboutDictionary.EventCancelled AndAlso Not ObjForm.HasValue("k_blankrow") Then Company_AboutDictionary_list.RestoreCurrentRowFormValues(Company_AboutDictionary_list.RowIndex)
                        If Company_AboutDictionary.CurrentAction = "gridedit" Then
                            ' In gridedit, rows default to RowType 3 (edit) unless the posted row
                            ' action is "insert", which makes them RowType 2. When the update was
                            ' cancelled, the posted values are restored.
                            If Company_AboutDictionary.EventCancelled Then Company_AboutDictionary_list.RestoreCurrentRowFormValues(Company_AboutDictionary_list.RowIndex)
                            If Company_AboutDictionary_list.RowAction = "insert" Then
                                Company_AboutDictionary.RowType = 2
                            Else
                                Company_AboutDictionary.RowType = 3
                            End If
                        End If
                        If Company_AboutDictionary.CurrentAction = "gridedit" Then
                            If Company_AboutDictionary.RowType = 3 OrElse Company_AboutDictionary.RowType = 2 Then
                                If Company_AboutDictionary.EventCancelled Then Company_AboutDictionary_list.RestoreCurrentRowFormValues(Company_AboutDictionary_list.RowIndex)
                            End If
                        End If
                        ' EditRowCnt counts the rows rendered for editing.
                        If Company_AboutDictionary.RowType = 3 Then
                            Company_AboutDictionary_list.EditRowCnt += 1
                        End If
                        ' Insert and edit rows get the three mouse handlers and, when numbered,
                        ' data-rowindex and an r{n} id. The "this.edit=true;" prefix and the
                        ' ewTableEditRow class are used only when CurrentAction is "edit", not in
                        ' grid edit.
                        If Company_AboutDictionary.RowType = 2 OrElse Company_AboutDictionary.RowType = 3 Then
                            If Company_AboutDictionary.CurrentAction = "edit" Then
                                ew_SetAttr(Company_AboutDictionary.RowAttrs, New String(,) {{"onmouseover", "this.edit=true;ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                                Company_AboutDictionary.CssClass = "ewTableEditRow"
                            Else
                                ew_SetAttr(Company_AboutDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                            End If
                            ' data-rowindex and the row id are set only when RowIndex is not
                            ' empty. Example: RowIndex 3 gives the id
                            ' "r3_Company_AboutDictionary".
                            If ew_NotEmpty(Company_AboutDictionary_list.RowIndex) Then
                                Company_AboutDictionary.RowAttrs("data-rowindex") = Company_AboutDictionary_list.RowIndex
                                Company_AboutDictionary.RowAttrs("id") = "r" & Company_AboutDictionary_list.RowIndex & "_Company_AboutDictionary"
                            End If
                        Else
                            ' View rows get the same three mouse handlers without the edit flag,
                            ' and no id or data-rowindex.
                            ew_SetAttr(Company_AboutDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        End If
                        ' RenderRow must run after RowType and the row attributes are set, because
                        ' the edit and view values it prepares depend on the row type.
                        Company_AboutDictionary_list.RenderRow()
                        ' List options are rendered for every counted row after RenderRow, before
                        ' the decision below whether to write the row.
                        Company_AboutDictionary_list.RenderListOptions()
                        ' Rows whose action is "delete" or "insertdelete" are counted but not
                        ' written. In "F" mode an inserted row with nothing entered is also
                        ' skipped. RecCnt and RowCnt have already advanced for these rows, so
                        ' skipped rows still use up their place in the count.
                        If Company_AboutDictionary_list.RowAction <> "delete" AndAlso Company_AboutDictionary_list.RowAction <> "insertdelete" Then
                            If Company_AboutDictionary_list.RowAction = "insert" AndAlso Company_AboutDictionary.CurrentAction = "F" AndAlso Company_AboutDictionary_list.EmptyRow() Then
                                ' Continue While skips the rest of this pass. The next pass reads
                                ' the next record and advances RecCnt again.
                                Continue While
                            End If
                            ' RowAttributes holds the handlers, class and any id and data-rowindex
                            ' set above for this row.
                            __w.Write(vbCrLf & vbTab & "<tr")
                            __w.Write(Company_AboutDictionary.RowAttributes)
                            __w.Write(">" & vbCrLf)
                            ' Left option cells come first, then the field cells, then the right
                            ' option cells, the same order as the header row.
                            Company_AboutDictionary_list.ListOptions.Render("body", "left")
                            ' The AboutID cell also holds the row anchor and the hidden
                            ' DictionaryID fields. If AboutID is not Visible, none of these are
                            ' written for the row, the DictionaryID key fields included.
                            If Company_AboutDictionary.AboutID.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(Company_AboutDictionary.AboutID.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                ' While a master filter holds AboutID in SessionValue, insert rows
                                ' show the parent as text and post it in a hidden x field instead
                                ' of offering a select.
                                If Company_AboutDictionary.RowType = 2 Then
                                    If ew_NotEmpty(Company_AboutDictionary.AboutID.SessionValue) Then
                                        __w.Write(vbCrLf & "<div")
                                        __w.Write(Company_AboutDictionary.AboutID.ViewAttributes)
                                        __w.Write(">")
                                        __w.Write(Company_AboutDictionary.AboutID.ListViewValue)
                                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" name=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" value=""")
                                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.AboutID.CurrentValue))
                                        __w.Write(""">" & vbCrLf)
                                    Else
                                        __w.Write(vbCrLf & "<select id=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" name=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID""")
                                        __w.Write(Company_AboutDictionary.AboutID.EditAttributes)
                                        __w.Write(">" & vbCrLf)
                                        ' emptywrk starts True and becomes False only when an
                                        ' option matches CurrentValue.
                                        emptywrk = True
                                        ' EditValue is expected to be a list of option pairs:
                                        ' element 0 is the value, which is HTML-encoded, and
                                        ' element 1 is the text, which is written as is. A pair is
                                        ' marked selected when ew_SameStr matches it to
                                        ' CurrentValue. If EditValue is not a list, the select is
                                        ' rendered with no options.
                                        If ew_IsArrayList(Company_AboutDictionary.AboutID.EditValue) Then
                                            alwrk = Company_AboutDictionary.AboutID.EditValue
                                            For i As Integer = 0 To alwrk.Count - 1
                                                odwrk = alwrk(i)
                                                If ew_SameStr(odwrk(0), Company_AboutDictionary.AboutID.CurrentValue) Then
                                                    selwrk = " selected=""selected"""
                                                    emptywrk = False
                                                Else
                                                    selwrk = ""
                                                End If
                                                __w.Write(vbCrLf & "<option value=""")
                                                __w.Write(ew_HtmlEncode(odwrk(0)))
                                                __w.Write("""")
                                                __w.Write(selwrk)
                                                __w.Write(">" & vbCrLf)
                                                __w.Write(ew_HtmlEncode(odwrk(1)))
                                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                                            Next
                                        End If
                                        ' When no option matched the current value, OldValue is
                                        ' cleared. The hidden o-prefixed field then posts an empty
                                        ' original value instead of one the select could not show.
                                        If emptywrk Then Company_AboutDictionary.AboutID.OldValue = ""
                                        __w.Write(vbCrLf & "</select>" & vbCrLf)
                                    End If
                                    ' The o-prefixed hidden fields post each inserted row's
                                    ' original values beside its x-prefixed input fields.
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_AboutID"" id=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_AboutID"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.AboutID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows render the same AboutID control as insert rows but
                                ' without an o-prefixed field. For edit rows the record key
                                ' travels in the x-prefixed DictionaryID field below.
                                If Company_AboutDictionary.RowType = 3 Then
                                    If ew_NotEmpty(Company_AboutDictionary.AboutID.SessionValue) Then
                                        __w.Write(vbCrLf & "<div")
                                        __w.Write(Company_AboutDictionary.AboutID.ViewAttributes)
                                        __w.Write(">")
                                        __w.Write(Company_AboutDictionary.AboutID.ListViewValue)
                                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" name=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" value=""")
                                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.AboutID.CurrentValue))
                                        __w.Write(""">" & vbCrLf)
                                    Else
                                        __w.Write(vbCrLf & "<select id=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID"" name=""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_AboutID""")
                                        __w.Write(Company_AboutDictionary.AboutID.EditAttributes)
                                        __w.Write(">" & vbCrLf)
                                        emptywrk = True
                                        If ew_IsArrayList(Company_AboutDictionary.AboutID.EditValue) Then
                                            alwrk = Company_AboutDictionary.AboutID.EditValue
                                            For i As Integer = 0 To alwrk.Count - 1
                                                odwrk = alwrk(i)
                                                If ew_SameStr(odwrk(0), Company_AboutDictionary.AboutID.CurrentValue) Then
                                                    selwrk = " selected=""selected"""
                                                    emptywrk = False
                                                Else
                                                    selwrk = ""
                                                End If
                                                __w.Write(vbCrLf & "<option value=""")
                                                __w.Write(ew_HtmlEncode(odwrk(0)))
                                                __w.Write("""")
                                                __w.Write(selwrk)
                                                __w.Write(">" & vbCrLf)
                                                __w.Write(ew_HtmlEncode(odwrk(1)))
                                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                                            Next
                                        End If
                                        If emptywrk Then Company_AboutDictionary.AboutID.OldValue = ""
                                        __w.Write(vbCrLf & "</select>" & vbCrLf)
                                    End If
                                End If
                                ' View rows show ListViewValue in a div with ViewAttributes and
                                ' write no form fields, so they post nothing back.
                                If Company_AboutDictionary.RowType = 1 Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(Company_AboutDictionary.AboutID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.AboutID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                ' The anchor name uses RowCnt, the shown-row counter, not
                                ' RowIndex. Example: the first shown row gets PageObjName &
                                ' "_row_1".
                                __w.Write(vbCrLf & "<a name=""")
                                __w.Write(Company_AboutDictionary_list.PageObjName & "_row_" & Company_AboutDictionary_list.RowCnt)
                                __w.Write(""" id=""")
                                __w.Write(Company_AboutDictionary_list.PageObjName & "_row_" & Company_AboutDictionary_list.RowCnt)
                                __w.Write("""></a>" & vbCrLf)
                                ' Insert rows carry DictionaryID's old value in a hidden o field.
                                ' Edit rows carry its current value in a hidden x field.
                                ' DictionaryID has no visible column.
                                If Company_AboutDictionary.RowType = 2 Then
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" id=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.DictionaryID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                If Company_AboutDictionary.RowType = 3 Then
                                    ' In edit rows, x{n}_DictionaryID carries the HTML-encoded
                                    ' current key, so each posted row can be matched to its
                                    ' record.
                                    __w.Write(vbCrLf & "<input type=""hidden"" name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_DictionaryID"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.DictionaryID.CurrentValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            ' LanguageID is always a select in insert and edit rows. Unlike
                            ' AboutID, it has no SessionValue branch.
                            If Company_AboutDictionary.LanguageID.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(Company_AboutDictionary.LanguageID.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                ' The insert form adds o{n}_LanguageID holding OldValue, which is
                                ' first cleared when no option matched the current value.
                                If Company_AboutDictionary.RowType = 2 Then
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID""")
                                    __w.Write(Company_AboutDictionary.LanguageID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    emptywrk = True
                                    If ew_IsArrayList(Company_AboutDictionary.LanguageID.EditValue) Then
                                        alwrk = Company_AboutDictionary.LanguageID.EditValue
                                        For i As Integer = 0 To alwrk.Count - 1
                                            odwrk = alwrk(i)
                                            If ew_SameStr(odwrk(0), Company_AboutDictionary.LanguageID.CurrentValue) Then
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(ew_HtmlEncode(odwrk(1)))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    If emptywrk Then Company_AboutDictionary.LanguageID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" id=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.LanguageID.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows write the same LanguageID select but no o-prefixed
                                ' field.
                                If Company_AboutDictionary.RowType = 3 Then
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID"" name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_LanguageID""")
                                    __w.Write(Company_AboutDictionary.LanguageID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    emptywrk = True
                                    If ew_IsArrayList(Company_AboutDictionary.LanguageID.EditValue) Then
                                        alwrk = Company_AboutDictionary.LanguageID.EditValue
                                        For i As Integer = 0 To alwrk.Count - 1
                                            odwrk = alwrk(i)
                                            If ew_SameStr(odwrk(0), Company_AboutDictionary.LanguageID.CurrentValue) Then
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(ew_HtmlEncode(odwrk(1)))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    If emptywrk Then Company_AboutDictionary.LanguageID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf)
                                End If
                                ' View rows show LanguageID's ListViewValue in a div.
                                If Company_AboutDictionary.RowType = 1 Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(Company_AboutDictionary.LanguageID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.LanguageID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            If Company_AboutDictionary.Title.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(Company_AboutDictionary.Title.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                ' Insert rows get the Title input followed by o{n}_Title holding
                                ' the HTML-encoded OldValue.
                                If Company_AboutDictionary.RowType = 2 Then
                                    __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Title"" id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    ' maxlength 500 is enforced only by the browser.
                                    __w.Write("_Title"" size=""30"" maxlength=""500"" value=""")
                                    __w.Write(Company_AboutDictionary.Title.EditValue)
                                    __w.Write("""")
                                    __w.Write(Company_AboutDictionary.Title.EditAttributes)
                                    __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Title"" id=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Title"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.Title.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows write the same Title input without an o-prefixed
                                ' field.
                                If Company_AboutDictionary.RowType = 3 Then
                                    __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Title"" id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Title"" size=""30"" maxlength=""500"" value=""")
                                    __w.Write(Company_AboutDictionary.Title.EditValue)
                                    __w.Write("""")
                                    __w.Write(Company_AboutDictionary.Title.EditAttributes)
                                    __w.Write(" />" & vbCrLf)
                                End If
                                ' View rows show Title's ListViewValue in a div.
                                If Company_AboutDictionary.RowType = 1 Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(Company_AboutDictionary.Title.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.Title.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            If Company_AboutDictionary.Description.Visible Then
                                __w.Write(vbCrLf & vbTab & vbTab & "<td")
                                __w.Write(Company_AboutDictionary.Description.CellAttributes)
                                __w.Write(">" & vbCrLf)
                                ' For insert rows, the textarea x{n}_Description holds EditValue.
                                ' A script block follows that picks a read-only area or a
                                ' CKEditor, and then the o{n}_Description field.
                                If Company_AboutDictionary.RowType = 2 Then
                                    __w.Write(vbCrLf & "<textarea name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" cols=""35"" rows=""4""")
                                    __w.Write(Company_AboutDictionary.Description.EditAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.Description.EditValue)
                                    ' A read-only Description gets a plain read-only text area
                                    ' sized 35 by 4 times the page's size multipliers. Otherwise a
                                    ' CKEditor instance is registered in ew_DHTMLEditors to
                                    ' replace the textarea. The id inside the script must match
                                    ' the textarea id x{n}_Description.
                                    __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                                    If Company_AboutDictionary.Description.ReadOnly Then
                                        __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_Description', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                                    Else
                                        ' The CKEditor is not created here. A function that
                                        ' replaces the textarea and sets this.active is wrapped in
                                        ' an ew_DHTMLEditor and pushed onto ew_DHTMLEditors, so it
                                        ' runs only when that list is processed.
                                        __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_Description"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        ' Because CKEditor's autoUpdateElement is false, the
                                        ' editor does not copy its content back into the textarea
                                        ' on its own when the form is submitted. The submit path
                                        ' has to move the text back, or the posted Description
                                        ' will hold the original value.
                                        __w.Write("_Description', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                                    End If
                                    ' The o-prefixed Description field follows the script block,
                                    ' so it is present whether a read-only area or an editor was
                                    ' chosen.
                                    __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "<input type=""hidden"" name=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" id=""o")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" value=""")
                                    __w.Write(ew_HtmlEncode(Company_AboutDictionary.Description.OldValue))
                                    __w.Write(""" />" & vbCrLf)
                                End If
                                ' Edit rows repeat the textarea and the read-only or editor
                                ' script, but leave out the o-prefixed field.
                                If Company_AboutDictionary.RowType = 3 Then
                                    __w.Write(vbCrLf & "<textarea name=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" id=""x")
                                    __w.Write(Company_AboutDictionary_list.RowIndex)
                                    __w.Write("_Description"" cols=""35"" rows=""4""")
                                    __w.Write(Company_AboutDictionary.Description.EditAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.Description.EditValue)
                                    __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                                    If Company_AboutDictionary.Description.ReadOnly Then
                                        __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_Description', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                                    Else
                                        __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_Description"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                                        __w.Write(Company_AboutDictionary_list.RowIndex)
                                        __w.Write("_Description', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                                    End If
                                    __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf)
                                End If
                                ' View rows show Description's ListViewValue in a div.
                                If Company_AboutDictionary.RowType = 1 Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(Company_AboutDictionary.Description.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(Company_AboutDictionary.Description.ListViewValue)
                                    __w.Write("</div>" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                            End If
                            Company_AboutDictionary_list.ListOptions.Render("body", "right")
                            ' This closes the data row. Rows skipped for delete or empty insert
                            ' never reach this point.
                            __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                        End If
                    End If
                End While
                ' After the data rows, gridadd and gridedit emit one extra template row. Its field
                ' names and ids carry "$rowindex$" where the row number would be, so client script
                ' can produce new numbered rows from it. The template is built from default values
                ' with RowType 2, so it renders the insert controls and their o-prefixed hidden
                ' fields.
                If Company_AboutDictionary.CurrentAction = "gridadd" OrElse Company_AboutDictionary.CurrentAction = "gridedit" Then
                    Company_AboutDictionary_list.RowIndex = "$rowindex$"
                    ' Default values replace whatever the last data row left in the fields, so the
                    ' template shows defaults.
                    Company_AboutDictionary_list.LoadDefaultValues()
                    Company_AboutDictionary.ResetAttrs()
                    ew_SetAttr(Company_AboutDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    ' The template's CssStyle is cleared before it is rendered.
                    Company_AboutDictionary.CssStyle = ""
                    ew_SetAttr(Company_AboutDictionary.RowAttrs, New String(,) {{"onmouseover", "this.edit=true;ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                    ' With RowIndex set to "$rowindex$", ew_NotEmpty is true. data-rowindex
                    ' becomes "$rowindex$" and the id r$rowindex$_Company_AboutDictionary until
                    ' that id is replaced below.
                    If ew_NotEmpty(Company_AboutDictionary_list.RowIndex) Then
                        Company_AboutDictionary.RowAttrs("data-rowindex") = Company_AboutDictionary_list.RowIndex
                        Company_AboutDictionary.RowAttrs("id") = "r" & Company_AboutDictionary_list.RowIndex & "_Company_AboutDictionary"
                    End If
                    ' RowType 2 makes the template render insert controls.
                    Company_AboutDictionary.RowType = 2
                    ' RenderRow runs with RowType 2, so the edit values for the template's insert
                    ' controls are prepared from the defaults.
                    Company_AboutDictionary_list.RenderRow()
                    Company_AboutDictionary_list.RenderListOptions()
                    ' The id is forced to r0_Company_AboutDictionary after RenderRow, replacing
                    ' the r$rowindex$_ form set just above. The row also gets the ewTemplate class
                    ' added to whatever class it already has.
                    Company_AboutDictionary.RowAttrs("id") = "r0_Company_AboutDictionary"
                    Company_AboutDictionary.RowAttrs("class") = ew_AppendClass(Convert.ToString(Company_AboutDictionary.RowAttrs("class")), "ewTemplate")
                    ' The template row's attributes now carry the r0 id and the ewTemplate class,
                    ' alongside data-rowindex "$rowindex$".
                    __w.Write(vbCrLf & vbTab & "<tr")
                    __w.Write(Company_AboutDictionary.RowAttributes)
                    __w.Write(">" & vbCrLf)
                    ' The template uses the same left, fields, right order as the header and data
                    ' rows.
                    Company_AboutDictionary_list.ListOptions.Render("body", "left")
                    If Company_AboutDictionary.AboutID.Visible Then
                        ' Template cells are written as plain td elements without CellAttributes.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' AboutID in the template follows the insert-row rule: view text and a
                        ' hidden x field while SessionValue is set, otherwise a select. An o field
                        ' is always written.
                        If ew_NotEmpty(Company_AboutDictionary.AboutID.SessionValue) Then
                            __w.Write(vbCrLf & "<div")
                            __w.Write(Company_AboutDictionary.AboutID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(Company_AboutDictionary.AboutID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_AboutID"" name=""x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_AboutID"" value=""")
                            __w.Write(ew_HtmlEncode(Company_AboutDictionary.AboutID.CurrentValue))
                            __w.Write(""">" & vbCrLf)
                        Else
                            __w.Write(vbCrLf & "<select id=""x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_AboutID"" name=""x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_AboutID""")
                            __w.Write(Company_AboutDictionary.AboutID.EditAttributes)
                            __w.Write(">" & vbCrLf)
                            emptywrk = True
                            If ew_IsArrayList(Company_AboutDictionary.AboutID.EditValue) Then
                                alwrk = Company_AboutDictionary.AboutID.EditValue
                                For i As Integer = 0 To alwrk.Count - 1
                                    odwrk = alwrk(i)
                                    If ew_SameStr(odwrk(0), Company_AboutDictionary.AboutID.CurrentValue) Then
                                        selwrk = " selected=""selected"""
                                        emptywrk = False
                                    Else
                                        selwrk = ""
                                    End If
                                    __w.Write(vbCrLf & "<option value=""")
                                    __w.Write(ew_HtmlEncode(odwrk(0)))
                                    __w.Write("""")
                                    __w.Write(selwrk)
                                    __w.Write(">" & vbCrLf)
                                    __w.Write(ew_HtmlEncode(odwrk(1)))
                                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                                Next
                            End If
                            If emptywrk Then Company_AboutDictionary.AboutID.OldValue = ""
                            __w.Write(vbCrLf & "</select>" & vbCrLf)
                        End If
                        ' This o field is written in both AboutID branches, so every template copy
                        ' posts an original value.
                        __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_AboutID"" id=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_AboutID"" value=""")
                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.AboutID.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If Company_AboutDictionary.LanguageID.Visible Then
                        ' The template's LanguageID is always a select followed by its o field.
                        ' Its field names carry "$rowindex$".
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & "<select id=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" name=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_LanguageID""")
                        __w.Write(Company_AboutDictionary.LanguageID.EditAttributes)
                        __w.Write(">" & vbCrLf)
                        emptywrk = True
                        If ew_IsArrayList(Company_AboutDictionary.LanguageID.EditValue) Then
                            alwrk = Company_AboutDictionary.LanguageID.EditValue
                            For i As Integer = 0 To alwrk.Count - 1
                                odwrk = alwrk(i)
                                If ew_SameStr(odwrk(0), Company_AboutDictionary.LanguageID.CurrentValue) Then
                                    selwrk = " selected=""selected"""
                                    emptywrk = False
                                Else
                                    selwrk = ""
                                End If
                                __w.Write(vbCrLf & "<option value=""")
                                __w.Write(ew_HtmlEncode(odwrk(0)))
                                __w.Write("""")
                                __w.Write(selwrk)
                                __w.Write(">" & vbCrLf)
                                __w.Write(ew_HtmlEncode(odwrk(1)))
                                __w.Write(vbCrLf & "</option>" & vbCrLf)
                            Next
                        End If
                        If emptywrk Then Company_AboutDictionary.LanguageID.OldValue = ""
                        __w.Write(vbCrLf & "</select>" & vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" id=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_LanguageID"" value=""")
                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.LanguageID.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If Company_AboutDictionary.Title.Visible Then
                        ' The template's Title input and o field use the "$rowindex$" names, with
                        ' the default EditValue and OldValue.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & "<input type=""text"" name=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Title"" id=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Title"" size=""30"" maxlength=""500"" value=""")
                        __w.Write(Company_AboutDictionary.Title.EditValue)
                        __w.Write("""")
                        __w.Write(Company_AboutDictionary.Title.EditAttributes)
                        __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Title"" id=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Title"" value=""")
                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.Title.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    If Company_AboutDictionary.Description.Visible Then
                        ' The template's Description textarea and its script both use
                        ' x$rowindex$_Description, so the name and the script's id agree in every
                        ' copy.
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf & "<textarea name=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Description"" id=""x")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Description"" cols=""35"" rows=""4""")
                        __w.Write(Company_AboutDictionary.Description.EditAttributes)
                        __w.Write(">")
                        __w.Write(Company_AboutDictionary.Description.EditValue)
                        __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                        If Company_AboutDictionary.Description.ReadOnly Then
                            __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_Description', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                        Else
                            __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_Description"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x")
                            __w.Write(Company_AboutDictionary_list.RowIndex)
                            __w.Write("_Description', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "<input type=""hidden"" name=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Description"" id=""o")
                        __w.Write(Company_AboutDictionary_list.RowIndex)
                        __w.Write("_Description"" value=""")
                        __w.Write(ew_HtmlEncode(Company_AboutDictionary.Description.OldValue))
                        __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                    End If
                    ' The right option cells close the template row as they do in the data rows.
                    Company_AboutDictionary_list.ListOptions.Render("body", "right")
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                End If
                ' This closes the body and the grid table. With TotalRecs of 0 no table is
                ' written, but the form, its t field and any a_list fields still are.
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            ' a_list tells the post-back which grid action to perform. key_count tells it how many
            ' numbered rows to read.
            If Company_AboutDictionary.CurrentAction = "gridadd" Then
                ' key_count is the last RowIndex numbered in the loop. Example: five grid add rows
                ' give key_count 5.
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridinsert"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                __w.Write(Company_AboutDictionary_list.KeyCount)
                __w.Write(""" />" & vbCrLf)
                ' MultiSelectKey is written as is.
                __w.Write(Company_AboutDictionary_list.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            ' Grid edit posts a_list "gridupdate" with the same key_count and MultiSelectKey
            ' fields as grid add.
            If Company_AboutDictionary.CurrentAction = "gridedit" Then
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridupdate"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                __w.Write(Company_AboutDictionary_list.KeyCount)
                __w.Write(""" />" & vbCrLf)
                __w.Write(Company_AboutDictionary_list.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            ' This closes the middle panel and the main form. The lower panel lies outside the
            ' form, so its submit links reach the form by id through ew_GetForm.
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The reader is closed once the table and hidden fields are written. The lower panel
            ' needs only the counts.
            If Company_AboutDictionary_list.Recordset IsNot Nothing Then
                ' The reader is closed and disposed. It is not used again in this method.
                Company_AboutDictionary_list.Recordset.Close()
                Company_AboutDictionary_list.Recordset.Dispose()
            End If
            ' The lower panel appears only when records exist. The upper panel is always shown so
            ' the no-record message and add links stay available.
            If Company_AboutDictionary_list.TotalRecs > 0 Then
                ' The lower panel repeats the pager, page-size select and action links for normal
                ' browsing only. Export output ends here.
                If ew_Empty(Company_AboutDictionary.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    ' As in the upper panel, the pager form is left out during grid add and grid
                    ' edit.
                    If Company_AboutDictionary.CurrentAction <> "gridadd" AndAlso Company_AboutDictionary.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' The pager is normally already built by the upper panel. It is created
                        ' here only if that did not happen, using the same start, size and total.
                        If Company_AboutDictionary_list.Pager Is Nothing Then Company_AboutDictionary_list.Pager = New cPrevNextPager(Company_AboutDictionary_list.StartRec, Company_AboutDictionary_list.DisplayRecs, Company_AboutDictionary_list.TotalRecs)
                        ' The lower pager writes the same first, previous, page, next and last
                        ' controls and the record range as the upper one, from the shared Pager
                        ' instance.
                        If Company_AboutDictionary_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            If Company_AboutDictionary_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Company_AboutDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Company_AboutDictionary_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If Company_AboutDictionary_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Company_AboutDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Company_AboutDictionary_list.Pager.PrevButton.Start)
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
                            __w.Write(Company_AboutDictionary_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If Company_AboutDictionary_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Company_AboutDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Company_AboutDictionary_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If Company_AboutDictionary_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(Company_AboutDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(Company_AboutDictionary_list.Pager.LastButton.Start)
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
                            __w.Write(Company_AboutDictionary_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(Company_AboutDictionary_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(Company_AboutDictionary_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(Company_AboutDictionary_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            ' The no-record message rules match the upper panel: rights first,
                            ' then the "0=101" check on SearchWhere.
                            If Security.CanList Then
                                If Company_AboutDictionary_list.SearchWhere = "0=101" Then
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
                        If Company_AboutDictionary_list.TotalRecs > 0 Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""Company_AboutDictionary"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If Company_AboutDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If Company_AboutDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If Company_AboutDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    ' The lower link bar repeats the upper bar's links and rights checks, so both
                    ' ends of a long grid offer the same actions.
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    If Company_AboutDictionary.CurrentAction <> "gridadd" AndAlso Company_AboutDictionary.CurrentAction <> "gridedit" Then
                        If Security.CanAdd Then
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(Company_AboutDictionary_list.AddUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("AddLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(Company_AboutDictionary_list.GridAddUrl)
                            __w.Write(""">")
                            __w.Write(Language.Phrase("GridAddLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        If Security.CanEdit Then
                            If Company_AboutDictionary_list.TotalRecs > 0 Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                                __w.Write(Company_AboutDictionary_list.GridEditUrl)
                                __w.Write(""">")
                                __w.Write(Language.Phrase("GridEditLink"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                        End If
                    Else
                        ' The grid add links here match the upper panel: blank row when
                        ' AllowAddDeleteRow is set, insert through ew_SubmitForm, and a GET
                        ' cancel.
                        If Company_AboutDictionary.CurrentAction = "gridadd" Then
                            If Company_AboutDictionary.AllowAddDeleteRow Then
                                __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                __w.Write(Language.Phrase("AddBlankRow"))
                                __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(Company_AboutDictionary_list, ew_GetForm('fCompany_AboutDictionarylist'));"">")
                            __w.Write(Language.Phrase("GridInsertLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("a=cancel"">")
                            __w.Write(Language.Phrase("GridCancelLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                        ' The grid edit links here match the upper panel: blank row needs both
                        ' AllowAddDeleteRow and the add right, save posts through ew_SubmitForm,
                        ' and cancel is a GET link.
                        If Company_AboutDictionary.CurrentAction = "gridedit" Then
                            If Company_AboutDictionary.AllowAddDeleteRow Then
                                If Security.CanAdd Then
                                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                                    __w.Write(Language.Phrase("AddBlankRow"))
                                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                                End If
                            End If
                            __w.Write(vbCrLf & "<a class=""ewGridLink"" href="""" onclick=""return ew_SubmitForm(Company_AboutDictionary_list, ew_GetForm('fCompany_AboutDictionarylist'));"">")
                            __w.Write(Language.Phrase("GridSaveLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "<a class=""ewGridLink"" href=""")
                            __w.Write(Company_AboutDictionary_list.PageUrl)
                            __w.Write("a=cancel"">")
                            __w.Write(Language.Phrase("GridCancelLink"))
                            __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                        End If
                    End If
                    ' This closes the lower link bar and the lower panel div.
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' This closes the outer grid table opened before the upper panel.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            ' The page footer comes after the grid and before the closing script, in every mode.
            Company_AboutDictionary_list.ShowPageFooter()
            ' The closing script is written only for normal browsing.
            If ew_Empty(Company_AboutDictionary.Export) Then Me.WriteUTF8ResourceString(__w, 24540, 270, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As Company_AboutDictionarylist)
            ' Code page 65001 is UTF-8.
            __ctrl.CodePage = 65001
            ' The content goes into masterpage.master. The master page and its code file are in
            ' the dependency list, so a change to either invalidates this page.
            __ctrl.MasterPageFile = "masterpage.master"
            ' InitializeCulture runs while the tree is being built, before the content template is
            ' registered.
            Me.InitializeCulture()
            ' The content template fills the placeholder named "Content" in masterpage.master.
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            ' Only a line-break literal is added directly to the page. All visible markup comes
            ' from the content template.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first. The string resource pointer and the control tree
            ' are set up after it.
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before the tree is built, because
            ' WriteUTF8ResourceString reads from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' The shared dependency list is attached to every instance after its tree is built.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' This returns a fixed hash code for the page type.
            Return 1600489442
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' The request is passed unchanged to the base handler.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
