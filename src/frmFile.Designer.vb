<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '******************************************************************
    '* Name: InitializeComponent
    '* Accepts: N/A
    '* Action: Standard form designer code
    '******************************************************************
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radMTDirectory = New System.Windows.Forms.RadioButton()
        Me.radMTFile = New System.Windows.Forms.RadioButton()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkDif = New System.Windows.Forms.CheckBox()
        Me.dlgFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnFrom = New System.Windows.Forms.Button()
        Me.btnTo = New System.Windows.Forms.Button()
        Me.chkDeleteDest = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWildCard = New System.Windows.Forms.TextBox()
        Me.txtExcludeWildCard = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.CredentialsDestination = New briretor.Utility.MaxCopy.ucCredentials()
        Me.CredentialsSource = New briretor.Utility.MaxCopy.ucCredentials()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radMTDirectory)
        Me.GroupBox1.Controls.Add(Me.radMTFile)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 48)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Item Type"
        '
        'radMTDirectory
        '
        Me.radMTDirectory.Checked = True
        Me.radMTDirectory.Location = New System.Drawing.Point(8, 18)
        Me.radMTDirectory.Name = "radMTDirectory"
        Me.radMTDirectory.Size = New System.Drawing.Size(88, 24)
        Me.radMTDirectory.TabIndex = 0
        Me.radMTDirectory.TabStop = True
        Me.radMTDirectory.Text = "Directory"
        '
        'radMTFile
        '
        Me.radMTFile.Location = New System.Drawing.Point(106, 18)
        Me.radMTFile.Name = "radMTFile"
        Me.radMTFile.Size = New System.Drawing.Size(48, 24)
        Me.radMTFile.TabIndex = 1
        Me.radMTFile.Text = "File"
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(16, 88)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(100, 16)
        Me.lblFrom.TabIndex = 1
        Me.lblFrom.Text = "Source"
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(16, 212)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(100, 16)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "Destination"
        '
        'txtFrom
        '
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.Location = New System.Drawing.Point(80, 88)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(432, 20)
        Me.txtFrom.TabIndex = 4
        '
        'txtTo
        '
        Me.txtTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTo.Location = New System.Drawing.Point(80, 210)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(432, 20)
        Me.txtTo.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSave.Location = New System.Drawing.Point(200, 431)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(296, 431)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'chkDif
        '
        Me.chkDif.Checked = True
        Me.chkDif.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDif.Location = New System.Drawing.Point(240, 45)
        Me.chkDif.Name = "chkDif"
        Me.chkDif.Size = New System.Drawing.Size(304, 24)
        Me.chkDif.TabIndex = 3
        Me.chkDif.Text = "Differential (copies only if modified times are different)"
        '
        'btnFrom
        '
        Me.btnFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFrom.Location = New System.Drawing.Point(520, 86)
        Me.btnFrom.Name = "btnFrom"
        Me.btnFrom.Size = New System.Drawing.Size(32, 23)
        Me.btnFrom.TabIndex = 5
        Me.btnFrom.Text = "..."
        '
        'btnTo
        '
        Me.btnTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTo.Location = New System.Drawing.Point(520, 208)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(32, 23)
        Me.btnTo.TabIndex = 8
        Me.btnTo.Text = "..."
        '
        'chkDeleteDest
        '
        Me.chkDeleteDest.Location = New System.Drawing.Point(240, 22)
        Me.chkDeleteDest.Name = "chkDeleteDest"
        Me.chkDeleteDest.Size = New System.Drawing.Size(252, 24)
        Me.chkDeleteDest.TabIndex = 2
        Me.chkDeleteDest.Text = "Delete Destination Prior to Copy"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 337)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(512, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "To copy only certain types of files, enter the extensions comma delimited, withou" & _
            "t the '.' (ex. txt,doc)"
        '
        'txtWildCard
        '
        Me.txtWildCard.Location = New System.Drawing.Point(19, 353)
        Me.txtWildCard.MaxLength = 100
        Me.txtWildCard.Name = "txtWildCard"
        Me.txtWildCard.Size = New System.Drawing.Size(224, 20)
        Me.txtWildCard.TabIndex = 10
        '
        'txtExcludeWildCard
        '
        Me.txtExcludeWildCard.Location = New System.Drawing.Point(19, 397)
        Me.txtExcludeWildCard.MaxLength = 100
        Me.txtExcludeWildCard.Name = "txtExcludeWildCard"
        Me.txtExcludeWildCard.Size = New System.Drawing.Size(224, 20)
        Me.txtExcludeWildCard.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 381)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(512, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "To exclude certain types of files, enter the extensions comma delimited, without" & _
            " the '.' (ex. txt,doc)"
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(498, 5)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(69, 24)
        Me.chkEnabled.TabIndex = 16
        Me.chkEnabled.Text = "Enabled"
        '
        'CredentialsDestination
        '
        Me.CredentialsDestination.HasCredentials = False
        Me.CredentialsDestination.Location = New System.Drawing.Point(73, 234)
        Me.CredentialsDestination.Name = "CredentialsDestination"
        Me.CredentialsDestination.Password = ""
        Me.CredentialsDestination.Size = New System.Drawing.Size(480, 72)
        Me.CredentialsDestination.TabIndex = 9
        Me.CredentialsDestination.UserName = ""
        '
        'CredentialsSource
        '
        Me.CredentialsSource.HasCredentials = False
        Me.CredentialsSource.Location = New System.Drawing.Point(73, 110)
        Me.CredentialsSource.Name = "CredentialsSource"
        Me.CredentialsSource.Password = ""
        Me.CredentialsSource.Size = New System.Drawing.Size(536, 72)
        Me.CredentialsSource.TabIndex = 6
        Me.CredentialsSource.UserName = ""
        '
        'frmFile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(567, 462)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.txtExcludeWildCard)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CredentialsDestination)
        Me.Controls.Add(Me.CredentialsSource)
        Me.Controls.Add(Me.txtWildCard)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.chkDif)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkDeleteDest)
        Me.Controls.Add(Me.btnTo)
        Me.Controls.Add(Me.btnFrom)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(575, 496)
        Me.Name = "frmFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File/Directory Copy"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radMTDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents radMTFile As System.Windows.Forms.RadioButton
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkDif As System.Windows.Forms.CheckBox
    Friend WithEvents dlgFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnFrom As System.Windows.Forms.Button
    Friend WithEvents btnTo As System.Windows.Forms.Button
    Friend WithEvents chkDeleteDest As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWildCard As System.Windows.Forms.TextBox
    Friend WithEvents CredentialsSource As briretor.Utility.MaxCopy.ucCredentials
    Friend WithEvents CredentialsDestination As briretor.Utility.MaxCopy.ucCredentials
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents txtExcludeWildCard As System.Windows.Forms.TextBox
End Class
