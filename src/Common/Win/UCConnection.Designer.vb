Namespace Global.briretor.Common.Win

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class UCConnection
        Inherits System.Windows.Forms.UserControl

        Friend WithEvents cboConnection As System.Windows.Forms.ComboBox

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.cboConnection = New System.Windows.Forms.ComboBox
            Me.SuspendLayout()
            '
            'cboConnection
            '
            Me.cboConnection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboConnection.Location = New System.Drawing.Point(0, 4)
            Me.cboConnection.Name = "cboConnection"
            Me.cboConnection.Size = New System.Drawing.Size(340, 21)
            Me.cboConnection.TabIndex = 0
            '
            'UCConnection
            '
            Me.Controls.Add(Me.cboConnection)
            Me.Name = "UCConnection"
            Me.Size = New System.Drawing.Size(351, 32)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
