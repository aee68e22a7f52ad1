Imports System.Xml

'FILE: frmAction.vb
'May 31, 2002
'
'DESCRIPTION:
'This form is used when adding/editing actions for a project.
Public Class frmAction

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Member Variables "
    ''' <summary>
    ''' Starts as True, so closing the form any way other than Save reports it as cancelled.
    ''' </summary>
    Private mblnCancelled As Boolean = True
    Private mstrActionType As String = ""
    Private mstrMachineName As String = ""
    Private mstrCommandText As String = ""
    Private mintCopyStep As Integer
    Private mblnSaved As Boolean
    Private mintItemIndex As Integer = -1
    Private mblnRelatesToStep As Boolean
    Private menumActionType As ActionType
    ''' <summary>
    ''' Written to the XML as the occurs attribute. _load compares it in lower case.
    ''' </summary>
    Private mstrOccurs As String          'valid values beforeproject,afterproject,before,after
    Private mstrDetail As String
    Private mblnIsAdding As Boolean = False
    'used for SQL type
    Private mstrSQLScriptPath As String
    Private menmSQLSource As EnumSQLSource
    Private mstrSQL As String
    Private mstrConnectionName As String
#End Region
#Region " Properties "
    Public ReadOnly Property Occurs() As String
        Get
            Return mstrOccurs
        End Get
    End Property
    Public Property RelatesToStep() As Boolean
        Get
            Return mblnRelatesToStep
        End Get
        Set(ByVal Value As Boolean)
            mblnRelatesToStep = Value
        End Set
    End Property
    ' This value will be initialized to -1 by default
    ' in the Calling form if the user is adding. 
    ' Otherwise this property will hold the index
    ' that is to be edited by this form.
    Public Property ItemIndex() As Integer
        Get
            Return mintItemIndex
        End Get
        Set(ByVal Value As Integer)
            mintItemIndex = Value
        End Set
    End Property
    Public Property Saved() As Boolean
        Get
            Return mblnSaved
        End Get
        Set(ByVal Value As Boolean)
            mblnSaved = Value
        End Set
    End Property
    Public Property Cancelled() As Boolean
        Get
            Return mblnCancelled
        End Get
        Set(ByVal Value As Boolean)
            mblnCancelled = Value
        End Set
    End Property
    Public Property ActionType() As ActionType
        Get
            Return menumActionType
        End Get
        Set(ByVal Value As ActionType)
            menumActionType = Value
        End Set
    End Property
    Public Property MachineName() As String
        Get
            Return mstrMachineName
        End Get
        Set(ByVal Value As String)
            mstrMachineName = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter builds the list text from the current fields and ignores the value given to the
    ''' setter. For example, a remote command shows as "[machine]  command", with two spaces after
    ''' the bracket.
    ''' </summary>
    Public Property Detail() As String
        Get
            Select Case menumActionType
                Case briretor.Utility.MaxCopy.ActionType.IISStop, _
                     briretor.Utility.MaxCopy.ActionType.IISStart, _
                    briretor.Utility.MaxCopy.ActionType.IISRestart
                    Return mstrMachineName
                Case briretor.Utility.MaxCopy.ActionType.CommandLine
                    Return mstrCommandText
                Case briretor.Utility.MaxCopy.ActionType.RemoteCommandLine
                    Return "[" & mstrMachineName & "]  " & mstrCommandText
                Case briretor.Utility.MaxCopy.ActionType.SQL
                    If Me.menmSQLSource = EnumSQLSource.File Then
                        Return "[" & mstrConnectionName & "]  " & mstrSQLScriptPath
                    Else
                        Return "[" & mstrConnectionName & "]  " & mstrSQL
                    End If
            End Select
            Return String.Empty
        End Get
        Set(ByVal Value As String)
            mstrDetail = Value
        End Set
    End Property
    Public Property CopyStep() As Integer
        Get
            Return mintCopyStep
        End Get
        Set(ByVal Value As Integer)
            mintCopyStep = Value
        End Set
    End Property
#End Region
#Region " Events "
    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        ' Show the appropriate UserControl.
        _loadUCBasedOnType(cboType.SelectedIndex)
    End Sub
    Private Sub frmAction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _load()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mblnCancelled = True
        Me.Close()
    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim blnRemote As Boolean
        Dim strShowWindow As String
        Dim strWait As String
        Dim actionsNode As XmlNode
        Dim actionItemNode As XmlNode

        Me.Cursor = Cursors.WaitCursor

        ' The wait cursor is set first, so every early exit below puts the arrow back before
        ' showing its message.
        If cboType.SelectedIndex < 0 Then
            Me.Cursor = Cursors.Arrow
            WindowUtil.DisplayMessage(Me, "Please select an action type")
            Exit Sub
        End If
        ' persist relates to step
        mblnRelatesToStep = Me.radCopyStep.Checked
        ' The combo text is the 1-based step number, for example "3" for the third step. With no
        ' step selected, -1 is stored, which is also what project-level actions save as
        ' relatestoitem.
        mintCopyStep = System.Convert.ToInt32(IIf(Me.cboCopyStep.SelectedIndex > -1, Me.cboCopyStep.Text, -1))
        If Me.radOccurBefore.Checked Then
            mstrOccurs = "beforeproject"
        ElseIf Me.radOccurAfter.Checked Then
            mstrOccurs = "afterproject"
        ElseIf Me.radCopyStep.Checked Then
            mstrOccurs = System.Convert.ToString(IIf(Me.radBefore.Checked, "before", "after"))
        End If
        ' persist occurs

        menumActionType = Me.cboType.SelectedIndex
        ' Get appropriate data from selected UserControl.
        Select Case menumActionType
            Case briretor.Utility.MaxCopy.ActionType.IISStop, _
                 briretor.Utility.MaxCopy.ActionType.IISStart, _
                briretor.Utility.MaxCopy.ActionType.IISRestart
                ' The panel holds exactly one control, since _loadUCBasedOnType clears it before
                ' adding, so Controls(0) is the detail control for the type selected in cboType.
                Dim ucInfo As ucIISInfo = DirectCast(pnlDetailControl.Controls(0), ucIISInfo)
                blnRemote = (ucInfo.IISLocation = IISLocationType.Remote)
                If blnRemote Then
                    mstrMachineName = ucInfo.MachineName
                Else
                    mstrMachineName = "local"
                End If
                ' A local server never fails this check, since its name was just set to "local".
                If blnRemote And mstrMachineName.Length = 0 Then
                    Me.Cursor = Cursors.Arrow
                    WindowUtil.DisplayMessage(Me, "Please enter the remote machine name.")
                    Exit Sub
                End If
            Case briretor.Utility.MaxCopy.ActionType.CommandLine
                Dim uc As ucShellInfo = DirectCast(pnlDetailControl.Controls(0), ucShellInfo)
                mstrCommandText = uc.CommandText
                ' showwindow
                If uc.ShowWindow Then
                    strShowWindow = "true"
                Else
                    strShowWindow = "false"
                End If
                ' wait for complete
                If uc.WaitForComplete Then
                    strWait = "true"
                Else
                    strWait = "false"
                End If
                ' Show-window and wait flags are only set in the branches whose save step writes
                ' them.
                If mstrCommandText = String.Empty Then
                    Me.Cursor = Cursors.Arrow
                    WindowUtil.DisplayMessage(Me, "Please enter a command string.")
                    Exit Sub
                End If

            Case briretor.Utility.MaxCopy.ActionType.RemoteCommandLine
                Dim uc As ucRemoteShellInfo = DirectCast(pnlDetailControl.Controls(0), ucRemoteShellInfo)
                mstrCommandText = uc.CommandText
                mstrMachineName = uc.MachineName
                ' wait for complete
                If uc.WaitForComplete Then
                    strWait = "true"
                Else
                    strWait = "false"
                End If
                If mstrCommandText = String.Empty Then
                    Me.Cursor = Cursors.Arrow
                    WindowUtil.DisplayMessage(Me, "Please enter a command string.")
                    Exit Sub
                ElseIf mstrMachineName.Length = 0 Then
                    Me.Cursor = Cursors.Arrow
                    WindowUtil.DisplayMessage(Me, "Please enter the remote machine name.")
                    Exit Sub
                End If
            Case briretor.Utility.MaxCopy.ActionType.SQL
                Dim uc As ucSQLInfo = DirectCast(pnlDetailControl.Controls(0), ucSQLInfo)
                ' script path 
                mstrSQLScriptPath = uc.ScriptPath
                mstrConnectionName = uc.ConnectionName
                menmSQLSource = uc.SQLSource
                mstrSQL = uc.SQL
                If menmSQLSource = EnumSQLSource.File Then
                    If mstrSQLScriptPath.Trim = String.Empty Then
                        Me.Cursor = Cursors.Arrow
                        WindowUtil.DisplayMessage(Me, "Please enter a SQL Script Path string.")
                        Exit Sub
                    End If
                Else
                    If mstrSQL.Trim = String.Empty Then
                        Me.Cursor = Cursors.Arrow
                        WindowUtil.DisplayMessage(Me, "Please enter a SQL statement.")
                        Exit Sub
                    End If
                End If
                If mstrConnectionName.Trim = String.Empty Then
                    Me.Cursor = Cursors.Arrow
                    WindowUtil.DisplayMessage(Me, "Please select a Connection.")
                    Exit Sub
                End If
        End Select

        ' An action tied to a step needs both a step number and a before or after choice.
        If mblnRelatesToStep And (mintCopyStep < 0 Or (Not Me.radBefore.Checked And Not Me.radAfter.Checked)) Then
            Me.Cursor = Cursors.Arrow
            WindowUtil.DisplayMessage(Me, "Please select the step this item relates to.")
            Exit Sub
        End If

        actionsNode = BrireTor.Common.Util.XMLUtil.FindNode("actions", gobjXmlDoc)

        ' If we are adding a new action
        If mintItemIndex > -1 Then
            actionItemNode = actionsNode.ChildNodes(mintItemIndex)
        Else
            actionItemNode = BrireTor.Common.Util.XMLUtil.AddChildNodeToNode("action", gobjXmlDoc, actionsNode)
        End If

        ' set common attribs

        BrireTor.Common.Util.XMLUtil.AddNodeAttribute("type", System.Convert.ToString(CInt(menumActionType)), gobjXmlDoc, actionItemNode)

        Select Case menumActionType
            Case briretor.Utility.MaxCopy.ActionType.IISStop, _
                 briretor.Utility.MaxCopy.ActionType.IISStart, _
                briretor.Utility.MaxCopy.ActionType.IISRestart
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("machinename", mstrMachineName, gobjXmlDoc, actionItemNode)
            Case briretor.Utility.MaxCopy.ActionType.CommandLine
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("commandtext", mstrCommandText, gobjXmlDoc, actionItemNode)
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("commandshowwindow", strShowWindow, gobjXmlDoc, actionItemNode)
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("commandwait", strWait, gobjXmlDoc, actionItemNode)
            Case briretor.Utility.MaxCopy.ActionType.RemoteCommandLine
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("commandtext", mstrCommandText, gobjXmlDoc, actionItemNode)
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("commandwait", strWait, gobjXmlDoc, actionItemNode)
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("machinename", mstrMachineName, gobjXmlDoc, actionItemNode)
                'SQL Source
                ' SQL
            Case briretor.Utility.MaxCopy.ActionType.SQL
                ' Stored as "File" or "Text". _load tests for "FILE" after upper-casing, so any
                ' other value reads as Text.
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("sqlsource", IIf(Me.menmSQLSource = EnumSQLSource.File, "File", "Text"), gobjXmlDoc, actionItemNode)
                ' File source drops the child SQL text and Text source drops the script path. This
                ' way, switching the source of an existing action leaves only one of the two in
                ' the XML.
                If Me.menmSQLSource = EnumSQLSource.File Then
                    ' SQL Script path
                    BrireTor.Common.Util.XMLUtil.RemoveChildNodes(actionItemNode)
                    BrireTor.Common.Util.XMLUtil.AddNodeAttribute("sqlscriptpath", mstrSQLScriptPath, gobjXmlDoc, actionItemNode)
                Else
                    BrireTor.Common.Util.XMLUtil.RemoveNodeAttribute("sqlscriptpath", gobjXmlDoc, actionItemNode)
                    ' The statement is kept as node content, not as an attribute. _load reads it
                    ' back through InnerText.
                    BrireTor.Common.Util.XMLUtil.SetNodeCData(mstrSQL, gobjXmlDoc, actionItemNode)
                End If
                BrireTor.Common.Util.XMLUtil.AddNodeAttribute("connection", mstrConnectionName, gobjXmlDoc, actionItemNode)
                'Connection name--persist name of the selected connection
        End Select

        ' Written for every type: -1 for project-level actions, otherwise the 1-based step number.
        BrireTor.Common.Util.XMLUtil.AddNodeAttribute("relatestoitem", mintCopyStep.ToString, gobjXmlDoc, actionItemNode)
        BrireTor.Common.Util.XMLUtil.AddNodeAttribute("occurs", mstrOccurs, gobjXmlDoc, actionItemNode)
        ' Written as lower case "true" or "false", which is the form _load compares against.
        BrireTor.Common.Util.XMLUtil.AddNodeAttribute("enabled", Me.chkEnabled.Checked.ToString.ToLower, gobjXmlDoc, actionItemNode)

        mblnSaved = True
        mblnCancelled = False
        Me.Close()

    End Sub
    Private Sub radCopyStep_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radCopyStep.CheckedChanged
        _toggleRelationEnabled(radCopyStep.Checked)
    End Sub
    Private Sub radOccurAfter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOccurAfter.CheckedChanged
        ' Choosing a project-level option clears the step. This makes the save path store -1
        ' instead of a stale step number.
        If radOccurAfter.Checked Then
            cboCopyStep.SelectedIndex = -1
        End If
    End Sub
    Private Sub radOccurBefore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOccurBefore.CheckedChanged
        ' Same as the after option: a project-level action keeps no step number.
        If radOccurBefore.Checked Then
            cboCopyStep.SelectedIndex = -1
        End If
    End Sub
#End Region
#Region " Private Methods "
    Private Sub _load()
        ' Determine if we are adding or editing.
        ' If mintItemIndex = -1 then we are adding. Otherwise we are editing.
        Dim itemsNode As XmlNode = BrireTor.Common.Util.XMLUtil.FindNode("items", gobjXmlDoc)
        Dim intCount As Integer = itemsNode.ChildNodes.Count
        Dim intCtr As Integer
        ' Fills the step list with "1" through the number of items, for example "1","2","3" for
        ' three items. This must run before the saved step is selected further down.
        For intCtr = 1 To intCount
            cboCopyStep.Items.Add(intCtr.ToString)
        Next
        If Me.ItemIndex > -1 Then
            ' Populate fields with current data here.
            Dim actionsNode As XmlNode = BrireTor.Common.Util.XMLUtil.FindNode("actions", gobjXmlDoc)
            Dim actionItemNode As XmlNode = actionsNode.ChildNodes(Me.ItemIndex)
            Dim intType As Integer = System.Convert.ToInt32(actionItemNode.Attributes("type").Value)
            menumActionType = intType
            ' Setting the index raises SelectedIndexChanged, which already loads a detail control;
            ' the call below then clears it and builds a fresh one that gets filled. Reversing the
            ' order would let the event replace the filled control with an empty one.
            cboType.SelectedIndex = intType
            Select Case menumActionType
                Case briretor.Utility.MaxCopy.ActionType.IISStop, _
                     briretor.Utility.MaxCopy.ActionType.IISStart, briretor.Utility.MaxCopy.ActionType.IISRestart
                    Dim uc As ucIISInfo = DirectCast(_loadUCBasedOnType(menumActionType), ucIISInfo)
                    mstrMachineName = actionItemNode.Attributes("machinename").Value
                    ' Anything other than "local", in any case, is treated as a remote machine
                    ' name. The save path writes "local" for a local server.
                    If mstrMachineName.ToLower <> "local" Then
                        uc.IISLocation = IISLocationType.Remote
                        uc.MachineName = mstrMachineName
                    End If
                Case briretor.Utility.MaxCopy.ActionType.CommandLine
                    Dim uc As ucShellInfo = DirectCast(_loadUCBasedOnType(menumActionType), ucShellInfo)
                    uc.CommandText = actionItemNode.Attributes("commandtext").Value
                    ' The save path writes this value in lower case, so the comparison is exact.
                    If actionItemNode.Attributes("commandshowwindow").Value = "true" Then
                        uc.ShowWindow = True
                    Else
                        uc.ShowWindow = False
                    End If
                    If BrireTor.Common.Util.XMLUtil.GetNodeAttribValue(actionItemNode, "commandwait").ToLower = "true" Then
                        uc.WaitForComplete = True
                    Else
                        uc.WaitForComplete = False
                    End If
                Case briretor.Utility.MaxCopy.ActionType.RemoteCommandLine
                    mstrCommandText = actionItemNode.Attributes("commandtext").Value
                    mstrMachineName = actionItemNode.Attributes("machinename").Value
                    Dim uc As ucRemoteShellInfo = DirectCast(_loadUCBasedOnType(menumActionType), ucRemoteShellInfo)
                    If BrireTor.Common.Util.XMLUtil.GetNodeAttribValue(actionItemNode, "commandwait").ToLower = "true" Then
                        uc.WaitForComplete = True
                    Else
                        uc.WaitForComplete = False
                    End If
                    uc.CommandText = mstrCommandText
                    uc.MachineName = mstrMachineName

                Case briretor.Utility.MaxCopy.ActionType.SQL
                    Dim uc As ucSQLInfo = DirectCast(_loadUCBasedOnType(menumActionType), ucSQLInfo)
                    If actionItemNode.Attributes("sqlsource").Value.ToUpper = "FILE" Then
                        menmSQLSource = EnumSQLSource.File
                        mstrSQLScriptPath = actionItemNode.Attributes("sqlscriptpath").Value
                        uc.ScriptPath = mstrSQLScriptPath.Trim
                    Else
                        menmSQLSource = EnumSQLSource.Text
                        mstrSQL = actionItemNode.InnerText
                        uc.SQL = mstrSQL.Trim
                    End If
                    uc.SQLSource = menmSQLSource
                    mstrConnectionName = actionItemNode.Attributes("connection").Value
                    uc.ConnectionName = mstrConnectionName
            End Select
            If Not actionItemNode.Attributes("relatestoitem") Is Nothing Then
                mintCopyStep = System.Convert.ToInt32(actionItemNode.Attributes("relatestoitem").Value)
            Else
                ' A missing attribute is treated as no step.
                mintCopyStep = 0
            End If
            ' Lower-cased so the comparisons below match values saved in any case.
            mstrOccurs = actionItemNode.Attributes("occurs").Value.ToLower
            If mintCopyStep > 0 Then

                Me.radCopyStep.Checked = True
                ' Steps are listed from 1, so step 3 sits at combo index 2. Values of 0 or less,
                ' including a missing attribute, mean the action is not tied to a step.
                Me.cboCopyStep.SelectedIndex = mintCopyStep - 1
                If mstrOccurs.ToLower = "after" Then
                    Me.radAfter.Checked = True
                Else
                    Me.radBefore.Checked = True
                End If
            End If
            ' A project-level value overrides the radio choice set above. A step value leaves the
            ' step option checked.
            If mstrOccurs.ToLower = "beforeproject" Then
                Me.radOccurBefore.Checked = True
            ElseIf mstrOccurs.ToLower = "afterproject" Then
                Me.radOccurAfter.Checked = True
            End If
            ' handle this for older templates
            If Not actionItemNode.Attributes("enabled") Is Nothing Then
                ' Any value other than "true" leaves the box as the designer left it, which is
                ' unchecked.
                If actionItemNode.Attributes("enabled").Value.ToLower = "true" Then
                    Me.chkEnabled.Checked = True
                End If
            Else
                Me.chkEnabled.Checked = True
            End If
        Else
            mblnIsAdding = True
            ' new add
            Me.chkEnabled.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' The before/after choice and the step list are usable only while the copy-step option is
    ''' checked.
    ''' </summary>
    Private Sub _toggleRelationEnabled(ByVal Enabled As Boolean)
        Me.radBefore.Enabled = Enabled
        Me.radAfter.Enabled = Enabled
        cboCopyStep.Enabled = Enabled
    End Sub
    Private Function _loadUCBasedOnType(ByVal Type As ActionType) As System.Windows.Forms.UserControl
        Dim uc As System.Windows.Forms.UserControl
        Dim blnAdd As Boolean
        ' Clearing also removes the designer's "Please Select an Action Type." label.
        pnlDetailControl.Controls.Clear()
        Select Case Type
            Case briretor.Utility.MaxCopy.ActionType.IISStart, briretor.Utility.MaxCopy.ActionType.IISStop, _
                briretor.Utility.MaxCopy.ActionType.IISRestart
                uc = New ucIISInfo
                blnAdd = True
            Case briretor.Utility.MaxCopy.ActionType.CommandLine
                uc = New ucShellInfo
                blnAdd = True
            Case briretor.Utility.MaxCopy.ActionType.RemoteCommandLine
                uc = New ucRemoteShellInfo
                blnAdd = True
            Case briretor.Utility.MaxCopy.ActionType.SQL
                uc = New ucSQLInfo
                blnAdd = True

        End Select
        ' A type outside the known cases adds nothing and returns Nothing.
        If blnAdd Then
            pnlDetailControl.Controls.Add(uc)
            Return uc
        Else
            Return Nothing
        End If
    End Function
#End Region


    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub cboCopyStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCopyStep.Click

    End Sub
End Class
