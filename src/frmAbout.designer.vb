<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.l_title = New System.Windows.Forms.Label()
        Me.l_version = New System.Windows.Forms.Label()
        Me.l_description = New System.Windows.Forms.Label()
        Me.l_copyright = New System.Windows.Forms.Label()
        Me.b_ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'l_title
        '
        Me.l_title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.l_title.Location = New System.Drawing.Point(12, 12)
        Me.l_title.Name = "l_title"
        Me.l_title.Size = New System.Drawing.Size(360, 16)
        Me.l_title.TabIndex = 0
        '
        'l_version
        '
        Me.l_version.Location = New System.Drawing.Point(12, 36)
        Me.l_version.Name = "l_version"
        Me.l_version.Size = New System.Drawing.Size(360, 16)
        Me.l_version.TabIndex = 1
        '
        'l_description
        '
        Me.l_description.Location = New System.Drawing.Point(12, 60)
        Me.l_description.Name = "l_description"
        Me.l_description.Size = New System.Drawing.Size(360, 44)
        Me.l_description.TabIndex = 2
        '
        'l_copyright
        '
        Me.l_copyright.Location = New System.Drawing.Point(12, 108)
        Me.l_copyright.Name = "l_copyright"
        Me.l_copyright.Size = New System.Drawing.Size(360, 16)
        Me.l_copyright.TabIndex = 3
        '
        'b_ok
        '
        Me.b_ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.b_ok.Location = New System.Drawing.Point(297, 134)
        Me.b_ok.Name = "b_ok"
        Me.b_ok.Size = New System.Drawing.Size(75, 23)
        Me.b_ok.TabIndex = 4
        Me.b_ok.Text = "OK"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.b_ok
        Me.ClientSize = New System.Drawing.Size(384, 169)
        Me.Controls.Add(Me.b_ok)
        Me.Controls.Add(Me.l_copyright)
        Me.Controls.Add(Me.l_description)
        Me.Controls.Add(Me.l_version)
        Me.Controls.Add(Me.l_title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents l_title As System.Windows.Forms.Label
    Friend WithEvents l_version As System.Windows.Forms.Label
    Friend WithEvents l_description As System.Windows.Forms.Label
    Friend WithEvents l_copyright As System.Windows.Forms.Label
    Friend WithEvents b_ok As System.Windows.Forms.Button
End Class
