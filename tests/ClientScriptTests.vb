''' <summary>
''' Drives pages through a real headless Chromium, so client-side scripts run: the grid's add-row
''' link, CKEditor, header sorting, form validation alerts and the calendar popup. Each test seeds
''' the database with Site.Sql, signs in through Browser.SignIn, then checks both the page's DOM and
''' the stored rows. The shared "site" collection keeps these tests from running in parallel with
''' the other classes in that collection that touch the same database.
''' </summary>
<Collection("site")>
Public Class ClientScriptTests

    <Fact>
    Public Sub GridAddRowEditorAndSaveWorkInTheBrowser()
        ' The DELETE empties the detail table, while INSERT OR REPLACE makes sure the languages
        ' and master row 1 exist without failing on duplicates.
        Site.Sql("DELETE FROM [Company_AboutDictionary]; INSERT OR REPLACE INTO [Languages] VALUES (1, 'English'), (2, 'Arabic'); INSERT OR REPLACE INTO [Company_About] VALUES (1, 10, 'About A')")
        Using b As New Browser()
            b.SignIn()
            ' This visit selects master AboutID 1 for the session, and the gridadd request that
            ' follows relies on it; the final check expects AboutID 1.
            b.Go("Company_AboutDictionarylist.aspx?showmaster=Company_About&AboutID=1")
            b.Go("Company_AboutDictionarylist.aspx?a=gridadd")
            ' Row 1's editor being ready shows the grid's scripts have finished before the add-row
            ' link is clicked.
            b.WaitFor("typeof CKEDITOR != 'undefined' && CKEDITOR.instances.x1_Description && CKEDITOR.instances.x1_Description.status == 'ready'")
            b.Click("a[onclick^='ew_AddGridRow']")
            ' The grid add form starts with five rows, so one click brings key_count to 6.
            Assert.Equal("6", CStr(b.Run("return document.getElementById('key_count').value;")))
            b.WaitFor("document.getElementById('r6_Company_AboutDictionary') && CKEDITOR.instances.x6_Description && CKEDITOR.instances.x6_Description.status == 'ready'")
            ' The description goes through CKEditor's setData because the editor, not the
            ' textarea, supplies the posted text.
            b.Run("var f = document.forms.fCompany_AboutDictionarylist; f.x6_LanguageID.value = '2'; f.x6_Title.value = 'From the browser'; CKEDITOR.instances.x6_Description.setData('<p>Rich <b>text</b></p>');")
            ' Replacing alert keeps a validation message from blocking the script calls and keeps
            ' its text in window.lastAlert.
            b.Run("window.alert = function(m) { window.lastAlert = m; };")
            b.Click("a[onclick^='return ew_SubmitForm']")
            b.WaitFor("document.querySelector('.ewSuccessMessage')")
        End Using
        ' Only row 6 is stored, since blank rows 1–5 are skipped. The editor stores <b> as
        ' <strong>, and removing CR and LF keeps the comparison independent of line breaks.
        Assert.Equal("1|2|From the browser|<p>Rich <strong>text</strong></p>", CStr(Site.Scalar("SELECT group_concat([AboutID] || '|' || [LanguageID] || '|' || [Title] || '|' || [Description]) FROM [Company_AboutDictionary]")).Replace(vbCr, "").Replace(vbLf, ""))
    End Sub

    <Fact>
    Public Sub HeaderSortsAndRequiredFieldStopsThePostAndCalendarFillsTheDate()
        Site.Sql("DELETE FROM [ApplicationServices]; DELETE FROM [CompanyRequestRegeister]; INSERT OR REPLACE INTO [Applications] VALUES (1, 'Booking')")
        Using b As New Browser()
            b.SignIn()
            b.Go("LogUserslist.aspx")
            ' The header is a div that sorts on mousedown, so it is clicked and then the test
            ' waits for the new URL to finish loading.
            b.Click("div.ewPointer[onmousedown*='order=User']")
            b.WaitFor("location.search.indexOf('order=User') > 0 && document.readyState == 'complete'")
            Assert.Contains("sortup.gif", CStr(b.Run("return document.body.innerHTML;")))

            b.Go("ApplicationServicesadd.aspx")
            ' Service Name is left empty while the other fields are filled, so the required check
            ' is the only one that fails.
            b.Run("window.alert = function(m) { window.lastAlert = m; }; var f = document.forms.ApplicationServices_add; f.x_ApplicationID.value = '1'; f.x_ServiceDescription.value = 'd';")
            b.Click("#btnAction")
            Assert.Equal("Please enter required field - Service Name", CStr(b.Run("return window.lastAlert;")))
            ' The alert text, together with an empty table, shows the post was stopped.
            Assert.Equal(0L, Site.Scalar("SELECT COUNT(*) FROM [ApplicationServices]"))

            b.Go("CompanyRequestRegeisteradd.aspx")
            b.Click("#cal_x_RegisterDate")
            b.Click("#calendar_popup a[data-day='15']")
            ' The picked day fills the box in day/month/year order.
            Assert.Matches("^15/\d\d/\d{4}$", CStr(b.Run("return document.getElementById('x_RegisterDate').value;")))
            ' A bad e-mail stops the post in the browser
            b.Run("window.alert = function(m) { window.lastAlert = m; }; window.notReloaded = true; var f = document.forms.CompanyRequestRegeister_add; f.x_CompanyName.value = 'Co'; f.x_CompanyMail.value = 'not-an-email'; f.x_CompanyPhone.value = '1'; f.x_CompnyAddress.value = 'a'; f.x_CompanyPassword.value = 'p';")
            b.Click("#btnAction")
            Assert.Equal("Incorrect email", CStr(b.Run("return window.lastAlert;")))
            Assert.True(CBool(b.Run("return window.notReloaded === true;")))
            Assert.Equal(0L, Site.Scalar("SELECT COUNT(*) FROM [CompanyRequestRegeister]"))
        End Using
    End Sub

End Class
