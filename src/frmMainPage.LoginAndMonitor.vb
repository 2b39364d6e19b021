#Region " Imports "

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Xml

#End Region

Partial Public Class frmMainPage

#Region " Variables used in more than one routine "

#End Region

#Region " Controls "

#End Region

#Region " Read the Current Configuration Settings from the Settings File "

    ''' <summary>
    ''' Logs in against the web database, keeps the Account entries in the configuration XML file
    ''' current, and runs timed folder monitoring. login checks the site, account id and password
    ''' through webdata up to three times, then saves the account to the file with the id and
    ''' password encrypted by RijndaelSimple and applies the license result. After that it either
    ''' calls process_documents for a batch "process" instruction or opens the document tabs. The
    ''' monitor-on button starts a timer at one second; each tick calls process_documents and resets
    ''' the interval from the selected minutes. Changing the selected site stops the timer and
    ''' strips the form back to its login tab.
    ''' </summary>
    Private Sub read_configuration()

        Try
            Dim DS_XML As XmlDocument = New XmlDocument
            ' Reads the same file that login appends to and updates.
            DS_XML.Load(Application.StartupPath & "\MDPDSconfig.xml")

            ' GetElementsByTagName matches Account elements at any depth, in document order.
            Dim DS_Account As XmlNodeList = DS_XML.GetElementsByTagName("Account")

            Dim DS_XML_Node As XmlNode
            Dim DS_Site_ID As String = ""

            For Each DS_XML_Node In DS_Account
                Dim x As Integer

                DS_Site_ID = ""

                For x = 0 To DS_XML_Node.ChildNodes.Count() - 1
                    Debug.Print(DS_XML_Node.ChildNodes.Item(x).Name & " - " & DS_XML_Node.ChildNodes.Item(x).InnerText)

                    ' Site_ID has to come before the other children for the test below to see it;
                    ' from that child on, the test runs again for each remaining child.
                    If DS_XML_Node.ChildNodes.Item(x).Name = "Site_ID" Then DS_Site_ID = DS_XML_Node.ChildNodes.Item(x).InnerText
                    If DS_Site_ID = i_site_id.Text Then
                        Dim sql As String

                        sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "

                        sql = sql & "from mdp_client_folder "
                        sql = sql & "where site_id = '[SID]' "
                        sql = sql & "and folder_type = 'DOCUMENT' "
                        sql = sql & "and client_application = 'SPC' "
                        sql = sql & "and " & random_and_for_query()

                        ' The logged query only renames the mdp_ table prefix, since it holds no
                        ' password.
                        If log_sql_statements = -1 Then mdp_log(product_id & ", Read Configuration", ">>>>>QUERY(12):  " & Replace(sql, "mdp_", "table_name_"))
                        webdata_sql = sql

                        ' Call webdata to run the webdata_sql statement.
                        webdata.ShowDialog()

                        If webdata_rowcnt > 0 Then
                            ' A folder row from the database takes priority over the file's
                            ' Watch_Folder.
                            i_watch_folder.Text = webdata_fields(1, get_column_id("folder"))
                        Else
                            ' If the site_id was not found then default to the watch folder in the xml configuration file.
                            i_watch_folder.Text = DS_XML_Node.SelectSingleNode("Watch_Folder")?.InnerText
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure, including a missing or malformed file, is logged and ends the scan.
            mdp_log(product_id & ", Read Configuration", "ERROR:  " & ex.ToString)
        End Try
    End Sub

#End Region

#Region " Pick a Watch Folder "

    Private Sub b_watch_folder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_watch_folder.Click
        Dim WatchFolderDialog As FolderBrowserDialog = New FolderBrowserDialog

        WatchFolderDialog.Description = "Select the Folder"
        WatchFolderDialog.ShowNewFolderButton = False
        ' The dialog result is not checked; on Cancel the selected path keeps its starting value
        ' and still goes through validate_folder_selection.
        WatchFolderDialog.ShowDialog()

        If validate_folder_selection(WatchFolderDialog.SelectedPath) = True Then
            ' The previous folder is saved only when the new choice passes validation, so
            ' o_previous_watch_folder holds the folder shown just before the last accepted change.
            o_previous_watch_folder.Text = i_watch_folder.Text
            i_watch_folder.Text = WatchFolderDialog.SelectedPath
        End If
    End Sub

#End Region

#Region " Update the Current Setup Settings "

    Private Sub b_setup_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_setup_update.Click

    End Sub

#End Region

