Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Security.Cryptography

Partial Public Class frmMainPage

#Region "Inline Declarations"
    '+
    '-
    '+
    '-
#End Region

#Region "Form Load And Close Events"

    ''' <summary>
    ''' Starts the program: it writes start entries to the log, centres the form, creates the XML
    ''' configuration file with an empty Configuration root if it is missing, builds the menu and
    ''' reads comma-separated switches from the command line. When /SC and /S are given, the
    ''' decrypted security code and the site are checked through webdata, login is called on a
    ''' match, and the process ends with End either way. Without those switches the form stays up
    ''' showing only the login tab. process_documents later walks the Account entries of that same
    ''' file and calls process_watch_folder for the ones matching the site box.
    ''' </summary>
    Private Sub frmMainPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'COMMENTS: THIS SUB COMMENCES PROCESSING THE APPLICATION.
        Dim args(10) As Object
        Dim args2(3) As Object
        Dim security_code_array(2) As String
        '-
        Dim i As Integer
        '-
        Call trim_log_file()
        Call obreren_log("DShuttle, ", "")
        Call obreren_log("DShuttle, APPLICATION BEGIN", "====================================================================================================")
        Call obreren_log("DShuttle, APPLICATION VERSION", Application.ProductVersion)
        '-
        With Me
            ' Centres the form on the primary monitor: a 1920-pixel-wide screen and a
            ' 600-pixel-wide form give Left = 960 - 300 = 660; the Double results are converted to
            ' Integer on assignment.
            .Left = (SystemInformation.PrimaryMonitorSize.Width / 2) - (Me.Width / 2)
            .Top = (SystemInformation.PrimaryMonitorSize.Height / 2) - (Me.Height / 2)
        End With
        Me.Text = My.Application.Info.Title
        ' Keeps the three tab pages in fields so later code can remove them and add them back in a
        ' chosen order; which page is which depends on their design-time order.
        process_documents_tab = o_tabs.TabPages(0)
        web_site_tab = o_tabs.TabPages(1)
        login_tab = o_tabs.TabPages(2)
        '-
        Try
            ' Dir returns an empty string when the file is absent, so the starter file is written
            ' only on first run and an existing file is never overwritten.
            If Dir(Application.StartupPath & "\MDPDSconfig.xml", FileAttribute.Normal) = "" Then
                'BUILD STARTING FILE.
                Dim settings As New XmlTextWriter(Application.StartupPath & "\MDPDSconfig.xml", Nothing)
                settings.Indentation = 2
                settings.Formatting = Formatting.Indented
                ' Any exception while writing is swallowed by the Catch below, so startup carries
                ' on without the file.
                settings.WriteStartDocument()
                '-
                'BEGIN WRITING ELEMENTS AND CHILD ELEMENTS.
                settings.WriteStartElement("Configuration")
                'SWITCH TO PARENT >> CONFIGURATION
                settings.WriteEndElement()
                '-
                settings.WriteEndDocument()
                'CLOSE WRITER.
                settings.Close()
            End If
        Catch theException As Exception
            'DO NOTHING.
        End Try
        Call get_site_id_list(Application.StartupPath & "\MDPDSconfig.xml")
        Call create_menu()
        Call initialize_objects()
        '-
        'INITIALIZE START.
        p_process_documents.Enabled = False
        p_setup.Enabled = False
        p_login.Enabled = True
        ' Only the login panel starts enabled; the process documents and setup panels stay
        ' disabled until login enables them.
        o_tabs.SelectedTab = o_tabs_login
        '-
        If Me.log_sql_statements = -1 Then
            'LOG STATISTICS.
            Call generic_functions.obreren_log(product_id & ", Load", ">>>>>COMMAND LINE:  " & Command())
        End If
        ' Switches are separated by commas, so a command line of "/SC=abc, /S=42" yields "/SC=abc"
        ' and " /S=42"; the leading space is handled by the Trim calls.
        args = Split(Command(), ",")
        '-
        For i = 0 To args.Length - 1
            args2 = Split(args(i), "=")
            Select Case Trim(args2(0))
                ' Switch names are compared whole and case-sensitively, so "/SC" and "/S" never
                ' match each other, and "/s" is ignored.
                Case "/SC"
                    cmd_security_code = args(i)
                    ' The value is cut from the whole entry by removing "/SC=" rather than taken
                    ' from args2(1), so any "=" padding at the end of a Base64 code is kept.
                    cmd_security_code = Trim(Replace(cmd_security_code, "/SC=", ""))
                    '-
                    'DECRYPT COMMAND LINE SECURITY CODE.
                    cmd_security_code = RijndaelSimple.Decrypt(cmd_security_code, _
                                                               RijndaelSimple.passPhrase, _
                                                               RijndaelSimple.saltValue, _
                                                               RijndaelSimple.hashAlgorithm, _
                                                               RijndaelSimple.passwordIterations, _
                                                               RijndaelSimple.initVector, _
                                                               RijndaelSimple.keySize)
                    ' The decrypted text is split on "|"; element 0 fills the account field and
                    ' element 1 the password field.
                    security_code_array = Split(cmd_security_code, "|")
                    '-
                    'COMMENTS:  THE SECURITY CODE SHOULD BE THE USER_ID AND PASSWORD.
                    i_account_id.Text = security_code_array(0)
                    i_account_password.Text = security_code_array(1)
                    '-
                    'DEBUGGING.
                    Call obreren_log("DShuttle, Application Load", "CLSC:  " & security_code_array(0))
                Case "/S"
                    cmd_site_id = args(i)
                    cmd_site_id = Trim(Replace(cmd_site_id, "/S=", ""))
                    '-
                    i_site_id.Text = cmd_site_id
                    '-
                    'DEBUGGING.
                    Call obreren_log("DShuttle, Application Load", "CLID:  " & cmd_site_id)
                Case "/I"
                    cmd_instruction = args(i)
                    ' Lower-cased here so that login's comparison with "process" accepts any
                    ' capitalisation, such as "/I=Process".
                    cmd_instruction = LCase(Trim(Replace(cmd_instruction, "/I=", "")))
                    '-
                    'DEBUGGING.
                    Call obreren_log("DShuttle, Application Load", "CLI:  " & cmd_instruction)
                Case "/SRC"
                    cmd_source = args(i)
                    cmd_source = LCase(Trim(Replace(cmd_source, "/SRC=", "")))
                    '-
                    'DEBUGGING.
                    Call obreren_log("DShuttle, Application Load", "CLS:  " & cmd_source)
            End Select
        Next i
        '-
        If Command() <> "" Then
            'DEBUGGING.
            Call obreren_log("DShuttle, Application Load", "Batch Load = Yes")
            '-
            If cmd_security_code <> "" And _
                cmd_site_id <> "" Then
                Dim select_query As String
                '-
                'DEFINE QUERY SELECT COLUMNS.
                'DEFINE QUERY FROM TABLE(S).
                'DEFINE QUERY JOIN(S).
                'DEFINE QUERY WHERE CRITERIA.
                select_query = "SELECT dbo.obreren_user_account.user_id, dbo.obreren_user_account.password," _
                               & "'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from dbo.obreren_account INNER JOIN " _
                               & "dbo.obreren_user_account ON dbo.obreren_account.account_owner = dbo.obreren_user_account.user_id INNER JOIN " _
                               & "dbo.obreren_site ON dbo.obreren_account.account_id = dbo.obreren_site.account_id " _
                               & "WHERE (dbo.obreren_site.site_id = '[SID]') "
                ' Single quotes in the decrypted values are doubled to stay inside the SQL string
                ' literal, so O'Neil is sent as O''Neil.
                select_query &= "AND (dbo.obreren_user_account.user_id = '" & Replace(i_account_id.Text, "'", "''") & "') "
                select_query &= "AND (dbo.obreren_user_account.password = '" & Replace(i_account_password.Text, "'", "''") & "') "
                select_query &= "and " & random_and_for_query()
                '-
                'LOG STATISTICS.
                If Me.log_sql_statements = -1 Then
                    ' The logged copy hides the password by swapping the exact password fragment,
                    ' built with the same quote doubling as the WHERE clause, for asterisks, and
                    ' it renames the obreren_ table prefix.
                    Call generic_functions.obreren_log(product_id & ", Load", ">>>>>QUERY(13):  " & Replace(Replace(select_query, "password = '" & Replace(i_account_password.Text, "'", "''") & "'", "password = '********'"), "obreren_", "table_name_"))
                End If
                ' The query reaches webdata through the shared webdata_sql field; ShowDialog is
                ' modal, so webdata_rowcnt and webdata_fields are read only after the dialog
                ' closes.
                webdata_sql = select_query
                webdata.ShowDialog()
                If webdata_rowcnt > 0 Then
                    ' The database values replace the decrypted ones; with no matching row,
                    ' cmd_user_id and cmd_password stay empty and the automatic login below is
                    ' skipped.
                    i_account_id.Text = webdata_fields(1, webdata_functions.get_column_id("user_id"))
                    cmd_user_id = i_account_id.Text
                    '-
                    'DEBUGGING.
                    Call obreren_log("DShuttle, Application Load", "Batch Userid = " & cmd_user_id)
                    '-
                    i_account_password.Text = webdata_fields(1, webdata_functions.get_column_id("password"))
                    cmd_password = i_account_password.Text
                End If
            Else
                'DEBUGGING.
                Call obreren_log("DShuttle, Application Load", "Invalid CLSC and CLSID")
            End If
        Else
            'DEBUGGING.
            Call obreren_log("DShuttle, Application Load", "Batch Load = No")
        End If
        '-
        If InStr(Command(), "/SC") > 0 And _
            InStr(Command(), "/S=") > 0 Then
            ' "/S=" cannot match inside "/SC=", so both switches must be present for the batch
            ' path.
            If cmd_user_id <> "" And _
                cmd_password <> "" And _
                cmd_site_id <> "" Then
                ' The form is hidden for the batch run; login still reads and updates its
                ' controls.
                Me.Visible = False
                '-
                'TRY LOGGING IN.
                'LOOP THROUGH SITE LIST.
                'NAVIGATE TO EACH WATCH FOLDER UNTIL DOCUMENT IS FOUND.
                'IF DOCUMENT IS FOUND, PROCESS DOCUMENT.
                'IF DOCUMENT IS NOT FOUND, NOTE ISSUE IN LOG.
                Call obreren_log("DShuttle, Application Load", "Call Login.")
                Call login()
                Call obreren_log("DShuttle, Application Load", "Return from Login.")
            Else
                Call obreren_log("DShuttle, Application Load", "ERROR:  Invalid security access to 'Document Shuttle Application'.  If the problem continues, please contact support@ixsavik.com or create a Support Ticket via your web site account.")
            End If
            ' Every batch run reaches End here, whether login ran or the credentials failed, so
            ' the interactive setup below only runs when the two switches are absent. End stops
            ' the process at once, without the form's closing events.
            Call obreren_log("DShuttle, APPLICATION END", "====================================================================================================")
            End
        End If
        '-
        o_tabs.TabPages.Remove(process_documents_tab)
        ' Interactive start: only the login tab remains until login adds the other two back.
        o_tabs.TabPages.Remove(web_site_tab)
        ' Adds "15 Minutes" through "60 Minutes", 46 entries, with index 0 selecting 15; the timer
        ' code strips the text and multiplies by 60000, so 15 becomes 900000 ms.
        For i = 15 To 60
            i_monitor_interval.Items.Add(i & " Minutes")
        Next i
        '-
        i_monitor_interval.SelectedIndex = 0
        '-
        o_status.BackColor = panel_background_normal
    End Sub

#End Region

#Region "Menu Methods"

    ''' <summary>
    ''' Builds File &gt; Exit and Help &gt; Help Contents and About; the handlers tell items apart
    ''' by their Text, ampersand included, so a renamed caption must match the Select Case strings.
    ''' </summary>
    Private Sub create_menu()
        'BUILD APPLICATION MAIN MENU.
        Dim mMain As New MainMenu
        Dim miHelpContents As New MenuItem, miAbout As New MenuItem
        Dim miFile As New MenuItem("&File")
        Dim miExit As New MenuItem
        Dim miHelp As New MenuItem("&Help")
        '-
        mMain.MenuItems.Add(miFile)
        mMain.MenuItems.Add(miHelp)
        '-
        miExit.Text = "E&xit"
        miFile.MenuItems.Add(miExit)
        '-
        AddHandler miExit.Click, AddressOf menuFile_Click
        '-
        miHelpContents.Text = "&Help Contents"
        miHelp.MenuItems.Add(miHelpContents)
        '-
        AddHandler miHelpContents.Click, AddressOf menuHelp_Click
        '-
        miAbout.Text = "&About"
        miHelp.MenuItems.Add(miAbout)
        '-
        AddHandler miAbout.Click, AddressOf menuHelp_Click
        '-
        Menu = mMain
    End Sub

    Private Sub menuFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is an Object, so .Text is late-bound and needs Option Strict off; the returned
        ' text still contains the "&" accelerator marker.
        Dim selected As String = sender.Text
        Select Case selected
            Case "E&xit"
                End
        End Select
    End Sub

    Private Sub menuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim selected As String = sender.Text
        Select Case selected
            Case "&Help Contents"
                Dim help_process As System.Diagnostics.Process
                Try
                    help_process = New System.Diagnostics.Process
                    ' A bare file name is opened through the shell's file association, relative to
                    ' the current working directory; any failure to start it shows the message
                    ' below.
                    help_process.StartInfo.FileName = "DSHelp.pdf"
                    help_process.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    help_process.Start()
                Catch
                    MsgBox("There is a problem loading the PDF help file.  This may be due " & _
                           "to the fact that Adobe Acrobat Reader is not installed.  Please select " & _
                           "the HTML version.", , "PDF Error")
                End Try
            Case "&About"
                frmAbout.ShowDialog()
        End Select
    End Sub

#End Region

#Region "Process Documents Methods"

    ''' <summary>
    ''' Reads the Account entries of the configuration file and calls process_watch_folder once for
    ''' each entry whose Site_ID equals the site box, then refreshes the queue count even when
    ''' reading failed.
    ''' </summary>
    Private Sub process_documents()
        'STEP 1:  SELECT WATCH FOLDER.
        'STEP 2:  LOAD ONE VALID COMMAND FILE (*.CMD).
        'STEP 3:  IF NO COMMAND FILE IS FOUND, SELECT FIRST DATA FILE (*.DAT).
        'STEP 4:  LOAD DATA FOR SELECTED COMMAND FILE OR DATA FILE.
        Call obreren_log(product_id & ", Process Documents", "Routine Begin.")
        '-
        Try
            Dim a_xmldoc As New XmlDocument
            Dim a_xmlnode As XmlNode
            Dim a_xmlnodelist As XmlNodeList
            '-
            Dim sid, user_id, password, watch_folder As String
            Dim cnode As Integer
            '-
            a_xmldoc.Load(Application.StartupPath & "\MDPDSconfig.xml")
            '-
            a_xmlnodelist = a_xmldoc.GetElementsByTagName("Account")
            ' Each Account starts with empty fields, so values from the previous entry are not
            ' carried over.
            For Each a_xmlnode In a_xmlnodelist
                sid = ""
                user_id = ""
                password = ""
                watch_folder = ""
                '-
                For cnode = 0 To a_xmlnode.ChildNodes.Count - 1
                    Debug.Print(a_xmlnode.ChildNodes.Item(cnode).Name & " - " & a_xmlnode.ChildNodes.Item(cnode).InnerText)
                    '-
                    If a_xmlnode.ChildNodes.Item(cnode).Name = "Site_ID" Then
                        ' Child names are matched exactly and case-sensitively; if a name repeats,
                        ' the last one wins.
                        sid = a_xmlnode.ChildNodes.Item(cnode).InnerText
                    End If
                    If a_xmlnode.ChildNodes.Item(cnode).Name = "User_ID" Then
                        user_id = a_xmlnode.ChildNodes.Item(cnode).InnerText
                    End If
                    If a_xmlnode.ChildNodes.Item(cnode).Name = "User_Password" Then
                        password = a_xmlnode.ChildNodes.Item(cnode).InnerText
                    End If
                    If a_xmlnode.ChildNodes.Item(cnode).Name = "Watch_Folder" Then
                        watch_folder = a_xmlnode.ChildNodes.Item(cnode).InnerText
                    End If
                Next cnode
                '-
                If sid = i_site_id.Text Then
                    ' An Account without a Site_ID child leaves sid empty and matches only when
                    ' the site box is empty too; several Accounts with the same site each trigger
                    ' a call.
                    Call process_watch_folder()
                End If
            Next a_xmlnode
            '-
        Catch ex As Exception
            ' A load or parse failure is logged with the full exception and ends the loop, but the
            ' queue count below still runs.
            Call obreren_log(product_id & ", Process Documents", "ERROR(1):  " & ex.ToString & ".")
        End Try
        '-
        i_queue.Text = CStr(count_files())
        '-
        Call obreren_log(product_id & ", Process Documents", "Routine End.")
    End Sub

#End Region


End Class
