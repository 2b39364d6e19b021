''' <summary>A fresh site and a fresh start of the program before each test.</summary>
Public MustInherit Class fresh_site

    ''' <summary>
    ''' Runs before every test in each fixture that inherits this class. Each test starts with the
    ''' site's rows rebuilt by reset_site and with a new main form.
    ''' </summary>
    <SetUp>
    Public Sub set_up()
        ' The site rows are rebuilt first. start_program deletes only the configuration and log
        ' files and touches no database rows.
        reset_site()
        start_program()
    End Sub

End Class

''' <summary>Login against the dbquery stand-in, which grants no licence.</summary>
<TestFixture>
Public Class login_tests
    Inherits fresh_site

    <Test>
    Public Sub login_without_licence_saves_the_account_encrypted_and_says_not_licensed()
        ' There is no add_licence call here, so the licence check finds no mdp_product_license row
        ' for the account.
        log_in()
        Assert.That(File.ReadAllText(log_file), Does.Contain("Login  Not licensed in standalone mode."))
        Assert.That(main_form().l_site_name.Text, [Is].EqualTo("Test Site"))
        ' Only the Login tab remains: this login adds neither Process Documents nor Web Site.
        Assert.That(main_form().o_tabs.TabPages.Count, [Is].EqualTo(1))
        Dim saved = File.ReadAllText(config_file)
        ' The site id must be readable in the saved configuration. The next assertion requires
        ' that neither the e-mail nor the password appears there as typed.
        Assert.That(saved, Does.Contain("<Site_ID>" & site_id & "</Site_ID>"))
        Assert.That(saved, Does.Not.Contain(user_id).And.Not.Contain(user_password))
    End Sub

    <Test>
    Public Sub wrong_password_ends_in_invalid_login_after_three_passes()
        ' Same site and e-mail but a wrong password; log_in answers each dialog with OK.
        log_in("not the password")
        Dim log = File.ReadAllText(log_file)
        Assert.That(log, Does.Contain("Login  Invalid login."))
        Assert.That(log, Does.Not.Contain("Login  Pass"))
        ' Unlike the valid unlicensed login above, a failed login writes no site id into the
        ' configuration.
        Assert.That(File.ReadAllText(config_file), Does.Not.Contain(site_id))
    End Sub

    <Test>
    Public Sub a_service_message_for_the_site_is_shown_once_then_set_inactive()
        ' Three messages for the site: one repeating, one tied to the DSHUTTLE product and one
        ' plain. Only the plain one is expected to turn inactive.
        db("insert into mdp_user_message (site_id, message, repeating) values ('" & site_id & "', 'Every day', 'Y')")
        db("insert into mdp_user_message (site_id, product_id, message) values ('" & site_id & "', 'DSHUTTLE', 'Version 1.0')")
        db("insert into mdp_user_message (site_id, message) values ('" & site_id & "', 'Maintenance tonight')")
        log_in()
        ' Ordered by row_id, so the values follow insertion order. The repeating message and the
        ' product message stay Y, and the plain message goes to N.
        Assert.That(db("select active from mdp_user_message order by row_id").Select(Function(r) r("active")), [Is].EqualTo({"Y", "Y", "N"}))
        Assert.That(File.ReadAllText(log_file), Does.Contain("Login  Routine Begin."))
    End Sub

    <Test>
    Public Sub a_system_lockout_message_stops_the_login_before_the_password_is_checked()
        ' The lockout is filed under the SYSTEM site id, not this site's id, yet it is expected to
        ' stop this site's login.
        db("insert into mdp_user_message (site_id, message, user_lockout) values ('SYSTEM', 'Closed for upgrade', 'Y')")
        log_in()
        ' Without "Login  Routine Begin." in the log, the login stopped before its routine.
        Assert.That(File.ReadAllText(log_file), Does.Not.Contain("Login  Routine Begin."))
        ' The lockout row is still active after being shown, unlike the plain site message in the
        ' test above.
        Assert.That(db("select active from mdp_user_message").Single()("active"), [Is].EqualTo("Y"))
    End Sub

End Class

