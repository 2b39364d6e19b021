Imports System.IO
Imports System.IO.Path
Imports System.Xml
Imports System.Security.Cryptography
Imports Rackspace.Cloudfiles

Partial Public Class frmMainPage

    Private Sub process_watch_folder()
        Dim file_column_name(100, 3) As String
        Dim meta_column As Integer
        Dim ML As Integer
        Dim support_message As String
        Dim forward_email_address As String
        Dim ftp_type As String
        Dim ftp_path As String
        Dim storage_account_id As String
        Dim storage_file_list As String
        Dim xml_column_name As String
        Dim xml_column_renamed As String
        Dim xml_column_value As String
        Dim xml_column As String
        Dim storage_userid As String
        Dim storage_api_key As String
        Dim storage_container As String
        Dim storage_file_name As String = ""
        Dim source_file As String = ""
        Dim sql_statement As String
        Dim sLoop As Integer
        Dim counter As Integer
        Dim jj As Integer
        Dim ii As Integer
        Dim meta_index As Integer
        Dim category_column_ML As Integer
        Dim style_ML As Integer
        Dim list_ML As Integer
        Dim file_name As String
        Dim current_file_type As String
        Dim mdp_application As String
        Dim mdp_site_id As String
        Dim mdp_user_id As String
        Dim mdp_user_password As String
        Dim document_status As String
        Dim approval_email_address As String
        Dim source_document_location As String
        Dim category_name As String
        Dim process_type As String
        Dim document_display_start As String
        Dim document_display_end As String
        Dim document_display As String
        Dim document_active As String
        Dim current_category As String
        Dim mdp_document_row_id As String
        Dim error_file_ind As Integer
        Dim site_document_ind As Integer
        Dim new_view_created As Integer
        Dim generated_date As String
        Dim watch_files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)

        'Ftp object being added 8/21/2012
        Dim objFTP As New Chilkat.Ftp2
        Dim bDoConnect As Boolean
        Dim storage_connected As Integer
        Dim ftp_file_list As String
        Dim document_folder As String
        Dim ftp_exists As Integer
        Dim ftp_file_name As String

        'rackspace object being added 6/30/2014
        Dim storage_cfaccount As Rackspace.Cloudfiles.CF_Account
        Dim storage_cfclient As Rackspace.Cloudfiles.CF_Client
        Dim storage_rackconnection As Rackspace.Cloudfiles.Connection
        Dim storage_containers As List(Of Rackspace.Cloudfiles.Container)
        Dim storage_creds As Rackspace.Cloudfiles.UserCredentials

        sql_statement = ""
        file_name = ""
        current_file_type = ""
        storage_account_id = ""
        mdp_application = ""
        mdp_site_id = ""
        mdp_user_id = ""
        mdp_user_password = ""
        document_status = ""
        approval_email_address = ""
        source_document_location = ""
        category_name = ""
        process_type = ""
        document_display_start = ""
        document_display_end = ""
        document_display = ""
        document_active = ""
        xml_column_name = ""
        xml_column_renamed = ""
        xml_column_value = ""
        xml_column = ""
        ftp_path = ""

        mdp_log(product_id + ", Process Watch Folder", "Routine Begin.")

        new_view_created = 0
        current_category = ""

        ' build document folder list.
        sql_statement = ""
        sql_statement = sql_statement + "SELECT *,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
        sql_statement = sql_statement + "from mdp_client_folder "
        sql_statement = sql_statement + "where site_id = '[SID]' "
        sql_statement = sql_statement + "and folder_type = 'DOCUMENT' "
        sql_statement = sql_statement + "and computer_id = '" + Environment.MachineName + "' "
        sql_statement = sql_statement + "and client_application in ('FSC','SPC') "
        sql_statement = sql_statement + "and " & random_and_for_query()
        If log_sql_statements = -1 Then
            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(13):  " + Replace(sql_statement, "mdp_", "table_name_"))
        End If
        webdata_sql = sql_statement
        webdata.ShowDialog()
        If webdata_rowcnt > 0 Then
            mdp_log(product_id + ", Process Watch Folder", "Document Folder Count at least one.")
            o_watch_folder_list.Items.Clear()
            For ML = 1 To webdata_rowcnt - 1
                document_folder = webdata_fields(ML, get_column_id("folder"))
                mdp_log(product_id + ", Process Watch Folder", "Document Folder = " + document_folder + ".")
                If Directory.Exists(document_folder) Then
                    For Each foundFile As String In Directory.GetFiles(document_folder)
                        o_watch_folder_list.Items.Add(document_folder)
                        Exit For
                    Next
                End If
            Next
        End If
        If o_watch_folder_list.Items.Count > 0 Then
            mdp_log(product_id + ", Process Watch Folder", "At least one document in folder.")
            sql_statement = ""
            sql_statement = sql_statement + "SELECT *,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND " + _
                                            "from mdp_ftp " + _
                                            "where site_id = '[SID]' " + _
                                            "and account_type <> '' " + _
                                            "and active = 'Y' " + _
                                            "and " & random_and_for_query()
            webdata_sql = sql_statement
            webdata.ShowDialog()
            If webdata_rowcnt > 0 Then
                For ML = 1 To webdata_rowcnt - 1
                    ftp_server = ""
                    ftp_userid = ""
                    ftp_password = ""
                    ftp_path = ""
                    storage_userid = ""
                    storage_api_key = ""
                    storage_container = ""
                    box_password = ""
                    box_login = ""
                    box_api_key = ""
                    box_authorization_ticket = ""
                    ftp_type = webdata_fields(ML, get_column_id("account_type"))
                    Select Case webdata_fields(ML, get_column_id("account_type"))
                        Case "HOSTMONSTER"
                            ftp_server = webdata_fields(ML, get_column_id("ftp_server"))
                            ftp_userid = webdata_fields(ML, get_column_id("ftp_userid"))
                            ftp_password = webdata_fields(ML, get_column_id("ftp_password"))
                            ftp_path = webdata_fields(ML, get_column_id("ftp_path"))
                            storage_account_id = ftp_path
                            mdp_log(product_id + ", Process Watch Folder", "Account Type = Other 1")
                        Case "RACKSPACE"
                            storage_userid = webdata_fields(ML, get_column_id("rackspace_userid"))
                            storage_api_key = webdata_fields(ML, get_column_id("rackspace_api_key"))
                            storage_container = webdata_fields(ML, get_column_id("rackspace_container"))
                            storage_account_id = ""
                            mdp_log(product_id + ", Process Watch Folder", "Account Type = Other 2")
                    End Select
                Next
                bDoConnect = False
                storage_connected = 0
                Select Case ftp_type
                    Case "HOSTMONSTER"
                        bDoConnect = objFTP.UnlockComponent("CHILKAT_UNLOCK_CODE")
                        If bDoConnect = True Then
                            mdp_log(product_id + ", Process Watch Folder", "Valid repository connection.")

                            ftp_userid = RijndaelSimple.Decrypt(ftp_userid, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                            ftp_password = RijndaelSimple.Decrypt(ftp_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

                            objFTP.Hostname = ftp_server
                            objFTP.Username = ftp_userid
                            objFTP.Password = ftp_password

                            If objFTP.Connect() = True Then
                                objFTP.ChangeRemoteDir(ftp_path)
                                storage_connected = -1
                            End If
                        Else
                            mdp_log(product_id + ", Process Watch Folder", "INVALID REPOSITORY CONNECTION.")
                        End If

                    Case "RACKSPACE"
                        storage_userid = RijndaelSimple.Decrypt(storage_userid, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                        storage_api_key = RijndaelSimple.Decrypt(storage_api_key, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                        If storage_userid <> "" And storage_api_key <> "" And storage_container <> "" Then
                            mdp_log(product_id + ", Process Watch Folder", "Valid repository credentials.")

                            storage_creds = New UserCredentials(storage_userid, storage_api_key)
                            storage_cfclient = New CF_Client()
                            storage_rackconnection = New CF_Connection(storage_creds, storage_cfclient)
                            storage_rackconnection.Authenticate()

                            storage_cfaccount = New CF_Account(storage_rackconnection, storage_cfclient)

                            storage_containers = storage_cfaccount.GetContainers(True)
                            Console.WriteLine("There are {0} containers in the account", storage_containers.Count)
                            For Each container_item As Rackspace.Cloudfiles.Container In storage_containers
                                If container_item.Name = storage_container Then
                                    bDoConnect = True
                                    storage_connected = -1
                                    Exit For
                                End If
                            Next

                            If bDoConnect = False Then
                                mdp_log(product_id + ", Process Watch Folder", "INVALID REPOSITORY CONNECTION.")
                                If Command() = "" Then
                                    MsgBox("There is a problem connecting to the web site.", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, "Connection Error")
                                End If
                            Else
                                mdp_log(product_id + ", Process Watch Folder", "Valid repository connection.")
                            End If
                        Else
                            mdp_log(product_id + ", Process Watch Folder", "INVALID REPOSITORY CREDENTIALS.")
                        End If
                End Select

                If storage_connected = -1 Then
                    For sLoop = 0 To o_watch_folder_list.Items.Count - 1
                        mdp_log(product_id + ", Process Watch Folder", "Folder to Process:  " & o_watch_folder_list.Items(sLoop))
                        For counter = 1 To 10
                            mdp_log(product_id + ", Process Watch Folder", "File Processing Pass:  " & counter & ".")
                            i_watch_folder.Text = o_watch_folder_list.Items(sLoop)
                            watch_files = My.Computer.FileSystem.GetFiles(o_watch_folder_list.Items(sLoop))
                            mdp_log(product_id + ", Process Watch Folder", "File Count:  " & watch_files.Count)
                            If watch_files.Count = 0 Then
                                Exit For
                            End If
                            Dim di As New IO.DirectoryInfo(i_watch_folder.Text)
                            Dim aryFi As IO.FileInfo() = di.GetFiles("*")
                            Dim fi As IO.FileInfo
                            Dim temp_xml_file As String
                            Try
                                temp_xml_file = ""
                                For Each fi In aryFi
                                    error_file_ind = 0
                                    Try
                                        file_name = GetFileName(fi.Name)
                                        o_status.Items.Clear()
                                        o_status.Items.Add("Processing Document:  " + fi.Name)
                                        mdp_log(product_id + ", Process Watch Folder", "Processing Document = " + fi.Name + ".")
                                        o_status.Refresh()
                                        site_document_ind = 0
                                        If InStr(LCase(file_name), "@" + i_site_id.Text + "-") > 0 Then
                                            site_document_ind = -1
                                        End If
                                        If site_document_ind = -1 Then
                                            file_name = fi.Name + ".xml"
                                            If Dir(i_watch_folder.Text + "\" + LCase(GetFileNameWithoutExtension(file_name) + ".xml"), FileAttribute.Normal) = "" Then
                                                temp_xml_file = GetFileName(fi.Name) + ".xml"
                                            Else
                                                temp_xml_file = file_name
                                                file_name = GetFileNameWithoutExtension(file_name)
                                            End If
                                            If Dir(i_watch_folder.Text + "\" + temp_xml_file, FileAttribute.Normal) <> "" Then
                                                mdp_log(product_id + ", Process Watch Folder", "Valid Document XML file = " + i_watch_folder.Text + "\" + temp_xml_file + ".")
                                                o_status.Text = "Processing " + file_name
                                                o_status.Refresh()
                                                current_file_type = GetExtension(file_name)

                                                Try
                                                    Dim xmlDoc As New XmlDocument()
                                                    xmlDoc.XmlResolver = Nothing
                                                    xmlDoc.Load(i_watch_folder.Text + "\" + temp_xml_file)

                                                    Dim nodeList As XmlNodeList = xmlDoc.GetElementsByTagName("Document")

                                                    For Each documentNode As XmlNode In nodeList
                                                        meta_column = -1
                                                        For jj = 0 To documentNode.ChildNodes.Count - 1
                                                            Select Case LCase(documentNode.ChildNodes.Item(jj).Name)
                                                                Case "application"
                                                                    mdp_application = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(mdp_application, 1)
                                                                Case "site_id"
                                                                    mdp_site_id = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(mdp_site_id, 1)
                                                                Case "user_id"
                                                                    mdp_user_id = documentNode.ChildNodes.Item(jj).InnerText
                                                                    mdp_user_id = RijndaelSimple.Decrypt(mdp_user_id, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                                                    sanitize_data(mdp_user_id, 3)
                                                                Case "user_password"
                                                                    mdp_user_password = documentNode.ChildNodes.Item(jj).InnerText
                                                                    mdp_user_password = RijndaelSimple.Decrypt(mdp_user_password, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                                                                    sanitize_data(mdp_user_password, 1)
                                                                Case "status"
                                                                    document_status = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(document_status, 1)
                                                                Case "approval_email_address"
                                                                    approval_email_address = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(approval_email_address, 3)
                                                                Case "file_name"
                                                                    file_name = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(file_name, 4)
                                                                Case "source"
                                                                    source_document_location = documentNode.ChildNodes.Item(jj).InnerText
                                                                    source_document_location = source_document_location.Replace("\", "_")
                                                                    sanitize_data(source_document_location, 1)
                                                                Case "category"
                                                                    category_name = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(category_name, 1)
                                                                Case "process"
                                                                    process_type = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(process_type, 1)
                                                                Case "display_start"
                                                                    document_display_start = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(document_display_start, 1)
                                                                Case "display_end"
                                                                    document_display_end = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(document_display_end, 1)
                                                                Case "display"
                                                                    document_display = documentNode.ChildNodes.Item(jj).InnerText
                                                                    sanitize_data(document_display, 1)
                                                                Case "active"
                                                                    sanitize_data(document_active, 1)
                                                                    document_active = documentNode.ChildNodes.Item(jj).InnerText
                                                                Case "meta"
                                                                    meta_column = meta_column + 1
                                                                    For ii = 0 To documentNode.ChildNodes.Item(jj).Attributes.Count - 1
                                                                        xml_column = documentNode.ChildNodes.Item(jj).Attributes.Item(ii).Name
                                                                        xml_column_value = documentNode.ChildNodes.Item(jj).Attributes.Item(ii).Value
                                                                        sanitize_data(xml_column_value, 1)
                                                                        Select Case LCase(xml_column)
                                                                            Case "displayname"
                                                                                file_column_name(meta_column, 0) = xml_column_value
                                                                            Case "staticname"
                                                                                file_column_name(meta_column, 1) = xml_column_value
                                                                            Case "content"
                                                                                file_column_name(meta_column, 2) = xml_column_value
                                                                        End Select
                                                                    Next
                                                                Case Else
                                                            End Select
                                                        Next
                                                    Next
                                                Catch e As Exception
                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(1):  " + e.ToString + ".")
                                                    document_status = ""
                                                End Try
                                                If document_status = "PENDING CATEGORY REVIEW" Then
                                                    mdp_log(product_id + ", Process Watch Folder", "Pending Category Review for '" + category_name + "' category.")
                                                End If
                                                If document_status = "PENDING APPROVAL" Then
                                                    mdp_log(product_id + ", Process Watch Folder", "Pending Approval for '" + category_name + "' category.")
                                                    sql_statement = ""
                                                    sql_statement = sql_statement + "select approved, type,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND " + _
                                                                                    "from mdp_approval " + _
                                                                                    "where site_id = '[SID]' " + _
                                                                                    "and file_name = '" + file_name + "' " + _
                                                                                    "and approval_email_address = '" + approval_email_address + "' " + _
                                                                                    " and category_name = '" + category_name + "' " + _
                                                                                    "and " & random_and_for_query()
                                                    webdata_sql = sql_statement
                                                    webdata.ShowDialog()

                                                    For ML = 1 To webdata_rowcnt - 1
                                                        If webdata_fields(ML, get_column_id("approved")) = "Y" Then
                                                            mdp_log(product_id + ", Process Watch Folder", "Type = " + webdata_fields(ML, get_column_id("type")) + ".")
                                                            mdp_log(product_id + ", Process Watch Folder", "Process = " + process_type + ".")
                                                            mdp_log(product_id + ", Process Watch Folder", "Document = " + file_name + ".")
                                                            'document approved: If new, insert a new document record, if existing, update the record with new information.
                                                            If webdata_fields(ML, get_column_id("type")) = "UPLOAD" And (process_type = "ADD" Or process_type = "UPDATE" Or process_type = "METAONLY") Then
                                                                document_status = "READY"
                                                                Threading.Thread.Sleep(500)
                                                                sql_statement = ""
                                                                sql_statement = sql_statement + "delete from mdp_approval " + _
                                                                                                "where site_id = '[SID]' " + _
                                                                                                "and file_name = '" + file_name + "' " + _
                                                                                                "and approval_email_address = '" + approval_email_address + "' " + _
                                                                                                " and category_name = '" + category_name + "' " + _
                                                                                                "and type = 'UPLOAD' " + _
                                                                                                "and " & random_and_for_query()
                                                                If log_sql_statements = -1 Then
                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(14):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                End If
                                                                webdata_sql = sql_statement
                                                                webdata.ShowDialog()

                                                                sql_statement = ""
                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                sql_statement = sql_statement + "from mdp_approval "
                                                                sql_statement = sql_statement + "where site_id = '[SID]' " + _
                                                                                                "and file_name = '" + file_name + "' " + _
                                                                                                "and approval_email_address = '" + approval_email_address + "' " + _
                                                                                                " and category_name = '" + category_name + "' " + _
                                                                                                "and type = 'UPLOAD' " + _
                                                                                                "and " & random_and_for_query()
                                                                webdata_sql = sql_statement
                                                                webdata.ShowDialog()
                                                                Try
                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", "Insert successful.")
                                                                    Else
                                                                        error_file_ind = -1
                                                                        mdp_log(product_id + ", Process Watch Folder", "DELETE FAILED / FILE ERROR = TRUE.")
                                                                    End If
                                                                Catch ex As Exception
                                                                    error_file_ind = -1
                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(7ga):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                End Try
                                                                Exit For
                                                            ElseIf webdata_fields(ML, get_column_id("type")) = "DELETE" And process_type = "DELETE" Then
                                                                mdp_log(product_id + ", Process Watch Folder", "To Be Deleted:" + file_name)

                                                                document_status = "READY"
                                                                Threading.Thread.Sleep(500)
                                                                sql_statement = ""
                                                                sql_statement = sql_statement + "delete from mdp_approval " + _
                                                                                                "where site_id = '[SID]' " + _
                                                                                                "and file_name = '" + file_name + "' " + _
                                                                                                "and approval_email_address = '" + approval_email_address + "' " + _
                                                                                                " and category_name = '" + category_name + "' " + _
                                                                                                "and type = 'DELETE' " + _
                                                                                                "and " & random_and_for_query()
                                                                If log_sql_statements = -1 Then
                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(15):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                End If
                                                                webdata_sql = sql_statement
                                                                webdata.ShowDialog()

                                                                sql_statement = ""
                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                sql_statement = sql_statement + "from mdp_approval "
                                                                sql_statement = sql_statement + "where site_id = '[SID]' " + _
                                                                                                "and file_name = '" + file_name + "' " + _
                                                                                                "and approval_email_address = '" + approval_email_address + "' " + _
                                                                                                " and category_name = '" + category_name + "' " + _
                                                                                                "and type = 'DELETE' " + _
                                                                                                "and " & random_and_for_query()
                                                                If log_sql_statements = -1 Then
                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(16):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                End If

                                                                webdata_sql = sql_statement
                                                                webdata.ShowDialog()
                                                                Try
                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", "Insert successful.")
                                                                    Else
                                                                        error_file_ind = -1
                                                                        mdp_log(product_id + ", Process Watch Folder", "DELETE FAILED / FILE ERROR = TRUE.")
                                                                    End If
                                                                Catch ex As Exception
                                                                    error_file_ind = -1
                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(7gb):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                End Try
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next

                                                End If
                                                If document_status = "READY" Then
                                                    ' Here, if it's NOT hostmonster it is either BOX or RACKSPACE
                                                    If ftp_type = "HOSTMONSTER" Then
                                                        Select Case LCase(current_file_type)
                                                            Case ".txt", ".log", ".dat"
                                                                objFTP.SetTypeAscii()
                                                            Case Else
                                                                objFTP.SetTypeBinary()
                                                        End Select
                                                    End If
                                                    If Dir(i_watch_folder.Text + "\" + file_name, FileAttribute.Normal) <> "" Then

                                                        Select Case process_type
                                                            Case "ADD"
                                                                'update the file on the ftp site.
                                                                mdp_log(product_id + ", Process Watch Folder", "ADDing Document.")
                                                                Application.DoEvents()
                                                                source_file = fi.Directory.ToString() + "\" + fi.Name

                                                                Select Case ftp_type
                                                                    Case "BOX"
                                                                        storage_file_name = fi.Name
                                                                    Case "HOSTMONSTER"
                                                                        If Len(storage_account_id) > 0 Then
                                                                            If storage_account_id.Substring(0, 1) = "/" Then
                                                                                storage_file_name = storage_account_id + fi.Name
                                                                            Else
                                                                                storage_file_name = storage_account_id + "/" + fi.Name
                                                                            End If
                                                                        Else
                                                                            storage_file_name = storage_account_id + "/" + fi.Name
                                                                        End If
                                                                    Case "RACKSPACE"
                                                                        storage_file_name = fi.Name
                                                                End Select
                                                                ftp_exists = 0
                                                                ftp_file_name = ""
                                                                Select Case ftp_type
                                                                    Case "HOSTMONSTER"
                                                                        objFTP.PutFile(source_file, storage_file_name)
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document Uploaded:  " + source_file + ".")
                                                                        ' Verify that the file has been uploaded
                                                                        ftp_file_list = objFTP.GetTextDirListing(storage_account_id)
                                                                        If ftp_file_list <> "" Then
                                                                            If InStr(LCase(ftp_file_list), LCase(fi.Name)) > 0 Then
                                                                                ftp_exists = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "(1)Document Upload for " + source_file + " is Confirmed.")
                                                                            Else
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "(2)Document Upload Error for " + source_file + " / FILE ERROR = TRUE.")
                                                                            End If
                                                                        Else
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "(3)Document Upload Error for " + source_file + " / FILE ERROR = TRUE.")
                                                                        End If
                                                                    Case "RACKSPACE"
                                                                        storage_creds = New UserCredentials(storage_userid, storage_api_key)
                                                                        storage_cfclient = New CF_Client()
                                                                        storage_rackconnection = New CF_Connection(storage_creds, storage_cfclient)
                                                                        storage_rackconnection.Authenticate()
                                                                        ' UPLOAD OBJECT TO THE CONTAINER
                                                                        Dim upload_container As New CF_Container(storage_rackconnection, storage_cfclient, storage_container)
                                                                        Dim myStream As New System.IO.FileStream(source_file, FileMode.Open, FileAccess.Read)
                                                                        Try
                                                                            Dim content As New CF_Object(storage_rackconnection, upload_container, storage_cfclient, IO.Path.GetFileName(source_file))
                                                                            content.WriteFromFile(source_file)
                                                                        Finally
                                                                            myStream.Close()
                                                                        End Try

                                                                        mdp_log(product_id + ", Process Watch Folder", "Document Uploaded:  " + source_file + ".")

                                                                        Try
                                                                            Dim objects As List(Of Dictionary(Of String, String)) = upload_container.GetObjectList(True)
                                                                            For Each objects_name As Dictionary(Of String, String) In objects
                                                                                If objects_name.Item("name") = GetFileName(source_file) Then
                                                                                    ftp_exists = -1
                                                                                    Exit For
                                                                                End If
                                                                            Next
                                                                        Catch ex As Exception
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(2):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            ftp_exists = 0
                                                                        End Try
                                                                        If ftp_exists = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", "(4)Document Upload for " + source_file + " is Confirmed.")
                                                                        Else
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(4X):  FILE ERROR = TRUE.")
                                                                        End If
                                                                        mdp_log(product_id + ", Process Watch Folder", "(5)Document Upload Error for " + source_file + ".")
                                                                End Select
                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 034.")

                                                                If ftp_exists = -1 And error_file_ind = 0 Then
                                                                    'update storage:
                                                                    Dim file_info As IO.FileInfo = New IO.FileInfo(source_file)
                                                                    Dim file_size As Long = file_info.Length

                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                    sql_statement = sql_statement + "from mdp_storage "
                                                                    sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                    sql_statement = sql_statement + "and file_name = '" + file_name + "' "
                                                                    sql_statement = sql_statement + "and " & random_and_for_query()
                                                                    If log_sql_statements = -1 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(17):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                    End If
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    Try
                                                                        If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_storage (site_id, file_name, file_size, location, file_extension, date_time_stamp) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "@file_name,"
                                                                            sql_statement = sql_statement + "'" & file_size & "',"
                                                                            sql_statement = sql_statement + "'" + ftp_type + "',"
                                                                            sql_statement = sql_statement + "'" + GetExtension(fi.Name).Replace(".", "") + "',"
                                                                            sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "' "
                                                                            sql_statement = sql_statement + "where " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(18):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 035.")
                                                                            'check if the storage record exists in the repository
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_storage "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and file_name = '" + file_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(19):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "STORAGE ADD FAILED / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Storage Add successful.")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(2b):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                        Else

                                                                        End If

                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 036.")

                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and category_name = '" + category_name + "' " + _
                                                                                                        "and source = '" + source_document_location + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(19):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt > 0 Then

                                                                            mdp_document_row_id = webdata_fields(webdata_rowcnt - 1, get_column_id("row_id"))
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "update mdp_document set "
                                                                            sql_statement = sql_statement + "last_update = '" + Microsoft.VisualBasic.Now + "',"
                                                                            sql_statement = sql_statement + "file_size = '" & file_size & "',"
                                                                            If document_display_start <> "" Then
                                                                                sql_statement = sql_statement + "display_start = '" + document_display_start + "',"
                                                                            Else
                                                                                sql_statement = sql_statement + "display_start = '" + Microsoft.VisualBasic.Now + "',"
                                                                            End If

                                                                            If document_display_end <> "" Then
                                                                                sql_statement = sql_statement + "display_end = '" + document_display_end + "',"
                                                                            Else
                                                                                sql_statement = sql_statement + "display_end = '12/31/2099',"
                                                                            End If

                                                                            If document_display = "N" Then
                                                                                sql_statement = sql_statement + "display = 'N',"
                                                                            Else
                                                                                sql_statement = sql_statement + "display = 'Y',"
                                                                            End If

                                                                            If document_active = "N" Then
                                                                                sql_statement = sql_statement + "active = 'N', " + _
                                                                                                "ready_to_delete = 'Y' "
                                                                            Else
                                                                                sql_statement = sql_statement + "active = 'Y', " + _
                                                                                                "ready_to_delete = 'N' "
                                                                            End If

                                                                            sql_statement = sql_statement + "where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and category_name = '" + category_name + "' " + _
                                                                                                        "and source = '" + source_document_location + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(20):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()

                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 037.")

                                                                        Else

                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_document "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + " file_name, "
                                                                            sql_statement = sql_statement + "file_size, "
                                                                            sql_statement = sql_statement + "file_date, "
                                                                            sql_statement = sql_statement + "owner, "
                                                                            sql_statement = sql_statement + "category_name, "
                                                                            sql_statement = sql_statement + "url, "
                                                                            sql_statement = sql_statement + "source,"
                                                                            sql_statement = sql_statement + "display, "
                                                                            sql_statement = sql_statement + "display_start, "
                                                                            sql_statement = sql_statement + "display_end, "
                                                                            sql_statement = sql_statement + "last_update, "
                                                                            sql_statement = sql_statement + "active) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "@file_name,"
                                                                            sql_statement = sql_statement + "'" & file_size & "',"
                                                                            sql_statement = sql_statement + "'" & fi.CreationTime & "',"
                                                                            sql_statement = sql_statement + "'" & QueryFileSecurity(i_watch_folder.Text + "\" + fi.Name) & "',"
                                                                            sql_statement = sql_statement + "'" + category_name + "',"
                                                                            sql_statement = sql_statement + "'" + ftp_file_name + "',"
                                                                            sql_statement = sql_statement + "'" + source_document_location + "',"
                                                                            If document_display = "N" Then
                                                                                sql_statement = sql_statement + "'N',"
                                                                            Else
                                                                                sql_statement = sql_statement + "'Y',"
                                                                            End If

                                                                            Try
                                                                                If document_display_start <> "" Then
                                                                                    sql_statement = sql_statement + "'" + FormatDateTime(CDate(document_display_start), vbGeneralDate) + "',"
                                                                                Else
                                                                                    sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(3):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                            End Try

                                                                            Try
                                                                                If document_display_end <> "" Then
                                                                                    sql_statement = sql_statement + "'" + FormatDateTime(CDate(document_display_end), vbGeneralDate) + "',"
                                                                                Else
                                                                                    sql_statement = sql_statement + "'12/31/2050',"
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(4):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                sql_statement = sql_statement + "'12/31/2050',"
                                                                            End Try

                                                                            sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                            If document_active = "N" Then
                                                                                sql_statement = sql_statement + "'N'"
                                                                            Else
                                                                                sql_statement = sql_statement + "'Y'"
                                                                            End If
                                                                            sql_statement = sql_statement + "where " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(21):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()

                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                            "and category_name = '" + category_name + "' " + _
                                                                                                            "and source = '" + source_document_location + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(22):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("row_id")) <> "0" Then
                                                                                    mdp_document_row_id = webdata_fields(1, get_column_id("row_id"))

                                                                                    mdp_log(product_id + ", Process Watch Folder", "Document Insert Successful.")
                                                                                Else
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "DOCUMENT INSERT FAILED / FILE ERROR = TRUE.")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(4a):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                        End If
                                                                    Catch ex As Exception
                                                                        error_file_ind = -1
                                                                        mdp_log(product_id + ", Process Watch Folder", "ERROR(4h):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                    End Try

                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 039.")

                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "update mdp_document_meta set update_flag = 'X' where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and document_id = " + mdp_document_row_id + " " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()

                                                                    mdp_log(product_id + ", Process Watch Folder", "Processing Meta Data.")
                                                                    For meta_index = 0 To meta_column
                                                                        xml_column_name = file_column_name(meta_index, 0)
                                                                        xml_column_renamed = file_column_name(meta_index, 1)
                                                                        xml_column_value = file_column_name(meta_index, 2)
                                                                        If xml_column_renamed = "Title" Then
                                                                            If InStr(LCase(source_document_location), "http") > 0 Then
                                                                            Else
                                                                            End If
                                                                        End If
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 039A.")
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document_meta where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(22):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt > 0 Then
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "update mdp_document_meta set "
                                                                            sql_statement = sql_statement + "value = '" + xml_column_value + "',"
                                                                            sql_statement = sql_statement + "update_flag = '' "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                            "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(23):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()

                                                                            mdp_log(product_id + ", Process Watch Folder", "Updated " + xml_column_value + ".")
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 039B.")

                                                                        Else

                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_document_meta "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "document_id,"
                                                                            sql_statement = sql_statement + "file_name, "
                                                                            sql_statement = sql_statement + "column_name, "
                                                                            sql_statement = sql_statement + "value, "
                                                                            sql_statement = sql_statement + "display, "
                                                                            sql_statement = sql_statement + "update_flag) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "" + mdp_document_row_id + ","
                                                                            sql_statement = sql_statement + "@file_name,"
                                                                            sql_statement = sql_statement + "'" + xml_column_renamed + "',"
                                                                            sql_statement = sql_statement + "'" + xml_column_value + "',"
                                                                            sql_statement = sql_statement + "'Y',"
                                                                            sql_statement = sql_statement + "'' "
                                                                            sql_statement = sql_statement + "where " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(24):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_document_meta "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and document_id = '" + mdp_document_row_id + "' "
                                                                            sql_statement = sql_statement + "and file_name = @file_name  "
                                                                            sql_statement = sql_statement + "and column_name = '" + xml_column_renamed + "' "
                                                                            sql_statement = sql_statement + "and value like '" + xml_column_value + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(25):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 039C.")
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "DOCUMENT META ADD FAILED / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Document meta add successful.")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(4b):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 039D.")
                                                                        End If

                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "update mdp_document set meta_refresh = 'Y'"
                                                                        sql_statement = sql_statement + "where row_id in ("
                                                                        sql_statement = sql_statement + "SELECT DISTINCT TOP (100) PERCENT dbo.mdp_document.row_id "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document INNER JOIN dbo.mdp_document_meta ON dbo.mdp_document.site_id = dbo.mdp_document_meta.site_id AND dbo.mdp_document.file_name = dbo.mdp_document_meta.file_name And dbo.mdp_document.row_id = dbo.mdp_document_meta.document_id "
                                                                        sql_statement = sql_statement + "WHERE     (dbo.mdp_document.category_name = '" + category_name + "') AND (dbo.mdp_document_meta.document_id NOT IN "
                                                                        sql_statement = sql_statement + "(SELECT DISTINCT TOP (100) PERCENT mdp_document_1.row_id "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document AS mdp_document_1 INNER JOIN dbo.mdp_document_meta AS mdp_document_meta_1 ON mdp_document_1.site_id = mdp_document_meta_1.site_id AND mdp_document_1.file_name = mdp_document_meta_1.file_name "
                                                                        sql_statement = sql_statement + "WHERE (mdp_document_meta_1.site_id = '[SID]') AND (mdp_document_1.category_name = '" + category_name + "') AND (mdp_document_1.active = 'Y') AND "
                                                                        sql_statement = sql_statement + "(mdp_document_meta_1.column_name = 'ID'))) AND (dbo.mdp_document.site_id = '[SID]') AND (dbo.mdp_document.display = 'Y') "
                                                                        sql_statement = sql_statement + ")"
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(23):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()


                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "insert into mdp_document_meta "
                                                                        sql_statement = sql_statement + "(site_id, "
                                                                        sql_statement = sql_statement + "document_id,"
                                                                        sql_statement = sql_statement + "file_name, "
                                                                        sql_statement = sql_statement + "column_name, "
                                                                        sql_statement = sql_statement + "value, "
                                                                        sql_statement = sql_statement + "display, "
                                                                        sql_statement = sql_statement + "update_flag) "
                                                                        sql_statement = sql_statement + "Select DISTINCT TOP (100) PERCENT '[SID]' as site_id, dbo.mdp_document_meta.document_id,dbo.mdp_document.file_name, '" + xml_column_renamed + "' AS column_name, '' AS value, 'Y' AS Expr3, '' AS update_flag "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document INNER JOIN dbo.mdp_document_meta ON dbo.mdp_document.site_id = dbo.mdp_document_meta.site_id AND dbo.mdp_document.file_name = dbo.mdp_document_meta.file_name AND dbo.mdp_document.row_id = dbo.mdp_document_meta.document_id "
                                                                        sql_statement = sql_statement + "WHERE (dbo.mdp_document_meta.document_id NOT IN "
                                                                        sql_statement = sql_statement + "(SELECT DISTINCT TOP (100) PERCENT mdp_document_1.row_id "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document AS mdp_document_1 INNER JOIN dbo.mdp_document_meta AS mdp_document_meta_1 ON mdp_document_1.site_id = mdp_document_meta_1.site_id AND mdp_document_1.file_name = mdp_document_meta_1.file_name "
                                                                        sql_statement = sql_statement + "WHERE (mdp_document_meta_1.site_id = '[SID]') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_1.category_name = '" + category_name + "') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_1.active = 'Y') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_meta_1.column_name = '" + xml_column_renamed + "'))) "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.site_id = '[SID]') "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.category_name = '" + category_name + "') "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.display = 'Y')"
                                                                        sql_statement = sql_statement + "AND " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(24):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                    Next
                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "delete from mdp_document_meta where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and document_id = " + mdp_document_row_id + " " + _
                                                                                                    "and update_flag = 'X' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 040.")

                                                                    If current_category <> category_name Then
                                                                        current_category = category_name
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_category where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(26):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt = 0 Then
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_category "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + " category_name) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "'" + category_name + "' "
                                                                            sql_statement = sql_statement + "where " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(27):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_category "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(28):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "CATEGORY ADD FAILED / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Category add successful.")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(4c):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 041.")
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and view_name = '" + category_name + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(29):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            If webdata_rowcnt = 0 Then
                                                                                ' create the view record and the view display records here.
                                                                                Dim Gen As New RNGCryptoServiceProvider
                                                                                Dim random_bytes(3) As Byte
                                                                                Dim random_number As String
                                                                                random_number = ""

                                                                                Do While random_number = ""
                                                                                    Gen.GetBytes(random_bytes)
                                                                                    random_number = CStr(111111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888888UI)
                                                                                    sql_statement = "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and security_token = '" + random_number + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()
                                                                                    If webdata_rowcnt = 0 Then
                                                                                        Exit Do
                                                                                    End If
                                                                                Loop

                                                                                Dim random_number_upload As String
                                                                                random_number_upload = ""
                                                                                Do While random_number_upload = ""
                                                                                    Gen.GetBytes(random_bytes)
                                                                                    random_number_upload = CStr(111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888UI) & "-"
                                                                                    Gen.GetBytes(random_bytes)
                                                                                    random_number_upload = random_number_upload & CStr(111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888UI)
                                                                                    sql_statement = "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and security_token = '" + random_number_upload + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()

                                                                                    If webdata_rowcnt = 0 Then
                                                                                        Exit Do
                                                                                    End If
                                                                                Loop
                                                                                Threading.Thread.Sleep(500)
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "insert into mdp_view "
                                                                                sql_statement = sql_statement + "(site_id, "
                                                                                sql_statement = sql_statement + "view_name, "
                                                                                sql_statement = sql_statement + "availability, "
                                                                                sql_statement = sql_statement + "sort_by, "
                                                                                sql_statement = sql_statement + "sort_order, "
                                                                                sql_statement = sql_statement + "security_token, "
                                                                                sql_statement = sql_statement + "state, "
                                                                                sql_statement = sql_statement + "computer_height, "
                                                                                sql_statement = sql_statement + "computer_width, "
                                                                                sql_statement = sql_statement + "computer_page_size, "
                                                                                sql_statement = sql_statement + "mobile_height, "
                                                                                sql_statement = sql_statement + "mobile_width, "
                                                                                sql_statement = sql_statement + "mobile_page_size, "
                                                                                sql_statement = sql_statement + "mobile_view_format, "
                                                                                sql_statement = sql_statement + "computer_view_format, "
                                                                                sql_statement = sql_statement + "upload_token) "
                                                                                sql_statement = sql_statement + "select "
                                                                                sql_statement = sql_statement + "'[SID]', "
                                                                                sql_statement = sql_statement + "'" + category_name + "', "
                                                                                sql_statement = sql_statement + "availability, "
                                                                                sql_statement = sql_statement + "sort_by, "
                                                                                sql_statement = sql_statement + "sort_order, "
                                                                                sql_statement = sql_statement + "'" + random_number + "', "
                                                                                sql_statement = sql_statement + "state, "
                                                                                sql_statement = sql_statement + "computer_height, "
                                                                                sql_statement = sql_statement + "computer_width, "
                                                                                sql_statement = sql_statement + "computer_page_size, "
                                                                                sql_statement = sql_statement + "mobile_height, "
                                                                                sql_statement = sql_statement + "mobile_width, "
                                                                                sql_statement = sql_statement + "mobile_page_size, "
                                                                                sql_statement = sql_statement + "mobile_view_format, "
                                                                                sql_statement = sql_statement + "computer_view_format, "
                                                                                sql_statement = sql_statement + "'" + random_number_upload + "' "
                                                                                sql_statement = sql_statement + "from mdp_view where site_id='SYSTEM' and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(30):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                                sql_statement = sql_statement + "from mdp_view "
                                                                                sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                                sql_statement = sql_statement + "and view_name = '" + category_name + "' "
                                                                                sql_statement = sql_statement + "and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(31):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                Try
                                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "VIEW ADD FAILED / FILE ERROR = TRUE.")
                                                                                    Else
                                                                                        mdp_log(product_id + ", Process Watch Folder", "View add successful.")
                                                                                    End If
                                                                                Catch ex As Exception
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(4d):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                End Try
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 042.")
                                                                                ' now create the standard view_display records
                                                                                Threading.Thread.Sleep(500)
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "insert into mdp_view_display "
                                                                                sql_statement = sql_statement + "(site_id, "
                                                                                sql_statement = sql_statement + "category_name, "
                                                                                sql_statement = sql_statement + "view_name, "
                                                                                sql_statement = sql_statement + "column_name, "
                                                                                sql_statement = sql_statement + "sort_order, "
                                                                                sql_statement = sql_statement + "state, "
                                                                                sql_statement = sql_statement + "update_flag) "
                                                                                sql_statement = sql_statement + "select "
                                                                                sql_statement = sql_statement + "'[SID]', "
                                                                                sql_statement = sql_statement + "'" + category_name + "', "
                                                                                sql_statement = sql_statement + "'" + category_name + "', "
                                                                                sql_statement = sql_statement + "column_name, "
                                                                                sql_statement = sql_statement + "sort_order, "
                                                                                sql_statement = sql_statement + "state, "
                                                                                sql_statement = sql_statement + "update_flag from mdp_view_display where site_id='SYSTEM' and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(32):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()

                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                                sql_statement = sql_statement + "from mdp_view_display "
                                                                                sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                                sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                                sql_statement = sql_statement + "and view_name = '" + category_name + "' "
                                                                                sql_statement = sql_statement + "and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(33):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                Try
                                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "VIEW DISPLAY ADD FAILED / FILE ERROR = TRUE.")
                                                                                    Else
                                                                                        mdp_log(product_id + ", Process Watch Folder", "View display add successful.")
                                                                                    End If
                                                                                Catch ex As Exception
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(4e):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                End Try
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 043.")
                                                                                For style_ML = 1 To 2
                                                                                    Threading.Thread.Sleep(500)
                                                                                    sql_statement = ""
                                                                                    sql_statement = sql_statement + "insert into mdp_view_style "
                                                                                    sql_statement = sql_statement + "(site_id, "
                                                                                    sql_statement = sql_statement + "view_name, "
                                                                                    sql_statement = sql_statement + "default_style, "
                                                                                    sql_statement = sql_statement + "format, "
                                                                                    sql_statement = sql_statement + "device, "
                                                                                    sql_statement = sql_statement + "link_color, "
                                                                                    sql_statement = sql_statement + "link_color_visited, "
                                                                                    sql_statement = sql_statement + "link_color_hover, "
                                                                                    sql_statement = sql_statement + "link_color_active, "
                                                                                    sql_statement = sql_statement + "table_outside_border_color, "
                                                                                    sql_statement = sql_statement + "table_outside_border_width, "
                                                                                    sql_statement = sql_statement + "table_border_width, "
                                                                                    sql_statement = sql_statement + "table_border_color, "
                                                                                    sql_statement = sql_statement + "table_background_color, "
                                                                                    sql_statement = sql_statement + "table_background_image, "
                                                                                    sql_statement = sql_statement + "table_header_font_family, "
                                                                                    sql_statement = sql_statement + "table_header_font_color, "
                                                                                    sql_statement = sql_statement + "table_header_font_size, "
                                                                                    sql_statement = sql_statement + "table_header_font_weight, "
                                                                                    sql_statement = sql_statement + "table_header_font_style, "
                                                                                    sql_statement = sql_statement + "table_header_background_color, "
                                                                                    sql_statement = sql_statement + "table_header_font_variant, "
                                                                                    sql_statement = sql_statement + "table_font_style, "
                                                                                    sql_statement = sql_statement + "table_font_family, "
                                                                                    sql_statement = sql_statement + "table_font_color, "
                                                                                    sql_statement = sql_statement + "table_font_size, "
                                                                                    sql_statement = sql_statement + "table_font_variant, "
                                                                                    sql_statement = sql_statement + "table_font_weight, "
                                                                                    sql_statement = sql_statement + "state) "
                                                                                    sql_statement = sql_statement + "select "
                                                                                    sql_statement = sql_statement + "'[SID]', "
                                                                                    sql_statement = sql_statement + "'" + category_name + "', "
                                                                                    sql_statement = sql_statement + "default_style, "
                                                                                    sql_statement = sql_statement + "format, "
                                                                                    sql_statement = sql_statement + "device, "
                                                                                    sql_statement = sql_statement + "link_color, "
                                                                                    sql_statement = sql_statement + "link_color_visited, "
                                                                                    sql_statement = sql_statement + "link_color_hover, "
                                                                                    sql_statement = sql_statement + "link_color_active, "
                                                                                    sql_statement = sql_statement + "table_outside_border_color, "
                                                                                    sql_statement = sql_statement + "table_outside_border_width, "
                                                                                    sql_statement = sql_statement + "table_border_width, "
                                                                                    sql_statement = sql_statement + "table_border_color, "
                                                                                    sql_statement = sql_statement + "table_background_color, "
                                                                                    sql_statement = sql_statement + "table_background_image, "
                                                                                    sql_statement = sql_statement + "table_header_font_family, "
                                                                                    sql_statement = sql_statement + "table_header_font_color, "
                                                                                    sql_statement = sql_statement + "table_header_font_size, "
                                                                                    sql_statement = sql_statement + "table_header_font_weight, "
                                                                                    sql_statement = sql_statement + "table_header_font_style, "
                                                                                    sql_statement = sql_statement + "table_header_background_color, "
                                                                                    sql_statement = sql_statement + "table_header_font_variant, "
                                                                                    sql_statement = sql_statement + "table_font_style, "
                                                                                    sql_statement = sql_statement + "table_font_family, "
                                                                                    sql_statement = sql_statement + "table_font_color, "
                                                                                    sql_statement = sql_statement + "table_font_size, "
                                                                                    sql_statement = sql_statement + "table_font_variant, "
                                                                                    sql_statement = sql_statement + "table_font_weight, "
                                                                                    sql_statement = sql_statement + "state from mdp_view_style where site_id='SYSTEM' and " & random_and_for_query()
                                                                                    If log_sql_statements = -1 Then
                                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(34):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                    End If
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()
                                                                                    sql_statement = ""
                                                                                    sql_statement = sql_statement + "select count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view_style where site_id = '[SID]' and view_name = '" + category_name + "' " + _
                                                                                                                    "and " & random_and_for_query()
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()
                                                                                    If webdata_rowcnt > 0 AndAlso webdata_fields(1, get_column_id("cnt")) > 0 Then
                                                                                        mdp_log(product_id + ", Process Watch Folder", "View style add successful.")
                                                                                        Exit For
                                                                                    Else
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "VIEW STYLE ADD FAILED / FILE ERROR = TRUE.")
                                                                                    End If
                                                                                Next
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 044.")

                                                                                forward_email_address = i_account_id.Text
                                                                                sanitize_data(forward_email_address, 3)
                                                                                If forward_email_address <> "" Then
                                                                                    If LCase(forward_email_address) <> "demo1@viewportal.example" And _
                                                                                        LCase(forward_email_address) <> "demo2@viewportal.example" Then
                                                                                    Else
                                                                                        forward_email_address = "5555550100@vtext.com"
                                                                                    End If

                                                                                    support_message = "<font face=''arial''>"
                                                                                    support_message = support_message & "A new viewportal.example document view has been created as a result of uploading documents into a new category.<p />"
                                                                                    support_message = support_message & "You can use the link below to view the list of documents in this category/view.<p />"
                                                                                    support_message = support_message & "To get a full list of document views, you will need to log into your web site account and select the ''View List'' option.  This will allow you to display the ''Staging'' and ''Live'' versions of all views."
                                                                                    support_message = support_message & "<p>&nbsp;</p>"
                                                                                    support_message = support_message & "<b>"
                                                                                    support_message = support_message & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;New View Name:  " + category_name + ""
                                                                                    support_message = support_message & "<p>&nbsp;</p>"
                                                                                    support_message = support_message & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;View URL:  <a href=''http://www.viewportal.example/viewonly.aspx?sid=[SID]&vn=" + category_name + "''>http://www.viewportal.example/viewonly.aspx?sid=[SID]&vn=" + category_name + "</a>"
                                                                                    support_message = support_message & "</b>"
                                                                                    support_message = support_message & "<p>&nbsp;</p>"
                                                                                    support_message = support_message & "The web site administration options will also allow you to create web pages and manage your web site options."
                                                                                    support_message = support_message & "</font>"

                                                                                    Threading.Thread.Sleep(500)
                                                                                    generated_date = Microsoft.VisualBasic.Now
                                                                                    sql_statement = ""
                                                                                    sql_statement = sql_statement + "insert into epe_email_messages "
                                                                                    sql_statement = sql_statement + "(site_id, "
                                                                                    sql_statement = sql_statement + "email_address, "
                                                                                    sql_statement = sql_statement + "format, "
                                                                                    sql_statement = sql_statement + "subject, "
                                                                                    sql_statement = sql_statement + "[content], "
                                                                                    sql_statement = sql_statement + "cc, "
                                                                                    sql_statement = sql_statement + "reply_to, "
                                                                                    sql_statement = sql_statement + "edit_mode, "
                                                                                    sql_statement = sql_statement + "character_set, "
                                                                                    sql_statement = sql_statement + "send_from_user_machine, "
                                                                                    sql_statement = sql_statement + "processed, "
                                                                                    sql_statement = sql_statement + "date_created) "
                                                                                    sql_statement = sql_statement + "select "
                                                                                    sql_statement = sql_statement + "'[SID]',"
                                                                                    sql_statement = sql_statement + "'" + forward_email_address + "', "
                                                                                    sql_statement = sql_statement + "'HTML',"
                                                                                    sql_statement = sql_statement + "'PriveLio - New Document View',"
                                                                                    sql_statement = sql_statement + "'" + support_message + "', "
                                                                                    sql_statement = sql_statement + "'broadcast@mailer.example', "
                                                                                    sql_statement = sql_statement + "'', "
                                                                                    sql_statement = sql_statement + "'C', "
                                                                                    sql_statement = sql_statement + "'UTF-8', "
                                                                                    sql_statement = sql_statement + "'N', "
                                                                                    sql_statement = sql_statement + "'N', "
                                                                                    sql_statement = sql_statement + "'" + generated_date + "' "
                                                                                    If log_sql_statements = -1 Then
                                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(35):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                    End If
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()
                                                                                    sql_statement = ""
                                                                                    sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                                    sql_statement = sql_statement + "from epe_email_messages "
                                                                                    sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                                    sql_statement = sql_statement + "and email_address = '" + forward_email_address + "' "
                                                                                    sql_statement = sql_statement + "and subject = 'PriveLio - New Document View' "
                                                                                    sql_statement = sql_statement + "and date_created = '" + generated_date + "' "
                                                                                    sql_statement = sql_statement + "and processed = 'N' "
                                                                                    sql_statement = sql_statement + "and " & random_and_for_query()
                                                                                    If log_sql_statements = -1 Then
                                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(36):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                    End If
                                                                                    webdata_sql = sql_statement
                                                                                    webdata.ShowDialog()
                                                                                    Try
                                                                                        If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                            error_file_ind = -1
                                                                                            mdp_log(product_id + ", Process Watch Folder", "EMAIL ADD FAILED / FILE ERROR = TRUE.")
                                                                                        Else
                                                                                            mdp_log(product_id + ", Process Watch Folder", "Email add successful.")
                                                                                        End If
                                                                                    Catch ex As Exception
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "ERROR(4f):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                    End Try
                                                                                    new_view_created = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 045.")

                                                                                End If
                                                                            End If
                                                                        End If
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 046.")
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "update mdp_category_column set update_flag = 'X' where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(37):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        For category_column_ML = 0 To meta_column
                                                                            xml_column_name = file_column_name(category_column_ML, 0)
                                                                            xml_column_renamed = file_column_name(category_column_ML, 1)
                                                                            xml_column_value = file_column_name(category_column_ML, 2)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' from mdp_category_column where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                            "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(37a):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If

                                                                            If webdata_rowcnt > 0 Then
                                                                                Threading.Thread.Sleep(500)
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "update mdp_category_column set "
                                                                                sql_statement = sql_statement + "update_flag = ''"
                                                                                sql_statement = sql_statement + "where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                                "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                                "and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(38):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 047.")
                                                                            Else
                                                                                Threading.Thread.Sleep(500)
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "insert into mdp_category_column "
                                                                                sql_statement = sql_statement + "(site_id, "
                                                                                sql_statement = sql_statement + "category_name, "
                                                                                sql_statement = sql_statement + "column_name, "
                                                                                sql_statement = sql_statement + "column_renamed,"
                                                                                sql_statement = sql_statement + "update_flag) "
                                                                                sql_statement = sql_statement + "select "
                                                                                sql_statement = sql_statement + "'[SID]',"
                                                                                sql_statement = sql_statement + "'" + category_name + "',"
                                                                                sql_statement = sql_statement + "'" + xml_column_renamed + "',"
                                                                                sql_statement = sql_statement + "'" + xml_column_name + "',"
                                                                                sql_statement = sql_statement + "''"
                                                                                sql_statement = sql_statement + "where" & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(39):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                                sql_statement = sql_statement + "from mdp_category_column "
                                                                                sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                                sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                                sql_statement = sql_statement + "and column_name = '" + xml_column_renamed + "' "
                                                                                sql_statement = sql_statement + "and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(40):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                Try
                                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "CATEGORY META ADD FAILED = " + category_name + " / " + xml_column_renamed + " / FILE ERROR = TRUE.")
                                                                                    Else
                                                                                        mdp_log(product_id + ", Process Watch Folder", "Category meta add successful = " + category_name + " / " + xml_column_renamed + ".")
                                                                                    End If
                                                                                Catch ex As Exception
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(4g):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                End Try
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 048.")
                                                                            End If
                                                                        Next
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "delete from mdp_category_column where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                        "and update_flag = 'X' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        ' SQL insert for 11/27/2013 - added table name so they can remove non-existent columns.
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "delete from mdp_document_meta where site_id = '[SID]' and row_id in ( "
                                                                        sql_statement = sql_statement + "SELECT DISTINCT TOP (100) PERCENT mdp_document_meta_1.row_id AS Expr1 "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document AS mdp_document_1 INNER JOIN dbo.mdp_document_meta AS mdp_document_meta_1 ON mdp_document_1.site_id = mdp_document_meta_1.site_id AND mdp_document_1.file_name = mdp_document_meta_1.file_name "
                                                                        sql_statement = sql_statement + "WHERE mdp_document_1.category_name = '" + category_name + "' AND mdp_document_meta_1.site_id = '[SID]' "
                                                                        sql_statement = sql_statement + "AND (NOT (mdp_document_meta_1.column_name IN ( "
                                                                        sql_statement = sql_statement + "SELECT column_name FROM dbo.mdp_category_column WHERE site_id = '[SID]' AND category_name = '" + category_name + "' "
                                                                        sql_statement = sql_statement + "))) "
                                                                        sql_statement = sql_statement + ") "
                                                                        sql_statement = sql_statement + "AND " & random_and_for_query()
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()

                                                                        sql_statement = "delete dbo.mdp_view_display WHERE site_id = '[SID]' AND category_name = '" + category_name + "' and column_name NOT IN "
                                                                        sql_statement = sql_statement + "(SELECT column_name FROM dbo.mdp_category_column "
                                                                        sql_statement = sql_statement + "WHERE site_id = '[SID]' AND category_name = '" + category_name + "' AND " & random_and_for_query() & ")"
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(39):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 049.")

                                                                    End If
                                                                    If error_file_ind = 0 Then
                                                                        Kill(i_watch_folder.Text + "\" + temp_xml_file)
                                                                        mdp_log(product_id + ", Process Watch Folder", "Meta Data XML file deleted:  " + i_watch_folder.Text + "\" + temp_xml_file + ".")
                                                                        Kill(i_watch_folder.Text + "\" + file_name)
                                                                        mdp_log(product_id + ", Process Watch Folder", "Source Document Deleted:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                    Else
                                                                        mdp_log(product_id + ", Process Watch Folder", "SOURCE DOCUMENT NOT DELETED DUE TO ERROR:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                    End If

                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 050.")

                                                                Else
                                                                    mdp_log(product_id + ", Process Watch Folder", "Upload/Download = False, Source File = " + source_file + ".")
                                                                End If
                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 051.")

                                                            Case "UPDATE", "METAONLY"
                                                                'update the file on the ftp site.
                                                                mdp_log(product_id + ", Process Watch Folder", "UPDATEing Document.")
                                                                Application.DoEvents()
                                                                source_file = fi.Directory.ToString() + "\" + fi.Name

                                                                Select Case ftp_type
                                                                    Case "BOX"
                                                                        storage_file_name = fi.Name
                                                                    Case "HOSTMONSTER"
                                                                        If Len(storage_account_id) > 0 Then
                                                                            If storage_account_id.Substring(0, 1) = "/" Then
                                                                                storage_file_name = storage_account_id + fi.Name
                                                                            Else
                                                                                storage_file_name = storage_account_id + "/" + fi.Name
                                                                            End If
                                                                        Else
                                                                            storage_file_name = storage_account_id + "/" + fi.Name
                                                                        End If
                                                                    Case "RACKSPACE"
                                                                        storage_file_name = fi.Name
                                                                End Select
                                                                ftp_exists = 0
                                                                Select Case ftp_type
                                                                    Case "BOX"
                                                                    Case "HOSTMONSTER"
                                                                        If process_type <> "METAONLY" Then
                                                                            objFTP.PutFile(source_file, storage_file_name)
                                                                            mdp_log(product_id + ", Process Watch Folder", "Document Uploaded:  " + source_file + ".")
                                                                            ' Verify that the file has been uploaded
                                                                            ftp_file_list = objFTP.GetTextDirListing(storage_account_id)
                                                                            If ftp_file_list <> "" Then
                                                                                If InStr(LCase(ftp_file_list), LCase(fi.Name)) > 0 Then
                                                                                    ftp_exists = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Document Upload for " + source_file + " is Confirmed.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Document Upload Error for " + source_file + ".")
                                                                                End If
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Upload Error for " + source_file + ".")
                                                                            End If
                                                                        Else
                                                                            ftp_exists = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "Hostmonster - METAONLY, skipping upload for " + source_file + ".")
                                                                        End If
                                                                    Case "RACKSPACE"
                                                                        If process_type <> "METAONLY" Then

                                                                            storage_creds = New UserCredentials(storage_userid, storage_api_key)
                                                                            storage_cfclient = New CF_Client()
                                                                            storage_rackconnection = New CF_Connection(storage_creds, storage_cfclient)
                                                                            storage_rackconnection.Authenticate()

                                                                            Dim update_container As New CF_Container(storage_rackconnection, storage_cfclient, storage_container)
                                                                            Dim objectList As List(Of Dictionary(Of String, String)) = update_container.GetObjectList(True)

                                                                            Dim myStream As New System.IO.FileStream(source_file, FileMode.Open, FileAccess.Read)

                                                                            '   UPLOAD OBJECT TO THE CONTAINER
                                                                            Try
                                                                                Dim content As New CF_Object(storage_rackconnection, update_container, storage_cfclient, IO.Path.GetFileName(source_file))
                                                                                content.WriteFromFile(source_file)
                                                                            Finally
                                                                                myStream.Close()
                                                                            End Try

                                                                            mdp_log(product_id + ", Process Watch Folder", "Document Uploaded:  " + source_file + ".")
                                                                            Try
                                                                                Dim objects As List(Of Dictionary(Of String, String)) = update_container.GetObjectList(True)
                                                                                For Each objects_name As Dictionary(Of String, String) In objects
                                                                                    If objects_name.Item("name") = GetFileName(source_file) Then
                                                                                        ftp_exists = -1
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(5):  " + ex.ToString + ".")
                                                                                ftp_exists = 0
                                                                            End Try
                                                                            If ftp_exists = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Upload for " + source_file + " is Confirmed.")
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Upload Error for " + source_file + ".")
                                                                            End If
                                                                        Else
                                                                            ftp_exists = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "Rackspace - METAONLY, skipping upload for " + source_file + ".")
                                                                        End If
                                                                End Select
                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 016.")

                                                                If ftp_exists = -1 And error_file_ind = 0 Then
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 017.")
                                                                    If process_type <> "METAONLY" Then
                                                                        'update storage:
                                                                        Dim file_info As IO.FileInfo = New IO.FileInfo(source_file)
                                                                        Dim file_size As Long = file_info.Length

                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "update mdp_storage "
                                                                        sql_statement = sql_statement + "set "
                                                                        sql_statement = sql_statement + "file_size = '" & file_size & "',"
                                                                        sql_statement = sql_statement + "date_time_stamp = '" + Microsoft.VisualBasic.Now + "' "
                                                                        sql_statement = sql_statement + "where site_id = '[SID]' and file_name = @file_name and " & _
                                                                                random_and_for_query()
                                                                        webdata_parameters("file_name") = fi.Name
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document storage updated for document " + fi.Name + ", File Size = " + file_size.ToString + ".")
                                                                    Else
                                                                        mdp_log(product_id + ", Process Watch Folder", "METAONLY, skipping document storage update for document " + fi.Name + ".")
                                                                    End If
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 018.")
                                                                    'update the document's file date to the file date of the sub document too.
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and category_name = '" + category_name + "' " + _
                                                                                                    "and source = '" + source_document_location + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    If webdata_rowcnt > 0 Then
                                                                        mdp_document_row_id = webdata_fields(webdata_rowcnt - 1, get_column_id("row_id"))
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "update mdp_document set "
                                                                        sql_statement = sql_statement + "last_update = '" + Microsoft.VisualBasic.Now + "',"
                                                                        If document_display_start <> "" Then
                                                                            sql_statement = sql_statement + "display_start = '" + document_display_start + "',"
                                                                        Else
                                                                            sql_statement = sql_statement + "display_start = '" + Microsoft.VisualBasic.Now + "',"
                                                                        End If

                                                                        If document_display_end <> "" Then
                                                                            sql_statement = sql_statement + "display_end = '" + document_display_end + "',"
                                                                        Else
                                                                            sql_statement = sql_statement + "display_end = '12/31/2099',"
                                                                        End If

                                                                        If document_display = "N" Then
                                                                            sql_statement = sql_statement + "display = 'N',"
                                                                        Else
                                                                            sql_statement = sql_statement + "display = 'Y',"
                                                                        End If

                                                                        If document_active = "N" Then
                                                                            sql_statement = sql_statement + "active = 'N' "
                                                                        Else
                                                                            sql_statement = sql_statement + "active = 'Y' "
                                                                        End If

                                                                        sql_statement = sql_statement + "where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and category_name = '" + category_name + "' " + _
                                                                                                    "and source = '" + source_document_location + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(42):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document meta updated for document " + file_name + ".")
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 019.")
                                                                    Else

                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "insert into mdp_document "
                                                                        sql_statement = sql_statement + "(site_id, "
                                                                        sql_statement = sql_statement + " file_name, "
                                                                        sql_statement = sql_statement + "file_size, "
                                                                        sql_statement = sql_statement + "owner, "
                                                                        sql_statement = sql_statement + "category_name, "
                                                                        sql_statement = sql_statement + "source,"
                                                                        sql_statement = sql_statement + "display, "
                                                                        sql_statement = sql_statement + "display_start, "
                                                                        sql_statement = sql_statement + "display_end, "
                                                                        sql_statement = sql_statement + "last_update, "
                                                                        sql_statement = sql_statement + "active) "
                                                                        sql_statement = sql_statement + "select "
                                                                        sql_statement = sql_statement + "'[SID]',"
                                                                        sql_statement = sql_statement + "@file_name,"
                                                                        sql_statement = sql_statement + "'" & fi.Length & "',"
                                                                        sql_statement = sql_statement + "'" & QueryFileSecurity(i_watch_folder.Text + "\" + fi.Name) & "',"
                                                                        sql_statement = sql_statement + "'" + category_name + "',"
                                                                        sql_statement = sql_statement + "'" + source_document_location + "',"
                                                                        If document_display = "N" Then
                                                                            sql_statement = sql_statement + "'N',"
                                                                        Else
                                                                            sql_statement = sql_statement + "'Y',"
                                                                        End If

                                                                        Try
                                                                            If document_display_start <> "" Then
                                                                                sql_statement = sql_statement + "'" + FormatDateTime(CDate(document_display_start), vbGeneralDate) + "',"
                                                                            Else
                                                                                sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                            End If
                                                                        Catch ex As Exception
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(6):  " + ex.ToString + ".")
                                                                            sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                        End Try

                                                                        Try
                                                                            If document_display_end <> "" Then
                                                                                sql_statement = sql_statement + "'" + FormatDateTime(CDate(document_display_end), vbGeneralDate) + "',"
                                                                            Else
                                                                                sql_statement = sql_statement + "'12/31/2050',"
                                                                            End If
                                                                        Catch ex As Exception
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(7):  " + ex.ToString + ".")
                                                                            sql_statement = sql_statement + "'12/31/2050',"
                                                                        End Try

                                                                        sql_statement = sql_statement + "'" + Microsoft.VisualBasic.Now + "',"
                                                                        If document_active = "N" Then
                                                                            sql_statement = sql_statement + "'N'"
                                                                        Else
                                                                            sql_statement = sql_statement + "'Y'"
                                                                        End If
                                                                        sql_statement = sql_statement + "where " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(43):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_parameters("file_name") = fi.Name
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()

                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                        sql_statement = sql_statement + "from mdp_document "
                                                                        sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                        sql_statement = sql_statement + "and file_name = @file_name "
                                                                        sql_statement = sql_statement + "and file_size = '" & fi.Length & "' "
                                                                        sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                        sql_statement = sql_statement + "and owner = '" & QueryFileSecurity(i_watch_folder.Text + "\" + fi.Name) & "' "
                                                                        sql_statement = sql_statement + "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(44):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_parameters("file_name") = fi.Name
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        Try
                                                                            If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "DOCUMENT ADD FAILED = " + fi.Name + " / FILE ERROR = TRUE.")
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document add successful = " + fi.Name + ".")
                                                                            End If
                                                                        Catch ex As Exception
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(4ga):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                        End Try
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 020.")

                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and category_name = '" + category_name + "' " + _
                                                                                                        "and source = '" + source_document_location + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        Try
                                                                            If webdata_fields(1, get_column_id("row_id")) <> 0 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document ID successful.")
                                                                                mdp_document_row_id = webdata_fields(1, get_column_id("row_id"))
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "DOCUMENT ID FAILED.")
                                                                                mdp_document_row_id = "0"
                                                                            End If
                                                                        Catch ex As Exception
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(4gb):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                        End Try
                                                                    End If
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 021.")

                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "update mdp_document_meta set update_flag = 'X' where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and document_id = " + mdp_document_row_id + " " + _
                                                                                                    "and " & random_and_for_query()
                                                                    If log_sql_statements = -1 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(45):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                    End If
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()

                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 022.")
                                                                    For meta_index = 0 To meta_column
                                                                        xml_column_name = file_column_name(meta_index, 0)
                                                                        xml_column_renamed = file_column_name(meta_index, 1)
                                                                        xml_column_value = file_column_name(meta_index, 2)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document_meta where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt > 0 Then
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "update mdp_document_meta set "
                                                                            sql_statement = sql_statement + "value = '" + xml_column_value + "',"
                                                                            sql_statement = sql_statement + "update_flag = '' "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                            "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(46):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            mdp_log(product_id + ", Process Watch Folder", "Document meta updated.")
                                                                        Else
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_document_meta "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "document_id,"
                                                                            sql_statement = sql_statement + "file_name, "
                                                                            sql_statement = sql_statement + "column_name, "
                                                                            sql_statement = sql_statement + "value, "
                                                                            sql_statement = sql_statement + "display, "
                                                                            sql_statement = sql_statement + "update_flag) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "" + mdp_document_row_id + ","
                                                                            sql_statement = sql_statement + "@file_name,"
                                                                            sql_statement = sql_statement + "'" + xml_column_renamed + "',"
                                                                            sql_statement = sql_statement + "'" + xml_column_value + "',"
                                                                            sql_statement = sql_statement + "'Y',"
                                                                            sql_statement = sql_statement + "'' "
                                                                            sql_statement = sql_statement + "where " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(47):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_document_meta "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and document_id = '" + mdp_document_row_id + "' "
                                                                            sql_statement = sql_statement + "and file_name = @file_name "
                                                                            sql_statement = sql_statement + "and column_name = '" + xml_column_renamed + "' "
                                                                            sql_statement = sql_statement + "and value = '" + xml_column_value + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(48):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_parameters("file_name") = fi.Name
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "DOCUMENT META ADD FAILED, File Name = " + fi.Name + ", Column = " + xml_column_renamed + " / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Document meta add successful, File Name = " + fi.Name + ", Column = " + xml_column_renamed + ".")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(7a):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                        End If
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "insert into mdp_document_meta "
                                                                        sql_statement = sql_statement + "(site_id, "
                                                                        sql_statement = sql_statement + "document_id,"
                                                                        sql_statement = sql_statement + "file_name, "
                                                                        sql_statement = sql_statement + "column_name, "
                                                                        sql_statement = sql_statement + "value, "
                                                                        sql_statement = sql_statement + "display, "
                                                                        sql_statement = sql_statement + "update_flag) "
                                                                        sql_statement = sql_statement + "Select DISTINCT TOP (100) PERCENT '[SID]' as site_id, dbo.mdp_document_meta.document_id,dbo.mdp_document.file_name, '" + xml_column_renamed + "' AS column_name, '' AS value, 'Y' AS Expr3, '' AS update_flag "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document INNER JOIN dbo.mdp_document_meta ON dbo.mdp_document.site_id = dbo.mdp_document_meta.site_id AND dbo.mdp_document.file_name = dbo.mdp_document_meta.file_name AND dbo.mdp_document.row_id = dbo.mdp_document_meta.document_id "
                                                                        sql_statement = sql_statement + "WHERE (dbo.mdp_document_meta.document_id NOT IN "
                                                                        sql_statement = sql_statement + "(SELECT DISTINCT TOP (100) PERCENT mdp_document_1.row_id "
                                                                        sql_statement = sql_statement + "FROM dbo.mdp_document AS mdp_document_1 INNER JOIN dbo.mdp_document_meta AS mdp_document_meta_1 ON mdp_document_1.site_id = mdp_document_meta_1.site_id AND mdp_document_1.file_name = mdp_document_meta_1.file_name "
                                                                        sql_statement = sql_statement + "WHERE (mdp_document_meta_1.site_id = '[SID]') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_1.category_name = '" + category_name + "') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_1.active = 'Y') "
                                                                        sql_statement = sql_statement + "AND (mdp_document_meta_1.column_name = '" + xml_column_renamed + "'))) "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.site_id = '[SID]') "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.category_name = '" + category_name + "') "
                                                                        sql_statement = sql_statement + "AND (dbo.mdp_document.display = 'Y')"
                                                                        sql_statement = sql_statement + "AND " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(24):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                    Next
                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "delete from mdp_document_meta where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                    "and document_id = " + mdp_document_row_id + " " + _
                                                                                                    "and update_flag = 'X' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 023.")

                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_category where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    If log_sql_statements = -1 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(50):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                    End If
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    If webdata_rowcnt = 0 Then
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "insert into mdp_category "
                                                                        sql_statement = sql_statement + "(site_id, "
                                                                        sql_statement = sql_statement + " category_name) "
                                                                        sql_statement = sql_statement + "select "
                                                                        sql_statement = sql_statement + "'[SID]',"
                                                                        sql_statement = sql_statement + "'" + category_name + "' "
                                                                        sql_statement = sql_statement + "where " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(51):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                        sql_statement = sql_statement + "from mdp_category "
                                                                        sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                        sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                        sql_statement = sql_statement + "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(52):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If
                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        Try
                                                                            If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "CATEGORY ADD FAILED = " + category_name + " / FILE ERROR = TRUE.")
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Category add successful = " + category_name + ".")
                                                                            End If
                                                                        Catch ex As Exception
                                                                            error_file_ind = -1
                                                                            mdp_log(product_id + ", Process Watch Folder", "ERROR(7b):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                        End Try
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 024.")
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and view_name = '" + category_name + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(53):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt = 0 Then
                                                                            ' create the view record and the view display records here.
                                                                            Dim Gen As New RNGCryptoServiceProvider
                                                                            Dim random_bytes(3) As Byte
                                                                            Dim random_number As String
                                                                            random_number = ""

                                                                            Do While random_number = ""
                                                                                Gen.GetBytes(random_bytes)
                                                                                random_number = CStr(111111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888888UI)
                                                                                sql_statement = "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and security_token = '" + random_number + "' " + _
                                                                                                "and " & random_and_for_query()
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                If webdata_rowcnt = 0 Then
                                                                                    Exit Do
                                                                                End If
                                                                            Loop

                                                                            Dim random_number_upload As String
                                                                            random_number_upload = ""
                                                                            Do While random_number_upload = ""
                                                                                Gen.GetBytes(random_bytes)
                                                                                random_number_upload = CStr(111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888UI) & "-"
                                                                                Gen.GetBytes(random_bytes)
                                                                                random_number_upload = random_number_upload & CStr(111 + BitConverter.ToUInt32(random_bytes, 0) Mod 888UI)
                                                                                sql_statement = "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_view where site_id = '[SID]' and security_token = '" + random_number_upload + "' " + _
                                                                                                "and " & random_and_for_query()
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()

                                                                                If webdata_rowcnt = 0 Then
                                                                                    Exit Do
                                                                                End If
                                                                            Loop
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_view "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "view_name, "
                                                                            sql_statement = sql_statement + "availability, "
                                                                            sql_statement = sql_statement + "sort_by, "
                                                                            sql_statement = sql_statement + "sort_order, "
                                                                            sql_statement = sql_statement + "security_token, "
                                                                            sql_statement = sql_statement + "state, "
                                                                            sql_statement = sql_statement + "computer_height, "
                                                                            sql_statement = sql_statement + "computer_width, "
                                                                            sql_statement = sql_statement + "computer_page_size, "
                                                                            sql_statement = sql_statement + "mobile_height, "
                                                                            sql_statement = sql_statement + "mobile_width, "
                                                                            sql_statement = sql_statement + "mobile_page_size, "
                                                                            sql_statement = sql_statement + "mobile_view_format, "
                                                                            sql_statement = sql_statement + "computer_view_format, "
                                                                            sql_statement = sql_statement + "upload_token) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]', "
                                                                            sql_statement = sql_statement + "'" + category_name + "', "
                                                                            sql_statement = sql_statement + "availability, "
                                                                            sql_statement = sql_statement + "sort_by, "
                                                                            sql_statement = sql_statement + "sort_order, "
                                                                            sql_statement = sql_statement + "'" + random_number + "', "
                                                                            sql_statement = sql_statement + "state, "
                                                                            sql_statement = sql_statement + "computer_height, "
                                                                            sql_statement = sql_statement + "computer_width, "
                                                                            sql_statement = sql_statement + "computer_page_size, "
                                                                            sql_statement = sql_statement + "mobile_height, "
                                                                            sql_statement = sql_statement + "mobile_width, "
                                                                            sql_statement = sql_statement + "mobile_page_size, "
                                                                            sql_statement = sql_statement + "mobile_view_format, "
                                                                            sql_statement = sql_statement + "computer_view_format, "
                                                                            sql_statement = sql_statement + "'" + random_number_upload + "' "
                                                                            sql_statement = sql_statement + "from mdp_view where site_id='SYSTEM' and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(54):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_view "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and view_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(55):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "VIEW ADD FAILED = " + category_name + " / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "View add successful = " + category_name + ".")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(7c):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 025.")
                                                                            ' now create the standard view_display records
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_view_display "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "category_name, "
                                                                            sql_statement = sql_statement + "view_name, "
                                                                            sql_statement = sql_statement + "column_name, "
                                                                            sql_statement = sql_statement + "sort_order, "
                                                                            sql_statement = sql_statement + "state, "
                                                                            sql_statement = sql_statement + "update_flag) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]', "
                                                                            sql_statement = sql_statement + "'" + category_name + "', "
                                                                            sql_statement = sql_statement + "'" + category_name + "', "
                                                                            sql_statement = sql_statement + "column_name, "
                                                                            sql_statement = sql_statement + "sort_order, "
                                                                            sql_statement = sql_statement + "state, "
                                                                            sql_statement = sql_statement + "update_flag from mdp_view_display where site_id='SYSTEM' and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(56):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()

                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_view_display "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and view_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(57):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "VIEW DISPLAY ADD FAILED = " + category_name + " / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "View display add successful = " + category_name + ".")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(7d):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 026.")
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_view_style "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "view_name, "
                                                                            sql_statement = sql_statement + "default_style, "
                                                                            sql_statement = sql_statement + "format, "
                                                                            sql_statement = sql_statement + "device, "
                                                                            sql_statement = sql_statement + "link_color, "
                                                                            sql_statement = sql_statement + "link_color_visited, "
                                                                            sql_statement = sql_statement + "link_color_hover, "
                                                                            sql_statement = sql_statement + "link_color_active, "
                                                                            sql_statement = sql_statement + "table_outside_border_color, "
                                                                            sql_statement = sql_statement + "table_outside_border_width, "
                                                                            sql_statement = sql_statement + "table_border_width, "
                                                                            sql_statement = sql_statement + "table_border_color, "
                                                                            sql_statement = sql_statement + "table_background_color, "
                                                                            sql_statement = sql_statement + "table_background_image, "
                                                                            sql_statement = sql_statement + "table_header_font_family, "
                                                                            sql_statement = sql_statement + "table_header_font_color, "
                                                                            sql_statement = sql_statement + "table_header_font_size, "
                                                                            sql_statement = sql_statement + "table_header_font_weight, "
                                                                            sql_statement = sql_statement + "table_header_font_style, "
                                                                            sql_statement = sql_statement + "table_header_background_color, "
                                                                            sql_statement = sql_statement + "table_header_font_variant, "
                                                                            sql_statement = sql_statement + "table_font_style, "
                                                                            sql_statement = sql_statement + "table_font_family, "
                                                                            sql_statement = sql_statement + "table_font_color, "
                                                                            sql_statement = sql_statement + "table_font_size, "
                                                                            sql_statement = sql_statement + "table_font_variant, "
                                                                            sql_statement = sql_statement + "table_font_weight, "
                                                                            sql_statement = sql_statement + "state) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]', "
                                                                            sql_statement = sql_statement + "'" + category_name + "', "
                                                                            sql_statement = sql_statement + "default_style, "
                                                                            sql_statement = sql_statement + "format, "
                                                                            sql_statement = sql_statement + "device, "
                                                                            sql_statement = sql_statement + "link_color, "
                                                                            sql_statement = sql_statement + "link_color_visited, "
                                                                            sql_statement = sql_statement + "link_color_hover, "
                                                                            sql_statement = sql_statement + "link_color_active, "
                                                                            sql_statement = sql_statement + "table_outside_border_color, "
                                                                            sql_statement = sql_statement + "table_outside_border_width, "
                                                                            sql_statement = sql_statement + "table_border_width, "
                                                                            sql_statement = sql_statement + "table_border_color, "
                                                                            sql_statement = sql_statement + "table_background_color, "
                                                                            sql_statement = sql_statement + "table_background_image, "
                                                                            sql_statement = sql_statement + "table_header_font_family, "
                                                                            sql_statement = sql_statement + "table_header_font_color, "
                                                                            sql_statement = sql_statement + "table_header_font_size, "
                                                                            sql_statement = sql_statement + "table_header_font_weight, "
                                                                            sql_statement = sql_statement + "table_header_font_style, "
                                                                            sql_statement = sql_statement + "table_header_background_color, "
                                                                            sql_statement = sql_statement + "table_header_font_variant, "
                                                                            sql_statement = sql_statement + "table_font_style, "
                                                                            sql_statement = sql_statement + "table_font_family, "
                                                                            sql_statement = sql_statement + "table_font_color, "
                                                                            sql_statement = sql_statement + "table_font_size, "
                                                                            sql_statement = sql_statement + "table_font_variant, "
                                                                            sql_statement = sql_statement + "table_font_weight, "
                                                                            sql_statement = sql_statement + "state from mdp_view_style where site_id='SYSTEM' and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(58):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_view_style "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and view_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(1):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "VIEW STYLE ADD FAILED = " + category_name + " / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "View style add successful = " + category_name + ".")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(7e):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 027.")
                                                                            forward_email_address = i_account_id.Text
                                                                            sanitize_data(forward_email_address, 3)
                                                                            If forward_email_address <> "" Then
                                                                                If LCase(forward_email_address) <> "demo1@viewportal.example" And _
                                                                                    LCase(forward_email_address) <> "demo2@viewportal.example" Then
                                                                                Else
                                                                                    forward_email_address = "5555550100@vtext.com"
                                                                                End If

                                                                                support_message = "<font face=''arial''>"
                                                                                support_message = support_message & "A new viewportal.example document view has been created as a result of uploading documents into a new category.<p />"
                                                                                support_message = support_message & "You can use the link below to view the list of documents in this category/view.<p />"
                                                                                support_message = support_message & "To get a full list of document views, you will need to log into your web site account and select the ''View List'' option.  This will allow you to display the ''Staging'' and ''Live'' versions of all views."
                                                                                support_message = support_message & "<p>&nbsp;</p>"
                                                                                support_message = support_message & "<b>"
                                                                                support_message = support_message & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;New View Name:  " + category_name + ""
                                                                                support_message = support_message & "<p>&nbsp;</p>"
                                                                                support_message = support_message & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;View URL:  <a href=''http://www.viewportal.example/viewonly.aspx?sid=[SID]&vn=" + category_name + "''>http://www.viewportal.example/viewonly.aspx?sid=[SID]&vn=" + category_name + "</a>"
                                                                                support_message = support_message & "</b>"
                                                                                support_message = support_message & "<p>&nbsp;</p>"
                                                                                support_message = support_message & "The web site administration options will also allow you to create web pages and manage your web site options."
                                                                                support_message = support_message & "</font>"

                                                                                Threading.Thread.Sleep(500)
                                                                                generated_date = Microsoft.VisualBasic.Now
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "insert into epe_email_messages "
                                                                                sql_statement = sql_statement + "(site_id, "
                                                                                sql_statement = sql_statement + "email_address, "
                                                                                sql_statement = sql_statement + "format, "
                                                                                sql_statement = sql_statement + "subject, "
                                                                                sql_statement = sql_statement + "[content], "
                                                                                sql_statement = sql_statement + "cc, "
                                                                                sql_statement = sql_statement + "reply_to, "
                                                                                sql_statement = sql_statement + "edit_mode, "
                                                                                sql_statement = sql_statement + "character_set, "
                                                                                sql_statement = sql_statement + "send_from_user_machine, "
                                                                                sql_statement = sql_statement + "processed, "
                                                                                sql_statement = sql_statement + "date_created) "
                                                                                sql_statement = sql_statement + "select "
                                                                                sql_statement = sql_statement + "'[SID]',"
                                                                                sql_statement = sql_statement + "'" + forward_email_address + "', "
                                                                                sql_statement = sql_statement + "'HTML',"
                                                                                sql_statement = sql_statement + "'PriveLio - New Document View',"
                                                                                sql_statement = sql_statement + "'" + support_message + "', "
                                                                                sql_statement = sql_statement + "'broadcast@mailer.example', "
                                                                                sql_statement = sql_statement + "'', "
                                                                                sql_statement = sql_statement + "'C', "
                                                                                sql_statement = sql_statement + "'UTF-8', "
                                                                                sql_statement = sql_statement + "'N', "
                                                                                sql_statement = sql_statement + "'N', "
                                                                                sql_statement = sql_statement + "'" + generated_date + "' "
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(2):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                sql_statement = ""
                                                                                sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                                sql_statement = sql_statement + "from epe_email_messages "
                                                                                sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                                sql_statement = sql_statement + "and email_address = '" + forward_email_address + "' "
                                                                                sql_statement = sql_statement + "and subject = 'PriveLio - New Document View' "
                                                                                sql_statement = sql_statement + "and date_created = '" + generated_date + "' "
                                                                                sql_statement = sql_statement + "and processed = 'N' "
                                                                                sql_statement = sql_statement + "and " & random_and_for_query()
                                                                                If log_sql_statements = -1 Then
                                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(3):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                                End If
                                                                                webdata_sql = sql_statement
                                                                                webdata.ShowDialog()
                                                                                Try
                                                                                    If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                        error_file_ind = -1
                                                                                        mdp_log(product_id + ", Process Watch Folder", "EMAIL ADD FAILED / FILE ERROR = TRUE.")
                                                                                    Else
                                                                                        mdp_log(product_id + ", Process Watch Folder", "Email add successful.")
                                                                                    End If
                                                                                Catch ex As Exception
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "ERROR(7f):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                End Try
                                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 028.")
                                                                                new_view_created = -1
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 029.")
                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "update mdp_category_column set update_flag = 'X' where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()
                                                                    For category_column_ML = 0 To meta_column
                                                                        xml_column_name = file_column_name(category_column_ML, 0)
                                                                        xml_column_renamed = file_column_name(category_column_ML, 1)
                                                                        xml_column_value = file_column_name(category_column_ML, 2)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' from mdp_category_column where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                        "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                        "and " & random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(4):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        If webdata_rowcnt > 0 Then
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "update mdp_category_column set "
                                                                            sql_statement = sql_statement + "update_flag = '' "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                            "and column_name = '" + xml_column_renamed + "' " + _
                                                                                                            "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(5):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            mdp_log(product_id + ", Process Watch Folder", "Category column updated, Category = " + category_name + ", Column = " + xml_column_renamed + ".")
                                                                        Else
                                                                            Threading.Thread.Sleep(500)
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "insert into mdp_category_column "
                                                                            sql_statement = sql_statement + "(site_id, "
                                                                            sql_statement = sql_statement + "category_name, "
                                                                            sql_statement = sql_statement + "column_name, "
                                                                            sql_statement = sql_statement + "column_renamed,"
                                                                            sql_statement = sql_statement + "update_flag) "
                                                                            sql_statement = sql_statement + "select "
                                                                            sql_statement = sql_statement + "'[SID]',"
                                                                            sql_statement = sql_statement + "'" + category_name + "',"
                                                                            sql_statement = sql_statement + "'" + xml_column_renamed + "',"
                                                                            sql_statement = sql_statement + "'" + xml_column_name + "',"
                                                                            sql_statement = sql_statement + "''"
                                                                            sql_statement = sql_statement + "where" & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(6):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If
                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 030.")
                                                                            sql_statement = ""
                                                                            sql_statement = sql_statement + "SELECT count(*) as cnt,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND "
                                                                            sql_statement = sql_statement + "from mdp_category_column "
                                                                            sql_statement = sql_statement + "where site_id = '[SID]' "
                                                                            sql_statement = sql_statement + "and category_name = '" + category_name + "' "
                                                                            sql_statement = sql_statement + "and column_name = '" + xml_column_renamed + "' "
                                                                            sql_statement = sql_statement + "and column_renamed = '" + xml_column_name + "' "
                                                                            sql_statement = sql_statement + "and " & random_and_for_query()
                                                                            If log_sql_statements = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(7):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                            End If

                                                                            webdata_sql = sql_statement
                                                                            webdata.ShowDialog()
                                                                            Try
                                                                                If webdata_fields(1, get_column_id("cnt")) = 0 Then
                                                                                    error_file_ind = -1
                                                                                    mdp_log(product_id + ", Process Watch Folder", "CATEGORY COLUMN ADD FAILED / FILE ERROR = TRUE.")
                                                                                Else
                                                                                    mdp_log(product_id + ", Process Watch Folder", "Category column add successful.")
                                                                                End If
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(7g):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                            End Try
                                                                        End If
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 031.")
                                                                    Next
                                                                    Threading.Thread.Sleep(500)
                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "delete from mdp_category_column where site_id = '[SID]' and category_name = '" + category_name + "' " + _
                                                                                                    "and update_flag = 'X' " + _
                                                                                                    "and " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()

                                                                    ' SQL insert for 11/27/2013 - added table name so they can remove non-existent columns.

                                                                    sql_statement = ""
                                                                    sql_statement = sql_statement + "delete from mdp_document_meta where site_id = '[SID]' and row_id in ( "
                                                                    sql_statement = sql_statement + "SELECT DISTINCT TOP (100) PERCENT mdp_document_meta_1.row_id AS Expr1 "
                                                                    sql_statement = sql_statement + "FROM dbo.mdp_document AS mdp_document_1 INNER JOIN dbo.mdp_document_meta AS mdp_document_meta_1 ON mdp_document_1.site_id = mdp_document_meta_1.site_id AND mdp_document_1.file_name = mdp_document_meta_1.file_name "
                                                                    sql_statement = sql_statement + "WHERE mdp_document_1.category_name = '" + category_name + "' AND mdp_document_meta_1.site_id = '[SID]' "
                                                                    sql_statement = sql_statement + "AND (NOT (mdp_document_meta_1.column_name IN ( "
                                                                    sql_statement = sql_statement + "SELECT column_name FROM dbo.mdp_category_column WHERE site_id = '[SID]' AND category_name = '" + category_name + "' "
                                                                    sql_statement = sql_statement + "))) "
                                                                    sql_statement = sql_statement + ") "
                                                                    sql_statement = sql_statement + "AND " & random_and_for_query()
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()

                                                                    sql_statement = "delete dbo.mdp_view_display WHERE site_id = '[SID]' AND category_name = '" + category_name + "' and column_name NOT IN "
                                                                    sql_statement = sql_statement + "(SELECT column_name FROM dbo.mdp_category_column "
                                                                    sql_statement = sql_statement + "WHERE site_id = '[SID]' AND category_name = '" + category_name + "' AND " & random_and_for_query() & ")"
                                                                    webdata_sql = sql_statement
                                                                    webdata.ShowDialog()

                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 032.")
                                                                    Threading.Thread.Sleep(500)
                                                                    If error_file_ind = 0 Then
                                                                        Kill(i_watch_folder.Text + "\" + temp_xml_file)
                                                                        mdp_log(product_id + ", Process Watch Folder", "Meta Data XML file deleted:  " + i_watch_folder.Text + "\" + temp_xml_file + ".")
                                                                        Kill(i_watch_folder.Text + "\" + file_name)
                                                                        mdp_log(product_id + ", Process Watch Folder", "Source Document Deleted:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                    Else
                                                                        mdp_log(product_id + ", Process Watch Folder", "SOURCE FILE NOT DELETED DUE TO ERROR:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                    End If
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 033.")
                                                                Else
                                                                    mdp_log(product_id + ", Process Watch Folder", "INVALID REPOSITORY CONNECTION.")
                                                                End If

                                                            Case "DELETE"
                                                                mdp_log(product_id + ", Process Watch Folder", "DELETEing Document.")
                                                                mdp_document_row_id = -1
                                                                sql_statement = ""
                                                                sql_statement = sql_statement + "select row_id,'[" + Microsoft.VisualBasic.Now + "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_document where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                "and category_name = '" + category_name + "' " + _
                                                                                                "and owner = '" & QueryFileSecurity(i_watch_folder.Text + "\" + fi.Name) & "' " & _
                                                                                                "and " & random_and_for_query()
                                                                If log_sql_statements = -1 Then
                                                                    mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(8):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                End If
                                                                webdata_sql = sql_statement
                                                                webdata.ShowDialog()
                                                                If webdata_rowcnt > 0 Then
                                                                    Select Case ftp_type
                                                                        Case "BOX"
                                                                            storage_file_name = fi.Name
                                                                        Case "HOSTMONSTER"
                                                                            If Len(storage_account_id) > 0 Then
                                                                                If storage_account_id.Substring(0, 1) = "/" Then
                                                                                    storage_file_name = storage_account_id + fi.Name
                                                                                Else
                                                                                    storage_file_name = storage_account_id + "/" + fi.Name
                                                                                End If
                                                                            Else
                                                                                storage_file_name = storage_account_id + "/" + fi.Name
                                                                            End If
                                                                        Case "RACKSPACE"
                                                                            storage_file_name = fi.Name
                                                                    End Select

                                                                    ftp_exists = 0
                                                                    Select Case ftp_type
                                                                        Case "BOX"
                                                                        Case "HOSTMONSTER"
                                                                            objFTP.DeleteRemoteFile(storage_file_name)
                                                                            mdp_log(product_id + ", Process Watch Folder", "Document Deleted:  " + storage_file_name + ".")
                                                                            ' Verify that the file has been deleted
                                                                            ftp_file_list = objFTP.GetTextDirListing(storage_file_name)
                                                                            If ftp_file_list = "" Then
                                                                                ftp_exists = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Delete for " + storage_file_name + " is Confirmed.")
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Delete Error for " + storage_file_name + ".")
                                                                            End If
                                                                        Case "RACKSPACE"

                                                                            storage_creds = New UserCredentials(storage_userid, storage_api_key)
                                                                            storage_cfclient = New CF_Client()
                                                                            storage_rackconnection = New CF_Connection(storage_creds, storage_cfclient)
                                                                            storage_rackconnection.Authenticate()

                                                                            Dim delete_container As New CF_Container(storage_rackconnection, storage_cfclient, storage_container)
                                                                            delete_container.DeleteObject(fi.Name)

                                                                            mdp_log(product_id + ", Process Watch Folder", "Document Deleted:  " + fi.Name + ".")
                                                                            Try
                                                                                Dim objects As List(Of Dictionary(Of String, String)) = delete_container.GetObjectList(True)
                                                                                ftp_exists = -1
                                                                                For Each objects_name As Dictionary(Of String, String) In objects
                                                                                    If objects_name.Item("name") = fi.Name Then
                                                                                        ftp_exists = 0
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                            Catch ex As Exception
                                                                                error_file_ind = -1
                                                                                mdp_log(product_id + ", Process Watch Folder", "ERROR(8):  " + ex.ToString + " / FILE ERROR = TRUE.")
                                                                                ftp_exists = 0
                                                                            End Try
                                                                            If ftp_exists = -1 Then
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Delete for " + fi.Name + " is Confirmed.")
                                                                            Else
                                                                                mdp_log(product_id + ", Process Watch Folder", "Document Delete Error for " + fi.Name + ".")
                                                                            End If
                                                                    End Select

                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 001.")

                                                                    If ftp_exists = -1 And error_file_ind = 0 Then
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 002.")
                                                                        mdp_document_row_id = webdata_fields(webdata_rowcnt - 1, get_column_id("row_id"))
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "delete mdp_document where site_id = '[SID]' " + _
                                                                                                        "and file_name = '" + file_name + "' " + _
                                                                                                        "and category_name = '" + category_name + "' " + _
                                                                                                        "and owner = '" & QueryFileSecurity(i_watch_folder.Text + "\" + fi.Name) & "' and " & _
                                                                                                        random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(9):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document deleted, Category = " + category_name + ", File Name = " + file_name + ".")
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 003.")
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "delete mdp_document_meta where site_id = '[SID]' and file_name = '" + file_name + "' " + _
                                                                                                        "and document_id = " + mdp_document_row_id + " and " & _
                                                                                                        random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(10):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document meta deleted, File Name = " + file_name + ".")
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 004.")
                                                                        Threading.Thread.Sleep(500)
                                                                        sql_statement = ""
                                                                        sql_statement = sql_statement + "delete mdp_storage where site_id = '[SID]' " + _
                                                                                                        "and file_name = '" + file_name + "' and " & _
                                                                                                        random_and_for_query()
                                                                        If log_sql_statements = -1 Then
                                                                            mdp_log(product_id + ", Process Watch Folder", ">>>>>QUERY(11):  " + Replace(sql_statement, "mdp_", "table_name_"))
                                                                        End If

                                                                        webdata_sql = sql_statement
                                                                        webdata.ShowDialog()
                                                                        mdp_log(product_id + ", Process Watch Folder", "Document storage deleted, File Name = " + file_name + ".")
                                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 005.")
                                                                    End If
                                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 006.")
                                                                End If
                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 007.")

                                                                If error_file_ind = 0 Then
                                                                    Kill(i_watch_folder.Text + "\" + temp_xml_file)
                                                                    mdp_log(product_id + ", Process Watch Folder", "Meta Data XML file deleted:  " + i_watch_folder.Text + "\" + temp_xml_file + ".")
                                                                    Kill(i_watch_folder.Text + "\" + file_name)
                                                                    mdp_log(product_id + ", Process Watch Folder", "Source Document Deleted:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                Else
                                                                    mdp_log(product_id + ", Process Watch Folder", "SOURCE FILE NOT DELETED DUE TO ERROR:  " + i_watch_folder.Text + "\" + file_name + ".")
                                                                End If
                                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 008.")
                                                        End Select
                                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 009.")
                                                    End If
                                                    mdp_log(product_id + ", Process Watch Folder", "Location Check 010.")
                                                End If
                                                mdp_log(product_id + ", Process Watch Folder", "Location Check 011.")
                                            End If
                                            mdp_log(product_id + ", Process Watch Folder", "Location Check 012.")
                                        End If
                                        mdp_log(product_id + ", Process Watch Folder", "Location Check 013.")
                                    Catch ex As Exception
                                        mdp_log(product_id + ", Process Watch Folder", "Error(A):  " + ex.ToString)
                                    End Try
                                Next
                                mdp_log(product_id + ", Process Watch Folder", "Location Check 014.")

                                update_storage(i_site_id.Text)
                                mdp_log(product_id + ", Process Watch Folder", "Location Check 015.")

                                o_status.Items.Clear()
                                o_status.Refresh()
                            Catch ex As Exception
                                mdp_log(product_id + ", Process Watch Folder", "ERROR(9):  " + ex.ToString + ".")
                            End Try
                        Next
                    Next
                    Select Case ftp_type
                        Case "BOX"
                        Case "HOSTMONSTER"
                            Dim file_name_list(100000) As String
                            ftp_file_list = objFTP.GetTextDirListing(storage_account_id)
                            storage_file_list = ""
                            Try
                                file_name_list = Split(ftp_file_list, vbCrLf)
                                For list_ML = 1 To 99999
                                    If file_name_list(list_ML) = "" Then
                                        Exit For
                                    Else
                                        Try
                                            ftp_file_list = file_name_list(list_ML).Substring(62)
                                            If ftp_file_list <> "." And ftp_file_list <> ".." Then
                                                storage_file_list = storage_file_list + "'" + ftp_file_list + "',"
                                            End If
                                        Catch exx As Exception

                                        End Try
                                    End If
                                Next
                            Catch ex As Exception
                                mdp_log(product_id + ", Process Watch Folder", "ERROR(10a):  " + ex.ToString + ".")
                            End Try
                            Try
                                storage_file_list = storage_file_list.Substring(0, Len(storage_file_list) - 1)
                            Catch ex As Exception
                                mdp_log(product_id + ", Process Watch Folder", "ERROR(11):  " + ex.ToString + ".")
                            End Try
                            storage_file_list = storage_file_list.Replace("'", "''")

                            Threading.Thread.Sleep(500)
                            sql_statement = ""
                            sql_statement = sql_statement + "update mdp_site set current_file_list = '" + storage_file_list + "' where site_id = '[SID]' and " & random_and_for_query()
                            webdata_sql = sql_statement
                            webdata.ShowDialog()
                            objFTP.Disconnect()
                        Case "RACKSPACE"
                            storage_creds = New UserCredentials(storage_userid, storage_api_key)
                            storage_cfclient = New CF_Client()
                            storage_rackconnection = New CF_Connection(storage_creds, storage_cfclient)
                            storage_rackconnection.Authenticate()

                            Dim storage_cfcontainer As New CF_Container(storage_rackconnection, storage_cfclient, storage_container)
                            Dim storage_objectList As List(Of Dictionary(Of String, String)) = storage_cfcontainer.GetObjectList(True)

                            storage_file_list = ""
                            For Each object_file As Dictionary(Of String, String) In storage_objectList
                                storage_file_list = storage_file_list + "'" + object_file("name") + "',"
                            Next
                            Try
                                storage_file_list = storage_file_list.Substring(0, Len(storage_file_list) - 1)
                            Catch ex As Exception
                                mdp_log(product_id + ", Process Watch Folder", "ERROR(12):  " + ex.ToString + ".")
                            End Try
                            storage_file_list = storage_file_list.Replace("'", "''")

                            Threading.Thread.Sleep(500)
                            sql_statement = ""
                            sql_statement = sql_statement + "update mdp_site set current_file_list = '" + storage_file_list + "' where site_id = '[SID]' and " & random_and_for_query()
                            webdata_sql = sql_statement
                            webdata.ShowDialog()
                    End Select

                Else
                    'ftp connection failed.
                    Select Case ftp_type
                        Case "BOX"
                            mdp_log(product_id + ", Process Watch Folder(1)", "Box.com connection failed and no files uploaded to web site.")
                        Case "HOSTMONSTER"
                            mdp_log(product_id + ", Process Watch Folder(2)", "FTP connection failed and no files uploaded to web site.")
                            If Command() = "" Then
                                MsgBox("There is a problem connecting to the web site.  Please try to process the documents again.  If the problem persists, you can contact support.", MsgBoxStyle.OkOnly, "Web Site Connection Failure.")
                            End If
                        Case "RACKSPACE"
                            mdp_log(product_id + ", Process Watch Folder(3)", "FTP connection failed and no files uploaded to web site.")
                            If Command() = "" Then
                                MsgBox("There is a problem connecting to the web site.  Please try to process the documents again.  If the problem persists, you can contact support.", MsgBoxStyle.OkOnly, "Web Site Connection Failure.")
                            End If
                    End Select
                End If
            Else
                mdp_log(product_id + ", Process Watch Folder", "Account setup is not complete.  Pending administrative configuration.")
                If Command() = "" Then
                    MsgBox("You account setup is not complete for site id = '" + i_site_id.Text + "'.  You will receive an email when the setup process is complete.", vbSystemModal, "Setup Is Still In Progress")
                End If
            End If
        Else
            mdp_log(product_id + ", Process Watch Folder", "NO DOCUMENTS IN FOLDER.")
        End If
        If Command() = "" Or cmd_source = "fsca" Then
            If new_view_created = -1 Then
                mdp_log(product_id + ", Process Watch Folder", "New view has been created.")
                frmNewView.ShowDialog()
            End If
        End If

        o_status.Items.Clear()
        o_status.Refresh()
        mdp_log(product_id + ", Process Watch Folder", "Routine End.")

    End Sub

End Class
