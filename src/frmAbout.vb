''' <summary>
''' Shows the about box: when it loads, its caption and labels are filled from the application's
''' assembly information, and clicking OK closes it.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'COMMENTS: THE TITLE, VERSION, DESCRIPTION AND COPYRIGHT COME FROM THE ASSEMBLY INFORMATION.
        Me.Text = "About " & My.Application.Info.Title
        l_title.Text = My.Application.Info.Title
        l_version.Text = "Version " & My.Application.Info.Version.ToString
        l_description.Text = My.Application.Info.Description
        l_copyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub b_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_ok.Click
        Me.Close()
    End Sub

End Class
