''' <summary>The Help menu, the Web Site tab, Send password and the credentials fields of the main window.</summary>
<TestFixture>
Public Class window_tests

    <Test>
    Public Sub help_about_opens_the_about_box_with_the_title_and_version()
        Dim form = start_program()
        Dim said = answering("OK", Sub() form.Menu.MenuItems(1).MenuItems(1).PerformClick())
        Assert.That(said.Single(), Does.StartWith("frmAbout: About Document Shuttle").And.Contain("Version 1.0.0"))
    End Sub

    <Test>
    Public Sub help_contents_hands_the_help_file_beside_the_program_to_the_opener()
        Dim form = start_program()
        Assert.That(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(DShuttle.frmMainPage).Assembly.Location), "DSHelp.pdf")), [Is].True)
        Dim said = answering("OK", Sub() form.Menu.MenuItems(1).MenuItems(0).PerformClick())
        Assert.That(said, Has.Some.Contains("There is a problem loading the PDF help file."))
    End Sub

    <Test>
    Public Sub send_password_against_the_local_service_says_it_is_in_development_mode()
        Dim form = start_program()
        Dim said = answering("OK", Sub() click(form.b_send_password_2))
        Assert.That(said.Single(), Does.EndWith(": In development mode."))
    End Sub

    <Test>
    Public Sub send_password_against_production_asks_for_the_e_mail_when_it_is_empty()
        Dim form = start_program()
        DShuttle.webdata_functions.webdata_url = "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx"
        Dim said = answering("OK", Sub() click(form.b_send_password_2))
        Assert.That(said.Single(), Does.Contain("you must enter a valid PriveLio email Address"))
    End Sub

    <Test>
    Public Sub changing_the_credentials_after_a_licensed_login_hides_the_tabs_again()
        reset_site()
        add_licence(1)
        Dim form = start_program()
        log_in()
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(3))
        form.i_account_password.Text = "changed"
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.i_account_password, {EventArgs.Empty})
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(1))
        Assert.That(form.b_deactivate_2.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub a_large_log_is_trimmed_at_start()
        File.WriteAllText(log_file, New String("x"c, 3000000) & vbCrLf & "newest line" & vbCrLf)
        start_program(keep_log:=True)
        Dim log = File.ReadAllText(log_file)
        Assert.That(log.Length, [Is].LessThan(1100000))
        Assert.That(log, Does.Contain("newest line").And.Contain("APPLICATION BEGIN"))
    End Sub

End Class
