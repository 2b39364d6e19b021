''' <summary>
''' HOSTMONSTER storage through the Chilkat.Ftp2 stand-in, against the pure-ftpd server that
''' tests/ftp/start.sh runs on 127.0.0.1:2121 (its home /tmp/dshuttle-ftp/home is the root).
''' </summary>
<TestFixture>
Public Class ftp_tests
    ''' <summary>
    ''' Files that the server stores land in this folder, so the tests read it and empty it
    ''' directly.
    ''' </summary>
    Private ReadOnly ftp_home As String = "/tmp/dshuttle-ftp/home"

    <SetUp>
    Public Sub set_up()
        set_up_documents(storage:=False)
        ' One active HOSTMONSTER account points at the local server, and its user id and password
        ' are stored encrypted.
        db("insert into mdp_ftp (site_id, account_type, active, ftp_server, ftp_userid, ftp_password, ftp_path) values ('" & site_id &
           "', 'HOSTMONSTER', 'Y', '127.0.0.1:2121', '" & encrypt("dshuttle") & "', '" & encrypt("dshuttle-ftp") & "', '/')")
        ' Files left by an earlier test would break the checks that the folder holds one file or
        ' none.
        For Each old_file In Directory.GetFiles(ftp_home)
            File.Delete(old_file)
        Next
        start_program()
        log_in()
    End Sub

    <TearDown>
    Public Sub lock_again()
        ' The unlock flag is shared by every Ftp2, so it is reset after each test and the next
        ' test starts locked.
        Chilkat.Ftp2.AllowForTest(False)
    End Sub

    <Test>
    Public Sub as_a_user_runs_it_the_refused_unlock_keeps_the_documents()
        drop_document("alpha", "first document", "Minutes", "ADD")
        ' AllowForTest is never called, so the unlock fails, nothing is sent, and both waiting
        ' files stay in place.
        process_documents()
        Dim log = File.ReadAllText(log_file)
        Assert.That(log, Does.Contain("INVALID REPOSITORY CONNECTION."))
        Assert.That(log, Does.Contain("FTP connection failed and no files uploaded to web site."))
        Assert.That(waiting().Length, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub unlocked_it_adds_updates_and_deletes_documents_on_the_ftp_server()
        Dim name As String = "alpha@" & site_id & "-1.txt"
        Chilkat.Ftp2.AllowForTest(True)
        drop_document("alpha", "first document", "Minutes", "ADD")
        process_documents()
        Assert.That(waiting(), [Is].Empty)
        Assert.That(File.ReadAllText(Path.Combine(ftp_home, name)), [Is].EqualTo("first document"))
        ' "first document" has 14 characters, so 14 bytes is the size recorded.
        Assert.That(db("select file_size from mdp_storage").Single()("file_size"), [Is].EqualTo("14"))
        Assert.That(db("select current_file_list from mdp_site").Single()("current_file_list"), [Is].EqualTo("'" & name & "'"))

        drop_document("alpha", "first document, revised", "Minutes", "UPDATE", title:="Revised ")
        process_documents()
        Assert.That(File.ReadAllText(Path.Combine(ftp_home, name)), [Is].EqualTo("first document, revised"))
        ' The title prefix "Revised " joined to the name "alpha" gives "Revised alpha".
        Assert.That(db("select value from mdp_document_meta where column_name = 'Title'").Single()("value"), [Is].EqualTo("Revised alpha"))

        ' The delete removes the server file and its rows, and it leaves the site's file list
        ' empty.
        drop_document("alpha", "first document, revised", "Minutes", "DELETE")
        process_documents()
        Assert.That(waiting(), [Is].Empty)
        Assert.That(Directory.GetFiles(ftp_home), [Is].Empty)
        Assert.That(db("select * from mdp_document"), [Is].Empty)
        Assert.That(db("select * from mdp_storage"), [Is].Empty)
        Assert.That(db("select current_file_list from mdp_site").Single()("current_file_list"), [Is].Empty)
    End Sub

End Class
