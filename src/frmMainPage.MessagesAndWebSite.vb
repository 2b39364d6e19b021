Partial Public Class frmMainPage

    ''' <summary>
    ''' Gathers the active message rows with an empty product_id for the SYSTEM scope and this site,
    ''' shows them in one alert, and returns False when a SYSTEM row asks for lockout, True
    ''' otherwise. Being declared without an As clause, it returns an Object holding a Boolean.
    ''' </summary>
    Private Function user_message()
        Dim a_user_message As String

        ' Each SELECT here adds the current time as ROWDATE and a fixed ROWEND column, and closes
        ' with the clause from random_and_for_query(). The [SID] token stays in the text unchanged
        ' as far as this method goes.
        Dim message_sql As String = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_user_message where site_id in ('SYSTEM','[SID]') and active = 'Y' and product_id = '' and " & random_and_for_query()
        Dim repeating As String
        Dim site_id As String
        Dim user_lockout As String
        Dim log_message As String
        ' Rows come back sorted by site_id descending, and the checks after the loop depend on
        ' which row ends up last in that order.
        message_sql = message_sql & " order by site_id desc"
        ' The query is passed through webdata_sql. After ShowDialog returns, the results are read
        ' from webdata_fields and webdata_rowcnt.
        webdata_sql = message_sql
        webdata.ShowDialog()
        Dim lockout As Integer = 0
        Dim service_message As String = ""
        Dim a_user_id As String
        log_message = ""

        Dim rowcnt As Integer
        ' The loop visits indexes 1 through webdata_rowcnt - 1. For example, webdata_rowcnt = 3
        ' reads rows 1 and 2, and a value of 1 or less skips the loop, so the method returns True
        ' and shows nothing.
        For rowcnt = 1 To webdata_rowcnt - 1
            a_user_message = webdata_fields(rowcnt, get_column_id("message"))
            user_lockout = webdata_fields(rowcnt, get_column_id("user_lockout"))
            site_id = webdata_fields(rowcnt, get_column_id("site_id"))
            a_user_id = webdata_fields(rowcnt, get_column_id("user_id"))
            repeating = webdata_fields(rowcnt, get_column_id("repeating"))
            ' Each SYSTEM row overwrites lockout, so the last SYSTEM row decides it. With rows Y
            ' then N, lockout ends at 0. Site rows never touch lockout.
            If site_id = "SYSTEM" Then
                If user_lockout = "Y" Then
                    lockout = -1
                Else
                    lockout = 0
                End If
                service_message = service_message & "SERVICE MESSAGE" & vbCrLf & a_user_message & vbCrLf & vbCrLf
                log_message = log_message & " - " & a_user_message
            Else
                ' A site row after any earlier text gets a separator line first, which sets site
                ' messages apart from the SERVICE MESSAGE blocks above them.
                If service_message <> "" Then
                    service_message = service_message & "_____________" & vbCrLf & vbCrLf
                End If
                service_message = service_message & a_user_message & vbCrLf
                log_message = log_message & " - " & a_user_message
            End If
        Next
        ' display message
        If service_message <> "" Then
            ' The alert and the log entry appear only when the program was started with no
            ' command-line arguments. The lockout result and the deactivation below do not depend
            ' on this.
            If Command() = "" Then
                mdp_log(product_id & ", User Message", log_message)
                MsgBox(service_message, MsgBoxStyle.Exclamation, "Service Alert")
            End If
            ' site_id and repeating still hold the values of the last row the loop read, not of
            ' every row.
            If site_id <> "SYSTEM" Then
                ' A repeating last row is left active. Otherwise a single UPDATE clears every
                ' non-repeating, empty-product message for this site, not just the one shown.
                If repeating = "Y" Then
                Else
                    'remove the message
                    message_sql = "update mdp_user_message set active = 'N' "
                    message_sql = message_sql & "where site_id = '[SID]' "
                    message_sql = message_sql & "and product_id = '' and repeating <> 'Y' "
                    message_sql = message_sql & "and " & random_and_for_query()
                    webdata_sql = message_sql
                    webdata.ShowDialog()
                End If
            End If
        End If

        ' Maps the -1 flag to False, which callers can read as "block the user".
        If lockout = -1 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks for a newer release and returns False only when the message row asks for lockout and
    ''' the running version is older. With no command-line arguments it also shows an update notice.
    ''' </summary>
    Private Function software_message()
        Dim a_software_version As String
        ' Same message lookup as user_message, but limited to the DSHUTTLE product_id.
        Dim message_sql As String = "SELECT *,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_user_message where site_id in ('SYSTEM','[SID]') and active = 'Y' and product_id = 'DSHUTTLE' and " & random_and_for_query()
        message_sql = message_sql & " order by site_id desc"
        webdata_sql = message_sql
        webdata.ShowDialog()

        Dim lockout As Integer = 0
        Dim service_message As String = ""
        Dim a_software_message As String = ""
        ' With no rows, nothing is compared and the method returns True.
        If webdata_rowcnt > 0 Then
            ' Only row 1 is used, so its user_lockout, site_id and repeating govern the whole
            ' check.
            a_software_version = webdata_fields(1, get_column_id("message"))
            Dim user_lockout As String = webdata_fields(1, get_column_id("user_lockout"))
            Dim site_id As String = webdata_fields(1, get_column_id("site_id"))
            Dim user_id As String = webdata_fields(1, get_column_id("user_id"))
            Dim repeating As String = webdata_fields(1, get_column_id("repeating"))

            Dim new_major As String
            Dim new_minor As String
            Dim new_revision As String
            Dim version_lockout As Integer
            ' A second query joins the message table to the product table to get the active
            ' DSHUTTLE version numbers. Row 1 of that result is read with no row-count check.
            message_sql = "SELECT dbo.mdp_product.product_name, dbo.mdp_product.version_major, dbo.mdp_product.version_minor, dbo.mdp_product.version_revision, dbo.mdp_product.release_date, dbo.mdp_product.release_type, dbo.mdp_product.active,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
            message_sql = message_sql & "FROM dbo.mdp_user_message INNER JOIN dbo.mdp_product ON dbo.mdp_user_message.product_id = dbo.mdp_product.product_id "
            message_sql = message_sql & "WHERE     (dbo.mdp_product.product_id = 'DSHUTTLE') and (dbo.mdp_product.active = 'Y') and "
            message_sql = message_sql & random_and_for_query()
            webdata_sql = message_sql
            webdata.ShowDialog()
            ' The revision is read here, but only major and minor take part in the comparison
            ' below.
            new_major = webdata_fields(1, get_column_id("version_major"))
            new_minor = webdata_fields(1, get_column_id("version_minor"))
            new_revision = webdata_fields(1, get_column_id("version_revision"))

            version_lockout = 0

            ' A newer major, or the same major with a newer minor, flags an upgrade. For example,
            ' running 2.3 against 2.5 gives -1, while running 3.0 against 2.9 leaves 0.
            If My.Application.Info.Version.Major < new_major Then
                version_lockout = -1
            ElseIf My.Application.Info.Version.Major = new_major And My.Application.Info.Version.Minor < new_minor Then
                version_lockout = -1
            End If

            ' display message
            If version_lockout = -1 Then
                ' When arguments are present, no notice is built and lockout stays 0, so the
                ' method returns True even when an upgrade is flagged.
                If Command() = "" Then
                    a_software_message = "A New Software Version Is Now Available" & vbCrLf & vbCrLf
                    a_software_message = a_software_message & "Version " & new_major & "." & new_minor & " is currently available for download on www.RalneTra.com." & vbCrLf & vbCrLf
                    ' Only "Y" causes a lockout and adds the warning text and the log entry. Any
                    ' other value still shows the notice.
                    If user_lockout = "Y" Then
                        lockout = -1
                        a_software_message = a_software_message & "You will not be able to log back in with this application until the new version is upgraded.  This is due to added functionality that requires the new version."
                        mdp_log(product_id & ", User Message", "New version required before using this application again.")
                    Else
                        lockout = 0
                    End If
                    MsgBox(a_software_message, MsgBoxStyle.Exclamation, "New Software Update")
                    ' Only an explicit "N" deactivates the site's active DSHUTTLE messages, so a
                    ' value other than "Y" or "N" keeps the notice coming back.
                    If user_lockout = "N" Then
                        'remove the message
                        message_sql = "update mdp_user_message set active = 'N' "
                        message_sql = message_sql & "where site_id = '[SID]' "
                        message_sql = message_sql & "and product_id = 'DSHUTTLE' "
                        message_sql = message_sql & "and active = 'Y' "
                        message_sql = message_sql & "and " & random_and_for_query()
                        webdata_sql = message_sql
                        webdata.ShowDialog()
                    End If
                End If
            End If
        End If

        ' False is returned only from the path where user_lockout was "Y" and an upgrade was
        ' flagged.
        If lockout = -1 Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub b_deactivate_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_deactivate_2.Click
        Call deactivate_license()
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, looks up the site's account_id and deletes this machine and user's
    ''' license row and client folder row. It then hides the account tabs and details the same way a
    ''' credential change does.
    ''' </summary>
    Private Sub deactivate_license()
        ' Marks the button as busy. The normal color is restored at the end on every path,
        ' including No, Cancel and a failed lookup.
        b_deactivate.BackColor = button_background_updated
        Dim result As MsgBoxResult
        Dim my_account_id As String
        ' Only Yes continues. No and Cancel both leave everything untouched.
        result = MsgBox("Are you sure you want to deactivate this license?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.SystemModal, "Deactivate License")
        If result = MsgBoxResult.Yes Then
            Dim message_sql As String
            message_sql = "SELECT account_id,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND "
            message_sql = message_sql & "from mdp_site "
            message_sql = message_sql & "where site_id = '[SID]' "
            message_sql = message_sql & "and " & random_and_for_query()
            'this query should get the account_id for the site_id = [SID]
            webdata_sql = message_sql
            webdata.ShowDialog()
            ' If the account lookup returns no rows, nothing is deleted and the UI stays as it
            ' was.
            If webdata_rowcnt > 0 Then
                my_account_id = webdata_fields(1, get_column_id("account_id"))
                ' Waits half a second before each of the two delete statements.
                System.Threading.Thread.Sleep(500)
                message_sql = "delete mdp_license "
                ' Every value built into the SQL has its single quotes doubled so it stays inside
                ' its string literal. The license row is matched on account, machine name, product
                ' and Windows user name.
                message_sql = message_sql & "where account_id = '" & Replace(my_account_id, "'", "''") & "' "
                message_sql = message_sql & "and computer_id = '" & Replace(Environment.MachineName.ToString, "'", "''") & "' "
                message_sql = message_sql & "and product_id = 'DSHUTTLE' "
                message_sql = message_sql & "and license_id = '" & Replace(Environment.UserName.ToString, "'", "''") & "' "
                message_sql = message_sql & "and " & random_and_for_query()
                webdata_sql = message_sql
                webdata.ShowDialog()
                System.Threading.Thread.Sleep(500)
                ' The folder row is matched on site, machine name and Windows user name rather
                ' than on account.
                message_sql = "delete mdp_client_folder "
                message_sql = message_sql & "where site_id = '[SID]' "
                message_sql = message_sql & "and computer_id = '" & Replace(Environment.MachineName.ToString, "'", "''") & "' "
                message_sql = message_sql & "and client_application = 'DSHUTTLE' "
                message_sql = message_sql & "and security_id = '" & Replace(Environment.UserName.ToString, "'", "''") & "' "
                message_sql = message_sql & "and " & random_and_for_query()
                webdata_sql = message_sql
                webdata.ShowDialog()
                ' Removing the tab pages and swapping b_deactivate_2 for its disabled copy also
                ' stops b_deactivate_Click from running this method again.
                o_tabs.TabPages.Remove(process_documents_tab)
                o_tabs.TabPages.Remove(web_site_tab)
                l_account_info.Visible = False
                l_name.Visible = False
                i_name.Visible = False
                b_deactivate_2.Visible = False
                b_deactivate_2_disabled.Visible = True
            End If
        End If
        b_deactivate.BackColor = button_background_normal
    End Sub

    Private Sub b_send_password_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_send_password_2.Click
        ' The password page opens only when webdata_url equals this exact query address. Any other
        ' address, including a local one, only shows a development-mode notice.
        If webdata_url = "http://www.PriveLio.com/dbquery/dbquery_mdp.aspx" Then
            If i_account_id.Text <> "" Then
                ' These two specific site ids open a different page that takes no address
                ' parameter.
                If i_site_id.Text = "802682405" Or i_site_id.Text = "741291070" Then
                    System.Diagnostics.Process.Start("http://www.PriveLio.com/senddemoaccount.aspx")
                Else
                    ' The email address is escaped with Uri.EscapeDataString, and the whole
                    ' address is wrapped in double quotes before it is handed to Process.Start.
                    System.Diagnostics.Process.Start("""http://www.PriveLio.com/sendpw.aspx?b_submit=Y&email_address=" & Uri.EscapeDataString(i_account_id.Text) & """")
                End If
            Else
                MsgBox("To request your password, you must enter a valid PriveLio email Address.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, "Email Address Required")
            End If
        Else
            MsgBox("In development mode.")
        End If
    End Sub

    Private Sub b_web_site_my_account_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_my_account.Click
        ' Packs site id, account id, password and target page into one pipe-separated string. It
        ' then encrypts the string with the shared RijndaelSimple settings and passes the result
        ' to launch_web_page as the auto-login query.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/myaccount.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

        Call launch_web_page(querystring)
    End Sub

    Private Sub b_web_site_account_status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_account_status.Click
        ' Same packing and encryption, aimed at the account status page.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/account_status.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub

    Private Sub b_web_site_billing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_billing.Click
        ' Same packing, aimed at the billing page.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/billing.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub


    Private Sub b_web_site_view_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_view_list.Click
        ' Same packing, aimed at the view list page.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/view_list.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub

    Private Sub b_web_site_document_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_document_list.Click
        ' Same packing, aimed at the document page.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/document.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub


    Private Sub b_web_site_myaccount_contributor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_myaccount_contributor.Click
        ' Contributor copy of the my-account handler, identical apart from the button it handles.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/myaccount.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)

        Call launch_web_page(querystring)
    End Sub

    Private Sub b_web_site_account_status_contributor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_account_status_contributor.Click
        ' Contributor copy of the account status handler, with the same packed fields and target.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/account_status.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub


    Private Sub b_web_site_view_list_contributor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_web_site_view_list_contributor.Click
        ' Contributor copy of the view list handler.
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/view_list.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub

    ''' <summary>
    ''' Picks the local auto-login page when webdata_url contains "localhost" in any letter case,
    ''' and otherwise the public site's page. The query string is appended after "?" exactly as
    ''' given.
    ''' </summary>
    Public Sub launch_web_page(ByVal querystring)
        ' LCase makes the match case-insensitive, so "LocalHost" also selects the local page.
        If InStr(LCase(webdata_url), "localhost") > 0 Then
            System.Diagnostics.Process.Start("http://localhost:7749/admin/autologin.aspx?" & querystring)
        Else
            System.Diagnostics.Process.Start("https://www.RalneTra.com/admin/autologin.aspx?" & querystring)
        End If
    End Sub

    ''' <summary>
    ''' Reacts to an edited account id once focus leaves the box. Because of the flag, the UI is
    ''' locked only when the text really changed.
    ''' </summary>
    Private Sub i_account_id_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_account_id.LostFocus
        ' Editing credentials hides the tabs and account details that a successful login showed,
        ' so stale data cannot be used with new credentials.
        If o_login_credentials_changed.Checked = True Then
            o_tabs.TabPages.Remove(process_documents_tab)
            o_tabs.TabPages.Remove(web_site_tab)
            l_account_info.Visible = False
            l_name.Visible = False
            i_name.Visible = False
            b_deactivate_2.Visible = False
            b_deactivate_2_disabled.Visible = True
        End If
        ' The flag is cleared on every exit, so the next edit must set it again before another
        ' lock happens.
        o_login_credentials_changed.Checked = False
    End Sub

    Private Sub i_account_id_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_account_id.TextChanged
        ' Any keystroke marks the credentials as changed. The LostFocus handlers act on this flag.
        o_login_credentials_changed.Checked = True
    End Sub

    Private Sub i_account_password_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_account_password.LostFocus
        If o_login_credentials_changed.Checked = True Then
            o_tabs.TabPages.Remove(process_documents_tab)
            o_tabs.TabPages.Remove(web_site_tab)
            l_account_info.Visible = False
            l_name.Visible = False
            i_name.Visible = False
            b_deactivate_2.Visible = False
            b_deactivate_2_disabled.Visible = True
        End If
        o_login_credentials_changed.Checked = False
    End Sub

    Private Sub i_account_password_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_account_password.TextChanged
        o_login_credentials_changed.Checked = True
    End Sub

    ''' <summary>
    ''' The site id has no LostFocus handler of its own, so a change here takes effect the next time
    ''' the account id or password box loses focus.
    ''' </summary>
    Private Sub i_site_id_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles i_site_id.TextChanged
        o_login_credentials_changed.Checked = True
    End Sub

    ''' <summary>
    ''' Opens the billing page through the same encrypted auto-login string. This handler has no
    ''' Handles clause.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/billing.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub

    ''' <summary>
    ''' Opens the document page the same way. It also has no Handles clause.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim querystring As String = i_site_id.Text & "|" & i_account_id.Text & "|" & i_account_password.Text & "|" & "/admin/document.aspx"
        querystring = RijndaelSimple.Encrypt(querystring, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
        Call launch_web_page(querystring)
    End Sub

    ''' <summary>
    ''' Acts only while b_deactivate_2 is visible, which is false after a deactivation or a
    ''' credential change until something shows it again.
    ''' </summary>
    Private Sub b_deactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_deactivate.Click
        If b_deactivate_2.Visible = True Then
            Call deactivate_license()
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the second login button's handler with the same sender and arguments.
    ''' </summary>
    Private Sub b_login_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_login.Click
        Call b_login_2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Forwards to b_send_password_2_Click, so both password buttons follow the same address
    ''' checks.
    ''' </summary>
    Private Sub b_send_password_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_send_password.Click
        Call b_send_password_2_Click(sender, e)
    End Sub

    Private Sub p_process_documents_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles p_process_documents.Paint

    End Sub

    Private Sub b_box_account_validation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

End Class
