Partial Class frmMainPage
    Inherits System.Windows.Forms.Form

    Public edit_email_source As String
    Public ixsavik_pager As String
    Public box_account_invalid_sw As Integer
    Public box_api_key As String
    Public box_login As String
    Public box_email_address As String
    Public box_password As String
    Public box_account_disk_available As String
    Public box_account_disk_used As String
    Public box_authorization_ticket As String
    Public box_authentication_url As String
    Public box_authorization_in_progress As Integer
    Public box_finished_authentication_in_progress As Integer
    Public box_delete_in_progress As Integer
    Public box_mydocpublisher_folder_id As String
    Public box_repository As String
    Public box_error_sw As Integer
    Public connect_string As String
    Friend WithEvents o_tabs As System.Windows.Forms.TabControl
    Friend WithEvents o_tabs_process_documents As System.Windows.Forms.TabPage
    Friend WithEvents p_process_documents As System.Windows.Forms.Panel
    Friend WithEvents o_tabs_setup As System.Windows.Forms.TabPage
    Friend WithEvents p_setup As System.Windows.Forms.Panel
    Friend WithEvents o_tabs_login As System.Windows.Forms.TabPage
    Friend WithEvents b_process_manual As System.Windows.Forms.Button
    Friend WithEvents i_watch_folder As System.Windows.Forms.TextBox
    Friend WithEvents b_watch_folder As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents b_setup_update As System.Windows.Forms.Button
    Friend WithEvents p_login As System.Windows.Forms.Panel
    Friend WithEvents l_account_info As System.Windows.Forms.Label
    Friend WithEvents b_login As System.Windows.Forms.Button
    Friend WithEvents i_account_id As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents i_name As System.Windows.Forms.TextBox
    Friend WithEvents i_account_password As System.Windows.Forms.TextBox
    Friend WithEvents l_name As System.Windows.Forms.Label
    Friend WithEvents i_site_id As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents o_status As System.Windows.Forms.StatusStrip
    Friend WithEvents o_previous_watch_folder As System.Windows.Forms.TextBox
    Public Shared ticket_id As String
    Public Shared ticket_subject As String
    Public Shared ticket_issue As String
    Public process_documents_tab As System.Windows.Forms.TabPage
    Public web_site_tab As System.Windows.Forms.TabPage
    Public login_tab As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents l_turn_folder_monitoring_on As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents i_monitor_interval As System.Windows.Forms.ComboBox
    Friend WithEvents b_folder_monitor As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents t_folder_monitor As System.Windows.Forms.Timer
    Friend WithEvents b_refresh_count As System.Windows.Forms.Button
    Friend WithEvents i_queue As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents b_folder_monitor_off_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_folder_monitor_on_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_process_manual_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_login_2 As System.Windows.Forms.PictureBox
    Friend WithEvents o_watch_folder_list As System.Windows.Forms.ComboBox
    Friend WithEvents b_deactivate_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_deactivate As System.Windows.Forms.Button
    Friend WithEvents b_send_password_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_send_password As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents l_license_error As System.Windows.Forms.Label
    Friend WithEvents b_deactivate_2_disabled As System.Windows.Forms.PictureBox
    Friend WithEvents o_tabs_web_site As System.Windows.Forms.TabPage
    Friend WithEvents b_web_site_account_status As System.Windows.Forms.Button
    Friend WithEvents p_web_site_administrator As System.Windows.Forms.Panel
    Friend WithEvents b_web_site_my_account As System.Windows.Forms.Button
    Friend WithEvents b_web_site_billing As System.Windows.Forms.Button
    Friend WithEvents o_web_site_site_management As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_view_list As System.Windows.Forms.Button
    Friend WithEvents o_web_site_account_web_pages As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_document_list As System.Windows.Forms.Button
    Friend WithEvents p_web_site_contributor As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_view_list_contributor As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_account_status_contributor As System.Windows.Forms.Button
    Friend WithEvents b_web_site_myaccount_contributor As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents o_permission_level As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents o_box_mydocpublisher_folder_id As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents o_box_account_disk_used As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents o_box_account_disk_available As System.Windows.Forms.TextBox
    Friend WithEvents o_box_account_files As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents o_box_authorization_ticket As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents o_box_api_key As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents o_box_login As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents o_box_password As System.Windows.Forms.TextBox
    Friend WithEvents o_login_credentials_changed As System.Windows.Forms.CheckBox
    Friend WithEvents o_login_sw As System.Windows.Forms.CheckBox
    Friend WithEvents l_site_name As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
End Class
