Imports System.Collections.Specialized
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' What the tests share: the program's own main form (its default instance, as Sub Main runs it),
''' the site's database through the dbquery stand-in, the dialogs that the program opens and the
''' opener that it hands pages and files to.
''' </summary>
Public Module support
    Public Const site_id As String = "741852"
    Public Const account_id As String = "A-741852"
    Public Const user_id As String = "owner@example.com"
    Public Const user_password As String = "pa'ss word"
    Public Const stand_in_url As String = "http://localhost:7749/dbquery/dbquery_mdp.aspx"
    Public ReadOnly config_file As String = Path.Combine(Application.StartupPath, "MDPDSconfig.xml")
    Public ReadOnly log_file As String = Path.Combine(Application.StartupPath, "DShuttle.log")
    Public ReadOnly work_folder As String = Path.Combine(Path.GetTempPath(), "dshuttle-tests")

    ''' <summary>Runs a statement on the stand-in's database and hands back its rows by column name.</summary>
    Public Function db(ByVal sql As String) As List(Of Dictionary(Of String, String))
        Dim rows As New List(Of Dictionary(Of String, String))
        Dim answer As New XmlDocument
        Using client As New WebClient
            answer.LoadXml(Text.Encoding.UTF8.GetString(client.UploadValues(stand_in_url, New NameValueCollection From {{"sid", site_id}, {"sql", sql}})))
        End Using
        Dim names = answer.DocumentElement.SelectNodes("row").Cast(Of XmlNode).Take(1).SelectMany(Function(r) r.ChildNodes.Cast(Of XmlNode)).Select(Function(c) c.InnerText).ToList()
        For Each row As XmlNode In answer.DocumentElement.SelectNodes("row").Cast(Of XmlNode).Skip(1)
            rows.Add(names.Select(Function(n, i) New KeyValuePair(Of String, String)(n, row.ChildNodes(i).InnerText)).ToDictionary(Function(p) p.Key, Function(p) p.Value))
        Next
        Return rows
    End Function

    ''' <summary>Empties what the tests write, keeping the product and the SYSTEM view template, and adds the site and its owner.</summary>
    Public Sub reset_site(Optional ByVal permission_level As String = "Administrator")
        db("truncate obreren_account, obreren_user_account, obreren_site, mdp_site, mdp_product_license, mdp_license, " &
           "mdp_user_message, mdp_client_folder, mdp_ftp, mdp_approval, mdp_storage, mdp_bandwidth_and_storage, mdp_document, " &
           "mdp_document_meta, mdp_category, mdp_category_column, epe_email_messages")
        db("delete from mdp_view where site_id <> 'SYSTEM'; delete from mdp_view_display where site_id <> 'SYSTEM'; " &
           "delete from mdp_view_style where site_id <> 'SYSTEM'; delete from mdp_product where product_id <> 'DSHUTTLE'; update mdp_product set version_major = 1")
        db("insert into obreren_account values ('" & account_id & "', '" & user_id & "')")
        db("insert into obreren_user_account values ('" & user_id & "', '" & user_password.Replace("'", "''") & "', 'Ada', 'Owner', '" & account_id & "', '" & permission_level & "')")
        db("insert into obreren_site values ('" & site_id & "', '" & account_id & "', 'Test Site')")
        db("insert into mdp_site (site_id, account_id) values ('" & site_id & "', '" & account_id & "')")
    End Sub

    ''' <summary>The test's own licence: the stand-in ships none.</summary>
    Public Sub add_licence(ByVal seats As Integer, Optional ByVal expiry As String = "2099-12-31")
        db("insert into mdp_product_license values ('" & account_id & "', 'DSHUTTLE', 'STANDARD', " & seats & ", '" & expiry & "')")
    End Sub

    Public Function main_form() As DShuttle.frmMainPage
        Return DShuttle.My.MyProject.Forms.frmMainPage
    End Function

    ''' <summary>Starts the program's main form afresh, as Sub Main does, with no saved accounts unless kept.</summary>
    Public Function start_program(Optional ByVal keep_config As Boolean = False, Optional ByVal keep_log As Boolean = False) As DShuttle.frmMainPage
        If DShuttle.My.MyProject.Forms.frmMainPage IsNot Nothing Then
            main_form().Dispose()
            DShuttle.My.MyProject.Forms.frmMainPage = Nothing
        End If
        If Not keep_config Then File.Delete(config_file)
        If Not keep_log Then File.Delete(log_file)
        DShuttle.webdata_functions.webdata_url = stand_in_url
        main_form().Show()
        Application.DoEvents()
        Return main_form()
    End Function

    ''' <summary>Clicks a button or picture through its own Click event, as a user's click does.</summary>
    Public Sub click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs an action while answering each modal dialog it opens with the named button; hands back what they said.</summary>
    Public Function answering(ByVal answer As String, ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim watch As New Timer With {.Interval = 200}
        AddHandler watch.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If dialog.Modal AndAlso Not TypeOf dialog Is DShuttle.webdata Then
                                           seen.Add(dialog_text(dialog))
                                           Dim button = dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer)
                                           If button IsNot Nothing Then button.PerformClick() Else dialog.Close()
                                       End If
                                   Next
                               End Sub
        watch.Start()
        Try
            action()
        Finally
            watch.Stop()
            watch.Dispose()
        End Try
        Return seen
    End Function

    Private Function dialog_text(ByVal dialog As Form) As String
        Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim text As String = dialog.GetType().Name & ": " & dialog.Text
        If message IsNot Nothing Then text &= ": " & CStr(message.GetValue(dialog))
        Return text & String.Concat(dialog.Controls.OfType(Of Label).Select(Function(l) ": " & l.Text))
    End Function

    ''' <summary>
    ''' What the program last handed to the desktop's opener: Mono finds no opener here, and its process
    ''' log (MONO_LOG_DEST, set by run.sh) records the page or file that it was asked to open.
    ''' </summary>
    Public Function last_opened() As String
        Dim lines As String()
        Using reader As New StreamReader(New FileStream(Environment.GetEnvironmentVariable("MONO_LOG_DEST"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            lines = reader.ReadToEnd().Split(ControlChars.Lf)
        End Using
        Dim request = lines.Last(Function(l) l.Contains("Couldn't find executable "))
        Return request.Substring(request.IndexOf("executable ") + 11).Trim(""""c, ControlChars.Cr)
    End Function

    ''' <summary>Logs in on the main form as a user would: site, e-mail and password typed, the cursor left in the password box, then the Login picture.</summary>
    Public Function log_in(Optional ByVal password As String = user_password) As List(Of String)
        Dim form = main_form()
        form.i_site_id.Text = site_id
        form.i_account_id.Text = user_id
        form.i_account_password.Text = password
        Assert.That(form.i_account_password.Focus(), [Is].True)
        Return answering("OK", Sub() click(form.b_login_2))
    End Function
End Module

''' <summary>A site set up for processing documents: licence, watch folder of this computer and storage.</summary>
Public Module documents
    Public ReadOnly watch_folder As String = Path.Combine(work_folder, "watch")
    Public ReadOnly cloud_root As String = Path.Combine(work_folder, "cloudfiles")
    Public ReadOnly container As String = Path.Combine(cloud_root, site_id)

    Public Function encrypt(ByVal text As String) As String
        Return DShuttle.RijndaelSimple.Encrypt(text, DShuttle.RijndaelSimple.passPhrase, DShuttle.RijndaelSimple.saltValue, DShuttle.RijndaelSimple.hashAlgorithm,
                                               DShuttle.RijndaelSimple.passwordIterations, DShuttle.RijndaelSimple.initVector, DShuttle.RijndaelSimple.keySize)
    End Function

    Public Function decrypt(ByVal text As String) As String
        Return DShuttle.RijndaelSimple.Decrypt(text, DShuttle.RijndaelSimple.passPhrase, DShuttle.RijndaelSimple.saltValue, DShuttle.RijndaelSimple.hashAlgorithm,
                                               DShuttle.RijndaelSimple.passwordIterations, DShuttle.RijndaelSimple.initVector, DShuttle.RijndaelSimple.keySize)
    End Function

    ''' <summary>Resets the site with a licence, a watch folder of this computer and, unless left out, RACKSPACE storage.</summary>
    Public Sub set_up_documents(Optional ByVal storage As Boolean = True)
        reset_site()
        add_licence(1)
        If Directory.Exists(work_folder) Then Directory.Delete(work_folder, True)
        Directory.CreateDirectory(watch_folder)
        Directory.CreateDirectory(container)
        Environment.SetEnvironmentVariable("RACKSPACE_CLOUDFILES_ROOT", cloud_root)
        db("insert into mdp_client_folder (site_id, computer_id, folder_type, client_application, folder, security_id) values ('" &
           site_id & "', '" & Environment.MachineName & "', 'DOCUMENT', 'FSC', '" & watch_folder & "', '')")
        If storage Then
            db("insert into mdp_ftp (site_id, account_type, active, rackspace_userid, rackspace_api_key, rackspace_container) values ('" &
               site_id & "', 'RACKSPACE', 'Y', '" & encrypt("cloud-user") & "', '" & encrypt("cloud-key") & "', '" & site_id & "')")
        End If
    End Sub

    ''' <summary>Drops a document and its XML into the watch folder, as another program does.</summary>
    Public Sub drop_document(ByVal name As String, ByVal content As String, ByVal category As String, ByVal process As String,
                             Optional ByVal status As String = "READY", Optional ByVal title As String = "Title of ")
        Dim file_name As String = name & "@" & site_id & "-1.txt"
        File.WriteAllText(Path.Combine(watch_folder, file_name), content)
        Dim xml As New XElement("Document",
            New XElement("application", "FSC"), New XElement("site_id", site_id),
            New XElement("user_id", encrypt(user_id)), New XElement("user_password", encrypt(user_password)),
            New XElement("status", status), New XElement("approval_email_address", "approver@example.com"),
            New XElement("file_name", file_name), New XElement("source", "C:\docs\" & name & ".txt"),
            New XElement("category", category), New XElement("process", process),
            New XElement("display_start", ""), New XElement("display_end", ""), New XElement("display", "Y"), New XElement("active", "Y"),
            New XElement("meta", New XAttribute("displayname", "Title"), New XAttribute("staticname", "Title"), New XAttribute("content", title & name)),
            New XElement("meta", New XAttribute("displayname", "Pages"), New XAttribute("staticname", "Pages"), New XAttribute("content", content.Length)))
        xml.Save(Path.Combine(watch_folder, file_name & ".xml"))
    End Sub

    ''' <summary>Presses Process Documents on the logged-in main form; hands back the dialogs it showed.</summary>
    Public Function process_documents() As List(Of String)
        Return answering("OK", Sub() click(main_form().b_process_manual_2))
    End Function

    Public Function waiting() As String()
        Return Directory.GetFiles(watch_folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    Public Function stored() As String()
        Return Directory.GetFiles(container).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function
End Module