#Region " Save the current setup information into the configuration file "

    Private Sub save_setup()

    End Sub

#End Region

#Region " Show Website and Product Info "

    Public Sub environment_info()

    End Sub

#End Region

#Region " Site ID Lost Focus "

    Private Sub i_site_id_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles i_site_id.LostFocus

        ' The reset runs only when the credentials-changed box is checked; the box is cleared at
        ' the end either way, so a later loss of focus does nothing until it is checked again.
        If o_login_credentials_changed.Checked = True Then

            o_tabs.TabPages.Remove(process_documents_tab)
            o_tabs.TabPages.Remove(web_site_tab)

            l_account_info.Visible = False
            l_name.Visible = False
            i_name.Visible = False

            ' The site name is kept while o_login_sw is checked, which b_login_2_Click does for
            ' the length of its login call.
            If o_login_sw.Checked = False Then l_site_name.Text = ""

            b_deactivate_2.Visible = False
            b_deactivate_2_disabled.Visible = True
        End If

        o_login_credentials_changed.Checked = False
    End Sub

#End Region

#Region " Site ID Index Has Changed "

    Private Sub i_site_id_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles i_site_id.SelectedIndexChanged
        Dim passWord As String = ""
        Dim siteName As String = ""
        Dim userId As String = ""

        ' Turn off monitoring until they log back in.
        turn_off_monitoring()

        ' Set the tabs but they are set to login last...They probably need to be validated again.
        o_tabs.TabPages.Remove(process_documents_tab)
        o_tabs.TabPages.Remove(web_site_tab)
        o_tabs.Focus()
        ' With the other two pages removed, this leaves the login tab as the only page.
        o_tabs.TabPages.Remove(login_tab)
        o_tabs.TabPages.Add(login_tab)

        ' Setup account information.
        l_account_info.Visible = False
        l_name.Visible = False
        i_name.Visible = False
        l_site_name.Text = ""

        b_deactivate_2.Visible = False
        b_deactivate_2_disabled.Visible = True

        Dim site_id As String = i_site_id.Text

        ' siteName, userId and passWord start empty; the login fields are replaced only when
        ' userId and passWord both come back non-empty.
        Call get_user_id_and_password(site_id, siteName, userId, passWord)

        If userId <> "" And passWord <> "" Then
            l_site_name.Text = siteName

            i_account_id.Text = userId
            i_account_password.Text = passWord
        Else
            ' Command() is non-empty in batch runs, so there the message box is skipped and the
            ' fields keep their values; the same test guards every message box in login.
            If Command() = "" Then MsgBox("No account information found for the specified site id.", vbOKOnly, "No Account Information")
        End If

    End Sub

#End Region

