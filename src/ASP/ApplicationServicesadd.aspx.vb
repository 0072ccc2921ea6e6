Namespace ASP
    ''' <summary>
    ''' Renders the add form for ApplicationServices. It inherits page logic from
    ''' Global.ApplicationServicesadd and adds the markup. The constructor loads shared resources
    ''' once. FrameworkInitialize builds the tree on the master page. __RenderContent writes the
    ''' validation script, heading, field rows and submit button.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ApplicationServicesadd
        Inherits Global.ApplicationServicesadd

        ''' <summary>
        ''' __initialized is set only after __stringResource and __fileDependencies both hold
        ''' values. Later instances then skip the setup and reuse those two shared fields.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' This resource is read once and later handed to SetStringResourcePointer in
        ''' FrameworkInitialize. WriteUTF8ResourceString in __RenderContent takes its fragments from
        ''' it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The virtual path is assigned on every construction, before the one-time check, so
            ' each instance has its path even when the shared fields are already filled.
            Me.AppRelativeVirtualPath = "~/Admin/ApplicationServicesadd.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) creates six slots, indices 0 to 5, and each one is filled
                ' below. Adding another dependency needs the bound raised.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/ApplicationServicesadd.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/ApplicationServicesadd.aspx.vb"
                ' A change to any of the six listed files invalidates this page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days. It is set on every
            ' construction, not only on the first.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Only a render delegate is set and no child controls are added, so __RenderContent
            ' never uses parameterContainer.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Each caption written after a stored fragment is followed by a write that starts with
            ' a quote and ");". The caption therefore ends up inside a JavaScript string, which is
            ' why it goes through ew_JsEncode2.
            Me.WriteUTF8ResourceString(__w, 886, 880, True)
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(ApplicationServices.ApplicationID.FldCaption))
            ' The element name is "x" + infix + "_ServiceName". If the field exists and has no
            ' value, the script returns ew_OnError with the EnterRequiredField phrase, a dash and
            ' the caption. The ServiceDescription check follows the same pattern.
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ServiceName""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(ApplicationServices.ServiceName.FldCaption))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_ServiceDescription""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(ApplicationServices.ServiceDescription.FldCaption))
            Me.WriteUTF8ResourceString(__w, 1766, 1119, True)
            ' This sets ValidateRequired on the client-side ApplicationServices_add object, after
            ' the script fragments that come before it.
            __w.Write(vbCrLf & "ApplicationServices_add.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 2885, 471, True)
            ' The heading is the Add phrase, a non-breaking space, the TblTypeTABLE phrase and the
            ' table caption, with no separator between the last two.
            __w.Write(Language.Phrase("Add"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(ApplicationServices.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(ApplicationServices.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' These calls come after the back link and before the stored fragment that comes ahead
            ' of the field rows.
            ApplicationServices_add.ShowPageHeader()
            ApplicationServices_add.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 3356, 455, True)
            ' A field row is written only when the field is Visible. Every shown label gets
            ' FieldRequiredIndicator, matching the three required-field checks in the script.
            If ApplicationServices.ApplicationID.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ApplicationID""")
                __w.Write(ApplicationServices.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(ApplicationServices.ApplicationID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(ApplicationServices.ApplicationID.CellAttributes)
                __w.Write("><span id=""el_ApplicationID"">" & vbCrLf & "<select id=""x_ApplicationID"" name=""x_ApplicationID""")
                __w.Write(ApplicationServices.ApplicationID.EditAttributes)
                __w.Write(">" & vbCrLf)
                ' The select's options come from EditValue, a list of OrderedDictionary pairs.
                ' Element 0 is the option value and element 1 is the text, and both are
                ' HTML-encoded. The pair whose element 0 matches CurrentValue under ew_SameStr
                ' gets selected="selected". If EditValue is not an ArrayList, the select is
                ' written with no options.
                emptywrk = True
                If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(ApplicationServices.ApplicationID.EditValue) Then
                    alwrk = CType(ApplicationServices.ApplicationID.EditValue, ArrayList)
                    For i As Integer = 0 To alwrk.Count - 1
                        odwrk = CType(alwrk(i), System.Collections.Specialized.OrderedDictionary)
                        If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), ApplicationServices.ApplicationID.CurrentValue) Then
                            selwrk = " selected=""selected"""
                            emptywrk = False
                        Else
                            selwrk = ""
                        End If
                        __w.Write(vbCrLf & "<option value=""")
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                        __w.Write("""")
                        __w.Write(selwrk)
                        __w.Write(">" & vbCrLf)
                        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(1)))
                        __w.Write(vbCrLf & "</option>" & vbCrLf)
                    Next
                End If
                __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
                __w.Write(ApplicationServices.ApplicationID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If ApplicationServices.ServiceName.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ServiceName""")
                __w.Write(ApplicationServices.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(ApplicationServices.ServiceName.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(ApplicationServices.ServiceName.CellAttributes)
                __w.Write("><span id=""el_ServiceName"">" & vbCrLf & "<input type=""text"" name=""x_ServiceName"" id=""x_ServiceName"" size=""80"" maxlength=""500"" value=""")
                ' This writes EditValue into the value attribute. The maxlength of 500 is enforced
                ' only by the browser.
                __w.Write(ApplicationServices.ServiceName.EditValue)
                __w.Write("""")
                __w.Write(ApplicationServices.ServiceName.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(ApplicationServices.ServiceName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If ApplicationServices.ServiceDescription.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_ServiceDescription""")
                __w.Write(ApplicationServices.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(ApplicationServices.ServiceDescription.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(ApplicationServices.ServiceDescription.CellAttributes)
                __w.Write("><span id=""el_ServiceDescription"">" & vbCrLf & "<textarea name=""x_ServiceDescription"" id=""x_ServiceDescription"" cols=""35"" rows=""4""")
                __w.Write(ApplicationServices.ServiceDescription.EditAttributes)
                __w.Write(">")
                ' The textarea's content is ServiceDescription.EditValue, placed between the
                ' opening and closing tags.
                __w.Write(ApplicationServices.ServiceDescription.EditValue)
                __w.Write("</textarea>" & vbCrLf & "</span>")
                __w.Write(ApplicationServices.ServiceDescription.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' This closes the field table and its containers, then writes the btnAction submit
            ' button with the AddBtn caption passed through ew_BtnCaption.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("AddBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            ApplicationServices_add.ShowPageFooter()
            ' The closing script block holds only comments, so it runs nothing.
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ApplicationServicesadd)
            ' Code page 65001 is UTF-8. The content is placed into masterpage.master.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' The "Content" template fills the master page placeholder of that name.
            ' __BuildControlContent runs when the template is instantiated.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The pointer is set before the tree is built, so that WriteUTF8ResourceString can
            ' read the shared resource during rendering.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' This attaches the shared dependency list built in the first constructor, so changes
            ' to those files invalidate this instance as well.
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' This returns a fixed hash code for the page type.
            Return 395368744
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The request is passed unchanged to the base handler.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
