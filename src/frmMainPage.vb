Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public fields that other classes can read and set directly.
    ''' </summary>
    Public log_sql_statements As Integer = 0
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so members like Length or Trim can be
    ''' called on them before anything is assigned.
    ''' </summary>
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
    ''' InitializeComponent must run before any control field is used, because every WithEvents
    ''' control is Nothing until it is created here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False on the finalizer path, where managed objects may already be
        ' collected. Only release them when Dispose was called explicitly.
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        ' The base form runs last, so the form itself is still intact while its own components are
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
