<TestFixture>
Public Class login_tests

    <SetUp>
    Public Sub set_up()
        reset_site()
        start_program()
    End Sub

    <Test>
    Public Sub login_without_licence_saves_the_account_encrypted_and_says_not_licensed()
        log_in()
        Assert.That(File.ReadAllText(log_file), Does.Contain("Login  Not licensed in standalone mode."))
        Assert.That(main_form().l_site_name.Text, [Is].EqualTo("Test Site"))
        Assert.That(main_form().o_tabs.TabPages.Count, [Is].EqualTo(1))
        Dim saved = File.ReadAllText(config_file)
        Assert.That(saved, Does.Contain("<Site_ID>" & site_id & "</Site_ID>"))
        Assert.That(saved, Does.Not.Contain(user_id))
    End Sub

End Class
