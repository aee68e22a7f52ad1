' Edits one copy project held in the shared XML document gobjXmlDoc. Its root carries a name
' attribute and holds an items node of copy steps and an actions node of action steps. On load the
' form either builds a fresh document or keeps a deep copy of the current one, then fills one grid
' per list. Every grid edit writes straight into gobjXmlDoc, with grid row i matching child node i
' of its parent. Actions point at copy steps by a one-based number in relatestoitem, so removing
' or reordering items renumbers them. Closing without saving puts the copy back.
Imports System.Data.SqlClient
Imports BrireTor.Common
Imports BrireTor.Common.Util

Partial Public Class frmProject
    ''' <summary>
    ''' Deep copy of gobjXmlDoc taken at load; FormClosed puts it back in gobjXmlDoc when the form
    ''' closes unsaved.
    ''' </summary>
    Private m_oXmlDocBackup As Xml.XmlDocument

    Private mobjDTItems As DataTable
    Private mstrFilePath As String
    ''' <summary>
    ''' Read by the Load handler, so the caller has to set it through IsNew before showing the form.
    ''' </summary>
    Private mblnIsNew As Boolean
    Private mstrProjectName As String
    ''' <summary>
    ''' Keeps Resize from sizing grid columns until _load has run.
    ''' </summary>
    Private mblnHasLoaded As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set to True only by btnSave_Click after the file is written; FormClosed reads it to decide
    ''' whether edits are kept.
    ''' </summary>
    Public Property Saved() As Boolean
        Get
            Return mblnSaved
        End Get
        Set(ByVal value As Boolean)
            mblnSaved = value
        End Set
    End Property
    Public Property IsNew() As Boolean
        Get
            Return mblnIsNew
        End Get
        Set(ByVal value As Boolean)
            mblnIsNew = value
        End Set
    End Property
    ''' <summary>
    ''' For an existing project this is the path that saving writes to without asking for one; for a
    ''' new project it is taken from the save dialog.
    ''' </summary>
    Public Property FilePath() As String
        Get
            Return mstrFilePath
        End Get
        Set(ByVal value As String)
            mstrFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' The copy is taken before _load, so it holds the document as it stood when the form opened. A
    ''' new project takes no copy, because _load replaces gobjXmlDoc with a fresh one.
    ''' </summary>
    Private Sub frmProject_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not mblnIsNew Then
            m_oXmlDocBackup = gobjXmlDoc.CloneNode(True)
        End If
        _load()
    End Sub
    ''' <summary>
    ''' Grids and sub-dialogs edit gobjXmlDoc in place, so swapping the reference back is what
    ''' throws away every unsaved change.
    ''' </summary>
    Private Sub frmProject_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not Saved Then
            gobjXmlDoc = m_oXmlDocBackup
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saving checks the name, asks new projects for a path with name.mcp as the default, confirms
    ''' overwriting any existing file, then writes. Only a finished write sets Saved, so only then
    ''' are edits kept on close.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        mstrProjectName = txtName.Text.Trim

        If mstrProjectName = "" Then
            WindowUtil.DisplayMessage(Me, "Please enter a project name.")
            Exit Sub
        End If

        If mblnIsNew Then
            dlgSave.Filter = "MaxCopy Project File (.mcp)|*.mcp"
            dlgSave.FileName = mstrProjectName & ".mcp"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If dlgSave.FileName.Trim.Length = 0 Then
                Exit Sub
            End If
            mstrFilePath = dlgSave.FileName
        End If

        ' An existing project usually saves to its own file, which exists, so the user is asked;
        ' No leaves the form open and unsaved.
        If FileUtil.FileExists(mstrFilePath) Then
            If MessageBox.Show(Me, "Overwrite the existing project file?", "MaxCopy", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Stored on the root element, where _loadProjectSettings reads it back on the next open.
        XMLUtil.AddDocumentAttribute("name", mstrProjectName, gobjXmlDoc)
        gobjXmlDoc.Save(mstrFilePath)
        mblnSaved = True

        Me.Close()

    End Sub

    Private Sub frmProject_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If mblnHasLoaded Then
            _sizeItemList()
        End If
    End Sub

    Private Sub btnRemoveFile_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFile.Click
        If lvItem.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' The zero-based row index is also the child node index; the step number that actions use
        ' is one higher.
        Dim intSelectedIndex As Integer = lvItem.SelectedRows(0).Index

        ' Runs before the item node goes, so actions tied to this step are dropped, or the whole
        ' removal is called off.
        If Not _confirmAction(intSelectedIndex + 1) Then
            Exit Sub
        End If
        Dim oXNItems As Xml.XmlNode = XMLUtil.FindNode("items", gobjXmlDoc)
        XMLUtil.RemoveNode(oXNItems, intSelectedIndex)

        ' Actions name their copy step by its number, so those of the later steps follow them up
        ' one place.
        For Each xnAction As Xml.XmlNode In XMLUtil.FindNode("actions", gobjXmlDoc).ChildNodes
            ' Example: removing step 2 (index 1) turns relatestoitem 3 into 2 and 5 into 4, and
            ' leaves 1 alone. Actions with 2 were already removed by _confirmAction.
            If Convert.ToInt32(xnAction.Attributes("relatestoitem").Value) > intSelectedIndex + 1 Then
                XMLUtil.AddNodeAttribute("relatestoitem", (Convert.ToInt32(xnAction.Attributes("relatestoitem").Value) - 1).ToString, gobjXmlDoc, xnAction)
            End If
        Next

        ' Both grids are rebuilt so the number column and the copy-step text show the new numbers.
        _loadItems()
        _loadActions()

    End Sub

    Private Sub btnAddFile_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFile.Click
        Dim ofFile As New frmFile
        Dim strItemType As String

        ofFile.ShowDialog()
        If ofFile.Cancelled Then Exit Sub

        If ofFile.ItemType = ItemType.Directory Then
            strItemType = "Dir"
        Else
            strItemType = "File"
        End If

        ' The first cell shows the one-based row number, which is the count before the add plus
        ' one.
        lvItem.Rows.Add(lvItem.Rows.Count + 1, ofFile.chkEnabled.Checked, strItemType, ofFile.FromPath, ofFile.ToPath)

    End Sub
    Private Sub btnCopyUp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyUp.Click
        _moveGridItemUp(lvItem, "items")
    End Sub
    Private Sub btnCopyDown_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDown.Click
        _moveGridItemDown(lvItem, "items")
    End Sub

    Private Sub btnRemoveAction_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAction.Click
        If lvAction.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' Nothing refers to actions by position, so removing one needs no renumbering of other
        ' nodes.
        Dim intSelectedIndex As Integer = lvAction.SelectedRows(0).Index

        Dim oXNActions As Xml.XmlNode = XMLUtil.FindNode("actions", gobjXmlDoc)
        XMLUtil.RemoveNode(oXNActions, intSelectedIndex)

        _loadActions()

    End Sub

    Private Sub btnAddAction_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAction.Click
        Dim ofAction As New frmAction
        ofAction.ShowDialog()
        If ofAction.Cancelled Then Exit Sub

        ' The grid is rebuilt from gobjXmlDoc, so whatever the dialog wrote there shows up.
        _loadActions()

    End Sub
    Private Sub btnActionUp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActionUp.Click
        _moveGridItemUp(lvAction, "actions")
    End Sub

    Private Sub btnActionDown_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActionDown.Click
        _moveGridItemDown(lvAction, "actions")
    End Sub

    Private Sub lvItem_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lvItem.CellContentClick

        Dim dgList As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 Then Exit Sub

        ' Column 1 is the enabled checkbox. During CellContentClick the cell still holds its old
        ' value, hence the negation to get the new state.
        If e.ColumnIndex = 1 Then
            Dim blnEnabled As Boolean
            Dim dgCHX As DataGridViewCheckBoxCell = CType(dgList.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell)
            blnEnabled = Not CType(dgCHX.Value, Boolean)
            Dim oXNItems As Xml.XmlNode = XMLUtil.FindNode("items", gobjXmlDoc)
            Dim oXNAction As Xml.XmlNode = oXNItems.ChildNodes(e.RowIndex)
            ' Written lowercase so it matches the "true" test in _loadItems.
            XMLUtil.AddNodeAttribute("enabled", blnEnabled.ToString.ToLower, gobjXmlDoc, oXNAction)
        End If

    End Sub
    Private Sub lvItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItem.DoubleClick
        _editItem()
    End Sub
    Private Sub lvAction_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lvAction.CellContentClick

        Dim dgList As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 Then Exit Sub

        ' Same checkbox handling as the item grid, applied to the action node at the row's index.
        If e.ColumnIndex = 1 Then
            Dim blnEnabled As Boolean
            Dim dgCHX As DataGridViewCheckBoxCell = CType(dgList.Rows(e.RowIndex).Cells(1), DataGridViewCheckBoxCell)
            blnEnabled = Not CType(dgCHX.Value, Boolean)
            Dim oXNActions As Xml.XmlNode = XMLUtil.FindNode("actions", gobjXmlDoc)
            Dim oXNAction As Xml.XmlNode = oXNActions.ChildNodes(e.RowIndex)
            XMLUtil.AddNodeAttribute("enabled", blnEnabled.ToString.ToLower, gobjXmlDoc, oXNAction)
        End If

    End Sub

    Private Sub lvAction_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvAction.DoubleClick
        _editAction()
    End Sub

    ''' <summary>
    ''' Takes a one-based step number. Returns True if no action refers to that step or the user
    ''' agrees to remove those actions. Returns False if the user declines, which cancels the item
    ''' removal.
    ''' </summary>
    Private Function _confirmAction(ByVal ItemIndex As Integer) As Boolean

        Dim blnHasAssociatedItem As Boolean
        Dim oXNActions As Xml.XmlNode = XMLUtil.FindNode("actions", gobjXmlDoc)
        For Each xn As Xml.XmlNode In oXNActions.ChildNodes
            If xn.Attributes("relatestoitem").Value = ItemIndex.ToString Then
                blnHasAssociatedItem = True
                Exit For
            End If
        Next

        If blnHasAssociatedItem Then
            If MessageBox.Show(Me, "There is at least one action step associated with this item. If you delete this item, the action step will also be removed." & vbNewLine & "Are you sure you want to continue?", "MaxCopy", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                Dim intIndex As Integer
                ' Walks backwards so removing at an index never shifts nodes not yet visited.
                ' Example: with matches at 0 and 2, it removes 2 and then 0. Grid rows go at the
                ' same index so grid and XML stay aligned.
                For intIndex = oXNActions.ChildNodes.Count - 1 To 0 Step -1
                    Dim xnAction As Xml.XmlNode = oXNActions.ChildNodes(intIndex)
                    If xnAction.Attributes("relatestoitem").Value = ItemIndex.ToString Then
                        XMLUtil.RemoveNode(oXNActions, intIndex)
                        lvAction.Rows.RemoveAt(intIndex)
                    End If
                Next

                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Any value not listed yields an empty string.
    ''' </summary>
    Private Function _getActionDisplay(ByVal Value As ActionType) As String
        Select Case Value
            Case ActionType.IISRestart
                Return "Restart IIS"
            Case ActionType.IISStart
                Return "Start IIS"
            Case ActionType.IISStop
                Return "Stop IIS"
            Case ActionType.CommandLine
                Return "Command Line"
            Case ActionType.RemoteCommandLine
                Return "Remote Command Line"
            Case ActionType.SQL
                Return "SQL"
        End Select

        Return String.Empty

    End Function

    ''' <summary>
    ''' Builds a bare document with root MaxCopyProject and empty items and actions nodes, which
    ''' every other method looks up with FindNode.
    ''' </summary>
    Private Function _createNewProject() As Xml.XmlDocument
        Dim oXdProject As Xml.XmlDocument

        oXdProject = XMLUtil.CreateNewDocument("MaxCopyProject")
        XMLUtil.AddDocumentNode("items", oXdProject)
        XMLUtil.AddDocumentNode("actions", oXdProject)

        Return oXdProject

    End Function

    Private Sub _load()
        If mblnIsNew Then
            gobjXmlDoc = _createNewProject()
        Else
            _loadProjectSettings()
        End If

        ' Sized only after the grids are filled, and the flag is set last so Resize starts
        ' resizing only from here on.
        _sizeItemList()
        mblnHasLoaded = True

    End Sub

    ''' <summary>
    ''' Item path columns split what remains after the fixed columns. Example: a 516-wide grid gives
    ''' 516/2-58 = 200 each, and 20+50+40+200+200 = 510. The action detail column takes the width
    ''' less 315, beside 320 of fixed columns.
    ''' </summary>
    Private Sub _sizeItemList()

        lvItem.Columns(0).Width = 20
        lvItem.Columns(1).Width = 50
        lvItem.Columns(2).Width = 40
        lvItem.Columns(3).Width = lvItem.Width / 2 - 58
        lvItem.Columns(4).Width = lvItem.Width / 2 - 58

        lvAction.Columns(0).Width = 20
        lvAction.Columns(1).Width = 50
        lvAction.Columns(2).Width = 125
        lvAction.Columns(3).Width = lvAction.Width - 315
        lvAction.Columns(4).Width = 125

    End Sub

    Private Sub _loadProjectSettings()
        ' Reads the name that btnSave_Click stored on the root element.
        mstrProjectName = gobjXmlDoc.DocumentElement.Attributes("name").Value
        txtName.Text = mstrProjectName

        Me._loadItems()
        Me._loadActions()

    End Sub

    ''' <summary>
    ''' Rows get one-based numbers. A missing enabled attribute counts as enabled. Only a type of
    ''' exactly "dir" shows as Dir; anything else shows as File.
    ''' </summary>
    Private Sub _loadItems()
        lvItem.Rows.Clear()
        Dim oXN As Xml.XmlNode = XMLUtil.FindNode("items", gobjXmlDoc)

        Dim strType, strFromPath, strToPath, strItemType As String
        Dim blnEnabled As Boolean
        Dim intItemIndex As Integer

        For Each xnItem As Xml.XmlNode In oXN.ChildNodes
            intItemIndex = intItemIndex + 1
            strType = xnItem.Attributes("type").Value
            strFromPath = xnItem.Attributes("source").Value
            strToPath = xnItem.Attributes("destination").Value
            If xnItem.Attributes("enabled") IsNot Nothing Then
                blnEnabled = xnItem.Attributes("enabled").Value = "true"
            Else
                blnEnabled = True
            End If
            If strType = "dir" Then
                strItemType = "Dir"
            Else
                strItemType = "File"
            End If

            lvItem.Rows.Add(intItemIndex, blnEnabled, strItemType, strFromPath, strToPath)
        Next

    End Sub

    Private Sub _loadActions()
        lvAction.Rows.Clear()

        Dim oXN As Xml.XmlNode = XMLUtil.FindNode("actions", gobjXmlDoc)
        Dim eActionType As ActionType
        Dim intActionIndex As Integer = 0
        Dim strAction, strDetail, strOccurs, strCopyStep As String
        Dim blnEnabled As Boolean

        For Each xnAction As Xml.XmlNode In oXN.ChildNodes
            intActionIndex = intActionIndex + 1

            If xnAction.Attributes("enabled") IsNot Nothing Then
                blnEnabled = xnAction.Attributes("enabled").Value = "true"
            Else
                blnEnabled = True
            End If

            ' The text attribute passes through VB's loose conversion into ActionType, so it holds
            ' the enum's numeric value as text.
            eActionType = xnAction.Attributes("type").Value
            strAction = Me._getActionDisplay(eActionType)

            ' Detail text depends on the type: IIS actions show the machine, command lines show
            ' the command, and remote and SQL actions prefix the command or SQL with the machine
            ' or connection in brackets.
            Select Case eActionType
                Case ActionType.IISStop, ActionType.IISStart, ActionType.IISRestart
                    strDetail = xnAction.Attributes("machinename").Value
                Case ActionType.CommandLine
                    strDetail = xnAction.Attributes("commandtext").Value
                Case ActionType.RemoteCommandLine
                    strDetail = "[" & xnAction.Attributes("machinename").Value & "]  " & xnAction.Attributes("commandtext").Value
                Case ActionType.SQL
                    ' An sqlsource of FILE in any case shows the script path. Any other value
                    ' shows the SQL stored as the node's inner text.
                    If xnAction.Attributes("sqlsource").Value.ToUpper = "FILE" Then
                        strDetail = "[" & xnAction.Attributes("connection").Value & "]  " & xnAction.Attributes("sqlscriptpath").Value
                    Else
                        strDetail = "[" & xnAction.Attributes("connection").Value & "]  " & xnAction.InnerText
                    End If

            End Select

            strOccurs = xnAction.Attributes("occurs").Value.ToLower
            ' The occurs value is lowered before being mapped, and relatestoitem supplies the step
            ' number shown.
            strCopyStep = _getOccurDisplay(strOccurs, xnAction.Attributes("relatestoitem").Value)
            lvAction.Rows.Add(intActionIndex, blnEnabled, strAction, strDetail, strCopyStep)
        Next

    End Sub

    ''' <summary>
    ''' Opens frmAction on the selected index and, if it was saved, refreshes only that row's cells
    ''' from the dialog instead of rebuilding the grid.
    ''' </summary>
    Private Sub _editAction()
        If lvAction.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim intActionItem As Integer = lvAction.SelectedRows(0).Index

        If intActionItem < 0 Then
            Exit Sub
        End If
        Dim ofAction As New frmAction
        ofAction.ItemIndex = intActionItem
        ofAction.ShowDialog()
        If Not ofAction.Saved Then Exit Sub

        lvAction.Rows(intActionItem).Cells(1).Value = ofAction.chkEnabled.Checked
        lvAction.Rows(intActionItem).Cells(2).Value = Me._getActionDisplay(ofAction.ActionType)
        lvAction.Rows(intActionItem).Cells(3).Value = ofAction.Detail
        lvAction.Rows(intActionItem).Cells(4).Value = Me._getOccurDisplay(ofAction.Occurs, ofAction.CopyStep.ToString)
    End Sub

    ''' <summary>
    ''' Example: ("before", "3") gives "Before copy step 3". ("after", "0") leaves the number blank.
    ''' An empty occurs value counts as afterproject. For before and after, CopyStep must parse as
    ''' an integer.
    ''' </summary>
    Private Function _getOccurDisplay(ByVal Occurs As String, ByVal CopyStep As String) As String
        Dim strOccurDisplay As String
        Select Case Occurs.ToLower
            Case "before"
                Dim strCopyStep As String = System.Convert.ToString(IIf(System.Convert.ToInt32(CopyStep) > 0, CopyStep, ""))
                strOccurDisplay = "Before copy step " & strCopyStep
            Case "after"
                Dim strCopyStep As String = System.Convert.ToString(IIf(System.Convert.ToInt32(CopyStep) > 0, CopyStep, ""))
                strOccurDisplay = "After copy step " & strCopyStep
            Case "beforeproject"
                strOccurDisplay = "Before copy steps"
            Case "afterproject", ""
                strOccurDisplay = "After copy steps"
        End Select

        Return strOccurDisplay
    End Function

    ''' <summary>
    ''' Opens frmFile on the selected index and, if it was saved, copies enabled, type and paths
    ''' back into that row.
    ''' </summary>
    Private Sub _editItem()
        If lvItem.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim intItem As Integer = lvItem.SelectedRows(0).Index
        If intItem < 0 Then
            Exit Sub
        End If
        Dim ofFile As New frmFile
        ofFile.ItemIndex = intItem
        ofFile.ShowDialog()
        If Not ofFile.Saved Then Exit Sub

        lvItem.Rows.Item(intItem).Cells(1).Value = ofFile.chkEnabled.Checked
        If ofFile.ItemType = ItemType.Directory Then
            lvItem.Rows.Item(intItem).Cells(2).Value = "Dir"
        Else
            lvItem.Rows.Item(intItem).Cells(2).Value = "File"
        End If

        lvItem.Rows.Item(intItem).Cells(3).Value = ofFile.FromPath
        lvItem.Rows.Item(intItem).Cells(4).Value = ofFile.ToPath
    End Sub

    ''' <summary>
    ''' The grid row is moved first, numbers are rewritten and the selection follows the row, then
    ''' the XML child moves too. Example: moving index 2 (step 3) up calls _swapActionSteps(2, 3),
    ''' so actions follow their step.
    ''' </summary>
    Private Sub _moveGridItemUp(ByVal LV As DataGridView, ByVal ParentNode As String)
        If LV.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If LV.SelectedRows(0).Index = 0 Then
            LV.Focus()
            Exit Sub
        End If
        Dim SelectedIndex As Integer
        Dim selRow As DataGridViewRow = LV.SelectedRows(0)

        SelectedIndex = selRow.Index
        LV.Rows.Remove(selRow)
        LV.Rows.Insert(SelectedIndex - 1, selRow)

        _resetGridListIndexes(LV)

        LV.ClearSelection()
        selRow.Selected = True

        XMLUtil.MoveChildNode(gobjXmlDoc, ParentNode, SelectedIndex, DirectionType.Up)
        If ParentNode = "items" Then _swapActionSteps(SelectedIndex, SelectedIndex + 1)

    End Sub

    ''' <summary>
    ''' Mirror of the upward move. Example: moving index 1 (step 2) down calls _swapActionSteps(2,
    ''' 3).
    ''' </summary>
    Private Sub _moveGridItemDown(ByVal LV As DataGridView, ByVal ParentNode As String)
        If LV.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        If LV.SelectedRows(0).Index = LV.Rows.Count - 1 Then
            LV.Focus()
            Exit Sub
        End If
        Dim SelectedIndex As Integer
        Dim selRow As DataGridViewRow = LV.SelectedRows(0)

        SelectedIndex = selRow.Index
        LV.Rows.Remove(selRow)
        LV.Rows.Insert(SelectedIndex + 1, selRow)

        _resetGridListIndexes(LV)

        LV.ClearSelection()
        selRow.Selected = True

        XMLUtil.MoveChildNode(gobjXmlDoc, ParentNode, SelectedIndex, DirectionType.Down)
        If ParentNode = "items" Then _swapActionSteps(SelectedIndex + 1, SelectedIndex + 2)

    End Sub

    ''' <summary>
    ''' Actions name their copy step by its number, so when two steps trade places their actions
    ''' trade numbers too.
    ''' </summary>
    Private Sub _swapActionSteps(ByVal StepA As Integer, ByVal StepB As Integer)
        ' Each action is checked once, and the ElseIf keeps an action just changed from A to B
        ' from being changed back in the same pass.
        For Each xnAction As Xml.XmlNode In XMLUtil.FindNode("actions", gobjXmlDoc).ChildNodes
            If xnAction.Attributes("relatestoitem").Value = StepA.ToString Then
                XMLUtil.AddNodeAttribute("relatestoitem", StepB.ToString, gobjXmlDoc, xnAction)
            ElseIf xnAction.Attributes("relatestoitem").Value = StepB.ToString Then
                XMLUtil.AddNodeAttribute("relatestoitem", StepA.ToString, gobjXmlDoc, xnAction)
            End If
        Next

        _loadActions()
    End Sub

    ''' <summary>
    ''' Writes each ListView item's one-based position into its text.
    ''' </summary>
    Private Sub _resetListIndexes(ByVal LV As ListView)
        For Each item As ListViewItem In LV.Items
            item.Text = System.Convert.ToString(item.Index + 1)
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the number column from each row's current position after rows are reordered.
    ''' </summary>
    Private Sub _resetGridListIndexes(ByVal LV As DataGridView)
        For Each r As DataGridViewRow In LV.Rows
            r.Cells(0).Value = r.Index + 1
        Next
    End Sub


    ''' <summary>
    ''' Backing field of Saved.
    ''' </summary>
    Private mblnSaved As Boolean

End Class
