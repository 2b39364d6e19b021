Partial Class frmMainPage

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainPage))
        Me.o_tabs = New System.Windows.Forms.TabControl()
        Me.o_tabs_process_documents = New System.Windows.Forms.TabPage()
        Me.p_process_documents = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.l_turn_folder_monitoring_on = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.i_monitor_interval = New System.Windows.Forms.ComboBox()
        Me.b_folder_monitor_on_2 = New System.Windows.Forms.PictureBox()
        Me.b_folder_monitor_off_2 = New System.Windows.Forms.PictureBox()
        Me.b_folder_monitor = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.b_process_manual_2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.b_process_manual = New System.Windows.Forms.Button()
        Me.o_tabs_web_site = New System.Windows.Forms.TabPage()
        Me.p_web_site_contributor = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.b_web_site_view_list_contributor = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.b_web_site_account_status_contributor = New System.Windows.Forms.Button()
        Me.b_web_site_myaccount_contributor = New System.Windows.Forms.Button()
        Me.p_web_site_administrator = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.o_web_site_site_management = New System.Windows.Forms.GroupBox()
        Me.b_web_site_document_list = New System.Windows.Forms.Button()
        Me.b_web_site_view_list = New System.Windows.Forms.Button()
        Me.o_web_site_account_web_pages = New System.Windows.Forms.GroupBox()
        Me.b_web_site_account_status = New System.Windows.Forms.Button()
        Me.b_web_site_billing = New System.Windows.Forms.Button()
        Me.b_web_site_my_account = New System.Windows.Forms.Button()
        Me.o_tabs_login = New System.Windows.Forms.TabPage()
        Me.p_login = New System.Windows.Forms.Panel()
        Me.l_site_name = New System.Windows.Forms.Label()
        Me.b_deactivate_2_disabled = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.l_license_error = New System.Windows.Forms.Label()
        Me.b_send_password_2 = New System.Windows.Forms.PictureBox()
        Me.b_send_password = New System.Windows.Forms.Button()
        Me.b_deactivate_2 = New System.Windows.Forms.PictureBox()
        Me.b_deactivate = New System.Windows.Forms.Button()
        Me.b_login_2 = New System.Windows.Forms.PictureBox()
        Me.l_account_info = New System.Windows.Forms.Label()
        Me.b_login = New System.Windows.Forms.Button()
        Me.i_account_id = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.i_name = New System.Windows.Forms.TextBox()
        Me.i_account_password = New System.Windows.Forms.TextBox()
        Me.l_name = New System.Windows.Forms.Label()
        Me.i_site_id = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.b_refresh_count = New System.Windows.Forms.Button()
        Me.i_queue = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.o_tabs_setup = New System.Windows.Forms.TabPage()
        Me.p_setup = New System.Windows.Forms.Panel()
        Me.b_setup_update = New System.Windows.Forms.Button()
        Me.i_watch_folder = New System.Windows.Forms.TextBox()
        Me.b_watch_folder = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.o_previous_watch_folder = New System.Windows.Forms.TextBox()
        Me.o_status = New System.Windows.Forms.StatusStrip()
        Me.t_folder_monitor = New System.Windows.Forms.Timer(Me.components)
        Me.o_watch_folder_list = New System.Windows.Forms.ComboBox()
        Me.o_permission_level = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.o_box_mydocpublisher_folder_id = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.o_box_account_disk_used = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.o_box_account_disk_available = New System.Windows.Forms.TextBox()
        Me.o_box_account_files = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.o_box_authorization_ticket = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.o_box_api_key = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.o_box_login = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.o_box_password = New System.Windows.Forms.TextBox()
        Me.o_login_credentials_changed = New System.Windows.Forms.CheckBox()
        Me.o_login_sw = New System.Windows.Forms.CheckBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.o_tabs.SuspendLayout()
        Me.o_tabs_process_documents.SuspendLayout()
        Me.p_process_documents.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.b_folder_monitor_on_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.b_folder_monitor_off_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.b_process_manual_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.o_tabs_web_site.SuspendLayout()
        Me.p_web_site_contributor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.p_web_site_administrator.SuspendLayout()
        Me.o_web_site_site_management.SuspendLayout()
        Me.o_web_site_account_web_pages.SuspendLayout()
        Me.o_tabs_login.SuspendLayout()
        Me.p_login.SuspendLayout()
        CType(Me.b_deactivate_2_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.b_send_password_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.b_deactivate_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.b_login_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.o_tabs_setup.SuspendLayout()
        Me.p_setup.SuspendLayout()
        Me.SuspendLayout()
        '
        'o_tabs
        '
        Me.o_tabs.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.o_tabs.Controls.Add(Me.o_tabs_process_documents)
        Me.o_tabs.Controls.Add(Me.o_tabs_web_site)
        Me.o_tabs.Controls.Add(Me.o_tabs_login)
        Me.o_tabs.Location = New System.Drawing.Point(0, 0)
        Me.o_tabs.Name = "o_tabs"
        Me.o_tabs.SelectedIndex = 0
        Me.o_tabs.Size = New System.Drawing.Size(756, 302)
        Me.o_tabs.TabIndex = 3
        '
        'o_tabs_process_documents
        '
        Me.o_tabs_process_documents.Controls.Add(Me.p_process_documents)
        Me.o_tabs_process_documents.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_process_documents.Name = "o_tabs_process_documents"
        Me.o_tabs_process_documents.Padding = New System.Windows.Forms.Padding(3)
        Me.o_tabs_process_documents.Size = New System.Drawing.Size(748, 273)
        Me.o_tabs_process_documents.TabIndex = 0
        Me.o_tabs_process_documents.Text = "Process Documents"
        Me.o_tabs_process_documents.UseVisualStyleBackColor = True
        '
        'p_process_documents
        '
        Me.p_process_documents.Controls.Add(Me.Label18)
        Me.p_process_documents.Controls.Add(Me.Label15)
        Me.p_process_documents.Controls.Add(Me.Panel1)
        Me.p_process_documents.Controls.Add(Me.Panel2)
        Me.p_process_documents.Location = New System.Drawing.Point(0, 10)
        Me.p_process_documents.Name = "p_process_documents"
        Me.p_process_documents.Size = New System.Drawing.Size(748, 263)
        Me.p_process_documents.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(287, 39)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(172, 13)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "(upload documents to the web site)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(317, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(119, 13)
        Me.Label15.TabIndex = 70
        Me.Label15.Text = "Process Documents"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.l_turn_folder_monitoring_on)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.i_monitor_interval)
        Me.Panel1.Controls.Add(Me.b_folder_monitor_on_2)
        Me.Panel1.Controls.Add(Me.b_folder_monitor_off_2)
        Me.Panel1.Controls.Add(Me.b_folder_monitor)
        Me.Panel1.Location = New System.Drawing.Point(5, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(364, 152)
        Me.Panel1.TabIndex = 69
        '
        'l_turn_folder_monitoring_on
        '
        Me.l_turn_folder_monitoring_on.AutoSize = True
        Me.l_turn_folder_monitoring_on.Location = New System.Drawing.Point(32, 31)
        Me.l_turn_folder_monitoring_on.Name = "l_turn_folder_monitoring_on"
        Me.l_turn_folder_monitoring_on.Size = New System.Drawing.Size(291, 13)
        Me.l_turn_folder_monitoring_on.TabIndex = 66
        Me.l_turn_folder_monitoring_on.Text = "Select the interval and click the button to turn monitoring on."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(107, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Interval"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(114, 14)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(165, 13)
        Me.Label20.TabIndex = 66
        Me.Label20.Text = "Automatic Folder Monitoring"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'i_monitor_interval
        '
        Me.i_monitor_interval.FormattingEnabled = True
        Me.i_monitor_interval.Location = New System.Drawing.Point(152, 118)
        Me.i_monitor_interval.Name = "i_monitor_interval"
        Me.i_monitor_interval.Size = New System.Drawing.Size(80, 21)
        Me.i_monitor_interval.TabIndex = 32
        '
        'b_folder_monitor_on_2
        '
        Me.b_folder_monitor_on_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_folder_monitor_on_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_folder_monitor_on_2.Image = CType(resources.GetObject("b_folder_monitor_on_2.Image"), System.Drawing.Image)
        Me.b_folder_monitor_on_2.Location = New System.Drawing.Point(25, 55)
        Me.b_folder_monitor_on_2.Name = "b_folder_monitor_on_2"
        Me.b_folder_monitor_on_2.Size = New System.Drawing.Size(309, 48)
        Me.b_folder_monitor_on_2.TabIndex = 76
        Me.b_folder_monitor_on_2.TabStop = False
        '
        'b_folder_monitor_off_2
        '
        Me.b_folder_monitor_off_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_folder_monitor_off_2.Image = CType(resources.GetObject("b_folder_monitor_off_2.Image"), System.Drawing.Image)
        Me.b_folder_monitor_off_2.Location = New System.Drawing.Point(25, 55)
        Me.b_folder_monitor_off_2.Name = "b_folder_monitor_off_2"
        Me.b_folder_monitor_off_2.Size = New System.Drawing.Size(309, 48)
        Me.b_folder_monitor_off_2.TabIndex = 75
        Me.b_folder_monitor_off_2.TabStop = False
        '
        'b_folder_monitor
        '
        Me.b_folder_monitor.Location = New System.Drawing.Point(20, 50)
        Me.b_folder_monitor.Name = "b_folder_monitor"
        Me.b_folder_monitor.Size = New System.Drawing.Size(319, 58)
        Me.b_folder_monitor.TabIndex = 30
        Me.b_folder_monitor.Text = "Turn Folder Monitor ON"
        Me.b_folder_monitor.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.b_process_manual_2)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.b_process_manual)
        Me.Panel2.Location = New System.Drawing.Point(379, 61)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(364, 152)
        Me.Panel2.TabIndex = 68
        '
        'b_process_manual_2
        '
        Me.b_process_manual_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_process_manual_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_process_manual_2.Image = CType(resources.GetObject("b_process_manual_2.Image"), System.Drawing.Image)
        Me.b_process_manual_2.Location = New System.Drawing.Point(64, 55)
        Me.b_process_manual_2.Name = "b_process_manual_2"
        Me.b_process_manual_2.Size = New System.Drawing.Size(239, 48)
        Me.b_process_manual_2.TabIndex = 77
        Me.b_process_manual_2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 13)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "To process documents manually, click the button below."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Manual Document Processing"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'b_process_manual
        '
        Me.b_process_manual.Location = New System.Drawing.Point(59, 50)
        Me.b_process_manual.Name = "b_process_manual"
        Me.b_process_manual.Size = New System.Drawing.Size(249, 58)
        Me.b_process_manual.TabIndex = 30
        Me.b_process_manual.Text = "Process Documents"
        Me.b_process_manual.UseVisualStyleBackColor = True
        '
        'o_tabs_web_site
        '
        Me.o_tabs_web_site.Controls.Add(Me.p_web_site_contributor)
        Me.o_tabs_web_site.Controls.Add(Me.p_web_site_administrator)
        Me.o_tabs_web_site.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_web_site.Name = "o_tabs_web_site"
        Me.o_tabs_web_site.Size = New System.Drawing.Size(748, 273)
        Me.o_tabs_web_site.TabIndex = 3
        Me.o_tabs_web_site.Text = "Web Site"
        Me.o_tabs_web_site.UseVisualStyleBackColor = True
        '
        'p_web_site_contributor
        '
        Me.p_web_site_contributor.Controls.Add(Me.Label6)
        Me.p_web_site_contributor.Controls.Add(Me.GroupBox1)
        Me.p_web_site_contributor.Controls.Add(Me.GroupBox2)
        Me.p_web_site_contributor.Location = New System.Drawing.Point(10, 10)
        Me.p_web_site_contributor.Name = "p_web_site_contributor"
        Me.p_web_site_contributor.Size = New System.Drawing.Size(728, 251)
        Me.p_web_site_contributor.TabIndex = 54
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(141, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(451, 13)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "The following buttons will launch and display the various web pages for your web s" & _
            "ite account."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.b_web_site_view_list_contributor)
        Me.GroupBox1.Location = New System.Drawing.Point(375, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(198, 81)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Site Management Web Pages"
        '
        'b_web_site_view_list_contributor
        '
        Me.b_web_site_view_list_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_view_list_contributor.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_view_list_contributor.Name = "b_web_site_view_list_contributor"
        Me.b_web_site_view_list_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_view_list_contributor.TabIndex = 3
        Me.b_web_site_view_list_contributor.Text = "View List"
        Me.b_web_site_view_list_contributor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.b_web_site_account_status_contributor)
        Me.GroupBox2.Controls.Add(Me.b_web_site_myaccount_contributor)
        Me.GroupBox2.Location = New System.Drawing.Point(156, 61)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(198, 81)
        Me.GroupBox2.TabIndex = 51
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Account Web Pages"
        '
        'b_web_site_account_status_contributor
        '
        Me.b_web_site_account_status_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_account_status_contributor.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_account_status_contributor.Name = "b_web_site_account_status_contributor"
        Me.b_web_site_account_status_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_account_status_contributor.TabIndex = 2
        Me.b_web_site_account_status_contributor.Text = "Account Status"
        Me.b_web_site_account_status_contributor.UseVisualStyleBackColor = True
        '
        'b_web_site_myaccount_contributor
        '
        Me.b_web_site_myaccount_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_myaccount_contributor.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_myaccount_contributor.Name = "b_web_site_myaccount_contributor"
        Me.b_web_site_myaccount_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_myaccount_contributor.TabIndex = 1
        Me.b_web_site_myaccount_contributor.Text = "My Account"
        Me.b_web_site_myaccount_contributor.UseVisualStyleBackColor = True
        '
        'p_web_site_administrator
        '
        Me.p_web_site_administrator.Controls.Add(Me.Label5)
        Me.p_web_site_administrator.Controls.Add(Me.o_web_site_site_management)
        Me.p_web_site_administrator.Controls.Add(Me.o_web_site_account_web_pages)
        Me.p_web_site_administrator.Location = New System.Drawing.Point(10, 10)
        Me.p_web_site_administrator.Name = "p_web_site_administrator"
        Me.p_web_site_administrator.Size = New System.Drawing.Size(728, 251)
        Me.p_web_site_administrator.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(141, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(451, 13)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "The following buttons will launch and display the various web pages for your web s" & _
            "ite account."
        '
        'o_web_site_site_management
        '
        Me.o_web_site_site_management.Controls.Add(Me.b_web_site_document_list)
        Me.o_web_site_site_management.Controls.Add(Me.b_web_site_view_list)
        Me.o_web_site_site_management.Location = New System.Drawing.Point(375, 61)
        Me.o_web_site_site_management.Name = "o_web_site_site_management"
        Me.o_web_site_site_management.Size = New System.Drawing.Size(198, 125)
        Me.o_web_site_site_management.TabIndex = 52
        Me.o_web_site_site_management.TabStop = False
        Me.o_web_site_site_management.Text = "Site Management Web Pages"
        '
        'b_web_site_document_list
        '
        Me.b_web_site_document_list.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_document_list.Name = "b_web_site_document_list"
        Me.b_web_site_document_list.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_document_list.TabIndex = 5
        Me.b_web_site_document_list.Text = "Document List"
        Me.b_web_site_document_list.UseVisualStyleBackColor = True
        '
        'b_web_site_view_list
        '
        Me.b_web_site_view_list.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_view_list.Name = "b_web_site_view_list"
        Me.b_web_site_view_list.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_view_list.TabIndex = 4
        Me.b_web_site_view_list.Text = "View List"
        Me.b_web_site_view_list.UseVisualStyleBackColor = True
        '
        'o_web_site_account_web_pages
        '
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_account_status)
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_billing)
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_my_account)
        Me.o_web_site_account_web_pages.Location = New System.Drawing.Point(156, 61)
        Me.o_web_site_account_web_pages.Name = "o_web_site_account_web_pages"
        Me.o_web_site_account_web_pages.Size = New System.Drawing.Size(198, 125)
        Me.o_web_site_account_web_pages.TabIndex = 51
        Me.o_web_site_account_web_pages.TabStop = False
        Me.o_web_site_account_web_pages.Text = "Account Web Pages"
        '
        'b_web_site_account_status
        '
        Me.b_web_site_account_status.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_account_status.Name = "b_web_site_account_status"
        Me.b_web_site_account_status.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_account_status.TabIndex = 2
        Me.b_web_site_account_status.Text = "Account Status"
        Me.b_web_site_account_status.UseVisualStyleBackColor = True
        '
        'b_web_site_billing
        '
        Me.b_web_site_billing.Location = New System.Drawing.Point(6, 77)
        Me.b_web_site_billing.Name = "b_web_site_billing"
        Me.b_web_site_billing.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_billing.TabIndex = 3
        Me.b_web_site_billing.Text = "Billing"
        Me.b_web_site_billing.UseVisualStyleBackColor = True
        '
        'b_web_site_my_account
        '
        Me.b_web_site_my_account.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_my_account.Name = "b_web_site_my_account"
        Me.b_web_site_my_account.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_my_account.TabIndex = 1
        Me.b_web_site_my_account.Text = "My Account"
        Me.b_web_site_my_account.UseVisualStyleBackColor = True
        '
        'o_tabs_login
        '
        Me.o_tabs_login.Controls.Add(Me.p_login)
        Me.o_tabs_login.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_login.Name = "o_tabs_login"
        Me.o_tabs_login.Size = New System.Drawing.Size(748, 273)
        Me.o_tabs_login.TabIndex = 2
        Me.o_tabs_login.Text = "Login"
        Me.o_tabs_login.UseVisualStyleBackColor = True
        '
        'p_login
        '
        Me.p_login.Controls.Add(Me.l_site_name)
        Me.p_login.Controls.Add(Me.b_deactivate_2_disabled)
        Me.p_login.Controls.Add(Me.Label9)
        Me.p_login.Controls.Add(Me.l_license_error)
        Me.p_login.Controls.Add(Me.b_send_password_2)
        Me.p_login.Controls.Add(Me.b_send_password)
        Me.p_login.Controls.Add(Me.b_deactivate_2)
        Me.p_login.Controls.Add(Me.b_deactivate)
        Me.p_login.Controls.Add(Me.b_login_2)
        Me.p_login.Controls.Add(Me.l_account_info)
        Me.p_login.Controls.Add(Me.b_login)
        Me.p_login.Controls.Add(Me.i_account_id)
        Me.p_login.Controls.Add(Me.Label25)
        Me.p_login.Controls.Add(Me.i_name)
        Me.p_login.Controls.Add(Me.i_account_password)
        Me.p_login.Controls.Add(Me.l_name)
        Me.p_login.Controls.Add(Me.i_site_id)
        Me.p_login.Controls.Add(Me.Label21)
        Me.p_login.Controls.Add(Me.Label23)
        Me.p_login.Location = New System.Drawing.Point(10, 10)
        Me.p_login.Name = "p_login"
        Me.p_login.Size = New System.Drawing.Size(728, 251)
        Me.p_login.TabIndex = 54
        '
        'l_site_name
        '
        Me.l_site_name.AutoSize = True
        Me.l_site_name.Location = New System.Drawing.Point(370, 55)
        Me.l_site_name.Name = "l_site_name"
        Me.l_site_name.Size = New System.Drawing.Size(232, 13)
        Me.l_site_name.TabIndex = 81
        Me.l_site_name.Text = "                                                                     " & _
            "      "
        '
        'b_deactivate_2_disabled
        '
        Me.b_deactivate_2_disabled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_deactivate_2_disabled.Cursor = System.Windows.Forms.Cursors.No
        Me.b_deactivate_2_disabled.Image = CType(resources.GetObject("b_deactivate_2_disabled.Image"), System.Drawing.Image)
        Me.b_deactivate_2_disabled.Location = New System.Drawing.Point(448, 135)
        Me.b_deactivate_2_disabled.Name = "b_deactivate_2_disabled"
        Me.b_deactivate_2_disabled.Size = New System.Drawing.Size(169, 48)
        Me.b_deactivate_2_disabled.TabIndex = 80
        Me.b_deactivate_2_disabled.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(207, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(314, 13)
        Me.Label9.TabIndex = 79
        Me.Label9.Text = "If you don't have your account information, see your Administrator"
        '
        'l_license_error
        '
        Me.l_license_error.AutoSize = True
        Me.l_license_error.ForeColor = System.Drawing.Color.Red
        Me.l_license_error.Location = New System.Drawing.Point(223, 23)
        Me.l_license_error.Name = "l_license_error"
        Me.l_license_error.Size = New System.Drawing.Size(283, 13)
        Me.l_license_error.TabIndex = 78
        Me.l_license_error.Text = "The Installed License Count Exceeds The Maximum Count"
        Me.l_license_error.Visible = False
        '
        'b_send_password_2
        '
        Me.b_send_password_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_send_password_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_send_password_2.Image = CType(resources.GetObject("b_send_password_2.Image"), System.Drawing.Image)
        Me.b_send_password_2.Location = New System.Drawing.Point(262, 135)
        Me.b_send_password_2.Name = "b_send_password_2"
        Me.b_send_password_2.Size = New System.Drawing.Size(169, 48)
        Me.b_send_password_2.TabIndex = 75
        Me.b_send_password_2.TabStop = False
        '
        'b_send_password
        '
        Me.b_send_password.Location = New System.Drawing.Point(257, 130)
        Me.b_send_password.Name = "b_send_password"
        Me.b_send_password.Size = New System.Drawing.Size(179, 58)
        Me.b_send_password.TabIndex = 54
        Me.b_send_password.Text = "Login"
        Me.b_send_password.UseVisualStyleBackColor = True
        '
        'b_deactivate_2
        '
        Me.b_deactivate_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_deactivate_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_deactivate_2.Image = CType(resources.GetObject("b_deactivate_2.Image"), System.Drawing.Image)
        Me.b_deactivate_2.Location = New System.Drawing.Point(448, 135)
        Me.b_deactivate_2.Name = "b_deactivate_2"
        Me.b_deactivate_2.Size = New System.Drawing.Size(169, 48)
        Me.b_deactivate_2.TabIndex = 72
        Me.b_deactivate_2.TabStop = False
        '
        'b_deactivate
        '
        Me.b_deactivate.Location = New System.Drawing.Point(443, 130)
        Me.b_deactivate.Name = "b_deactivate"
        Me.b_deactivate.Size = New System.Drawing.Size(179, 58)
        Me.b_deactivate.TabIndex = 55
        Me.b_deactivate.Text = "Deactivate This Installed Version"
        Me.b_deactivate.UseVisualStyleBackColor = True
        '
        'b_login_2
        '
        Me.b_login_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_login_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_login_2.Image = CType(resources.GetObject("b_login_2.Image"), System.Drawing.Image)
        Me.b_login_2.Location = New System.Drawing.Point(125, 135)
        Me.b_login_2.Name = "b_login_2"
        Me.b_login_2.Size = New System.Drawing.Size(123, 48)
        Me.b_login_2.TabIndex = 63
        Me.b_login_2.TabStop = False
        '
        'l_account_info
        '
        Me.l_account_info.AutoSize = True
        Me.l_account_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_account_info.Location = New System.Drawing.Point(164, 196)
        Me.l_account_info.Name = "l_account_info"
        Me.l_account_info.Size = New System.Drawing.Size(121, 13)
        Me.l_account_info.TabIndex = 53
        Me.l_account_info.Text = "Account Information"
        Me.l_account_info.Visible = False
        '
        'b_login
        '
        Me.b_login.Location = New System.Drawing.Point(120, 130)
        Me.b_login.Name = "b_login"
        Me.b_login.Size = New System.Drawing.Size(133, 58)
        Me.b_login.TabIndex = 53
        Me.b_login.Text = "Login"
        Me.b_login.UseVisualStyleBackColor = True
        '
        'i_account_id
        '
        Me.i_account_id.Location = New System.Drawing.Point(224, 79)
        Me.i_account_id.MaximumSize = New System.Drawing.Size(350, 20)
        Me.i_account_id.Name = "i_account_id"
        Me.i_account_id.Size = New System.Drawing.Size(350, 20)
        Me.i_account_id.TabIndex = 51
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(152, 82)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(73, 13)
        Me.Label25.TabIndex = 47
        Me.Label25.Text = "Email Address"
        '
        'i_name
        '
        Me.i_name.Location = New System.Drawing.Point(224, 224)
        Me.i_name.Name = "i_name"
        Me.i_name.ReadOnly = True
        Me.i_name.Size = New System.Drawing.Size(350, 20)
        Me.i_name.TabIndex = 43
        Me.i_name.Visible = False
        '
        'i_account_password
        '
        Me.i_account_password.Location = New System.Drawing.Point(224, 104)
        Me.i_account_password.Name = "i_account_password"
        Me.i_account_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.i_account_password.Size = New System.Drawing.Size(140, 20)
        Me.i_account_password.TabIndex = 52
        '
        'l_name
        '
        Me.l_name.AutoSize = True
        Me.l_name.Location = New System.Drawing.Point(186, 227)
        Me.l_name.Name = "l_name"
        Me.l_name.Size = New System.Drawing.Size(35, 13)
        Me.l_name.TabIndex = 45
        Me.l_name.Text = "Name"
        Me.l_name.Visible = False
        '
        'i_site_id
        '
        Me.i_site_id.FormattingEnabled = True
        Me.i_site_id.Location = New System.Drawing.Point(224, 52)
        Me.i_site_id.Name = "i_site_id"
        Me.i_site_id.Size = New System.Drawing.Size(140, 21)
        Me.i_site_id.Sorted = True
        Me.i_site_id.TabIndex = 50
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(186, 55)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Site ID"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(168, 108)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 13)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "Password"
        '
        'b_refresh_count
        '
        Me.b_refresh_count.Location = New System.Drawing.Point(1174, 60)
        Me.b_refresh_count.Name = "b_refresh_count"
        Me.b_refresh_count.Size = New System.Drawing.Size(85, 23)
        Me.b_refresh_count.TabIndex = 74
        Me.b_refresh_count.Text = "Refresh Count"
        Me.b_refresh_count.UseVisualStyleBackColor = True
        '
        'i_queue
        '
        Me.i_queue.Location = New System.Drawing.Point(1131, 62)
        Me.i_queue.Name = "i_queue"
        Me.i_queue.ReadOnly = True
        Me.i_queue.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.i_queue.Size = New System.Drawing.Size(34, 20)
        Me.i_queue.TabIndex = 73
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(997, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Documents In The Queue"
        '
        'o_tabs_setup
        '
        Me.o_tabs_setup.Controls.Add(Me.p_setup)
        Me.o_tabs_setup.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_setup.Name = "o_tabs_setup"
        Me.o_tabs_setup.Padding = New System.Windows.Forms.Padding(3)
        Me.o_tabs_setup.Size = New System.Drawing.Size(532, 327)
        Me.o_tabs_setup.TabIndex = 1
        Me.o_tabs_setup.Text = "Setup"
        Me.o_tabs_setup.UseVisualStyleBackColor = True
        '
        'p_setup
        '
        Me.p_setup.Controls.Add(Me.b_setup_update)
        Me.p_setup.Controls.Add(Me.i_watch_folder)
        Me.p_setup.Controls.Add(Me.b_watch_folder)
        Me.p_setup.Controls.Add(Me.Label11)
        Me.p_setup.Location = New System.Drawing.Point(10, 10)
        Me.p_setup.Name = "p_setup"
        Me.p_setup.Size = New System.Drawing.Size(512, 305)
        Me.p_setup.TabIndex = 0
        '
        'b_setup_update
        '
        Me.b_setup_update.Enabled = False
        Me.b_setup_update.Location = New System.Drawing.Point(174, 51)
        Me.b_setup_update.Name = "b_setup_update"
        Me.b_setup_update.Size = New System.Drawing.Size(143, 23)
        Me.b_setup_update.TabIndex = 36
        Me.b_setup_update.Text = "Save Setup"
        Me.b_setup_update.UseVisualStyleBackColor = True
        '
        'i_watch_folder
        '
        Me.i_watch_folder.Location = New System.Drawing.Point(84, 13)
        Me.i_watch_folder.Name = "i_watch_folder"
        Me.i_watch_folder.ReadOnly = True
        Me.i_watch_folder.Size = New System.Drawing.Size(342, 20)
        Me.i_watch_folder.TabIndex = 34
        Me.i_watch_folder.Visible = False
        '
        'b_watch_folder
        '
        Me.b_watch_folder.Location = New System.Drawing.Point(432, 12)
        Me.b_watch_folder.Name = "b_watch_folder"
        Me.b_watch_folder.Size = New System.Drawing.Size(27, 23)
        Me.b_watch_folder.TabIndex = 35
        Me.b_watch_folder.Text = "..."
        Me.b_watch_folder.UseVisualStyleBackColor = True
        Me.b_watch_folder.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "Watch Folder"
        Me.Label11.Visible = False
        '
        'o_previous_watch_folder
        '
        Me.o_previous_watch_folder.Location = New System.Drawing.Point(12, 514)
        Me.o_previous_watch_folder.Name = "o_previous_watch_folder"
        Me.o_previous_watch_folder.ReadOnly = True
        Me.o_previous_watch_folder.Size = New System.Drawing.Size(95, 20)
        Me.o_previous_watch_folder.TabIndex = 34
        '
        'o_status
        '
        Me.o_status.Location = New System.Drawing.Point(0, 318)
        Me.o_status.Name = "o_status"
        Me.o_status.Size = New System.Drawing.Size(755, 22)
        Me.o_status.TabIndex = 35
        Me.o_status.Text = "StatusStrip1"
        '
        'o_watch_folder_list
        '
        Me.o_watch_folder_list.FormattingEnabled = True
        Me.o_watch_folder_list.Location = New System.Drawing.Point(1278, 57)
        Me.o_watch_folder_list.Name = "o_watch_folder_list"
        Me.o_watch_folder_list.Size = New System.Drawing.Size(80, 21)
        Me.o_watch_folder_list.TabIndex = 36
        '
        'o_permission_level
        '
        Me.o_permission_level.Location = New System.Drawing.Point(1000, 12)
        Me.o_permission_level.Name = "o_permission_level"
        Me.o_permission_level.ReadOnly = True
        Me.o_permission_level.Size = New System.Drawing.Size(350, 20)
        Me.o_permission_level.TabIndex = 55
        Me.o_permission_level.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Enabled = False
        Me.Label41.Location = New System.Drawing.Point(1290, 229)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(84, 13)
        Me.Label41.TabIndex = 102
        Me.Label41.Text = "Box MDP Folder"
        '
        'o_box_mydocpublisher_folder_id
        '
        Me.o_box_mydocpublisher_folder_id.Enabled = False
        Me.o_box_mydocpublisher_folder_id.Location = New System.Drawing.Point(1376, 226)
        Me.o_box_mydocpublisher_folder_id.Name = "o_box_mydocpublisher_folder_id"
        Me.o_box_mydocpublisher_folder_id.Size = New System.Drawing.Size(78, 20)
        Me.o_box_mydocpublisher_folder_id.TabIndex = 101
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Enabled = False
        Me.Label39.Location = New System.Drawing.Point(1253, 203)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(120, 13)
        Me.Label39.TabIndex = 100
        Me.Label39.Text = "Box Account Disk Used"
        '
        'o_box_account_disk_used
        '
        Me.o_box_account_disk_used.Enabled = False
        Me.o_box_account_disk_used.Location = New System.Drawing.Point(1376, 200)
        Me.o_box_account_disk_used.Name = "o_box_account_disk_used"
        Me.o_box_account_disk_used.Size = New System.Drawing.Size(73, 20)
        Me.o_box_account_disk_used.TabIndex = 99
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Enabled = False
        Me.Label40.Location = New System.Drawing.Point(1235, 177)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(138, 13)
        Me.Label40.TabIndex = 98
        Me.Label40.Text = "Box Account Disk Available"
        '
        'o_box_account_disk_available
        '
        Me.o_box_account_disk_available.Enabled = False
        Me.o_box_account_disk_available.Location = New System.Drawing.Point(1376, 174)
        Me.o_box_account_disk_available.Name = "o_box_account_disk_available"
        Me.o_box_account_disk_available.Size = New System.Drawing.Size(92, 20)
        Me.o_box_account_disk_available.TabIndex = 97
        '
        'o_box_account_files
        '
        Me.o_box_account_files.Enabled = False
        Me.o_box_account_files.FormattingEnabled = True
        Me.o_box_account_files.Location = New System.Drawing.Point(1376, 145)
        Me.o_box_account_files.Name = "o_box_account_files"
        Me.o_box_account_files.Size = New System.Drawing.Size(150, 21)
        Me.o_box_account_files.TabIndex = 96
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Enabled = False
        Me.Label37.Location = New System.Drawing.Point(860, 229)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(122, 13)
        Me.Label37.TabIndex = 94
        Me.Label37.Text = "Box Authorization Ticket"
        '
        'o_box_authorization_ticket
        '
        Me.o_box_authorization_ticket.Enabled = False
        Me.o_box_authorization_ticket.Location = New System.Drawing.Point(986, 226)
        Me.o_box_authorization_ticket.Name = "o_box_authorization_ticket"
        Me.o_box_authorization_ticket.Size = New System.Drawing.Size(230, 20)
        Me.o_box_authorization_ticket.TabIndex = 93
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Enabled = False
        Me.Label38.Location = New System.Drawing.Point(916, 203)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(66, 13)
        Me.Label38.TabIndex = 92
        Me.Label38.Text = "Box API Key"
        '
        'o_box_api_key
        '
        Me.o_box_api_key.Enabled = False
        Me.o_box_api_key.Location = New System.Drawing.Point(986, 200)
        Me.o_box_api_key.Name = "o_box_api_key"
        Me.o_box_api_key.Size = New System.Drawing.Size(196, 20)
        Me.o_box_api_key.TabIndex = 91
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(885, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "Box Account Login"
        '
        'o_box_login
        '
        Me.o_box_login.Enabled = False
        Me.o_box_login.Location = New System.Drawing.Point(986, 171)
        Me.o_box_login.Name = "o_box_login"
        Me.o_box_login.Size = New System.Drawing.Size(196, 20)
        Me.o_box_login.TabIndex = 89
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Location = New System.Drawing.Point(865, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(117, 13)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "Box Account Password"
        '
        'o_box_password
        '
        Me.o_box_password.Enabled = False
        Me.o_box_password.Location = New System.Drawing.Point(986, 145)
        Me.o_box_password.Name = "o_box_password"
        Me.o_box_password.Size = New System.Drawing.Size(196, 20)
        Me.o_box_password.TabIndex = 87
        '
        'o_login_credentials_changed
        '
        Me.o_login_credentials_changed.AutoSize = True
        Me.o_login_credentials_changed.Location = New System.Drawing.Point(841, 37)
        Me.o_login_credentials_changed.Name = "o_login_credentials_changed"
        Me.o_login_credentials_changed.Size = New System.Drawing.Size(151, 17)
        Me.o_login_credentials_changed.TabIndex = 104
        Me.o_login_credentials_changed.Text = "Login credentials changed"
        Me.o_login_credentials_changed.UseVisualStyleBackColor = True
        '
        'o_login_sw
        '
        Me.o_login_sw.AutoSize = True
        Me.o_login_sw.Location = New System.Drawing.Point(841, 15)
        Me.o_login_sw.Name = "o_login_sw"
        Me.o_login_sw.Size = New System.Drawing.Size(68, 17)
        Me.o_login_sw.TabIndex = 103
        Me.o_login_sw.Text = "Login sw"
        Me.o_login_sw.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Enabled = False
        Me.Label55.Location = New System.Drawing.Point(1324, 148)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 105
        Me.Label55.Text = "Box Files"
        Me.Label55.Visible = False
        '
        'frmMainPage
        '
        Me.ClientSize = New System.Drawing.Size(755, 340)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.o_login_credentials_changed)
        Me.Controls.Add(Me.o_login_sw)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.o_box_mydocpublisher_folder_id)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.o_box_account_disk_used)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.o_box_account_disk_available)
        Me.Controls.Add(Me.o_box_account_files)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.o_box_authorization_ticket)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.o_box_api_key)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.o_box_login)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.o_box_password)
        Me.Controls.Add(Me.o_permission_level)
        Me.Controls.Add(Me.b_refresh_count)
        Me.Controls.Add(Me.i_queue)
        Me.Controls.Add(Me.o_watch_folder_list)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.o_status)
        Me.Controls.Add(Me.o_previous_watch_folder)
        Me.Controls.Add(Me.o_tabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(771, 378)
        Me.MinimumSize = New System.Drawing.Size(771, 378)
        Me.Name = "frmMainPage"
        Me.Text = " "
        Me.o_tabs.ResumeLayout(False)
        Me.o_tabs_process_documents.ResumeLayout(False)
        Me.p_process_documents.ResumeLayout(False)
        Me.p_process_documents.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.b_folder_monitor_on_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.b_folder_monitor_off_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.b_process_manual_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.o_tabs_web_site.ResumeLayout(False)
        Me.p_web_site_contributor.ResumeLayout(False)
        Me.p_web_site_contributor.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.p_web_site_administrator.ResumeLayout(False)
        Me.p_web_site_administrator.PerformLayout()
        Me.o_web_site_site_management.ResumeLayout(False)
        Me.o_web_site_account_web_pages.ResumeLayout(False)
        Me.o_tabs_login.ResumeLayout(False)
        Me.p_login.ResumeLayout(False)
        Me.p_login.PerformLayout()
        CType(Me.b_deactivate_2_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.b_send_password_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.b_deactivate_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.b_login_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.o_tabs_setup.ResumeLayout(False)
        Me.p_setup.ResumeLayout(False)
        Me.p_setup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
