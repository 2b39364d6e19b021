' Refreshes Box.com account details shown on the form, records a site's storage total for the
' current month, and reads a file's owner name. get_box_file_list copies the text boxes into form
' fields, runs BoxSync.GetFolderStructureApp.Program.Main, and then shows the fields that call
' left behind. update_storage runs each query by setting webdata_sql and showing the webdata
' dialog, then reads webdata_rowcnt and webdata_fields. Errors are logged through mdp_log instead
' of being raised.
Imports System.IO
Partial Public Class frmMainPage


    Private Sub get_box_file_list()
        Try
            Me.o_box_account_files.Items.Clear()
            Me.o_box_account_files.Refresh()
            Me.box_password = Me.o_box_password.Text
            Me.box_login = Me.o_box_login.Text
            Me.box_api_key = Me.o_box_api_key.Text
            Me.o_box_authorization_ticket.Text = ""
            Me.o_box_authorization_ticket.Refresh()
            ' Clearing these before Main runs means the checks below only see a folder id or
            ' ticket set during this call.
            Me.box_mydocpublisher_folder_id = ""
            Me.o_box_mydocpublisher_folder_id.Text = ""
            Me.box_authorization_ticket = ""
            BoxSync.GetFolderStructureApp.Program.Main()
            ' The form is filled only when the invalid flag is zero and a folder id was found.
            ' Otherwise a message is logged and the cleared boxes stay empty.
            If Me.box_account_invalid_sw = 0 Then
                If Me.box_mydocpublisher_folder_id <> "" Then
                    Me.o_box_login.Text = Me.box_login
                    Me.o_box_password.Text = Me.box_password
                    Me.o_box_account_disk_available.Text = Me.box_account_disk_available
                    Me.o_box_account_disk_used.Text = Me.box_account_disk_used
                    Me.o_box_authorization_ticket.Text = Me.box_authorization_ticket
                    Me.o_box_mydocpublisher_folder_id.Text = Me.box_mydocpublisher_folder_id

                Else
                    mdp_log(product_id & ", Get box File List", "The required 'MyDocPublisher' folder is missing from your Box.com account.")
                End If
            Else
                mdp_log(product_id & ", Get box File List", "Invalid Box.com account information.")
            End If



        Catch ex As Exception
            mdp_log(product_id & ", Get box File List", "ERROR:  " & ex.ToString)
        End Try
    End Sub
    Private Sub update_storage(ByVal site_id)
        Try
            Dim existing_bytes As Long
            ' Sums file_size over the site's mdp_storage rows. The result is read from row 1 of
            ' webdata_fields.
            Dim sql As String = "select SUM(file_size) AS total_bytes," & "'[" & Now & "]' as ROWDATE,'[ROWEND]' FROM mdp_storage WHERE site_id = '[SID]' and " & random_and_for_query()
            webdata_sql = sql
            webdata.ShowDialog()
            If webdata_rowcnt > 0 Then
                ' With no rows existing_bytes stays 0. Totals are read as Long, so sites storing
                ' more than 2,147,483,647 bytes are written too.
                existing_bytes = CLng(webdata_fields(1, get_column_id("total_bytes")))
            End If
            ' year_month is built without zero padding, so the third month gives "<year>-3". The
            ' update and insert below must build it the same way.
            sql = "SELECT storage,'[" & Now & "]' as ROWDATE,'[ROWEND]' FROM mdp_bandwidth_and_storage WHERE " & _
            "site_id = '[SID]' AND (year_month = '" & Year(Now) & "-" & Month(Now) & "') and " & random_and_for_query()
            webdata_sql = sql
            webdata.ShowDialog()
            If webdata_rowcnt > 0 Then
                Dim storage_database_bytes As Long
                storage_database_bytes = CLng(webdata_fields(1, get_column_id("storage")))
                ' The stored value can only go up. With 5,000 summed bytes and 4,000 stored, it
                ' becomes 5,000. With 3,000 summed bytes, 4,000 is kept.
                If existing_bytes > storage_database_bytes Then
                    System.Threading.Thread.Sleep(500)
                    sql = "update mdp_bandwidth_and_storage set "
                    sql = sql & "storage = '" & existing_bytes & "'"
                    sql = sql & "WHERE site_id = '[SID]' AND (year_month = '" & Year(Now) & "-" & Month(Now) & "') and " & random_and_for_query()
                    webdata_sql = sql
                    webdata.ShowDialog()
                Else
                End If
            Else
                ' This month has no row yet, so one is inserted with the current total, which is 0
                ' if no files were summed.
                System.Threading.Thread.Sleep(500)
                sql = "insert into mdp_bandwidth_and_storage (site_id, year_month, storage) "
                sql = sql & "select "
                sql = sql & "'[SID]',"
                sql = sql & "'" & Year(Now) & "-" & Month(Now) & "',"
                sql = sql & "'" & existing_bytes & "'"
                sql = sql & "where" & random_and_for_query()
                webdata_sql = sql
                webdata.ShowDialog()
            End If
        Catch ex As Exception
            mdp_log(product_id & ", Update Storage", "ERROR:  " & ex.ToString)
        End Try

    End Sub
    Function QueryFileSecurity(ByVal fileName As String)
        Try
            Dim strUser As String = File.GetAccessControl(fileName) _
                      .GetOwner(GetType(System.Security.Principal.NTAccount)).Value
            ' InStr is 1-based and Substring is 0-based, so starting at InStr skips the backslash.
            ' "DOMAIN\bob" gives InStr 7 and Len 10, so Substring(7, 3) returns "bob". With no
            ' backslash, InStr is 0 and the whole name is returned.
            strUser = strUser.Substring(InStr(strUser, "\"), Len(strUser) - InStr(strUser, "\"))
            Return strUser
        Catch ex As Exception
            mdp_log(product_id & ", File Security", "ERROR:  " & ex.ToString)
            ' After logging, the function returns Nothing.
            Exit Function
        End Try

    End Function


End Class
