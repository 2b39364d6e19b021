' Reads saved site accounts from an XML configuration file, filling the site ID list and returning
' a site's name and decrypted user ID and password. It also checks and claims this computer's
' DSHUTTLE licence seat. Every query goes through shared state: webdata_sql and webdata_parameters
' are set first, then webdata.ShowDialog runs the query, and the results are read from
' webdata_rowcnt and webdata_fields. Any query that uses @ parameters needs set_license_parameters
' called before its ShowDialog.
Partial Public Class frmMainPage

    Public log_sql_statements As Integer = 0
    Public ftp_server As String = ""
    Public ftp_userid As String = ""
    Public ftp_password As String = ""

    Public cmd_user_id As String = ""
    Public cmd_password As String = ""
    Public cmd_site_id As String = ""
    Public cmd_security_code As String = ""
    Public cmd_source As String = ""
    Public cmd_instruction As String = ""

    ''' <summary>
    ''' The licence that get_license_info reads at login: its type, its expiry date and the answer
    ''' ("OK", "NOTLICENSED" or "MAXCOUNT").
    ''' </summary>
    Private license_type As String = ""
    ''' <summary>
    ''' The ByRef parameters of get_license_info have these same names and hide these fields inside
    ''' that method, so it writes only through the arguments it is given.
    ''' </summary>
    Private license_expiration_date As Date
    Private license_sw As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Saved Account Methods"

    Private Sub get_site_id_list(ByVal config_path As String)
        'COMMENTS: FILL THE SITE ID LIST WITH THE SITE_ID OF EACH ACCOUNT IN THE CONFIGURATION FILE.
        Dim DS_XML As New System.Xml.XmlDocument
        Dim site_id As String = i_site_id.Text
        '-
        Try
            ' Load comes before Clear, so a missing or malformed file leaves the old items in
            ' place and only logs the error.
            DS_XML.Load(config_path)
            i_site_id.Items.Clear()
            ' Site IDs are added in document order, and duplicates are kept.
            For Each DS_Site_ID As System.Xml.XmlNode In DS_XML.SelectNodes("/Configuration/Account/Site_ID")
                i_site_id.Items.Add(DS_Site_ID.InnerText)
            Next
            ' Typing in the list is kept across the reload because Text is saved before Clear and
            ' put back here.
            If i_site_id.Text <> site_id Then i_site_id.Text = site_id
        Catch ex As Exception
            mdp_log(product_id & ", Get Site ID List", "ERROR:  " & ex.Message)
        End Try
    End Sub

    Private Sub get_user_id_and_password(ByVal site_id As String, ByRef siteName As String, ByRef userId As String, ByRef passWord As String)
        'COMMENTS: HAND BACK THE SITE NAME AND THE DECRYPTED USER ID AND PASSWORD SAVED FOR THE SITE.
        Dim DS_XML As New System.Xml.XmlDocument
        '-
        siteName = ""
        userId = ""
        passWord = ""
        Try
            DS_XML.Load(Application.StartupPath & "\MDPDSconfig.xml")
            For Each DS_Account As System.Xml.XmlNode In DS_XML.SelectNodes("/Configuration/Account")
                ' The loop does not stop at the first match, so if a site ID appears twice the
                ' last account wins. If an Account has no Site_ID child, the lookup returns
                ' Nothing, InnerText throws, and the search ends in the Catch.
                If DS_Account.SelectSingleNode("Site_ID").InnerText = site_id Then
                    siteName = DS_Account.SelectSingleNode("Site_Name").InnerText
                    userId = RijndaelSimple.Decrypt(DS_Account.SelectSingleNode("User_ID").InnerText, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                    passWord = RijndaelSimple.Decrypt(DS_Account.SelectSingleNode("User_Password").InnerText, RijndaelSimple.passPhrase, RijndaelSimple.saltValue, RijndaelSimple.hashAlgorithm, RijndaelSimple.passwordIterations, RijndaelSimple.initVector, RijndaelSimple.keySize)
                End If
            Next
        Catch ex As Exception
            mdp_log(product_id & ", Get User ID And Password", "ERROR:  " & ex.Message)
        End Try
    End Sub

    Private Sub initialize_objects()
        'COMMENTS: THE START STATE THAT THE HANDLERS LATER TOGGLE.
        b_folder_monitor_on_2.Visible = True
        b_folder_monitor_off_2.Visible = False
        b_deactivate_2.Visible = False
        b_deactivate_2_disabled.Visible = True
    End Sub

    Private Function validate_folder_selection(ByVal path As String) As Boolean
        'COMMENTS: AN EXISTING FOLDER; A CANCELLED DIALOG HANDS BACK AN EMPTY PATH.
        Return path <> "" AndAlso System.IO.Directory.Exists(path)
    End Function

#End Region

#Region "License Methods"

    Private Sub get_license_info(ByRef license_type As String, ByRef license_expiration_date As Date, ByRef license_sw As String)
        'COMMENTS: THIS COMPUTER'S SEAT OF THE SITE ACCOUNT'S DSHUTTLE LICENCE, TAKEN WHILE ONE IS LEFT.
        Dim account_id As String
        '-
        mdp_log(product_id & ", License Info", "Routine Begin.")
        ' These are the defaults if either query returns no rows: the type is empty, the answer is
        ' NOTLICENSED, and the expiry date is left untouched.
        license_type = ""
        license_sw = "NOTLICENSED"
        webdata_sql = "select account_id,'[" & Now() & "]' as ROWDATE,'[ROWEND]' as ROWEND from mdp_site where site_id = '[SID]' and " & random_and_for_query()
        webdata.ShowDialog()
        If webdata_rowcnt > 0 Then
            ' Row 1 is the first result row, and the column index is looked up by name.
            account_id = webdata_fields(1, get_column_id("account_id"))
            webdata_sql = "select license_type, license_count, expiration_date, " & _
                          "(select count(*) from mdp_license where account_id = @account_id and product_id = 'DSHUTTLE') as seats_used, " & _
                          "(select count(*) from mdp_license where account_id = @account_id and product_id = 'DSHUTTLE' " & _
                          "and computer_id = @computer_id and license_id = @license_id) as this_seat " & _
                          "from mdp_product_license where account_id = @account_id and product_id = 'DSHUTTLE' and " & random_and_for_query()
            Call set_license_parameters(account_id)
            webdata.ShowDialog()
            If webdata_rowcnt > 0 Then
                license_type = webdata_fields(1, get_column_id("license_type"))
                license_expiration_date = CDate(webdata_fields(1, get_column_id("expiration_date")))
                ' A seat already held by this computer and user answers OK without using a new
                ' one. Otherwise a seat is taken only while the account has spare capacity. For
                ' example, with license_count 5 and seats_used 4, a row is inserted and the answer
                ' is OK. With seats_used 5, the answer is MAXCOUNT.
                If CInt(webdata_fields(1, get_column_id("this_seat"))) > 0 Then
                    license_sw = "OK"
                ElseIf CInt(webdata_fields(1, get_column_id("seats_used"))) < CInt(webdata_fields(1, get_column_id("license_count"))) Then
                    webdata_sql = "insert into mdp_license (account_id, computer_id, product_id, license_id) " & _
                                  "select @account_id, @computer_id, 'DSHUTTLE', @license_id where " & random_and_for_query()
                    ' The parameters are set again before the insert is sent.
                    Call set_license_parameters(account_id)
                    webdata.ShowDialog()
                    license_sw = "OK"
                Else
                    license_sw = "MAXCOUNT"
                End If
            End If
        End If
        mdp_log(product_id & ", License Info", "License = " & license_sw & ".")
    End Sub

    Private Sub set_license_parameters(ByVal account_id As String)
        'THE SEAT OF THIS COMPUTER AND USER, AS DEACTIVATE_LICENSE REMOVES IT.
        webdata_parameters("account_id") = account_id
        ' A seat is keyed on machine name plus user name. The same user on another machine, or
        ' another user on this one, needs its own seat.
        webdata_parameters("computer_id") = Environment.MachineName
        webdata_parameters("license_id") = Environment.UserName
    End Sub

#End Region
End Class
