<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRemoteShellInfo
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblMachineName As System.Windows.Forms.Label
    Friend WithEvents txtMachineName As System.Windows.Forms.TextBox
    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents chkWait As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMachineName = New System.Windows.Forms.Label
        Me.txtMachineName = New System.Windows.Forms.TextBox
        Me.lblCommand = New System.Windows.Forms.Label
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.chkWait = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblMachineName
        '
        Me.lblMachineName.Location = New System.Drawing.Point(3, 3)
        Me.lblMachineName.Name = "lblMachineName"
        Me.lblMachineName.Size = New System.Drawing.Size(100, 17)
        Me.lblMachineName.TabIndex = 0
        Me.lblMachineName.Text = "Machine Name"
        '
        'txtMachineName
        '
        Me.txtMachineName.Location = New System.Drawing.Point(5, 20)
        Me.txtMachineName.Name = "txtMachineName"
        Me.txtMachineName.Size = New System.Drawing.Size(240, 20)
        Me.txtMachineName.TabIndex = 1
        '
        'lblCommand
        '
        Me.lblCommand.Location = New System.Drawing.Point(3, 48)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(100, 17)
        Me.lblCommand.TabIndex = 2
        Me.lblCommand.Text = "Command"
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(5, 65)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(440, 20)
        Me.txtCommand.TabIndex = 3
        '
        'chkWait
        '
        Me.chkWait.Location = New System.Drawing.Point(5, 93)
        Me.chkWait.Name = "chkWait"
        Me.chkWait.Size = New System.Drawing.Size(200, 24)
        Me.chkWait.TabIndex = 4
        Me.chkWait.Text = "Wait For Complete"
        '
        'ucRemoteShellInfo
        '
        Me.Controls.Add(Me.chkWait)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.lblCommand)
        Me.Controls.Add(Me.txtMachineName)
        Me.Controls.Add(Me.lblMachineName)
        Me.Name = "ucRemoteShellInfo"
        Me.Size = New System.Drawing.Size(450, 200)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