#Region " Login to Access the Program Options "

    Private Sub login()
        ' OK, each time they login I need to update the XML File.  I also need to check the licensing.

        mdp_log("DShuttle, Login", "Routine Begin.")

        Try

            Dim site_id As String
            Dim user_id As String
            Dim user_password As String
            ' With an empty site or account id nothing happens apart from the Begin and End log
            ' lines; an empty password also hides the account labels.
            If i_site_id.Text <> "" Then
                If i_account_id.Text <> "" Then
                    If i_account_password.Text <> "" Then

                        Dim sql As String
                        Dim pass As Integer

                        site_id = Trim(i_site_id.Text)
                        sanitize_data(site_id, 1)
                        user_id = Trim(i_account_id.Text)
                        sanitize_data(user_id, 1)
                        user_password = Trim(i_account_password.Text)
                        sanitize_data(user_password, 1)

                        ' Get the license type AND expiration date.
                        get_license_info(license_type, license_expiration_date, license_sw)

                        ' Up to three lookups with a five-second sleep after each miss, so failing
                        ' credentials hold the UI thread for 3 x 5000 = 15000 ms; a hit exits at
                        ' once and logs its pass number.
                        For pass = 1 To 3
                            sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
                            sql = sql & "from v_mdp_site_user "
                            sql = sql & "where site_id = '[SID]' and "
                            sql = sql & "user_id = '" & user_id & "' and "
                            sql = sql & "password = '" & user_password & "' and "
                            sql = sql & random_and_for_query()

                            webdata_sql = sql

                            webdata.ShowDialog()

                            If webdata_rowcnt > 0 Then
                                mdp_log(product_id & ", Login", "Pass " & pass)
                                Exit For
                            End If

                            System.Threading.Thread.Sleep(5000)
                        Next

                        ' webdata_rowcnt still holds the count from the last pass of the loop.
                        If webdata_rowcnt > 0 Then
                            ' Display Account Information.
                            i_name.Text = webdata_fields(1, get_column_id("last_name")) & ", " & webdata_fields(1, get_column_id("first_name"))
                            l_site_name.Text = webdata_fields(1, get_column_id("site_name"))

                            mdp_log(product_id & ", Login", "Permission Level = " & webdata_fields(1, get_column_id("permission_level")))
                            ' Only the exact text "Administrator" gets the administrator panel;
                            ' any other value, including an empty one, gets the contributor panel.
                            If webdata_fields(1, get_column_id("permission_level")) = "Administrator" Then
                                p_web_site_administrator.Visible = True
                                p_web_site_contributor.Visible = False
                            Else
                                p_web_site_administrator.Visible = False
                                p_web_site_contributor.Visible = True
                            End If

                            ' Locate the site_id and either update it or add it to the DS Configuration file.
                            Dim x As Integer
                            Dim site_id_sw As Integer = 0

                            ' site_id_sw becomes -1 when the typed site is already one of the
                            ' combo box items; that decides between updating an existing Account
                            ' and appending a new one.
                            For x = 0 To i_site_id.Items.Count - 1
                                If i_site_id.Text = i_site_id.Items(x) Then
                                    site_id_sw = -1
                                    Exit For
                                End If
                            Next

                            Dim u_id As String
                            Dim u_pw As String

                            ' The stored id and password are encrypted with the shared
                            ' RijndaelSimple constants, so the same constants must be used to read
                            ' them back.
                            u_id = Trim(i_account_id.Text)
                            u_id = RijndaelSimple.Encrypt(u_id, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                            u_pw = Trim(i_account_password.Text)
                            u_pw = RijndaelSimple.Encrypt(u_pw, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                            If site_id_sw = 0 Then
                                Dim DS_XML As XmlDocument = New XmlDocument
                                DS_XML.Load(Application.StartupPath & "\MDPDSconfig.xml")

                                Dim main_node As XmlNode = DS_XML.DocumentElement

                                Dim xc_new_element As XmlElement
                                Dim xe_siteid_node As XmlElement
                                Dim xe_sitename_node As XmlElement
                                Dim xe_userid_node As XmlElement
                                Dim xe_userpw_node As XmlElement

                                ' A new Account gets Site_ID, Site_Name, User_ID and User_Password
                                ' but no Watch_Folder child, so read_configuration gets Nothing
                                ' from the file for it when the database has no folder row.
                                xc_new_element = DS_XML.CreateElement("Account")
                                xe_siteid_node = DS_XML.CreateElement("Site_ID")
                                xe_sitename_node = DS_XML.CreateElement("Site_Name")
                                xe_userid_node = DS_XML.CreateElement("User_ID")
                                xe_userpw_node = DS_XML.CreateElement("User_Password")

                                xe_siteid_node.InnerText = i_site_id.Text
                                xc_new_element.AppendChild(xe_siteid_node)
                                xe_sitename_node.InnerText = l_site_name.Text
                                xc_new_element.AppendChild(xe_sitename_node)
                                xe_userid_node.InnerText = u_id
                                xc_new_element.AppendChild(xe_userid_node)
                                xe_userpw_node.InnerText = u_pw
                                xc_new_element.AppendChild(xe_userpw_node)

                                ' Appended under the document root, which is Configuration in a
                                ' file created at startup.
                                main_node.AppendChild(xc_new_element)

                                ' Save rewrites the whole file with the loaded content plus the
                                ' new entry.
                                DS_XML.Save(Application.StartupPath & "\MDPDSconfig.xml")

                                mdp_log(product_id & ", Login", "Create DS Config XML.")
                            Else
                                ' Else, update the xml file with the current id and password and site name if it is missing.
                                Dim DS_XML As XmlDocument = New XmlDocument
                                DS_XML.Load(Application.StartupPath & "\MDPDSconfig.xml")

                                Dim DS_Account As XmlNodeList = DS_XML.GetElementsByTagName("Account")

                                Dim DS_XML_Node As XmlNode
                                Dim DS_Site_ID As String
                                Dim DS_Site_Name As String
                                Dim DS_Site_Name_sw As Integer

                                ' Children that follow a matching Site_ID in the same Account get
                                ' the new encrypted id and password written in place.
                                For Each DS_XML_Node In DS_Account
                                    Dim y As Integer
                                    For y = 0 To DS_XML_Node.ChildNodes.Count() - 1
                                        If DS_XML_Node.ChildNodes.Item(y).Name = "Site_ID" Then DS_Site_ID = DS_XML_Node.ChildNodes.Item(y).InnerText
                                        If DS_Site_ID = i_site_id.Text Then
                                            If DS_XML_Node.ChildNodes.Item(y).Name = "Site_Name" Then
                                                DS_Site_Name = DS_XML_Node.ChildNodes.Item(y).InnerText
                                                DS_Site_Name_sw = -1
                                            End If
                                            If DS_XML_Node.ChildNodes.Item(y).Name = "User_ID" Then DS_XML_Node.ChildNodes.Item(y).InnerText = u_id
                                            If DS_XML_Node.ChildNodes.Item(y).Name = "User_Password" Then DS_XML_Node.ChildNodes.Item(y).InnerText = u_pw
                                        End If
                                    Next

                                    ' Now we need to verify that the record being updated has a site_name.
                                    DS_Site_Name_sw = 0
                                    ' The flag is reset before this scan, so only this scan
                                    ' decides whether the entry has a Site_Name; a missing one is
                                    ' added as the last child of the matching entry.
                                    For y = 0 To DS_XML_Node.ChildNodes.Count() - 1
                                        If DS_XML_Node.ChildNodes.Item(y).Name = "Site_Name" Then
                                            DS_Site_Name_sw = -1
                                            Exit For
                                        End If
                                    Next
                                    If DS_Site_ID = i_site_id.Text Then
                                        If DS_Site_Name_sw = 0 Then
                                            ' OK, they are missing the site name so add it now.
                                            Dim xe_sitename_node As XmlElement

                                            xe_sitename_node = DS_XML.CreateElement("Site_Name")
                                            xe_sitename_node.InnerText = l_site_name.Text

                                            ' Find the relative node to insert the new node.

                                            DS_XML_Node.InsertAfter(xe_sitename_node, DS_XML_Node.ChildNodes.Item(DS_XML_Node.ChildNodes.Count() - 1))
                                        End If
                                    End If
                                Next

                                ' The file is saved even when no entry matched and nothing
                                ' changed.
                                DS_XML.Save(Application.StartupPath & "\MDPDSconfig.xml")

                                mdp_log(product_id & ", Login", "Update DS Config XML.")
                            End If

                            ' Do the license check.
                            If license_sw = "OK" Then
                                ' DateDiff in days counts the midnights crossed from now to the
                                ' expiration date, so the license still works on its expiration
                                ' day (0) and counts as expired from the next day (-1).
                                mdp_log(product_id & ", Login", "License Check = OK.")
                                ' Check the expiration date on the license.
                                If DateDiff(DateInterval.Day, Now(), license_expiration_date) < 0 Then
                                    ' The license has expired.  Display an error message.
                                    mdp_log(product_id & ", Login", "Expired License.")

                                    ' Set the tabs but they are set to login last...They probably need to be validated again.
                                    o_tabs.TabPages.Remove(process_documents_tab)
                                    o_tabs.TabPages.Remove(web_site_tab)
                                    o_tabs.Focus()
                                    o_tabs.TabPages.Remove(login_tab)
                                    o_tabs.TabPages.Add(login_tab)

                                    If Command() = "" Then MsgBox("Your license has expired for this product.  Please check with support to resolve or update license issues.", vbOKOnly, "License Has Expired")
                                Else ' OK, the product is licensed so continue as normal
                                    ' Get the list of sites assigned to the account.
                                    get_site_id_list(Application.StartupPath & "\MDPDSconfig.xml")

                                    ' InStr tests are substring tests, so "/SC" or "/SRC" on the
                                    ' command line also counts as "/S" and keeps the account
                                    ' labels hidden.
                                    If InStr(Command(), "/U") = 0 And InStr(Command(), "/P") = 0 And InStr(Command(), "/S") = 0 Then
                                        l_account_info.Visible = True
                                        i_name.Visible = True
                                        l_name.Visible = True
                                    End If

                                    ' Remove the regular tabs because they are coded to process last.
                                    o_tabs.TabPages.Remove(process_documents_tab)
                                    o_tabs.TabPages.Remove(web_site_tab)
                                    o_tabs.Focus()
                                    o_tabs.TabPages.Remove(login_tab)

                                    ' Removing all three pages and adding them back in this order
                                    ' puts process documents first, web site second and login
                                    ' last.
                                    o_tabs.TabPages.Add(process_documents_tab)
                                    o_tabs.TabPages.Add(web_site_tab)
                                    o_tabs.TabPages.Add(login_tab)

                                    ' cmd_instruction was lower-cased at startup, so "/I=PROCESS"
                                    ' also selects the processing path.
                                    If cmd_instruction = "process" Then
                                        If system_check() = True Then
                                            mdp_log(product_id & ", Login", "Call Process Documents.")
                                            process_documents()
                                            mdp_log(product_id & ", Login", "Return from Process Documents.")
                                        End If
                                    Else
                                        ' Set the tabs and make it the first visible tab.
                                        p_process_documents.Enabled = True
                                        p_setup.Enabled = True
                                        o_tabs.SelectedTab = o_tabs_process_documents

                                        ' count_files returns Object, and its value is converted
                                        ' to text on assignment.
                                        i_queue.Text = count_files()
                                    End If

                                    b_deactivate_2.Visible = True
                                    b_deactivate_2_disabled.Visible = False
                                End If
                            Else
                                ' Display an error transaction and hide all tabs except for the Login Tab.
                                mdp_log(product_id & ", Login", "Not licensed.")

                                ' Any license_sw value other than "OK" and "NOTLICENSED" is
                                ' reported as the license count being reached.
                                If license_sw = "NOTLICENSED" Then
                                    mdp_log(product_id & ", Login", "Not licensed in standalone mode.")
                                    If Command() = "" Then MsgBox("You are not licensed to use this product in stand-a-lone mode.  Please check with support@softwarevendor.example if you feel this message is being displayed in error.", vbOKOnly, "Not Licensed")
                                Else
                                    mdp_log(product_id & ", Login", "Maximum license count has been reached.")
                                    If Command() = "" Then MsgBox("The current license count has been reached.  One license has to be removed before your account can be activated.  Please check with support@softwarevendor.example to resolve this issue or deactivate a license to proceed.", vbOKOnly, "Max License Count Reached")
                                End If

                                l_account_info.Visible = False
                                l_name.Visible = False
                                i_name.Visible = False
                            End If
                        Else
                            ' Display an error transaction.
                            mdp_log(product_id & ", Login", "Invalid login.")

                            ' SystemModal keeps the box above other windows.
                            If Command() = "" Then MsgBox("Invalid login.  Please check your account credentials and try again.", MsgBoxStyle.SystemModal + MsgBoxStyle.Critical, "Invalid Credentials")
                            l_account_info.Visible = False
                            l_name.Visible = False
                            i_name.Visible = False
                        End If
                    Else
                        l_account_info.Visible = False
                        l_name.Visible = False
                        i_name.Visible = False
                    End If
                End If
            End If

        Catch ex As Exception
            mdp_log(product_id & ", Login", "ERROR(1):  " & ex.ToString & ".")

        End Try

        mdp_log("DShuttle, Login", "Routine End.")
    End Sub

#End Region

#Region " Check for Valid System "

    ''' <summary>
    ''' Declared without a return type, so it returns Object; as written it always returns the
    ''' Integer -1, and callers' "= True" tests pass because VB converts True to -1 when comparing.
    ''' </summary>
    Private Function system_check()
        Dim rc As Integer = -1
        Dim code_name As String = ""

        Return rc
    End Function


#End Region

#Region " Turn off Folder Monitoring "

    Private Sub b_folder_monitor_off_Click(ByVal sender As Object, ByVal e As EventArgs)
        t_folder_monitor.Enabled = False
        b_folder_monitor_off_2.Visible = False
        b_folder_monitor.BackColor = button_background_normal
    End Sub

#End Region

#Region " Folder Monitor Tick "

    Private Sub t_folder_monitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_folder_monitor.Tick
        ' The timer is stopped while this tick works: count_files shows webdata modally, which
        ' keeps messages flowing, so a running timer could raise another Tick before this one
        ' ends.
        t_folder_monitor.Enabled = False

        If system_check() = True Then
            process_documents()
        End If

        ' The queue count and status line are refreshed after every tick.
        i_queue.Text = count_files()

        o_status.Items.Clear()
        o_status.Items.Add("Last Document Queue Update:  " & Now())

        t_folder_monitor.Enabled = True

        Dim mon_int As String = i_monitor_interval.Text
        ' Strips the unit from the list text: "30 Minutes" becomes "30", and the singular replace
        ' covers a "1 Minute" entry.
        mon_int = Replace(mon_int, " Minutes", "")
        mon_int = Replace(mon_int, " Minute", "")
        ' 30 x 60000 = 1800000 ms; the first tick after monitoring is switched on uses the
        ' one-second start value, and every later tick uses this interval.
        t_folder_monitor.Interval = CDbl(mon_int) * 60000
    End Sub

#End Region

#Region " Monitor Interval Index Changed "

    Private Sub i_monitor_interval_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles i_monitor_interval.SelectedIndexChanged
        ' Applied only while monitoring is on; otherwise the next start runs at one second and the
        ' first tick picks up the selection.
        If b_folder_monitor_off_2.Visible = True Then
            Dim mon_int As String = i_monitor_interval.Text
            mon_int = Replace(mon_int, " Minutes", "")
            mon_int = Replace(mon_int, " Minute", "")

            t_folder_monitor.Interval = CDbl(mon_int) * 60000
        End If
    End Sub

#End Region

#Region " Refresh Queue Count "

    Private Sub b_refresh_count_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_refresh_count.Click
        i_queue.Text = count_files()
    End Sub

#End Region

#Region " Count the Total Number of Files "

    Private Function count_files()
        Dim file_count As Integer = 0
        Dim sql As String
        Dim folder_name As String

        sql = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "

        sql = sql & "from mdp_client_folder "
        sql = sql & "where site_id = '[SID]' "
        ' Only folders registered for this computer's name and for either client application are
        ' counted.
        sql = sql & "and computer_id = '" & Environment.MachineName & "' "
        sql = sql & "and folder_type = 'DOCUMENT' "
        sql = sql & "and client_application in ('SPC','FSC') "
        sql = sql & "and " & random_and_for_query()

        webdata_sql = sql
        webdata.ShowDialog()

        For x = 1 To webdata_rowcnt - 1
            folder_name = webdata_fields(x, get_column_id("folder"))

            'Figure out how many files we have in the folder.
            Dim dinfo As New DirectoryInfo(folder_name)

            Try
                ' GetFiles counts only files directly in the folder, not in subfolders; a missing
                ' or unreadable folder throws and the empty Catch skips it.
                Dim files() As System.IO.FileInfo = dinfo.GetFiles()

                ' Get the total number of file in the folder.
                For Each file As FileInfo In files
                    file_count = file_count + 1
                Next
            Catch
            End Try
        Next

        ' Return the document queue count.
        Return file_count / 2
    End Function

#End Region


    Private Sub b_folder_monitor_off_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_folder_monitor_off_2.Click
        turn_off_monitoring()
    End Sub

    ''' <summary>
    ''' The site change, the off button and the login button all stop the timer through here,
    ''' leaving the on button showing.
    ''' </summary>
    Private Sub turn_off_monitoring()
        t_folder_monitor.Enabled = False

        b_folder_monitor.BackColor = button_background_normal

        b_folder_monitor_off_2.Visible = False
        b_folder_monitor_on_2.Visible = True
    End Sub

    Private Sub b_folder_monitor_on_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_folder_monitor_on_2.Click
        ' The first tick comes one second after switching on; the tick handler then sets the
        ' interval from the selected minutes.
        t_folder_monitor.Interval = 1000
        b_folder_monitor.BackColor = button_background_updated

        b_folder_monitor_off_2.Visible = True
        b_folder_monitor_on_2.Visible = False

        t_folder_monitor.Enabled = True

    End Sub

    Private Sub b_process_manual_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_process_manual_2.Click
        If system_check() = True Then
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            b_process_manual.BackColor = button_background_updated

            process_documents()

            b_process_manual.BackColor = button_background_normal

            MsgBox("All files in the queue have been processed.", vbOKOnly + vbInformation + vbSystemModal, "Document Processing Finished")

            Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub b_login_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_login_2.Click
        o_status.Items.Add("Login in progress...")
        ' Monitoring is stopped before logging in, so no tick runs process_documents during the
        ' login.
        turn_off_monitoring()

        ' Checked for the length of the login call so the site box's LostFocus handler keeps the
        ' site name; cleared again below.
        o_login_sw.Checked = True

        b_login.BackColor = button_background_updated

        ' VB's And does not short-circuit, so software_message is called even when user_message
        ' returns False; login runs only when both are True.
        If user_message() = True And software_message() = True Then
            login()
            ' Cleared after login so a later loss of focus on the site box does not strip the tabs
            ' login has just set up.
            o_login_credentials_changed.Checked = False
        End If

        o_login_sw.Checked = False
        b_login.BackColor = button_background_normal
        o_status.Items.Clear()
    End Sub

End Class
