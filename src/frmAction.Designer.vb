Partial Class frmAction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpMachine As System.Windows.Forms.GroupBox
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboCopyStep As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radAfter As System.Windows.Forms.RadioButton
    Friend WithEvents radBefore As System.Windows.Forms.RadioButton
    Friend WithEvents radOccurAfter As System.Windows.Forms.RadioButton
    Friend WithEvents radOccurBefore As System.Windows.Forms.RadioButton
    Friend WithEvents radCopyStep As System.Windows.Forms.RadioButton
    Friend WithEvents pnlDetailControl As System.Windows.Forms.Panel
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radOccurAfter = New System.Windows.Forms.RadioButton
        Me.radOccurBefore = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboCopyStep = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.radAfter = New System.Windows.Forms.RadioButton
        Me.radBefore = New System.Windows.Forms.RadioButton
        Me.radCopyStep = New System.Windows.Forms.RadioButton
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpMachine = New System.Windows.Forms.GroupBox
        Me.pnlDetailControl = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkEnabled = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpMachine.SuspendLayout()
        Me.pnlDetailControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Action Type"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Items.AddRange(New Object() {"Stop IIS", "Start IIS", "Restart IIS", "Command Line", "Remote Command Line", "SQL"})
        Me.cboType.Location = New System.Drawing.Point(79, 15)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(153, 21)
        Me.cboType.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radOccurAfter)
        Me.GroupBox1.Controls.Add(Me.radOccurBefore)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.radCopyStep)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 278)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(466, 149)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Occurs"
        '
        'radOccurAfter
        '
        Me.radOccurAfter.Location = New System.Drawing.Point(16, 41)
        Me.radOccurAfter.Name = "radOccurAfter"
        Me.radOccurAfter.Size = New System.Drawing.Size(296, 24)
        Me.radOccurAfter.TabIndex = 7
        Me.radOccurAfter.Text = "After copy steps"
        '
        'radOccurBefore
        '
        Me.radOccurBefore.Checked = True
        Me.radOccurBefore.Location = New System.Drawing.Point(16, 16)
        Me.radOccurBefore.Name = "radOccurBefore"
        Me.radOccurBefore.Size = New System.Drawing.Size(296, 24)
        Me.radOccurBefore.TabIndex = 6
        Me.radOccurBefore.TabStop = True
        Me.radOccurBefore.Text = "Before copy steps"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboCopyStep)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.radAfter)
        Me.GroupBox2.Controls.Add(Me.radBefore)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 89)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 48)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'cboCopyStep
        '
        Me.cboCopyStep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopyStep.Enabled = False
        Me.cboCopyStep.Location = New System.Drawing.Point(247, 19)
        Me.cboCopyStep.Name = "cboCopyStep"
        Me.cboCopyStep.Size = New System.Drawing.Size(64, 21)
        Me.cboCopyStep.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(183, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Copy Step"
        '
        'radAfter
        '
        Me.radAfter.Enabled = False
        Me.radAfter.Location = New System.Drawing.Point(95, 17)
        Me.radAfter.Name = "radAfter"
        Me.radAfter.Size = New System.Drawing.Size(48, 24)
        Me.radAfter.TabIndex = 5
        Me.radAfter.Text = "After"
        '
        'radBefore
        '
        Me.radBefore.Checked = True
        Me.radBefore.Enabled = False
        Me.radBefore.Location = New System.Drawing.Point(15, 17)
        Me.radBefore.Name = "radBefore"
        Me.radBefore.Size = New System.Drawing.Size(104, 24)
        Me.radBefore.TabIndex = 4
        Me.radBefore.TabStop = True
        Me.radBefore.Text = "Before"
        '
        'radCopyStep
        '
        Me.radCopyStep.Location = New System.Drawing.Point(16, 67)
        Me.radCopyStep.Name = "radCopyStep"
        Me.radCopyStep.Size = New System.Drawing.Size(288, 24)
        Me.radCopyStep.TabIndex = 4
        Me.radCopyStep.Text = "Occurs in relation to a copy step"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(159, 439)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(255, 439)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'grpMachine
        '
        Me.grpMachine.Controls.Add(Me.pnlDetailControl)
        Me.grpMachine.Location = New System.Drawing.Point(16, 49)
        Me.grpMachine.Name = "grpMachine"
        Me.grpMachine.Size = New System.Drawing.Size(466, 223)
        Me.grpMachine.TabIndex = 1
        Me.grpMachine.TabStop = False
        Me.grpMachine.Text = "Details"
        '
        'pnlDetailControl
        '
        Me.pnlDetailControl.Controls.Add(Me.Label3)
        Me.pnlDetailControl.Location = New System.Drawing.Point(8, 14)
        Me.pnlDetailControl.Name = "pnlDetailControl"
        Me.pnlDetailControl.Size = New System.Drawing.Size(452, 203)
        Me.pnlDetailControl.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Please Select an Action Type."
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(362, 1)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(69, 24)
        Me.chkEnabled.TabIndex = 17
        Me.chkEnabled.Text = "Enabled"
        '
        'frmAction
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(494, 474)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.grpMachine)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Action"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpMachine.ResumeLayout(False)
        Me.pnlDetailControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
