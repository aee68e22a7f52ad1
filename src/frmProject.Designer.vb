Partial Class frmProject
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProject))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pnlListCopySteps = New System.Windows.Forms.Panel
        Me.lvItem = New System.Windows.Forms.DataGridView
        Me.colOrder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSource = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDestination = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnCopyDown = New System.Windows.Forms.Button
        Me.btnCopyUp = New System.Windows.Forms.Button
        Me.lblFile = New System.Windows.Forms.Label
        Me.btnRemoveFile = New System.Windows.Forms.Button
        Me.btnAddFile = New System.Windows.Forms.Button
        Me.pnlListActionSteps = New System.Windows.Forms.Panel
        Me.lvAction = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnActionDown = New System.Windows.Forms.Button
        Me.btnActionUp = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRemoveAction = New System.Windows.Forms.Button
        Me.btnAddAction = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlListCopySteps.SuspendLayout()
        CType(Me.lvItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlListActionSteps.SuspendLayout()
        CType(Me.lvAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Project Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(96, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(432, 20)
        Me.txtName.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSave.Location = New System.Drawing.Point(213, 407)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(309, 407)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 53)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlListCopySteps)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCopyDown)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnCopyUp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFile)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnRemoveFile)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddFile)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlListActionSteps)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnActionDown)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnActionUp)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnRemoveAction)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddAction)
        Me.SplitContainer1.Size = New System.Drawing.Size(615, 350)
        Me.SplitContainer1.SplitterDistance = 175
        Me.SplitContainer1.TabIndex = 9
        '
        'pnlListCopySteps
        '
        Me.pnlListCopySteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlListCopySteps.Controls.Add(Me.lvItem)
        Me.pnlListCopySteps.Location = New System.Drawing.Point(10, 42)
        Me.pnlListCopySteps.Name = "pnlListCopySteps"
        Me.pnlListCopySteps.Size = New System.Drawing.Size(562, 130)
        Me.pnlListCopySteps.TabIndex = 26
        '
        'lvItem
        '
        Me.lvItem.AllowUserToAddRows = False
        Me.lvItem.AllowUserToDeleteRows = False
        Me.lvItem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lvItem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOrder, Me.colEnabled, Me.colType, Me.colSource, Me.colDestination})
        Me.lvItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvItem.Location = New System.Drawing.Point(0, 0)
        Me.lvItem.MultiSelect = False
        Me.lvItem.Name = "lvItem"
        Me.lvItem.RowHeadersVisible = False
        Me.lvItem.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.lvItem.ShowEditingIcon = False
        Me.lvItem.Size = New System.Drawing.Size(562, 130)
        Me.lvItem.TabIndex = 1
        '
        'colOrder
        '
        Me.colOrder.HeaderText = ""
        Me.colOrder.Name = "colOrder"
        Me.colOrder.ReadOnly = True
        Me.colOrder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colOrder.Width = 30
        '
        'colEnabled
        '
        Me.colEnabled.HeaderText = "Enabled"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.Width = 50
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colType.Width = 40
        '
        'colSource
        '
        Me.colSource.HeaderText = "Source"
        Me.colSource.Name = "colSource"
        Me.colSource.ReadOnly = True
        Me.colSource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDestination
        '
        Me.colDestination.HeaderText = "Destination"
        Me.colDestination.Name = "colDestination"
        Me.colDestination.ReadOnly = True
        Me.colDestination.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btnCopyDown
        '
        Me.btnCopyDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyDown.Image = CType(resources.GetObject("btnCopyDown.Image"), System.Drawing.Image)
        Me.btnCopyDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyDown.Location = New System.Drawing.Point(576, 104)
        Me.btnCopyDown.Name = "btnCopyDown"
        Me.btnCopyDown.Size = New System.Drawing.Size(30, 30)
        Me.btnCopyDown.TabIndex = 25
        '
        'btnCopyUp
        '
        Me.btnCopyUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyUp.Image = CType(resources.GetObject("btnCopyUp.Image"), System.Drawing.Image)
        Me.btnCopyUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyUp.Location = New System.Drawing.Point(576, 68)
        Me.btnCopyUp.Name = "btnCopyUp"
        Me.btnCopyUp.Size = New System.Drawing.Size(30, 30)
        Me.btnCopyUp.TabIndex = 24
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(9, 22)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(248, 19)
        Me.lblFile.TabIndex = 23
        Me.lblFile.Text = "Copy Steps (double click items to edit)"
        '
        'btnRemoveFile
        '
        Me.btnRemoveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFile.Location = New System.Drawing.Point(410, 13)
        Me.btnRemoveFile.Name = "btnRemoveFile"
        Me.btnRemoveFile.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveFile.TabIndex = 20
        Me.btnRemoveFile.Text = "Remove"
        '
        'btnAddFile
        '
        Me.btnAddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFile.Location = New System.Drawing.Point(498, 13)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(75, 23)
        Me.btnAddFile.TabIndex = 21
        Me.btnAddFile.Text = "Add"
        '
        'pnlListActionSteps
        '
        Me.pnlListActionSteps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlListActionSteps.Controls.Add(Me.lvAction)
        Me.pnlListActionSteps.Location = New System.Drawing.Point(12, 38)
        Me.pnlListActionSteps.Name = "pnlListActionSteps"
        Me.pnlListActionSteps.Size = New System.Drawing.Size(562, 130)
        Me.pnlListActionSteps.TabIndex = 31
        '
        'lvAction
        '
        Me.lvAction.AllowUserToAddRows = False
        Me.lvAction.AllowUserToDeleteRows = False
        Me.lvAction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lvAction.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.lvAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAction.Location = New System.Drawing.Point(0, 0)
        Me.lvAction.MultiSelect = False
        Me.lvAction.Name = "lvAction"
        Me.lvAction.RowHeadersVisible = False
        Me.lvAction.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.lvAction.ShowEditingIcon = False
        Me.lvAction.Size = New System.Drawing.Size(562, 130)
        Me.lvAction.TabIndex = 2
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 30
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Enabled"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Details"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Occurs"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btnActionDown
        '
        Me.btnActionDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnActionDown.Image = CType(resources.GetObject("btnActionDown.Image"), System.Drawing.Image)
        Me.btnActionDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionDown.Location = New System.Drawing.Point(576, 105)
        Me.btnActionDown.Name = "btnActionDown"
        Me.btnActionDown.Size = New System.Drawing.Size(30, 30)
        Me.btnActionDown.TabIndex = 30
        '
        'btnActionUp
        '
        Me.btnActionUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnActionUp.Image = CType(resources.GetObject("btnActionUp.Image"), System.Drawing.Image)
        Me.btnActionUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActionUp.Location = New System.Drawing.Point(576, 68)
        Me.btnActionUp.Name = "btnActionUp"
        Me.btnActionUp.Size = New System.Drawing.Size(30, 30)
        Me.btnActionUp.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 22)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Action Steps (double click items to edit)"
        '
        'btnRemoveAction
        '
        Me.btnRemoveAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAction.Location = New System.Drawing.Point(410, 11)
        Me.btnRemoveAction.Name = "btnRemoveAction"
        Me.btnRemoveAction.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveAction.TabIndex = 26
        Me.btnRemoveAction.Text = "Remove"
        '
        'btnAddAction
        '
        Me.btnAddAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddAction.Location = New System.Drawing.Point(498, 11)
        Me.btnAddAction.Name = "btnAddAction"
        Me.btnAddAction.Size = New System.Drawing.Size(75, 23)
        Me.btnAddAction.TabIndex = 27
        Me.btnAddAction.Text = "Add"
        '
        'frmProject
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(619, 437)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(575, 471)
        Me.Name = "frmProject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlListCopySteps.ResumeLayout(False)
        CType(Me.lvItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlListActionSteps.ResumeLayout(False)
        CType(Me.lvAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCopyDown As System.Windows.Forms.Button
    Friend WithEvents btnCopyUp As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents btnRemoveFile As System.Windows.Forms.Button
    Friend WithEvents btnAddFile As System.Windows.Forms.Button
    Friend WithEvents pnlListCopySteps As System.Windows.Forms.Panel
    Friend WithEvents pnlListActionSteps As System.Windows.Forms.Panel
    Friend WithEvents btnActionDown As System.Windows.Forms.Button
    Friend WithEvents btnActionUp As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRemoveAction As System.Windows.Forms.Button
    Friend WithEvents btnAddAction As System.Windows.Forms.Button
    Private WithEvents lvItem As System.Windows.Forms.DataGridView
    Private WithEvents colOrder As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDestination As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents lvAction As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
