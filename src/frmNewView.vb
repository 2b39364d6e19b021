''' <summary>
''' A plain dialog whose only action, the OK button, closes it.
''' </summary>
Public Class frmNewView

    Private Sub b_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_ok.Click
        Me.Close()
    End Sub

End Class
