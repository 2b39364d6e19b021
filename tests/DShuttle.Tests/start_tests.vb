''' <summary>
''' Checks the state right after start_program: only the Login tab, the File and Help menus, an
''' empty configuration, and the assembly's product version in the log.
''' </summary>
<TestFixture>
Public Class start_tests

    <Test>
    Public Sub program_starts_on_the_login_tab_with_its_menu_and_an_empty_configuration()
        Dim form = start_program()
        Assert.That(form.o_tabs.TabPages.Cast(Of TabPage).Select(Function(t) t.Text), [Is].EqualTo({"Login"}))
        Assert.That(form.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text), [Is].EqualTo({"&File", "&Help"}))
        Assert.That(File.ReadAllText(config_file), Does.Contain("<Configuration />"))
        Assert.That(File.ReadAllText(log_file), Does.Contain("APPLICATION VERSION  " & Diagnostics.FileVersionInfo.GetVersionInfo(GetType(DShuttle.frmMainPage).Assembly.Location).ProductVersion))
    End Sub

End Class
