<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucShellInfo
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblCommand As System.Windows.Forms.Label
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents chkShowWindow As System.Windows.Forms.CheckBox
    Friend WithEvents chkWait As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCommand = New System.Windows.Forms.Label
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.chkShowWindow = New System.Windows.Forms.CheckBox
        Me.chkWait = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblCommand
        '
        Me.lblCommand.Location = New System.Drawing.Point(3, 3)
        Me.lblCommand.Name = "lblCommand"
        Me.lblCommand.Size = New System.Drawing.Size(100, 17)
        Me.lblCommand.TabIndex = 0
        Me.lblCommand.Text = "Command"
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(5, 20)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(440, 20)
        Me.txtCommand.TabIndex = 1
        '
        'chkShowWindow
        '
        Me.chkShowWindow.Location = New System.Drawing.Point(5, 48)
        Me.chkShowWindow.Name = "chkShowWindow"
        Me.chkShowWindow.Size = New System.Drawing.Size(200, 24)
        Me.chkShowWindow.TabIndex = 2
        Me.chkShowWindow.Text = "Show Window"
        '
        'chkWait
        '
        Me.chkWait.Location = New System.Drawing.Point(5, 74)
        Me.chkWait.Name = "chkWait"
        Me.chkWait.Size = New System.Drawing.Size(200, 24)
        Me.chkWait.TabIndex = 3
        Me.chkWait.Text = "Wait For Complete"
        '
        'ucShellInfo
        '
        Me.Controls.Add(Me.chkWait)
        Me.Controls.Add(Me.chkShowWindow)
        Me.Controls.Add(Me.txtCommand)
        Me.Controls.Add(Me.lblCommand)
        Me.Name = "ucShellInfo"
        Me.Size = New System.Drawing.Size(450, 200)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
