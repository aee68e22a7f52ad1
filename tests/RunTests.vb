Imports System.Diagnostics
Imports System.Threading
Imports briretor.Common.Util

''' <summary>
''' Running a project's copy steps through frmMain's own run.
''' </summary>
Public Module RunTests

    ''' <summary>
    ''' Loads the project into a new main window, runs it, answers the closing message and returns
    ''' the status lines, red ones marked "!".
    ''' </summary>
    Friend Function Run(ByVal ProjectFile As String, Optional ByVal Verify As Boolean = False, Optional ByVal Main As frmMain = Nothing) As List(Of String)
        ' If Main is given, that window is used and ProjectFile is ignored, so callers pass "".
        Dim objMain As frmMain = If(Main, ProjectTests.OpenMain(ProjectFile))
        objMain.chkVerify.Checked = Verify
        ' The reply is queued before the run so the closing message box is answered when it
        ' appears.
        Answer("OK")
        objMain.RunProject()
        ' The run is done when the window's private mobjThread has ended. WaitForHandlers then
        ' lets queued updates reach the status list.
        WaitFor(Function() Not DirectCast(GetField(objMain, "mobjThread"), Thread).IsAlive, "the run")
        WaitForHandlers()
        Return StatusLines(objMain)
    End Function

    Friend Function StatusLines(ByVal Main As frmMain) As List(Of String)
        ' Each status line keeps only the text after its first "] ", with "!" added in front of
        ' red lines. If "] " is missing, IndexOf gives -1, so only the first character is dropped.
        Return Main.lstStatus.Items.Cast(Of ListViewItem).Select(Function(i) If(i.ForeColor = Drawing.Color.Red, "!", "") & i.Text.Substring(i.Text.IndexOf("] ") + 2)).ToList
    End Function

    Friend Function Item(ByVal Source As String, ByVal Destination As String, Optional ByVal Attributes As String = "") As String
        ' The type is chosen when the fragment is built: "dir" if Source is an existing directory
        ' at that moment, and "file" otherwise, including for missing paths. Attributes are pasted
        ' in raw.
        Return "<item type=""" & If(Directory.Exists(Source), "dir", "file") & """ source=""" & Source & """ destination=""" & Destination & """ " & Attributes & " />"
    End Function

    ''' <summary>
    ''' Each listed relative path is created under Scratch\Name, with its folders made as needed and
    ''' its own name as content. The root path is returned.
    ''' </summary>
    Friend Function MakeTree(ByVal Name As String, ByVal ParamArray Files() As String) As String
        Dim strRoot As String = Path.Combine(Scratch, Name)
        For Each strFile As String In Files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(strRoot, strFile)))
            File.WriteAllText(Path.Combine(strRoot, strFile), strFile)
        Next
        Return strRoot
    End Function

    <Test> Public Sub FileAndDirectoryStepsCopy()
        ' Creates three files, one of them two levels deep, to show that a directory step copies
        ' the whole tree.
        Dim strSource As String = MakeTree("src", "a.txt", "sub/b.doc", "sub/deep/c.bin")
        Dim strTo As String = Path.Combine(Scratch, "to")
        Dim objMain As frmMain = ProjectTests.OpenMain(WriteProject(Item(Path.Combine(strSource, "a.txt"), Path.Combine(strTo, "one.txt")) & Item(strSource, Path.Combine(strTo, "dir")), ""))
        Dim objLines As List(Of String)
        ' The run's thread leaves the form's controls to the form's thread.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            objLines = Run("", False, objMain)
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try

        Check(File.Exists(Path.Combine(strTo, "one.txt")) AndAlso File.Exists(Path.Combine(strTo, "dir/sub/deep/c.bin")), "copied")
        Same("Execution started...", objLines(0), "first line")
        ' The directory step's line is expected third, after "Execution started..." and the file
        ' step's line.
        Same("Copying directory " & strSource & "  -->  " & Path.Combine(strTo, "dir"), objLines(2), "status")
        Check(objLines.Last.StartsWith("Execution complete! (Total Execution Time: 0 hour(s), 0 minute(s), "), objLines.Last)
        ' A clean run ends with exactly one message box, holding the success text.
        Same("The project completed successfully!", Messages.Single, "message")
    End Sub

    <Test> Public Sub DifferentialCopiesOnlyWhatChanged()
        Dim strSource As String = MakeTree("src", "same.txt", "sub/changed.txt")
        Dim strTo As String = Path.Combine(Scratch, "to")
        Dim strProject As String = WriteProject(Item(strSource, strTo, "differential=""true"""), "")

        Run(strProject)
        ' A copy keeps the source's time, so a destination file written over with that same time is
        ' left alone by the next differential run.
        File.WriteAllText(Path.Combine(strTo, "same.txt"), "kept")
        File.SetLastWriteTimeUtc(Path.Combine(strTo, "same.txt"), File.GetLastWriteTimeUtc(Path.Combine(strSource, "same.txt")))
        File.WriteAllText(Path.Combine(strSource, "sub/changed.txt"), "new")
        ' Moving the source time a minute ahead makes the changed file newer than its copy, so the
        ' next run copies it.
        File.SetLastWriteTimeUtc(Path.Combine(strSource, "sub/changed.txt"), Date.UtcNow.AddMinutes(1))
        Run(strProject)

        Same("kept", File.ReadAllText(Path.Combine(strTo, "same.txt")), "unchanged file")
        Same("new", File.ReadAllText(Path.Combine(strTo, "sub/changed.txt")), "changed file")
    End Sub

    <Test> Public Sub IncludeExcludeAndDeleteDestination()
        Dim strSource As String = MakeTree("src", "a.txt", "b.doc", "c.bin", "sub/d.txt", "sub/e.bin")
        Dim strStale As String = MakeTree("clean", "stale.bin")
        ' The include step names its source with backslashes and a trailing "\", and its status
        ' line must echo the path in that same form. Verify is on so the count check runs.
        Dim objLines As List(Of String) = Run(WriteProject( _
            Item(strSource.Replace("/", "\") & "\", Path.Combine(Scratch, "include"), "wildcard=""txt,doc""") & _
            Item(strSource, Path.Combine(Scratch, "exclude"), "excludewildcard=""txt""") & _
            Item(strSource, strStale, "deletedest=""true"""), ""), True)

        ' Only txt and doc files, including the one in sub, reach the include target.
        Same("a.txt b.doc sub/d.txt", _files("include"), "include list")
        Same("b.doc c.bin sub/e.bin", _files("exclude"), "exclude list")
        ' Deleting the destination first removes stale.bin, so only the five source files remain.
        Same("a.txt b.doc c.bin sub/d.txt sub/e.bin", _files("clean"), "deleted first")
        Check(objLines.Contains("Copying 'txt,doc' files from " & strSource.Replace("/", "\") & "\  -->  " & Path.Combine(Scratch, "include")) AndAlso _
              objLines.Contains("Copying files excluding 'txt' from " & strSource & "  -->  " & Path.Combine(Scratch, "exclude")) AndAlso _
              objLines.Contains("Deleting directory " & strStale), "status lines")
        ' The exclude step is counted as a whole directory, so only it differs: 5 source files, 3 copied.
        Same("!File counts do not match for items " & strSource & " and " & Path.Combine(Scratch, "exclude") & " -- Source:5  Destination:3", objLines.First(Function(l) l.StartsWith("!")), "counts")
    End Sub

    ''' <summary>
    ''' Lists every file under Scratch\Name by relative path, in ordinal order, giving a stable
    ''' string such as "a.txt b.doc sub/d.txt".
    ''' </summary>
    Private Function _files(ByVal Name As String) As String
        Dim strRoot As String = Path.Combine(Scratch, Name)
        Return String.Join(" ", Directory.GetFiles(strRoot, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(strRoot.Length + 1)).OrderBy(Function(f) f, StringComparer.Ordinal))
    End Function

    <Test> Public Sub VerifyCountsMatchOrWarn()
        Dim strSource As String = MakeTree("src", "a.txt", "sub/b.txt")
        Dim strTo As String = Path.Combine(Scratch, "to")
        Dim strProject As String = WriteProject(Item(strSource, strTo), "")
        Dim objLines As List(Of String) = Run(strProject, True)

        ' The first run copies both files, so the counts match at 2.
        Check(objLines.Contains("Source and Destination file counts match at 2 files!"), "match")
        ' Messages is cleared so that Single below sees only the second run's message.
        Messages.Clear()
        ' An extra destination file makes the counts 2 against 3. That only warns, and the run
        ' still completes.
        File.WriteAllText(Path.Combine(strTo, "extra.txt"), "")
        objLines = Run(strProject, True)
        Check(objLines.Contains("!The source and destination file counts do not match -- Source: 2  Destination: 3"), "mismatch")
        Same("The project completed successfully, although the source and destination file counts do not match.", Messages.Single, "warning")
    End Sub

    <Test> Public Sub MissingSourceFailsAndDisabledStepIsSkipped()
        Dim strSource As String = MakeTree("src", "a.txt")
        ' Both steps are typed "dir" here because the source still exists when Item runs. It is
        ' deleted only afterwards.
        Dim strProject As String = WriteProject(Item(strSource, Path.Combine(Scratch, "off"), "enabled=""false""") & Item(strSource, Path.Combine(Scratch, "to")), "")
        Directory.Delete(strSource, True)
        Dim objLines As List(Of String) = Run(strProject)

        ' The disabled step must not even create its destination.
        Check(Not Directory.Exists(Path.Combine(Scratch, "off")), "disabled step copied")
        ' Exactly one red line is allowed, for the enabled step whose source is gone.
        Check(objLines.Single(Function(l) l.StartsWith("!")).StartsWith("!Error occurred on item " & strSource & " -- "), "red line")
        Same("The project completed with errors.", Messages.Single, "message")
    End Sub

    <Test> Public Sub AbortStopsALongCopyAndCompareCounts()
        Dim strSource As String = Directory.CreateDirectory(Path.Combine(Scratch, "many")).FullName
        Dim strTo As String = Path.Combine(Scratch, "to")
        Dim objMain As frmMain
        ' Made outside Mono: with MONO_IOMAP each new file costs a look through the whole folder.
        Process.Start("sh", "-c ""cd '" & strSource & "' && seq 20000 | xargs touch""").WaitForExit()
        objMain = ProjectTests.OpenMain(WriteProject(Item(strSource, strTo), ""))

        objMain.RunProject()
        ' More than one status line means the copy has started, so the abort lands mid-copy.
        WaitFor(Function() StatusLines(objMain).Count > 1, "the copy")
        objMain.btnAbort.PerformClick()
        WaitFor(Function() Not DirectCast(GetField(objMain, "mobjThread"), Thread).IsAlive, "the abort")
        Same("Execution aborted.", StatusLines(objMain).Last, "last line")
        ' After the abort, Run and Compare are enabled again and fewer than all the files were
        ' copied.
        Check(objMain.btnRun.Enabled AndAlso objMain.mnuToolsCompare.Enabled AndAlso Directory.GetFiles(strTo).Length < 20000, "stopped early")

        objMain.mnuToolsCompare.PerformClick()
        ' The file count compare reports the full source count against whatever the aborted copy
        ' left behind.
        Same("Finished retrieving file counts. --  Source: 20000  Destination: " & Directory.GetFiles(strTo).Length, StatusLines(objMain).Last, "compare")

        ' An abort while an action waits ends the run as quietly.
        objMain = ProjectTests.OpenMain(WriteProject("", ActionTests.Action(ActionType.CommandLine, "beforeproject", "commandtext=""sleep 10"" commandwait=""true""")))
        objMain.RunProject()
        ' The abort is sent while the command is being waited on, after its status line appears.
        WaitFor(Function() StatusLines(objMain).Contains("Running Command:  sleep 10"), "the action")
        objMain.btnAbort.PerformClick()
        WaitFor(Function() Not DirectCast(GetField(objMain, "mobjThread"), Thread).IsAlive, "the abort")
        Same("Execution aborted.", StatusLines(objMain).Last, "last line after an action")
    End Sub

    <Test> Public Sub CredentialsReachTheShare()
        Dim strSource As String = MakeTree("src", "a.txt")
        ' The step is disabled, yet the share is still reached. The user name and password come
        ' from the destination attributes.
        Dim objLines As List(Of String) = Run(WriteProject(Item(strSource, "\\files\drop\to", "enabled=""false"" destinationusername=""deploy"" destinationpassword=""pw"""), ""))

        Check(objLines.Contains("Attempting to access network share for item:  \\files\drop\to"), "status line")
        ' The file named by NET_USE_STATE must record the share root "\\files\drop" with the user
        ' name, not the full destination path.
        Check(File.ReadAllLines(Environment.GetEnvironmentVariable("NET_USE_STATE")).Contains("\\files\drop deploy"), "net use")
    End Sub

    <Test> Public Sub LogFileGetsEveryLineOfEachRun()
        Dim strLog As String = Path.Combine(Scratch, "run.log")
        Dim objMain As frmMain
        ' The log file name is read from this user registry value.
        RegistryUtil.GetUserRegKey("software\briretor\maxcopy", True).SetValue("logfilename", strLog)
        objMain = ProjectTests.OpenMain(WriteProject(Item(MakeTree("src", "a.txt"), Path.Combine(Scratch, "to")), "", "Logged"))

        Dim objLines As List(Of String) = Run("", False, objMain)
        Run("", False, objMain)
        ' Both runs on the same window append to one log, so it holds twice one run's status
        ' lines.
        Same(objLines.Count * 2, File.ReadAllLines(strLog).Length, "lines of two runs")
        ' Each log line starts with the project name in brackets.
        Check(File.ReadAllLines(strLog).All(Function(l) l.StartsWith("[Logged] [")), "project name")
    End Sub

    ''' <summary>
    ''' Main can return before the run ends when an earlier test's Exit left a quit message behind.
    ''' </summary>
    Friend Sub WaitForLog(ByVal LogFile As String)
        WaitFor(Function() File.Exists(LogFile) AndAlso File.ReadAllText(LogFile).Contains("Execution complete!"), "the end of the run")
    End Sub

    <Test> Public Sub SchedulerStartRunsAndCloses()
        Dim strLog As String = Path.Combine(Scratch, "run.log")
        Dim strProject As String = WriteProject(Item(MakeTree("src", "a.txt"), Path.Combine(Scratch, "to")), "")
        RegistryUtil.GetUserRegKey("software\briretor\maxcopy", True).SetValue("logfilename", strLog)

        ' With /run and no /noverify, the run verifies counts. The log is deleted afterwards so
        ' the second check sees only the second run.
        Program.Main({strProject, "/run", "/close"})
        WaitForLog(strLog)
        Check(File.Exists(Path.Combine(Scratch, "to/a.txt")) AndAlso File.ReadAllText(strLog).Contains("Verifying file counts..."), "ran with verification")
        File.Delete(strLog)
        ' The upper-case /RUN must be accepted too. Neither command-line run may show a message
        ' box.
        Program.Main({strProject, "/RUN", "/noverify", "/close"})
        WaitForLog(strLog)
        Check(Not File.ReadAllText(strLog).Contains("Verifying"), "ran without verification")
        Same(0, Messages.Count, "no message box")

        ' With no project loaded there is nothing to run.
        gblnCommandLineMode = True
        ' In command-line mode with no project loaded, no run thread is ever created.
        Check(GetField(ProjectTests.OpenMain(), "mobjThread") Is Nothing, "run without a project")
    End Sub

End Module
