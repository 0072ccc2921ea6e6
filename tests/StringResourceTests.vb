''' <summary>
''' Signs in and fetches several pages, then matches their HTML against regular expressions to check
''' that fixed markup sits exactly beside each page's generated output, including the CR-LF and tab
''' characters between them.
''' </summary>
<Collection("site")>
Public Class StringResourceTests

    ' Each compiled page writes its markup from the string resource around its own output: the
    ' pieces must join that output where the page expects them
    <Fact>
    Public Sub CompiledPagesJoinTheirMarkupAtTheRightPlaces()
        ' Makes sure record 1 exists, since the view page redirects to its list when the key is
        ' unknown.
        Site.Sql("INSERT OR REPLACE INTO [CompanyApplicationServices] ([ID], [CompanyID]) VALUES (1, 1)")
        Dim client As HttpClient = Site.SignedIn()
        Dim add As String = Site.GetText(client, "ApplicationServicesadd.aspx")
        Assert.Matches("new ew_Form\(""ApplicationServices_add""\);[\s\S]*\(""EnterRequiredField""\) \+ "" - Application""\);\r\n\t\telm = fobj", add)
        Assert.Matches(" - Service Description""\);\r\n\r\n\t\t// Call Form Custom Validate event", add)
        Assert.Matches("ValidateRequired = true; // uses JavaScript validation\r\n\r\n//-->\r\n</script>", add)
        Assert.Matches("</script> *\r\n<p class=""aspnetmaker"">Add&nbsp;Table: Application Services</p>", add)
        Assert.Matches("<form [^>]*action=""ApplicationServicesadd.aspx"" method=""post""[\s\S]*<input type=""hidden"" name=""a_add"" id=""a_add"" value=""A"" />[\s\S]*<table id=""tbl_ApplicationServicesadd""[^>]*>\s*<tr id=""r_ApplicationID""", add)
        Dim pages As String() = {add, Site.GetText(client, "LogUserslist.aspx"), Site.GetText(client, "Cus_View_CompanyApplicationServicesview.aspx?ID=1"), Site.GetText(client, "Company_AboutDictionarylist.aspx")}
        For Each html As String In pages
            ' Equal counts of opening and closing script tags show that no piece was dropped or
            ' doubled at a join.
            Assert.Equal(Text.RegularExpressions.Regex.Matches(html, "<script").Count, Text.RegularExpressions.Regex.Matches(html, "</script>").Count)
            ' Every page must carry the empty custom-validate function directly before the
            ' required-field line.
            Assert.Matches("Form_CustomValidate = \r\n function\(fobj\) \{[^}]*\} *\r\n\r\n[\w_]+\.ValidateRequired = true;", html)
        Next
        ' pages(3) is the dictionary list page, whose form object and closing startup script are
        ' checked here.
        Assert.Contains("var Company_AboutDictionary_list = new ew_Form(""Company_AboutDictionary_list"");", pages(3))
        Assert.Matches("// Write your table-specific startup script here\r\n// document.write\(""page loaded""\);\r\n//-->\r\n</script> *\r\n\s*</td></tr>", pages(3))
    End Sub

End Class