''' <summary>The licence check at login, with licences that the tests insert themselves.</summary>
<TestFixture>
Public Class licence_tests
    Inherits fresh_site

    <Test>
    Public Sub a_free_seat_is_taken_and_the_login_shows_both_tabs_and_the_account()
        ' One seat, expiring on add_licence's default date of 2099-12-31.
        add_licence(1)
        log_in()
        Dim form = main_form()
        ' Both new tabs come before Login, and Process Documents is the one selected after login.
        Assert.That(form.o_tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Text), [Is].EqualTo({"Process Documents", "Web Site", "Login"}))
        Assert.That(form.o_tabs.SelectedTab, [Is].SameAs(form.o_tabs_process_documents))
        Assert.That(form.i_name.Text, [Is].EqualTo("Owner, Ada"))
        form.o_tabs.SelectedTab = form.o_tabs_login
        ' reset_site gives the owner the Administrator level by default. The account controls and
        ' the enabled deactivate button show, and its disabled twin stays hidden.
        Assert.That({form.l_account_info.Visible, form.i_name.Visible, form.b_deactivate_2.Visible, form.b_deactivate_2_disabled.Visible}, [Is].EqualTo({True, True, True, False}))
        form.o_tabs.SelectedTab = form.o_tabs_web_site
        Assert.That({form.p_web_site_administrator.Visible, form.p_web_site_contributor.Visible}, [Is].EqualTo({True, False}))
        Dim seat = db("select * from mdp_license").Single()
        ' The seat records the account, this computer's name, the product, and the local user name
        ' as license_id.
        Assert.That({seat("account_id"), seat("computer_id"), seat("product_id"), seat("license_id")},
                    [Is].EqualTo({account_id, Environment.MachineName, "DSHUTTLE", Environment.UserName}))
    End Sub

    <Test>
    Public Sub a_seat_held_by_another_computer_gives_the_count_reached_answer()
        add_licence(1)
        ' Another computer holds the only seat, so this computer finds none free.
        db("insert into mdp_license (account_id, computer_id, product_id, license_id) values ('" & account_id & "', 'OTHER-PC', 'DSHUTTLE', 'someone')")
        log_in()
        Assert.That(File.ReadAllText(log_file), Does.Contain("Maximum license count has been reached."))
        Assert.That(main_form().o_tabs.TabPages.Count, [Is].EqualTo(1))
        ' Still one row: the refused login added no seat.
        Assert.That(db("select * from mdp_license").Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub a_past_expiry_date_says_the_licence_has_expired()
        ' The expiry date is already past, while the single seat is still free.
        add_licence(1, "2020-01-31")
        log_in()
        Assert.That(File.ReadAllText(log_file), Does.Contain("Login  Expired License."))
        Assert.That(main_form().o_tabs.TabPages.Count, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub deactivating_after_yes_frees_the_seat_and_the_client_folder_and_hides_the_tabs()
        add_licence(1)
        ' A DOCUMENT folder row for this computer and user, which deactivation is expected to
        ' remove together with the seat.
        db("insert into mdp_client_folder (site_id, computer_id, folder_type, client_application, folder, security_id) values ('" &
           site_id & "', '" & Environment.MachineName & "', 'DOCUMENT', 'DSHUTTLE', '/tmp', '" & Environment.UserName & "')")
        log_in()
        Dim form = main_form()
        ' Answering No leaves the seat and all three tabs in place.
        answering("No", Sub() click(form.b_deactivate_2))
        Assert.That(db("select * from mdp_license").Count, [Is].EqualTo(1))
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(3))

        ' Answering Yes. Single() also requires that exactly one dialog appeared.
        Dim said = answering("Yes", Sub() click(form.b_deactivate_2))
        Assert.That(said.Single(), Does.Contain("Are you sure you want to deactivate this license?"))
        Assert.That(db("select * from mdp_license"), [Is].Empty)
        Assert.That(db("select * from mdp_client_folder"), [Is].Empty)
        Assert.That(form.o_tabs.TabPages.Count, [Is].EqualTo(1))
        Assert.That(form.b_deactivate_2.Visible Or form.i_name.Visible, [Is].False)
    End Sub

End Class
