' Shows one record of Cus_View_CompanyApplicationServices as a read-only detail page inside the
' masterpage.master layout. The constructor fills two shared values only once, guarded by
' __initialized: the page's string resource and its wrapped file dependency list.
' FrameworkInitialize then hands both to each instance and calls __BuildControlTree. That method
' sets the master page and registers __BuildControlContent as the builder for the "Content"
' placeholder. __BuildControlContent installs __RenderContent as a render delegate, so the
' placeholder's HTML is written straight to the writer from captions, attributes and view values
' on the Cus_View_CompanyApplicationServices and Cus_View_CompanyApplicationServices_view objects,
' with scripts and navigation links left out during an export.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports AspNetMaker9_Travel_System_Centralized

Namespace ASP
''' <summary>
''' All page logic comes from the global base class of the same name, including the table object,
''' the view object, Language and Security; this class adds only construction of the page and
''' rendering of its content.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class Cus_View_CompanyApplicationServicesview
    Inherits Global.Cus_View_CompanyApplicationServicesview

    ''' <summary>
    ''' Shared by every instance and every request, and set to True only after both shared values
    ''' below have been filled, so later constructions skip the one-time setup.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the string resource read once in the constructor; FrameworkInitialize points each
    ''' instance at it so WriteUTF8ResourceString in __RenderContent can copy blocks of markup out
    ''' of it.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped list of the page's markup, master page, menu control and their code files, built
    ''' once and added to each instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/Cus_View_CompanyApplicationServicesview.aspx"
        ' Only the first construction reads the resource and builds the dependency list, and later
        ' instances reuse the shared copies; if the shared values are reset, the flag must be
        ' reset with them.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The bound 5 gives six slots, indexes 0 to 5, one for each file below; adding a
            ' dependency means raising the bound as well as adding an assignment.
            Dim dependencies(5) As String
            dependencies(0) = "~/Admin/Cus_View_CompanyApplicationServicesview.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/Cus_View_CompanyApplicationServicesview.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' This sits outside the one-time block because the timeout belongs to the current request
        ' and must be set again for every instance; the value is in seconds, so 30000000 allows
        ' about 347 days (30000000 / 86400).
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent(ByVal __ctrl As Control)
        ' When the Content placeholder renders, this delegate writes the markup directly, so the
        ' placeholder has no parsed child controls of its own.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the page body in this fixed order: client script, title with export options, back and
    ''' edit links, page header and message, the field grid, the page footer, and then the startup
    ''' script.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf)
        ' An empty Export means a normal browser view; during an export the client script and the
        ' navigation links are skipped, so the exported output keeps only the title and the data
        ' grid.
        If ew_Empty(Cus_View_CompanyApplicationServices.Export) Then
            ' Copies a stored block of markup from the shared string resource; it opens the script
            ' that the two writes below continue and then close with "//-->" and "</script>".
            Me.WriteUTF8ResourceString(__w, 12834, 712, True)
            ' This assignment lands inside the script block opened by the resource write above, so
            ' the writes must stay in this order.
            __w.Write(vbCrLf & "Cus_View_CompanyApplicationServices_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            __w.Write(vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your client script here, no need to add script tags." & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End If
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
        __w.Write(Language.Phrase("View"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeCUSTOMVIEW"))
        __w.Write(Cus_View_CompanyApplicationServices.TableCaption)
        __w.Write(vbCrLf & "&nbsp;&nbsp;")
        ' Called between the caption and the closing </p>, so any export links it produces follow
        ' the table caption in the title line.
        Cus_View_CompanyApplicationServices_view.ExportOptions.Render("body")
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        If ew_Empty(Cus_View_CompanyApplicationServices.Export) Then
            __w.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
            __w.Write(Cus_View_CompanyApplicationServices_view.ListUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("BackToList"))
            __w.Write("</a>&nbsp;" & vbCrLf)
            ' The back-to-list link is shown in every normal view, but the edit link appears only
            ' when Security.CanEdit allows it.
            If Security.CanEdit Then
                __w.Write(vbCrLf & "<a href=""")
                __w.Write(Cus_View_CompanyApplicationServices_view.EditUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("ViewPageEditLink"))
                __w.Write("</a>&nbsp;" & vbCrLf)
            End If
        End If
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        ' The header and message are emitted after the links and before the grid opens, which
        ' places them above the record's fields.
        Cus_View_CompanyApplicationServices_view.ShowPageHeader()
        Cus_View_CompanyApplicationServices_view.ShowMessage()
        ' Opens three nested containers (outer grid table, middle panel div, inner field table)
        ' that are all closed together at the end of the field rows; any row added in between must
        ' sit inside the inner table.
        __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
        ' Every field row follows one pattern: it is skipped when the field is not Visible, gets
        ' the id r_ plus the field name, shows FldCaption in a header cell, and shows ViewValue in
        ' a div that carries the field's ViewAttributes inside a cell that carries its
        ' CellAttributes.
        If Cus_View_CompanyApplicationServices.CompanyID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_CompanyID""")
            ' RowAttributes is read from the table object rather than from the field, so every row
            ' on the page gets the same attributes.
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.CompanyID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.CompanyID.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.CompanyID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.ApplicationID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ApplicationID""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationID.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.ApplicationServiceID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ApplicationServiceID""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationServiceID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationServiceID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationServiceID.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.ApplicationServiceID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.FromDate.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_FromDate""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.FromDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.FromDate.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.FromDate.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.FromDate.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.ToDate.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ToDate""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.ToDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.ToDate.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.ToDate.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.ToDate.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' IsActive is shown as a disabled checkbox instead of a text value, with ViewValue placed
        ' in the value attribute.
        If Cus_View_CompanyApplicationServices.IsActive.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_IsActive""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.IsActive.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.IsActive.CellAttributes)
            __w.Write(">" & vbCrLf)
            ' The box is checked only when CurrentValue converts to exactly "1": an Integer 1
            ' gives "1" and is checked, while a Boolean True gives "True", and 0 or Nothing give
            ' other strings, so those render unchecked.
            If Convert.ToString(Cus_View_CompanyApplicationServices.IsActive.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(Cus_View_CompanyApplicationServices.IsActive.ViewValue)
                ' The disabled attribute together with the reset on click keeps the checkbox from
                ' changing state on the page.
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(Cus_View_CompanyApplicationServices.IsActive.ViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.IsPaid.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_IsPaid""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.IsPaid.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.IsPaid.CellAttributes)
            __w.Write(">" & vbCrLf)
            ' IsPaid uses the same rule as IsActive, so a checked box needs CurrentValue to
            ' convert to exactly "1".
            If Convert.ToString(Cus_View_CompanyApplicationServices.IsPaid.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(Cus_View_CompanyApplicationServices.IsPaid.ViewValue)
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(Cus_View_CompanyApplicationServices.IsPaid.ViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.zEmail.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_zEmail""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.zEmail.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.zEmail.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.zEmail.ViewAttributes)
            __w.Write(">" & vbCrLf)
            ' The email is wrapped in an anchor carrying LinkAttributes only when those attributes
            ' are non-empty; otherwise the plain ViewValue is written.
            If ew_NotEmpty(Cus_View_CompanyApplicationServices.zEmail.LinkAttributes) Then
                __w.Write(vbCrLf & "<a")
                __w.Write(Cus_View_CompanyApplicationServices.zEmail.LinkAttributes)
                __w.Write(">")
                __w.Write(Cus_View_CompanyApplicationServices.zEmail.ViewValue)
                __w.Write("</a>" & vbCrLf)
            Else
                __w.Write(Cus_View_CompanyApplicationServices.zEmail.ViewValue)
                __w.Write(vbCrLf)
            End If
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.UserID_Add.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Add.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Add.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Add.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Add.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.Date_Add.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Add.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Add.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Add.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Add.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.UserID_Edit.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Edit.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Edit.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Edit.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.UserID_Edit.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If Cus_View_CompanyApplicationServices.Date_Edit.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
            __w.Write(Cus_View_CompanyApplicationServices.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Edit.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Edit.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Edit.ViewAttributes)
            __w.Write(">")
            __w.Write(Cus_View_CompanyApplicationServices.Date_Edit.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Closes the inner table, the middle panel and the outer grid opened before the first
        ' field row.
        __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
        ' The footer comes after the grid has closed, so it renders below the record.
        Cus_View_CompanyApplicationServices_view.ShowPageFooter()
        ' The table-specific startup script is emitted only in the normal browser view, like the
        ' client script at the top.
        If ew_Empty(Cus_View_CompanyApplicationServices.Export) Then __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As Cus_View_CompanyApplicationServicesview)
        ' 65001 is the UTF-8 code page, which matches the UTF-8 resource writes in
        ' __RenderContent.
        __ctrl.CodePage = 65001
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' The name "Content" must match a ContentPlaceHolder in masterpage.master; when that
        ' placeholder builds, __BuildControlContent attaches the render delegate.
        Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The pointer has to be set before the control tree is built and rendered, because
        ' __RenderContent reads markup from this resource.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Adds the shared dependency list built in the constructor to this instance, so each
        ' request carries the same file dependencies.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed constant, so every instance of this page type reports the same hash.
        Return 438124929
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
