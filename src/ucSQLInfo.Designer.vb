<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSQLInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog
        Me.radSQLScript = New System.Windows.Forms.RadioButton
        Me.radSQL = New System.Windows.Forms.RadioButton
        Me.pnlSQL = New System.Windows.Forms.Panel
        Me.txtSQL = New System.Windows.Forms.TextBox
        Me.pnlSQLScript = New System.Windows.Forms.Panel
        Me.txtScriptPath = New System.Windows.Forms.TextBox
        Me.btnSelectFile = New System.Windows.Forms.Button
        Me.UcConnection1 = New BrireTor.Common.Win.UCConnection
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLabel = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlSQL.SuspendLayout()
        Me.pnlSQLScript.SuspendLayout()
        Me.SuspendLayout()
        '
        'radSQLScript
        '
        Me.radSQLScript.AutoSize = True
        Me.radSQLScript.Checked = True
        Me.radSQLScript.Location = New System.Drawing.Point(317, 2)
        Me.radSQLScript.Name = "radSQLScript"
        Me.radSQLScript.Size = New System.Drawing.Size(76, 17)
        Me.radSQLScript.TabIndex = 12
        Me.radSQLScript.TabStop = True
        Me.radSQLScript.Text = "SQL Script"
        Me.radSQLScript.UseVisualStyleBackColor = True
        '
        'radSQL
        '
        Me.radSQL.AutoSize = True
        Me.radSQL.Location = New System.Drawing.Point(399, 2)
        Me.radSQL.Name = "radSQL"
        Me.radSQL.Size = New System.Drawing.Size(46, 17)
        Me.radSQL.TabIndex = 13
        Me.radSQL.Text = "SQL"
        Me.radSQL.UseVisualStyleBackColor = True
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.Label1)
        Me.pnlSQL.Controls.Add(Me.txtSQL)
        Me.pnlSQL.Location = New System.Drawing.Point(0, 321)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(450, 200)
        Me.pnlSQL.TabIndex = 14
        '
        'txtSQL
        '
        Me.txtSQL.Location = New System.Drawing.Point(5, 20)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQL.Size = New System.Drawing.Size(440, 127)
        Me.txtSQL.TabIndex = 10
        '
        'pnlSQLScript
        '
        Me.pnlSQLScript.Controls.Add(Me.lblLabel)
        Me.pnlSQLScript.Controls.Add(Me.txtScriptPath)
        Me.pnlSQLScript.Controls.Add(Me.btnSelectFile)
        Me.pnlSQLScript.Location = New System.Drawing.Point(0, 53)
        Me.pnlSQLScript.Name = "pnlSQLScript"
        Me.pnlSQLScript.Size = New System.Drawing.Size(450, 97)
        Me.pnlSQLScript.TabIndex = 15
        '
        'txtScriptPath
        '
        Me.txtScriptPath.Location = New System.Drawing.Point(5, 20)
        Me.txtScriptPath.Name = "txtScriptPath"
        Me.txtScriptPath.Size = New System.Drawing.Size(402, 20)
        Me.txtScriptPath.TabIndex = 13
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Location = New System.Drawing.Point(413, 17)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(32, 23)
        Me.btnSelectFile.TabIndex = 12
        Me.btnSelectFile.Text = "..."
        '
        'UcConnection1
        '
        Me.UcConnection1.ConnectionName = ""
        Me.UcConnection1.Location = New System.Drawing.Point(3, 20)
        Me.UcConnection1.Name = "UcConnection1"
        Me.UcConnection1.SingleConnectionMode = True
        Me.UcConnection1.Size = New System.Drawing.Size(351, 32)
        Me.UcConnection1.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Connection"
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(3, 3)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(100, 17)
        Me.lblLabel.TabIndex = 14
        Me.lblLabel.Text = "SQL Script Path"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "SQL"
        '
        'ucSQLInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UcConnection1)
        Me.Controls.Add(Me.pnlSQLScript)
        Me.Controls.Add(Me.pnlSQL)
        Me.Controls.Add(Me.radSQL)
        Me.Controls.Add(Me.radSQLScript)
        Me.Name = "ucSQLInfo"
        Me.Size = New System.Drawing.Size(450, 523)
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.pnlSQLScript.ResumeLayout(False)
        Me.pnlSQLScript.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlgFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents radSQLScript As System.Windows.Forms.RadioButton
    Friend WithEvents radSQL As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSQL As System.Windows.Forms.Panel
    Friend WithEvents txtSQL As System.Windows.Forms.TextBox
    Friend WithEvents pnlSQLScript As System.Windows.Forms.Panel
    Friend WithEvents txtScriptPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents UcConnection1 As BrireTor.Common.Win.UCConnection
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
