<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class webdata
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
        Me.l_working = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'l_working
        '
        Me.l_working.AutoSize = True
        Me.l_working.Location = New System.Drawing.Point(12, 9)
        Me.l_working.Name = "l_working"
        Me.l_working.Size = New System.Drawing.Size(150, 13)
        Me.l_working.TabIndex = 0
        Me.l_working.Text = "Contacting the web site..."
        '
        'webdata
        '
        Me.ClientSize = New System.Drawing.Size(200, 32)
        Me.Controls.Add(Me.l_working)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "webdata"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents l_working As System.Windows.Forms.Label
End Class
