''' <summary>The program run as its own process, as a user or another program starts it.</summary>
<TestFixture>
Public Class program_tests
    ''' <summary>
    ''' The DShuttle assembly that the tests load, started here as a separate process.
    ''' </summary>
    Private ReadOnly program_file As String = GetType(DShuttle.frmMainPage).Assembly.Location
    Private ReadOnly program_log As String = Path.Combine(Path.GetDirectoryName(program_file), "DShuttle.log")

    Private Function run(ByVal arguments As String) As Process
        ' The path is quoted in case it holds spaces. UseShellExecute must be False for
        ' EnvironmentVariables to reach the child.
        Dim start As New ProcessStartInfo("mono", """" & program_file & """ " & arguments) With {.UseShellExecute = False}
        start.EnvironmentVariables("DSHUTTLE_WEBDATA_URL") = stand_in_url
        ' Mono's IOMAP setting "all" makes file paths case-insensitive and accepts backslash
        ' separators.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Removes any Mono log settings that the child would otherwise inherit from the test
        ' process.
        For Each mono_log In {"MONO_LOG_LEVEL", "MONO_LOG_MASK", "MONO_LOG_DEST"}
            start.EnvironmentVariables.Remove(mono_log)
        Next
        ' Deleted first, so later reads see only this run's log.
        File.Delete(program_log)
        Return Process.Start(start)
    End Function

    Private Function run_batch() As Integer
        ' Comma-separated batch arguments. /SC carries "user|password" encrypted with the
        ' program's own RijndaelSimple settings.
        Using batch = run("/SC=" & encrypt(user_id & "|" & user_password) & ",/S=" & site_id & ",/I=process")
            ' Allows up to 3 minutes.
            Assert.That(batch.WaitForExit(180000), [Is].True)
            Return batch.ExitCode
        End Using
    End Function

    <Test>
    Public Sub batch_mode_logs_in_without_a_window_processes_the_documents_and_ends()
        set_up_documents()
        drop_document("alpha", "first document", "Minutes", "ADD")
        Assert.That(run_batch(), [Is].EqualTo(0))
        Assert.That(waiting(), [Is].Empty)
        Assert.That(stored(), [Is].EqualTo({"alpha@" & site_id & "-1.txt"}))
        Assert.That(db("select file_name from mdp_document").Single()("file_name"), [Is].EqualTo("alpha@" & site_id & "-1.txt"))
        Assert.That(File.ReadAllText(program_log), Does.Contain("APPLICATION END"))
    End Sub

    <Test>
    Public Sub batch_mode_without_a_licence_stops_at_the_licence_check()
        set_up_documents()
        ' Removes the licence that set_up_documents added.
        db("truncate mdp_product_license")
        drop_document("alpha", "first document", "Minutes", "ADD")
        ' The exit code is still 0, although the licence check stopped the run.
        Assert.That(run_batch(), [Is].EqualTo(0))
        Assert.That(waiting().Length, [Is].EqualTo(2))
        Assert.That(File.ReadAllText(program_log), Does.Contain("Login  Not licensed in standalone mode."))
    End Sub

    <Test>
    Public Sub file_exit_ends_the_program()
        Using program = run("")
            Dim window = find_window()
            ' A click on the menu bar, then a click at 25,28 a second later; both are relative to
            ' the window.
            xdotool("mousemove --window " & window & " 15 8 click 1")
            Threading.Thread.Sleep(1000)
            xdotool("mousemove --window " & window & " 25 28 click 1")
            Assert.That(program.WaitForExit(30000), [Is].True)
        End Using
    End Sub

    <Test>
    Public Sub a_newer_version_announced_with_a_lockout_stops_the_login_before_the_password_is_checked()
        reset_site()
        ' DSHUTTLE's major version becomes 2, with a lockout message naming Version 2.0.
        db("update mdp_product set version_major = 2")
        db("insert into mdp_user_message (site_id, product_id, message, user_lockout) values ('SYSTEM', 'DSHUTTLE', 'Version 2.0', 'Y')")
        Assert.That(log_in_through_the_window("New version required"),
                    Does.Contain("User Message  New version required before using this application again.").And.Not.Contain("Login  Routine Begin."))
    End Sub

    <Test>
    Public Sub a_newer_version_of_another_product_does_not_stop_the_login()
        reset_site()
        ' Another product at version 2 with its own lockout, plus a DSHUTTLE lockout naming
        ' Version 1.0.
        db("insert into mdp_product values ('OTHER', 'Other Product', 2, 0, 0, '2026-12-15', 'RELEASE', 'Y')")
        db("insert into mdp_user_message (site_id, product_id, message, user_lockout) values ('SYSTEM', 'OTHER', 'Other 2.0', 'Y')")
        db("insert into mdp_user_message (site_id, product_id, message, user_lockout) values ('SYSTEM', 'DSHUTTLE', 'Version 1.0', 'Y')")
        Assert.That(log_in_through_the_window("Login  Routine Begin."), Does.Contain("Login  Routine Begin.").And.Not.Contain("New version required"))
    End Sub

    ''' <summary>Starts the program, types the site, e-mail and password into its fields and clicks the Login picture; hands back the log once it holds the awaited text.</summary>
    Private Function log_in_through_the_window(ByVal awaited As String) As String
        Using program = run("")
            Dim window = find_window()
            ' Each field is clicked at window coordinates, then typed into with 20 ms between
            ' keys.
            For Each field In {New With {.x = 300, .y = 115, .text = site_id}, New With {.x = 400, .y = 142, .text = user_id}, New With {.x = 300, .y = 167, .text = user_password}}
                xdotool("mousemove --window " & window & " " & field.x & " " & field.y & " click 1")
                xdotool("type --delay 20 """ & field.text & """")
            Next
            xdotool("mousemove --window " & window & " 200 210 click 1")
            Dim give_up = Now.AddSeconds(30)
            ' Polls the log every half second for up to 30 seconds.
            Do Until File.ReadAllText(program_log).Contains(awaited) Or Now > give_up
                Threading.Thread.Sleep(500)
            Loop
            ' The program is killed, and the log is read only after the process has gone.
            program.Kill()
        End Using
        Return File.ReadAllText(program_log)
    End Function

    Private Function find_window() As String
        Dim window As String = ""
        Dim give_up = Now.AddSeconds(60)
        ' Searches by window title every half second, for up to 60 seconds.
        Do While window = "" And Now < give_up
            Threading.Thread.Sleep(500)
            window = xdotool("search --name ""Document Shuttle""").Trim()
        Loop
        ' Waits one more second before any clicks are sent.
        Threading.Thread.Sleep(1000)
        ' xdotool may list several window ids, one per line; the first is used.
        Return window.Split(ControlChars.Lf)(0)
    End Function

    Private Function xdotool(ByVal arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' The output is read to the end before WaitForExit, so a full pipe cannot stall the
            ' tool.
            Dim output = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function

End Class
