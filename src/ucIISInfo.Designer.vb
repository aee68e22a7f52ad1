<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucIISInfo
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents radLocal As System.Windows.Forms.RadioButton
    Friend WithEvents radRemote As System.Windows.Forms.RadioButton
    Friend WithEvents txtMachineName As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.radLocal = New System.Windows.Forms.RadioButton
        Me.radRemote = New System.Windows.Forms.RadioButton
        Me.txtMachineName = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'radLocal
        '
        Me.radLocal.Checked = True
        Me.radLocal.Location = New System.Drawing.Point(8, 8)
        Me.radLocal.Name = "radLocal"
        Me.radLocal.Size = New System.Drawing.Size(200, 24)
        Me.radLocal.TabIndex = 0
        Me.radLocal.Text = "Local machine"
        '
        'radRemote
        '
        Me.radRemote.Location = New System.Drawing.Point(8, 36)
        Me.radRemote.Name = "radRemote"
        Me.radRemote.Size = New System.Drawing.Size(120, 24)
        Me.radRemote.TabIndex = 1
        Me.radRemote.Text = "Remote machine"
        '
        'txtMachineName
        '
        Me.txtMachineName.Enabled = False
        Me.txtMachineName.Location = New System.Drawing.Point(132, 38)
        Me.txtMachineName.Name = "txtMachineName"
        Me.txtMachineName.Size = New System.Drawing.Size(240, 20)
        Me.txtMachineName.TabIndex = 2
        '
        'ucIISInfo
        '
        Me.Controls.Add(Me.txtMachineName)
        Me.Controls.Add(Me.radRemote)
        Me.Controls.Add(Me.radLocal)
        Me.Name = "ucIISInfo"
        Me.Size = New System.Drawing.Size(450, 200)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
