Imports System.Xml

''' <summary>
''' Issue 2: the start, the project editor and the main window's menus.
''' </summary>
Public Module ProjectTests

    Friend Function WriteProject(ByVal Items As String, ByVal Actions As String, Optional ByVal Name As String = "Test") As String
        Dim strPath As String = Path.Combine(Scratch, Name & ".mcp")
        File.WriteAllText(strPath, "<?xml version=""1.0""?><MaxCopyProject name=""" & Name & """><items>" & Items & "</items><actions>" & Actions & "</actions></MaxCopyProject>")
        Return strPath
    End Function

    Friend Function OpenMain(Optional ByVal ProjectFile As String = "") As frmMain
        Dim objMain As New frmMain
        gstrProjectFile = ProjectFile
        objMain.Show()
        Application.DoEvents()
        Return objMain
    End Function

    <Test> Public Sub StartLocksUntilAProjectLoads()
        Dim objMain As frmMain = OpenMain()
        Check(objMain.Text.StartsWith("MaxCopy  v " & gstrVersion) AndAlso gstrVersion.Length > 0, objMain.Text)
        Check(Not objMain.btnRun.Enabled AndAlso Not objMain.btnEdit.Visible AndAlso Not objMain.mnuToolsCompare.Enabled, "locked")

        Dim strFile As String = WriteProject("", "", "Loaded")
        objMain = OpenMain(strFile)
        Check(objMain.btnRun.Enabled AndAlso objMain.btnEdit.Visible, "unlocked")
        Same("Project Name:  Loaded", objMain.lblTitle.Text, "title")
    End Sub

    <Test> Public Sub NewProjectIsSavedAndLoaded()
        Dim strSource As String = Directory.CreateDirectory(Path.Combine(Scratch, "from")).FullName
        Dim strFile As String = Path.Combine(Scratch, "New.mcp")
        Dim objMain As frmMain = OpenMain()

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
                                  objAction.cboType.SelectedIndex = ActionType.CommandLine
                                  DirectCast(objAction.pnlDetailControl.Controls(0), ucShellInfo).CommandText = "true"
                                  objAction.radOccurAfter.Checked = True
                                  objAction.btnSave.PerformClick()
                              End Sub)
                     objProject.btnAddAction.PerformClick()
                     ChooseFile(strFile)
                     objProject.btnSave.PerformClick()
                 End Sub)
        CallPrivate(objMain, "ToolBar1_ButtonClick", objMain.ToolBar1, New ToolBarButtonClickEventArgs(objMain.ToolBar1.Buttons(0)))
        WaitForHandlers()

        Dim objDoc As New XmlDocument
        objDoc.Load(strFile)
        Same("MaxCopyProject", objDoc.DocumentElement.Name, "root")
        Same("New", objDoc.DocumentElement.GetAttribute("name"), "name")
        Same(strSource, objDoc.SelectSingleNode("//items/item/@source").Value, "step")
        Same("true", objDoc.SelectSingleNode("//actions/action/@commandtext").Value, "action")
        Same("Project Name:  New", objMain.lblTitle.Text, "loaded")
    End Sub

End Module
