''' <summary>The Help menu, the Web Site tab, Send password and the credentials fields of the main window.</summary>
<TestFixture>
Public Class window_tests

    <Test>
    Public Sub help_about_opens_the_about_box_with_the_title_and_version()
        Dim form = start_program()
        ' MenuItems(1).MenuItems(1) is the second item of the second top-level menu, which the
        ' test takes as Help and then About; Single fails unless the click produced exactly one
        ' message.
        Dim said = answering("OK", Sub() form.Menu.MenuItems(1).MenuItems(1).PerformClick())
        Assert.That(said.Single(), Does.StartWith("frmAbout: About Document Shuttle").And.Contain("Version 1.0.0"))
    End Sub

    <Test>
    Public Sub help_contents_hands_the_help_file_beside_the_program_to_the_opener()
        Dim form = start_program()
        ' The help file must already sit beside the tested assembly, so a failure on the next
        ' assertion concerns the menu handler rather than deployment.
        Assert.That(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(DShuttle.frmMainPage).Assembly.Location), "DSHelp.pdf")), [Is].True)
        answering("OK", Sub() form.Menu.MenuItems(1).MenuItems(0).PerformClick())
        ' The opener is expected to receive the bare file name, not a full path.
        Assert.That(last_opened(), [Is].EqualTo("DSHelp.pdf"))
    End Sub

    <Test>
    Public Sub send_password_against_the_local_service_says_it_is_in_development_mode()
        Dim form = start_program()
        Dim said = answering("OK", Sub() click(form.b_send_password_2))
        ' Only the ending is fixed, so the part before the colon may vary.
        Assert.That(said.Single(), Does.EndWith(": In development mode."))
    End Sub

    <Test>
    Public Sub send_password_against_production_opens_the_password_page_for_the_e_mail_typed()
        Dim form = start_program()
        ' Pointing the service at the production address makes the button take its other branch.
        DShuttle.webdata_functions.webdata_url = "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx"
        form.i_account_id.Text = user_id
        ' Opening the page fails in the test run, so the click throws with a Win32Exception
        ' inside, yet the requested address is still recorded for the next assertion.
        Assert.That(Assert.Catch(Sub() click(form.b_send_password_2)).InnerException, [Is].InstanceOf(Of ComponentModel.Win32Exception))
        ' The @ of the typed e-mail arrives as %40, so the value is URL-encoded before it is
        ' placed in the query.
        Assert.That(last_opened(), [Is].EqualTo("http://www.PriveLio.com/sendpw.aspx?b_submit=Y&email_address=owner%40example.com"))
    End Sub

    <Test>
    Public Sub send_password_against_production_asks_for_the_e_mail_when_it_is_empty()
        Dim form = start_program()
        DShuttle.webdata_functions.webdata_url = "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx"
        ' i_account_id is left empty here, which triggers the prompt instead of opening a page.
        Dim said = answering("OK", Sub() click(form.b_send_password_2))
        Assert.That(said.Single(), Does.Contain("you must enter a valid PriveLio email Address"))
    End Sub

    <TestCase("Administrator", "b_web_site_my_account", "/myaccount.aspx")>
    <TestCase("Administrator", "b_web_site_account_status", "/admin/account_status.aspx")>
    <TestCase("Administrator", "b_web_site_billing", "/admin/billing.aspx")>
    <TestCase("Administrator", "b_web_site_view_list", "/admin/view_list.aspx")>
    <TestCase("Administrator", "b_web_site_document_list", "/admin/document.aspx")>
    <TestCase("Contributor", "b_web_site_myaccount_contributor", "/myaccount.aspx")>
    <TestCase("Contributor", "b_web_site_account_status_contributor", "/admin/account_status.aspx")>
    <TestCase("Contributor", "b_web_site_view_list_contributor", "/admin/view_list.aspx")>
    Public Sub web_site_buttons_open_the_autologin_page_with_the_encrypted_query(ByVal permission_level As String, ByVal button_name As String, ByVal page As String)
        ' The permission level decides which buttons exist: the five Administrator cases and the
        ' three Contributor cases use different button names.
        reset_site(permission_level)
        add_licence(1)
        Dim form = start_program()
        log_in()
        form.o_tabs.SelectedTab = form.o_tabs_web_site
        ' VB WithEvents controls are properties, and Friend ones are found only with NonPublic.
        Dim button = CType(form.GetType().GetProperty(button_name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), Button)
        Assert.That(button.Visible, [Is].True)
        Assert.Catch(Sub() click(button))

        Dim address = last_opened()
        Assert.That(address, Does.StartWith("http://localhost:7749/admin/autologin.aspx?"))
        ' The decrypted query holds four fields joined by "|": site id, user id, password and
        ' page, e.g. ending in "|/admin/billing.aspx" for the billing button.
        Assert.That(decrypt(address.Substring(address.IndexOf("?") + 1)), [Is].EqualTo(site_id & "|" & user_id & "|" & user_password & "|" & page))
    End Sub

    <Test>
    Public Sub a_web_site_button_against_production_opens_the_autologin_page_over_https()
        Dim form = start_program()
        DShuttle.webdata_functions.webdata_url = "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx"
        Assert.Catch(Sub() click(form.b_web_site_my_account))
        ' Production switches both the scheme to https and the host.
        Assert.That(last_opened(), Does.StartWith("https://www.RalneTra.com/admin/autologin.aspx?"))
    End Sub

    <Test>
    Public Sub changing_the_credentials_after_a_licensed_login_hides_the_tabs_again()
        reset_site()
        add_licence(1)
        Dim form = start_program()
        log_in()
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(3))
        form.i_account_password.Text = "changed"
        ' Setting Text alone raises no focus event, so OnLostFocus is invoked directly to run the
        ' credential check.
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.i_account_password, {EventArgs.Empty})
        ' After the change only one tab remains and deactivation is hidden, as if no licensed
        ' login had happened.
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(1))
        Assert.That(form.b_deactivate_2.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub a_large_log_is_trimmed_at_start()
        ' Three million characters followed by a final line make a log well past the trimming
        ' threshold.
        File.WriteAllText(log_file, New String("x"c, 3000000) & vbCrLf & "newest line" & vbCrLf)
        start_program(keep_log:=True)
        Dim log = File.ReadAllText(log_file)
        Assert.That(log.Length, [Is].LessThan(1100000))
        ' Trimming keeps the end of the log, and the startup banner is written after trimming.
        Assert.That(log, Does.Contain("newest line").And.Contain("APPLICATION BEGIN"))
    End Sub

End Class
