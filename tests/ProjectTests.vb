Imports System.Xml

''' <summary>
''' The start, the project editor and the main window's menus.
''' </summary>
Public Module ProjectTests

    ''' <summary>
    ''' Writes a minimal project file named Name.mcp under Scratch and returns its path. Items and
    ''' Actions are pasted in as raw XML fragments, and Name serves as both the file name and the
    ''' root's name attribute. Calling it again with the same Name overwrites the file.
    ''' </summary>
    Friend Function WriteProject(ByVal Items As String, ByVal Actions As String, Optional ByVal Name As String = "Test") As String
        Dim strPath As String = Path.Combine(Scratch, Name & ".mcp")
        File.WriteAllText(strPath, "<?xml version=""1.0""?><MaxCopyProject name=""" & Name & """><items>" & Items & "</items><actions>" & Actions & "</actions></MaxCopyProject>")
        Return strPath
    End Function

    ''' <summary>
    ''' The global gstrProjectFile is set before Show so the new window picks it up while loading.
    ''' An empty string opens the window with no project. DoEvents lets the pending window messages
    ''' run before the caller inspects controls.
    ''' </summary>
    Friend Function OpenMain(Optional ByVal ProjectFile As String = "") As frmMain
        Dim objMain As New frmMain
        gstrProjectFile = ProjectFile
        objMain.Show()
        Application.DoEvents()
        Return objMain
    End Function

    <Test> Public Sub StartLocksUntilAProjectLoads()
        Dim objMain As frmMain = OpenMain()
        ' The version string must be non-empty, otherwise a title of just "MaxCopy  v " would pass
        ' the StartsWith check.
        Check(objMain.Text.StartsWith("MaxCopy  v " & gstrVersion) AndAlso gstrVersion.Length > 0, objMain.Text)
        Check(Not objMain.btnRun.Enabled AndAlso Not objMain.btnEdit.Visible AndAlso Not objMain.mnuToolsCompare.Enabled, "locked")

        Dim strFile As String = WriteProject("", "", "Loaded")
        ' A second window is opened with a project, so the locked and unlocked states are each
        ' checked on a fresh form.
        objMain = OpenMain(strFile)
        Check(objMain.btnRun.Enabled AndAlso objMain.btnEdit.Visible, "unlocked")
        Same("Project Name:  Loaded", objMain.lblTitle.Text, "title")
    End Sub

    <Test> Public Sub NewProjectIsSavedAndLoaded()
        Dim strSource As String = Directory.CreateDirectory(Path.Combine(Scratch, "from")).FullName
        Dim strFile As String = Path.Combine(Scratch, "New.mcp")
        Dim objMain As frmMain = OpenMain()

        ' Nested OnDialog calls queue handlers for the step and action editors. Each is queued
        ' just before the Add button that opens it, inside the project editor's own handler.
        OnDialog(Sub(f)
                     Dim objProject As frmProject = DirectCast(f, frmProject)
                     objProject.txtName.Text = "New"
                     OnDialog(Sub(g)
                                  Dim objFile As frmFile = DirectCast(g, frmFile)
                                  objFile.radMTDirectory.Checked = True
                                  objFile.txtFrom.Text = strSource
                                  objFile.txtTo.Text = Path.Combine(Scratch, "to")
                                  objFile.btnSave.PerformClick()
                              End Sub)
                     objProject.btnAddFile.PerformClick()
                     OnDialog(Sub(g)
                                  Dim objAction As frmAction = DirectCast(g, frmAction)
                                  ' The combo's SelectedIndex is set from an ActionType value, so
                                  ' the combo items must be in the enum's order.
                                  objAction.cboType.SelectedIndex = ActionType.CommandLine
                                  ' Changing the type fills pnlDetailControl, and its first
                                  ' control must then be the shell editor so CommandText can be
                                  ' set.
                                  DirectCast(objAction.pnlDetailControl.Controls(0), ucShellInfo).CommandText = "true"
                                  objAction.radOccurAfter.Checked = True
                                  objAction.btnSave.PerformClick()
                              End Sub)
                     objProject.btnAddAction.PerformClick()
                     ' Mono's file dialog opens where it was last used, which an earlier run may have deleted.
                     objProject.dlgSave.InitialDirectory = Scratch
                     ' ChooseFile supplies strFile as the answer to the save dialog that btnSave
                     ' brings up.
                     ChooseFile(strFile)
                     objProject.btnSave.PerformClick()
                 End Sub)
        ' Toolbar button 0 is the one that starts a new project. The private click handler is
        ' called directly with that button.
        CallPrivate(objMain, "ToolBar1_ButtonClick", objMain.ToolBar1, New ToolBarButtonClickEventArgs(objMain.ToolBar1.Buttons(0)))
        WaitForHandlers()

        Dim objDoc As New XmlDocument
        objDoc.Load(strFile)
        Same("MaxCopyProject", objDoc.DocumentElement.Name, "root")
        Same("New", objDoc.DocumentElement.GetAttribute("name"), "name")
        ' The saved step keeps the source path exactly, and the action stores its command as the
        ' commandtext attribute.
        Same(strSource, objDoc.SelectSingleNode("//items/item/@source").Value, "step")
        Same("true", objDoc.SelectSingleNode("//actions/action/@commandtext").Value, "action")
        Same("Project Name:  New", objMain.lblTitle.Text, "loaded")
    End Sub

End Module

Public Module ProjectEditTests

    ''' <summary>
    ''' Builds one enabled directory step as an XML fragment for WriteProject.
    ''' </summary>
    Private Function _item(ByVal Source As String, ByVal Destination As String) As String
        Return "<item type=""dir"" source=""" & Source & """ destination=""" & Destination & """ enabled=""true"" />"
    End Function

    ''' <summary>
    ''' The grids are reached through GetField by field name, so renaming lvItem or lvAction in
    ''' frmProject breaks these tests.
    ''' </summary>
    Private Function _grid(ByVal Project As frmProject, ByVal Name As String) As DataGridView
        Return DirectCast(GetField(Project, Name), DataGridView)
    End Function

    ''' <summary>
    ''' Joins a row's cell values with "|", with empty cells giving empty text. A step row reads
    ''' like "1|True|Dir|/b|/y".
    ''' </summary>
    Private Function _rowText(ByVal Row As DataGridViewRow) As String
        Return String.Join("|", Row.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))
    End Function

    <Test> Public Sub OpenProjectAndABadFile()
        Dim strGood As String = WriteProject("", "", "Good")
        Dim strBad As String = Path.Combine(Scratch, "Bad.mcp")
        Dim objMain As frmMain = OpenMain()

        File.WriteAllText(strBad, "not xml")
        ' The bad file is put on the recent list first, so the test can check that a failed load
        ' takes it off again.
        Program.AddMostRecent(strBad)
        objMain.dlgOpen.InitialDirectory = Scratch
        ChooseFile(strGood)
        objMain.mnuFileOpen.PerformClick()
        Same("Project Name:  Good", objMain.lblTitle.Text, "opened")

        ChooseFile(strBad)
        Answer("OK")
        ' Toolbar button 1 opens a file. ChooseFile picks Bad.mcp, and the queued OK answers the
        ' error box.
        CallPrivate(objMain, "ToolBar1_ButtonClick", objMain.ToolBar1, New ToolBarButtonClickEventArgs(objMain.ToolBar1.Buttons(1)))
        ' The shown error text must also appear in the event log after "Exception: ".
        Check(Messages.Count = 1 AndAlso EventLogText.Contains("Exception: " & Messages(0)), "error shown and logged")
        ' Single requires that only Good.mcp is left on the recent list.
        Same(strGood, RecentMenu(objMain).Single, "recent list without the bad file")
    End Sub

    Friend Function RecentMenu(ByVal Main As frmMain) As List(Of String)
        ' The first six File menu entries are fixed, and index 5 is the separator checked below,
        ' so the recent files start at index 6.
        Return Main.mnuFile.MenuItems.Cast(Of MenuItem).Skip(6).Select(Function(m) m.Text).ToList
    End Function

    <Test> Public Sub RecentListNewestFirstFiveAtMost()
        Dim objMain As frmMain
        Dim intIndex As Integer
        For intIndex = 1 To 6
            ' Adding P1 to P6 newest-first with a limit of five leaves P6 P5 P4 P3 P2.
            Program.AddMostRecent(WriteProject("", "", "P" & intIndex))
        Next
        ' Re-adding P4 moves it to the front, giving P4 P6 P5 P3 P2. Removing P5 then gives the
        ' expected P4 P6 P3 P2.
        Program.AddMostRecent(Path.Combine(Scratch, "P4.mcp"))
        Program.RemoveMostRecent(Path.Combine(Scratch, "P5.mcp"))
        objMain = OpenMain()
        Same("P4 P6 P3 P2", String.Join(" ", RecentMenu(objMain).Select(Function(f) Path.GetFileNameWithoutExtension(f))), "recent list")
        Same("-", objMain.mnuFile.MenuItems(5).Text, "separator after Exit")

        ' Menu index 8 is the third recent entry, P3. Opening it must load P3 and move it to the
        ' front of the list.
        objMain.mnuFile.MenuItems(8).PerformClick()
        Same("Project Name:  P3", objMain.lblTitle.Text, "loaded from the list")
        Same("P3", Path.GetFileNameWithoutExtension(RecentMenu(objMain)(0)), "moved first")
    End Sub

    <Test> Public Sub EditProjectSavesRenameOrderEnabledAndRemoval()
        ' Steps /a, /b and /c are numbered 1 to 3. Action "b" is tied to step 2 before it runs,
        ' and action "c" to step 3 after it runs.
        Dim strFile As String = WriteProject(_item("/a", "/x") & _item("/b", "/y") & _item("/c", "/z"), _
            "<action type=""3"" commandtext=""b"" commandshowwindow=""false"" commandwait=""true"" relatestoitem=""2"" occurs=""before"" enabled=""true"" />" & _
            "<action type=""3"" commandtext=""c"" commandshowwindow=""false"" commandwait=""true"" relatestoitem=""3"" occurs=""after"" enabled=""true"" />", "Edit")
        Dim objMain As frmMain = OpenMain(strFile)
        Dim objDoc As New Xml.XmlDocument

        ' Each action keeps to its own copy step as the steps move and one is removed.
        OnDialog(Sub(f)
                     Dim objProject As frmProject = DirectCast(f, frmProject)
                     Dim objItems As DataGridView = _grid(objProject, "lvItem")
                     objProject.txtName.Text = "Renamed"
                     objItems.Rows(1).Selected = True
                     ' Moving /b up makes it step 1, so its action's description must follow as
                     ' "Before copy step 1".
                     objProject.btnCopyUp.PerformClick()
                     Same("1|True|Dir|/b|/y", _rowText(objItems.Rows(0)), "moved row")
                     Same("Before copy step 1", _grid(objProject, "lvAction").Rows(0).Cells(4).Value, "its action")
                     ' The clicked cell is at column 1, row 1, which after the move is /a. That is
                     ' why /a is saved with enabled false.
                     CallPrivate(objProject, "lvItem_CellContentClick", objItems, New DataGridViewCellEventArgs(1, 1))
                     objItems.Rows(0).Selected = True
                     Answer("Yes")
                     ' Removing /b asks the action-step question, answered Yes, and its action
                     ' goes with it. That leaves /a and /c, with action "c" now tied to step 2.
                     objProject.btnRemoveFile.PerformClick()
                     Same("1|True|Command Line|c|After copy step 2", _rowText(_grid(objProject, "lvAction").Rows.Cast(Of DataGridViewRow).Single), "the other action")
                     objItems.Rows(0).Selected = True
                     ' Moving /a down gives the order /c, /a, so action "c" ends tied to step 1.
                     ' The second Yes answers the overwrite question on save.
                     objProject.btnCopyDown.PerformClick()
                     Answer("Yes")
                     objProject.btnSave.PerformClick()
                 End Sub)
        objMain.btnEdit.PerformClick()

        objDoc.Load(strFile)
        Same("Renamed", objDoc.DocumentElement.GetAttribute("name"), "name")
        Same("/c true|/a false", String.Join("|", objDoc.SelectNodes("//item").Cast(Of Xml.XmlElement).Select(Function(i) i.GetAttribute("source") & " " & i.GetAttribute("enabled"))), "steps")
        Same("c 1", String.Join("|", objDoc.SelectNodes("//action").Cast(Of Xml.XmlElement).Select(Function(a) a.GetAttribute("commandtext") & " " & a.GetAttribute("relatestoitem"))), "actions")
        ' The order of Messages shows the action question was asked before the overwrite question.
        Check(Messages(0).StartsWith("There is at least one action step") AndAlso Messages(1) = "Overwrite the existing project file?", "questions")
        Same("Project Name:  Renamed", objMain.lblTitle.Text, "title")
    End Sub

    <Test> Public Sub CancelDropsTheEdits()
        Dim objMain As frmMain = OpenMain(WriteProject(_item("/a", "/x"), "", "Kept"))

        OnDialog(Sub(f)
                     Dim objProject As frmProject = DirectCast(f, frmProject)
                     ' The rename and the confirmed removal are both made, then discarded by
                     ' Cancel.
                     objProject.txtName.Text = "Dropped"
                     _grid(objProject, "lvItem").Rows(0).Selected = True
                     Answer("Yes")
                     objProject.btnRemoveFile.PerformClick()
                     objProject.btnCancel.PerformClick()
                 End Sub)
        objMain.btnEdit.PerformClick()

        ' The loaded document in gobjXmlDoc must still hold the original name and its single step.
        Same("Kept", gobjXmlDoc.DocumentElement.GetAttribute("name"), "name")
        Same(1, gobjXmlDoc.SelectNodes("//item").Count, "steps")
        Same("Project Name:  Kept", objMain.lblTitle.Text, "title")
    End Sub

    <Test> Public Sub EditedStepsShowInTheGrid()
        Dim strFrom As String = Directory.CreateDirectory(Path.Combine(Scratch, "from")).FullName
        Dim objMain As frmMain = OpenMain(WriteProject(_item(strFrom, "/x"), _
            "<action type=""0"" machinename=""local"" relatestoitem=""-1"" occurs=""beforeproject"" enabled=""true"" />", "Grid"))

        OnDialog(Sub(f)
                     Dim objProject As frmProject = DirectCast(f, frmProject)
                     ' The step editor's handler is queued before the double-click call that opens
                     ' it. It must receive the saved source path.
                     OnDialog(Sub(g)
                                  Dim objFile As frmFile = DirectCast(g, frmFile)
                                  Same(strFrom, objFile.txtFrom.Text, "loaded source")
                                  objFile.txtTo.Text = "/z"
                                  objFile.btnSave.PerformClick()
                              End Sub)
                     _grid(objProject, "lvItem").Rows(0).Selected = True
                     CallPrivate(objProject, "lvItem_DoubleClick", Nothing, EventArgs.Empty)
                     ' After saving the edited step, its grid row must show the new destination
                     ' /z.
                     Same("1|True|Dir|" & strFrom & "|/z", _rowText(_grid(objProject, "lvItem").Rows(0)), "step row")
                     OnDialog(Sub(g)
                                  Dim objFile As frmFile = DirectCast(g, frmFile)
                                  objFile.radMTDirectory.Checked = True
                                  objFile.txtFrom.Text = strFrom
                                  objFile.txtTo.Text = "/y"
                                  objFile.chkEnabled.Checked = False
                                  objFile.btnSave.PerformClick()
                              End Sub)
                     objProject.btnAddFile.PerformClick()
                     ' The added step is unchecked in the editor, so its row shows False and it
                     ' becomes step 2.
                     Same("2|False|Dir|" & strFrom & "|/y", _rowText(_grid(objProject, "lvItem").Rows(1)), "added step row")

                     OnDialog(Sub(g)
                                  Dim objAction As frmAction = DirectCast(g, frmAction)
                                  Same(ActionType.IISStop, CType(objAction.cboType.SelectedIndex, ActionType), "loaded type")
                                  objAction.cboType.SelectedIndex = ActionType.IISRestart
                                  Dim objIIS As ucIISInfo = DirectCast(objAction.pnlDetailControl.Controls(0), ucIISInfo)
                                  objIIS.IISLocation = IISLocationType.Remote
                                  objIIS.MachineName = "web1"
                                  objAction.radCopyStep.Checked = True
                                  ' Copy step index 0 is the first step, which the row describes
                                  ' as "copy step 1".
                                  objAction.cboCopyStep.SelectedIndex = 0
                                  objAction.radAfter.Checked = True
                                  objAction.btnSave.PerformClick()
                              End Sub)
                     _grid(objProject, "lvAction").Rows(0).Selected = True
                     CallPrivate(objProject, "lvAction_DoubleClick", Nothing, EventArgs.Empty)
                     ' The action row shows the remote machine name as its detail. Cancel then
                     ' drops every edit in this dialog.
                     Same("1|True|Restart IIS|web1|After copy step 1", _rowText(_grid(objProject, "lvAction").Rows(0)), "action row")
                     objProject.btnCancel.PerformClick()
                 End Sub)
        objMain.btnEdit.PerformClick()
    End Sub

    <Test> Public Sub EditorsRefuseIncompleteInput()
        Dim strFrom As String = Directory.CreateDirectory(Path.Combine(Scratch, "from")).FullName
        ' Forms are built directly with no main window. One OK answer is queued before each Save,
        ' so each refusal adds exactly one message, in order.
        Dim objProject As New frmProject With {.IsNew = True}
        Dim objFile As New frmFile
        Dim objAction As New frmAction

        objProject.Show()
        Answer("OK")
        objProject.btnSave.PerformClick()

        objFile.Show()
        ' A From path that does not exist is refused first, ahead of any check on To.
        objFile.txtFrom.Text = Path.Combine(Scratch, "missing")
        objFile.txtTo.Text = "/to"
        Answer("OK")
        objFile.btnSave.PerformClick()
        objFile.txtFrom.Text = strFrom
        objFile.txtTo.Text = ""
        Answer("OK")
        objFile.btnSave.PerformClick()
        ' A root destination together with Delete Destination is refused on its own.
        objFile.txtTo.Text = "C:\"
        objFile.chkDeleteDest.Checked = True
        Answer("OK")
        objFile.btnSave.PerformClick()
        objFile.chkDeleteDest.Checked = False
        ' Turning credentials on without a user name is refused.
        objFile.CredentialsSource.HasCredentials = True
        Answer("OK")
        objFile.btnSave.PerformClick()

        objAction.Show()
        Answer("OK")
        objAction.btnSave.PerformClick()

        Same("Please enter a project name.|Please enter a valid 'From' path.  Make sure the Item Type selected is correct (Directory/File).|" & _
             "Please enter a 'To' path.|The 'Delete Destination' option may not be set when the destination is a root directory.|" & _
             "Please enter a user name.|Please select an action type", String.Join("|", Messages), "messages")
        ' None of the refusals may mark the editors as saved or add a step to gobjXmlDoc.
        Check(Not objFile.Saved AndAlso Not objAction.Saved AndAlso gobjXmlDoc.SelectNodes("//item").Count = 0, "nothing saved")
    End Sub

End Module
