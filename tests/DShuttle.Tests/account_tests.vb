''' <summary>Saved accounts in MDPDSconfig.xml and the credentials passed encrypted.</summary>
<TestFixture>
Public Class account_tests

    <Test>
    Public Sub a_fresh_start_lists_the_saved_sites_and_choosing_one_fills_its_credentials()
        reset_site()
        db("insert into obreren_site values ('852963', '" & account_id & "', 'Second Site')")
        Dim form = start_program()
        log_in()
        form.i_site_id.Text = "852963"
        ' Logging in again under the second site id is what makes the restart below list that
        ' site.
        click(form.b_login_2)

        ' The saved configuration is kept, so both sites must be listed, with the first site ahead
        ' of the second.
        form = start_program(keep_config:=True)
        Assert.That(form.i_site_id.Items.Cast(Of String), [Is].EqualTo({site_id, "852963"}))
        Assert.That(form.i_site_id.Focus(), [Is].True)
        form.i_site_id.SelectedIndex = 1
        Assert.That({form.i_account_id.Text, form.i_account_password.Text, form.l_site_name.Text}, [Is].EqualTo({user_id, user_password, "Second Site"}))
    End Sub

    <Test>
    Public Sub a_value_encrypted_with_the_shared_values_decrypts_to_itself()
        ' The plain text holds a quote, an @ and pipes, and it must come back unchanged.
        Dim secret = encrypt("site|user@example.com|pa'ss|/page")
        Assert.That(secret, Does.Not.Contain("user@example.com"))
        Assert.That(decrypt(secret), [Is].EqualTo("site|user@example.com|pa'ss|/page"))
    End Sub

End Class
