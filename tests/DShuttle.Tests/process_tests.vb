''' <summary>Process Documents through the RACKSPACE storage stand-in, from behind the test's own licence.</summary>
<TestFixture>
Public Class process_tests
    ''' <summary>
    ''' The apostrophe puts a quote character into every statement built with this category name.
    ''' Hand-written SQL here must double it, as the approval test does.
    ''' </summary>
    Private Const category As String = "Board's Reports"

    ''' <summary>
    ''' Unlike fresh_site, this setup adds a licence, a watch folder and a storage row before the
    ''' form starts. It then logs in, so each test begins already logged in.
    ''' </summary>
    <SetUp>
    Public Sub set_up()
        set_up_documents()
        start_program()
        log_in()
    End Sub

    ''' <summary>
    ''' Returns the rows of one table for this site, sorted by the first column. where is pasted
    ''' after the site filter, so it must begin with "and".
    ''' </summary>
    Private Function rows(ByVal table As String, Optional ByVal where As String = "") As List(Of Dictionary(Of String, String))
        Return db("select * from " & table & " where site_id = '" & site_id & "' " & where & " order by 1")
    End Function

    <Test>
    Public Sub two_documents_added_into_a_new_category_land_in_the_store_and_every_table()
        ' Two documents of 14 and 23 characters go into a category the site does not have yet.
        drop_document("alpha", "first document", category, "ADD")
        drop_document("beta", "second, longer document", category, "ADD")
        ' Set before processing only in the tests that check whether a frmNewView dialog appeared.
        main_form().cmd_source = "fsca"
        Dim said = process_documents()

        Assert.That(waiting(), [Is].Empty)
        ' Stored objects keep their watch-folder names, in the form name@site-1.txt.
        Assert.That(stored(), [Is].EqualTo({"alpha@" & site_id & "-1.txt", "beta@" & site_id & "-1.txt"}))
        ' EquivalentTo ignores order. Sizes equal the content lengths because the text is all
        ' ASCII.
        Assert.That(rows("mdp_storage").Select(Function(r) r("file_size")), [Is].EquivalentTo({"14", "23"}))
        Dim documents = rows("mdp_document")
        Assert.That(documents.Select(Function(r) r("category_name")), [Is].EqualTo({category, category}))
        Assert.That(documents.Select(Function(r) r("file_size")), [Is].EquivalentTo({"14", "23"}))
        ' Title values are drop_document's "Title of " prefix followed by the name.
        Assert.That(rows("mdp_document_meta", "and column_name = 'Title'").Select(Function(r) r("value")), [Is].EquivalentTo({"Title of alpha", "Title of beta"}))
        Assert.That(rows("mdp_category").Single()("category_name"), [Is].EqualTo(category))
        ' Both meta columns, Title and Pages, become category columns, yet the view displays only
        ' Title.
        Assert.That(rows("mdp_category_column").Select(Function(r) r("column_name")), [Is].EquivalentTo({"Title", "Pages"}))
        Assert.That(rows("mdp_view").Single()("view_name"), [Is].EqualTo(category))
        Assert.That(rows("mdp_view_display").Select(Function(r) r("column_name")), [Is].EqualTo({"Title"}))
        Assert.That(rows("mdp_view_style").Count, [Is].EqualTo(1))
        ' One e-mail row, addressed to the logged-in user, goes with the new view.
        Assert.That(rows("epe_email_messages").Single()("email_address"), [Is].EqualTo(user_id))
        Assert.That(said, Has.Some.StartsWith("frmNewView"))
        Assert.That(said.Last(), Does.Contain("All files in the queue have been processed."))
        ' Storage total: 14 + 23 = 37 bytes.
        Assert.That(rows("mdp_bandwidth_and_storage").Single()("storage"), [Is].EqualTo("37"))
        ' A single-quoted, comma-separated list of the stored names, in name order.
        Assert.That(rows("mdp_site").Single()("current_file_list"), [Is].EqualTo("'alpha@" & site_id & "-1.txt','beta@" & site_id & "-1.txt'"))
    End Sub

    <Test>
    Public Sub update_stores_the_new_content_and_changes_the_meta_values()
        drop_document("alpha", "first document", category, "ADD")
        process_documents()
        ' Same name with new content of 23 characters, and the title prefix "Revised ", which
        ' gives "Revised alpha".
        drop_document("alpha", "first document, revised", category, "UPDATE", title:="Revised ")
        process_documents()

        Assert.That(waiting(), [Is].Empty)
        Assert.That(File.ReadAllText(Path.Combine(container, "alpha@" & site_id & "-1.txt")), [Is].EqualTo("first document, revised"))
        Assert.That(rows("mdp_storage").Single()("file_size"), [Is].EqualTo("23"))
        ' The document row keeps its size from the ADD, 14, while the storage row takes the new
        ' size, 23.
        Assert.That(rows("mdp_document").Single()("file_size"), [Is].EqualTo("14"))
        ' Title and Pages in row order. Pages is drop_document's content length, 23.
        Assert.That(rows("mdp_document_meta").Select(Function(r) r("value")), [Is].EqualTo({"Revised alpha", "23"}))
    End Sub

    <Test>
    Public Sub update_of_a_document_not_yet_recorded_stores_its_size_in_bytes()
        ' An UPDATE with no earlier ADD. The content has 27 characters, so 27 bytes are expected.
        drop_document("gamma", "a document of 27 characters", category, "UPDATE")
        process_documents()

        Assert.That(rows("mdp_document").Single()("file_size"), [Is].EqualTo("27"))
        Assert.That(waiting(), [Is].Empty)
    End Sub

    <Test>
    Public Sub metaonly_changes_the_meta_values_and_leaves_the_stored_object_alone()
        drop_document("alpha", "first document", category, "ADD")
        process_documents()
        ' The local content differs from the stored copy, so an unchanged stored object shows that
        ' nothing was uploaded.
        drop_document("alpha", "changed locally", category, "METAONLY", title:="Renamed ")
        process_documents()

        Assert.That(File.ReadAllText(Path.Combine(container, "alpha@" & site_id & "-1.txt")), [Is].EqualTo("first document"))
        Assert.That(rows("mdp_document_meta", "and column_name = 'Title'").Single()("value"), [Is].EqualTo("Renamed alpha"))
        Assert.That(waiting(), [Is].Empty)
    End Sub

    <Test>
    Public Sub delete_removes_the_object_and_its_rows()
        drop_document("alpha", "first document", category, "ADD")
        drop_document("beta", "second document", category, "ADD")
        process_documents()
        ' The delete's XML carries the same file name as the earlier add.
        drop_document("alpha", "first document", category, "DELETE")
        process_documents()

        Assert.That(waiting(), [Is].Empty)
        Assert.That(stored(), [Is].EqualTo({"beta@" & site_id & "-1.txt"}))
        Assert.That(rows("mdp_document").Select(Function(r) r("file_name")), [Is].EqualTo({"beta@" & site_id & "-1.txt"}))
        Assert.That(rows("mdp_storage").Select(Function(r) r("file_name")), [Is].EqualTo({"beta@" & site_id & "-1.txt"}))
        ' Distinct collapses beta's two meta rows, Title and Pages, into one name.
        Assert.That(rows("mdp_document_meta").Select(Function(r) r("file_name")).Distinct(), [Is].EqualTo({"beta@" & site_id & "-1.txt"}))
        Assert.That(rows("mdp_site").Single()("current_file_list"), [Is].EqualTo("'beta@" & site_id & "-1.txt'"))
    End Sub

    <Test>
    Public Sub a_container_not_named_after_the_site_takes_the_update_the_delete_and_gives_the_file_list()
        ' Storage goes under cloud_root/documents. stored() reads the site-named container, so it
        ' must stay empty.
        Dim documents_container As String = Path.Combine(cloud_root, "documents")
        Directory.CreateDirectory(documents_container)
        ' Every mdp_ftp row now points at the documents container.
        db("update mdp_ftp set rackspace_container = 'documents'")
        drop_document("alpha", "first document", category, "ADD")
        process_documents()
        Assert.That(rows("mdp_site").Single()("current_file_list"), [Is].EqualTo("'alpha@" & site_id & "-1.txt'"))

        drop_document("alpha", "first document, revised", category, "UPDATE")
        process_documents()
        Assert.That(File.ReadAllText(Path.Combine(documents_container, "alpha@" & site_id & "-1.txt")), [Is].EqualTo("first document, revised"))
        Assert.That(stored(), [Is].Empty)

        drop_document("alpha", "first document, revised", category, "DELETE")
        process_documents()
        Assert.That(Directory.GetFiles(documents_container), [Is].Empty)
        Assert.That(rows("mdp_document"), [Is].Empty)
    End Sub

    <Test>
    Public Sub a_document_whose_xml_does_not_load_stays_and_takes_no_values_of_the_document_before()
        drop_document("alpha", "first document", category, "ADD")
        ' beta is written by hand: its content is valid but its XML is cut off and does not parse.
        File.WriteAllText(Path.Combine(watch_folder, "beta@" & site_id & "-1.txt"), "second document")
        File.WriteAllText(Path.Combine(watch_folder, "beta@" & site_id & "-1.txt.xml"), "<Document><status>READY")
        process_documents()

        ' beta keeps both files, and no mdp_document row was recorded for it.
        Assert.That(waiting(), [Is].EqualTo({"beta@" & site_id & "-1.txt", "beta@" & site_id & "-1.txt.xml"}))
        Assert.That(stored(), [Is].EqualTo({"alpha@" & site_id & "-1.txt"}))
        Assert.That(rows("mdp_document").Select(Function(r) r("file_name")), [Is].EqualTo({"alpha@" & site_id & "-1.txt"}))
    End Sub

    <Test>
    Public Sub a_document_whose_storage_record_can_not_be_checked_stays_in_the_folder()
        'THE SERVICE FAILS EACH STATEMENT THAT READS A STORAGE ROW.
        db("alter table mdp_storage rename to mdp_storage_rows; create function service_failure(name text) returns boolean language plpgsql as " &
           "$$ begin raise exception 'service failure'; end $$; create view mdp_storage as select * from mdp_storage_rows where service_failure(file_name)")
        drop_document("alpha", "first document", category, "ADD")
        ' Finally puts the table back even if processing throws, so later tests find mdp_storage
        ' as a table again.
        Try
            process_documents()
        Finally
            db("drop view mdp_storage; drop function service_failure; alter table mdp_storage_rows rename to mdp_storage")
        End Try

        ' The document and its XML both stay in the watch folder.
        Assert.That(waiting().Length, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub storage_totals_past_two_gigabytes_are_written()
        ' A stored object of 3,000,000,000 bytes. Adding 14 gives 3,000,000,014, which is past a
        ' 32-bit integer's maximum of 2,147,483,647.
        db("insert into mdp_storage (site_id, file_name, file_size) values ('" & site_id & "', 'archive.iso', 3000000000)")
        drop_document("alpha", "first document", category, "ADD")
        process_documents()

        Assert.That(rows("mdp_bandwidth_and_storage").Single()("storage"), [Is].EqualTo("3000000014"))
    End Sub

    <Test>
    Public Sub a_document_pending_approval_waits_for_its_approval_and_then_runs()
        ' Marked PENDING APPROVAL: the first run leaves both files and records no document.
        drop_document("alpha", "first document", category, "ADD", status:="PENDING APPROVAL")
        process_documents()
        Assert.That(waiting().Length, [Is].EqualTo(2))
        Assert.That(rows("mdp_document"), [Is].Empty)

        ' An approved UPLOAD row for this file and category; the category's apostrophe is doubled
        ' by hand.
        db("insert into mdp_approval (site_id, file_name, approval_email_address, category_name, type, approved) values ('" & site_id &
           "', 'alpha@" & site_id & "-1.txt', 'approver@example.com', 'Board''s Reports', 'UPLOAD', 'Y')")
        process_documents()
        Assert.That(waiting(), [Is].Empty)
        Assert.That(rows("mdp_document").Count, [Is].EqualTo(1))
        ' The approval row is gone once the document has run.
        Assert.That(rows("mdp_approval"), [Is].Empty)
    End Sub

    <Test>
    Public Sub a_document_into_an_existing_category_creates_no_view()
        ' The category exists before the document arrives, so no view, view e-mail or frmNewView
        ' dialog is expected.
        db("insert into mdp_category (site_id, category_name) values ('" & site_id & "', 'Minutes')")
        drop_document("alpha", "first document", "Minutes", "ADD")
        main_form().cmd_source = "fsca"
        Dim said = process_documents()

        Assert.That(rows("mdp_document").Count, [Is].EqualTo(1))
        Assert.That(rows("mdp_view"), [Is].Empty)
        Assert.That(rows("epe_email_messages"), [Is].Empty)
        Assert.That(said, Has.None.StartsWith("frmNewView"))
    End Sub

    <Test>
    Public Sub a_document_without_its_xml_stays_in_the_folder()
        ' A document with no .xml file beside it.
        File.WriteAllText(Path.Combine(watch_folder, "lonely@" & site_id & "-1.txt"), "no metadata")
        process_documents()

        Assert.That(waiting(), [Is].EqualTo({"lonely@" & site_id & "-1.txt"}))
        Assert.That(stored(), [Is].Empty)
    End Sub

    <Test>
    Public Sub refresh_count_shows_the_documents_waiting()
        drop_document("alpha", "first document", category, "ADD")
        drop_document("beta", "second document", category, "ADD")
        ' Two documents, each with its XML, are expected to count as 2, not 4.
        click(main_form().b_refresh_count)

        Assert.That(main_form().i_queue.Text, [Is].EqualTo("2"))
    End Sub

    <Test>
    Public Sub folder_monitor_processes_on_its_tick_then_waits_the_chosen_interval_until_turned_off()
        drop_document("alpha", "first document", category, "ADD")
        Dim form = main_form()
        ' OK answers any dialog that opens while the monitor runs.
        answering("OK", Sub()
                            click(form.b_folder_monitor_on_2)
                            Assert.That(form.t_folder_monitor.Enabled, [Is].True)
                            Dim give_up = Now.AddSeconds(60)
                            ' Pumps messages so the timer can tick. It loops until the interval
                            ' leaves its 1000 ms value after the first tick, or until 60 seconds
                            ' pass.
                            Do While form.t_folder_monitor.Interval = 1000 And Now < give_up
                                Application.DoEvents()
                                Threading.Thread.Sleep(50)
                            Loop
                        End Sub)

        Assert.That(waiting(), [Is].Empty)
        Assert.That(form.i_queue.Text, [Is].EqualTo("0"))
        ' 15 minutes is 900,000 ms.
        Assert.That(form.t_folder_monitor.Interval, [Is].EqualTo(15 * 60000))
        click(form.b_folder_monitor_off_2)
        Assert.That(form.t_folder_monitor.Enabled, [Is].False)
        Assert.That(form.b_folder_monitor_on_2.Visible, [Is].True)
    End Sub

End Class

''' <summary>Processing for a site whose storage is not set up yet.</summary>
<TestFixture>
Public Class process_without_storage_tests

    <Test>
    Public Sub a_site_without_a_storage_row_keeps_its_documents_and_says_setup_is_not_complete()
        ' No mdp_ftp row is added for the site.
        set_up_documents(storage:=False)
        start_program()
        log_in()
        drop_document("alpha", "first document", "Minutes", "ADD")
        process_documents()

        ' The document and its XML both remain.
        Assert.That(waiting().Length, [Is].EqualTo(2))
        Assert.That(File.ReadAllText(log_file), Does.Contain("Account setup is not complete."))
    End Sub

End Class
