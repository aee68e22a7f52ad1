<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            mobjReg.Close()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtLogFile As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnLogBrowse As System.Windows.Forms.Button
    Friend WithEvents chkDiagLogging As System.Windows.Forms.CheckBox
    Friend WithEvents dlgFile As System.Windows.Forms.OpenFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.txtLogFile = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnLogBrowse = New System.Windows.Forms.Button
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog
        Me.chkDiagLogging = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Log File"
        '
        'chkLog
        '
        Me.chkLog.Location = New System.Drawing.Point(16, 16)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(144, 24)
        Me.chkLog.TabIndex = 1
        Me.chkLog.Text = "Log output to file"
        '
        'txtLogFile
        '
        Me.txtLogFile.Location = New System.Drawing.Point(60, 40)
        Me.txtLogFile.Name = "txtLogFile"
        Me.txtLogFile.Size = New System.Drawing.Size(336, 20)
        Me.txtLogFile.TabIndex = 2
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(136, 106)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(232, 106)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnLogBrowse
        '
        Me.btnLogBrowse.Location = New System.Drawing.Point(400, 39)
        Me.btnLogBrowse.Name = "btnLogBrowse"
        Me.btnLogBrowse.Size = New System.Drawing.Size(32, 23)
        Me.btnLogBrowse.TabIndex = 5
        Me.btnLogBrowse.Text = "..."
        '
        'chkDiagLogging
        '
        Me.chkDiagLogging.Location = New System.Drawing.Point(16, 66)
        Me.chkDiagLogging.Name = "chkDiagLogging"
        Me.chkDiagLogging.Size = New System.Drawing.Size(237, 24)
        Me.chkDiagLogging.TabIndex = 6
        Me.chkDiagLogging.Text = "Diagnostic Logging (Appliction Event Log)"
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 137)
        Me.Controls.Add(Me.chkDiagLogging)
        Me.Controls.Add(Me.btnLogBrowse)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtLogFile)
        Me.Controls.Add(Me.chkLog)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
