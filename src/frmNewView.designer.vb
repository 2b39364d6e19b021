<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.l_new_view = New System.Windows.Forms.Label()
        Me.b_ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'l_new_view
        '
        Me.l_new_view.Location = New System.Drawing.Point(12, 12)
        Me.l_new_view.Name = "l_new_view"
        Me.l_new_view.Size = New System.Drawing.Size(360, 60)
        Me.l_new_view.TabIndex = 0
        Me.l_new_view.Text = "A new document view has been created as a result of uploading documents into a new category.  " & _
            "Log into your web site account and select the 'View List' option to see it with all your document views."
        '
        'b_ok
        '
        Me.b_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.b_ok.Location = New System.Drawing.Point(297, 80)
        Me.b_ok.Name = "b_ok"
        Me.b_ok.Size = New System.Drawing.Size(75, 23)
        Me.b_ok.TabIndex = 1
        Me.b_ok.Text = "OK"
        '
        'frmNewView
        '
        Me.AcceptButton = Me.b_ok
        Me.ClientSize = New System.Drawing.Size(384, 115)
        Me.Controls.Add(Me.b_ok)
        Me.Controls.Add(Me.l_new_view)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Document View"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents l_new_view As System.Windows.Forms.Label
    Friend WithEvents b_ok As System.Windows.Forms.Button
End Class
