''' <summary>The program run as its own process, as a user or another program starts it.</summary>
<TestFixture>
Public Class program_tests
    Private ReadOnly program_file As String = GetType(DShuttle.frmMainPage).Assembly.Location
    Private ReadOnly program_log As String = Path.Combine(Path.GetDirectoryName(program_file), "DShuttle.log")

    Private Function run(ByVal arguments As String) As Process
        Dim start As New ProcessStartInfo("mono", """" & program_file & """ " & arguments) With {.UseShellExecute = False}
        start.EnvironmentVariables("DSHUTTLE_WEBDATA_URL") = stand_in_url
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        File.Delete(program_log)
        Return Process.Start(start)
    End Function

    Private Function run_batch() As Integer
        Using batch = run("/SC=" & encrypt(user_id & "|" & user_password) & ",/S=" & site_id & ",/I=process")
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
        db("truncate mdp_product_license")
        drop_document("alpha", "first document", "Minutes", "ADD")
        Assert.That(run_batch(), [Is].EqualTo(0))
        Assert.That(waiting().Length, [Is].EqualTo(2))
        Assert.That(File.ReadAllText(program_log), Does.Contain("Login  Not licensed in standalone mode."))
    End Sub

    <Test>
    Public Sub file_exit_ends_the_program()
        Using program = run("")
            Dim window As String = ""
            Dim give_up = Now.AddSeconds(60)
            Do While window = "" And Now < give_up
                Threading.Thread.Sleep(500)
                window = xdotool("search --name ""Document Shuttle""").Trim()
            Loop
            window = window.Split(ControlChars.Lf)(0)
            xdotool("mousemove --window " & window & " 15 8 click 1")
            Threading.Thread.Sleep(1000)
            xdotool("mousemove --window " & window & " 25 28 click 1")
            Assert.That(program.WaitForExit(30000), [Is].True)
        End Using
    End Sub

    Private Function xdotool(ByVal arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function

End Class
