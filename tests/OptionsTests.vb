Imports System.Xml
Imports briretor.Common.Util

''' <summary>
''' Options, the help menu, the status line viewer, Exit, and XMLUtil's rules.
''' </summary>
Public Module OptionsTests

    ''' <summary>
    ''' The Options handler is set up before the menu click that opens the dialog. The second
    ''' opening only checks that the saved values come back, and it leaves by Cancel so nothing is
    ''' written twice.
    ''' </summary>
    <Test> Public Sub OptionsAreKeptAndDiagnosticLoggingReachesTheEventLog()
        Dim strLog As String = Path.Combine(Scratch, "options.log")
        ' The project name gets a GUID suffix, so the "[name] [" search in the event log can only
        ' match lines written by this run.
        Dim strProject As String = WriteProject("", "", "Diag" & Guid.NewGuid.ToString("N"))
        Dim objMain As frmMain = OpenMain()

        OnDialog(Sub(f)
                     Dim objOptions As frmOptions = DirectCast(f, frmOptions)
                     objOptions.chkLog.Checked = True
                     objOptions.txtLogFile.Text = strLog
                     objOptions.chkDiagLogging.Checked = True
                     objOptions.btnSave.PerformClick()
                 End Sub)
        objMain.mnuToolsOptions.PerformClick()
        OnDialog(Sub(f)
                     Dim objOptions As frmOptions = DirectCast(f, frmOptions)
                     ' All three settings must survive the round trip together. If any one of them
                     ' is lost, the check fails with "shown again".
                     Check(objOptions.chkLog.Checked AndAlso objOptions.txtLogFile.Text = strLog AndAlso objOptions.chkDiagLogging.Checked, "shown again")
                     objOptions.btnCancel.PerformClick()
                 End Sub)
        objMain.mnuToolsOptions.PerformClick()

        ' The next start reads Diagnostic Logging back; the run then logs each status line.
        briretor.Common.AppControl.Instance.LoggingMode = briretor.Common.Enums.EnumLoggingMode.Normal
        Program.Main({strProject, "/run", "/close"})
        ' The log file exists only because chkLog and txtLogFile were saved above. Waiting on it
        ' is how the test knows the command-line run has finished before it reads the event log.
        RunTests.WaitForLog(strLog)
        Check(EventLogText.Contains("[" & Path.GetFileNameWithoutExtension(strProject) & "] [") AndAlso EventLogText.Contains("Execution complete!"), "event log")
    End Sub

    <Test> Public Sub StatusLineAboutUserGuideAndExit()
        Dim objMain As frmMain = OpenMain(WriteProject("", "", "Help"))
        objMain.mnuToolsCompare.PerformClick()
        ' Compare must add at least two status lines, because item index 1 is selected and read
        ' back.
        objMain.lstStatus.Items(1).Selected = True

        OnDialog(Sub(f)
                     Same(objMain.lstStatus.Items(1).Text, DirectCast(f, frmDisplayText).DisplayText, "whole line")
                     f.Close()
                 End Sub)
        ' The double-click handler is called directly with no sender. The frmDisplayText handler
        ' queued just before must then see the selected line's full text.
        CallPrivate(objMain, "lstStatus_DoubleClick", Nothing, EventArgs.Empty)
        OnDialog(Sub(f)
                     ' The About box must end its version label with gstrVersion, the same string
                     ' the main window title is built from.
                     Check(DirectCast(f, frmAbout).lblVersion.Text.EndsWith(gstrVersion), "version")
                     f.Close()
                 End Sub)
        objMain.mnuHelpAbout.PerformClick()
        WaitForHandlers()

        ' A reply is queued in case the user guide raises a message box. An empty Messages list
        ' afterwards shows that none was raised.
        Answer("OK")
        objMain.mnuHelpUserGuide.PerformClick()
        Same(0, Messages.Count, "user guide found")

        objMain.mnuFileExit.PerformClick()
        ' Exit may either dispose the window or only hide it, so both outcomes count as closed.
        Check(objMain.IsDisposed OrElse Not objMain.Visible, "closed")
    End Sub

    <Test> Public Sub CommandLineProjectIsFoundBesideTheProgram()
        ' A random name keeps the copy from clashing with any file already in the program's
        ' folder.
        Dim strName As String = "beside" & Guid.NewGuid.ToString("N") & ".mcp"
        Dim strBeside As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strName)
        File.Copy(WriteProject("", "", "Beside"), strBeside)
        Try
            ' Only the bare file name is passed, so loading succeeds only if the project is looked
            ' up in the program's base directory.
            Same("Project Name:  Beside", OpenMain(strName).lblTitle.Text, "loaded")
        Finally
            ' The copy lies outside Scratch, so it is deleted in Finally even when the check
            ' fails.
            File.Delete(strBeside)
        End Try
    End Sub

    <Test> Public Sub XMLUtilMovesRemovesAndWrites()
        Dim objDoc As XmlDocument = XMLUtil.CreateNewDocument("MaxCopyProject")
        Dim objItems As XmlNode = XMLUtil.AddDocumentNode("items", objDoc)
        Dim objItem As XmlNode
        For Each strName As String In {"a", "b", "c"}
            XMLUtil.AddNodeAttribute("source", strName, objDoc, XMLUtil.AddChildNodeToNode("item", objDoc, objItems))
        Next
        ' fnOrder reads the "source" attribute of every child in document order. For example, it
        ' returns "abc" right after the loop.
        Dim fnOrder As Func(Of String) = Function() String.Join("", objItems.ChildNodes.Cast(Of XmlNode).Select(Function(n) XMLUtil.GetNodeAttribValue(n, "source")))

        ' Moving the first child up and the last child down are both no-ops, so the order stays
        ' "abc".
        XMLUtil.MoveChildNode(objDoc, "items", 0, DirectionType.Up)
        XMLUtil.MoveChildNode(objDoc, "items", 2, DirectionType.Down)
        Same("abc", fnOrder(), "ends stay")
        ' Index 0 down turns "abc" into "bac", and then index 2 up turns "bac" into "bca".
        XMLUtil.MoveChildNode(objDoc, "items", 0, DirectionType.Down)
        XMLUtil.MoveChildNode(objDoc, "items", 2, DirectionType.Up)
        Same("bca", fnOrder(), "moved")
        ' Removing index 1 from "bca" drops "c" and leaves "ba".
        XMLUtil.RemoveNode(objItems, 1)
        Same("ba", fnOrder(), "removed")

        objItem = objItems.FirstChild
        ' A Nothing value still writes the attribute, with an empty value, as the expected
        ' source="" shows.
        XMLUtil.AddNodeAttribute("source", Nothing, objDoc, objItem)
        XMLUtil.AddNodeAttribute("extra", "x", objDoc, objItem)
        XMLUtil.RemoveNodeAttribute("extra", objDoc, objItem)
        Same("<item source="""" />", objItem.OuterXml, "attributes")
        ' Asking for an attribute that is absent returns an empty string rather than Nothing.
        Same("", XMLUtil.GetNodeAttribValue(objItem, "missing"), "absent")

        XMLUtil.SetNodeCData("select 1", objDoc, objItem)
        ' The second SetNodeCData replaces the first instead of adding to it. The "<" comes back
        ' unescaped because the text is held as CDATA.
        XMLUtil.SetNodeCData("select 2 where a < b", objDoc, objItem)
        Same("select 2 where a < b", objItem.InnerText, "CDATA replaced")
        ' Only the child nodes go; the single "source" attribute must remain.
        XMLUtil.RemoveChildNodes(objItem)
        Check(Not objItem.HasChildNodes AndAlso objItem.Attributes.Count = 1, "children gone, attributes kept")
    End Sub

End Module
