<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCredentials
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents chkHasCredentials As System.Windows.Forms.CheckBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkHasCredentials = New System.Windows.Forms.CheckBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'chkHasCredentials
        '
        Me.chkHasCredentials.Location = New System.Drawing.Point(0, 0)
        Me.chkHasCredentials.Name = "chkHasCredentials"
        Me.chkHasCredentials.Size = New System.Drawing.Size(300, 24)
        Me.chkHasCredentials.TabIndex = 0
        Me.chkHasCredentials.Text = "Connect with these credentials"
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(0, 30)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(64, 17)
        Me.lblUserName.TabIndex = 1
        Me.lblUserName.Text = "User Name"
        '
        'txtUserName
        '
        Me.txtUserName.Enabled = False
        Me.txtUserName.Location = New System.Drawing.Point(66, 27)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(150, 20)
        Me.txtUserName.TabIndex = 2
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(226, 30)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(60, 17)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(288, 27)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(150, 20)
        Me.txtPassword.TabIndex = 4
        '
        'ucCredentials
        '
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.chkHasCredentials)
        Me.Name = "ucCredentials"
        Me.Size = New System.Drawing.Size(480, 72)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
