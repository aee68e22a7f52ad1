' Keeps one XML project document in gobjXmlDoc and runs it on a worker thread: each child of the
' "items" node is copied from source to destination, configured actions run before and after the
' project and around each item, and source and destination file counts can be compared at the end.
' Opening, creating or picking a recent project sets mstrFilePath and calls LoadProject, which
' loads the document and enables Run. RunProject starts _executeProject on a new thread. Every
' status line goes through DisplayStatus or DisplayRedStatus, which move to the form's thread and
' also write to the log file and the event log. HandleError and DisplayBadCount set the flags that
' pick the closing message.
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports briretor.Common.Util
Imports briretor.Common
Imports briretor.Common.Data
Imports briretor.Common.Remoting

Partial Friend Class frmMain

    ''' <summary>
    ''' After InitializeComponent, the constructor switches off WinForms' cross-thread check. The
    ''' worker thread still reads chkVerify.Checked directly, and this setting keeps that read from
    ''' raising.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

    End Sub

#Region " Class Variables "

    ''' <summary>
    ''' Position of the Exit entry in the File menu. Every entry after it belongs to the
    ''' recent-projects list that _setMenuMostRecent removes and rebuilds.
    ''' </summary>
    Private Const MNU_EXIT_INDEX As Integer = 4

    ''' <summary>
    ''' Window title with the version, set once in Load; _setProjectName builds the full title from
    ''' it each time.
    ''' </summary>
    Private mstrFormText As String
    ''' <summary>
    ''' Taken from the document root's "name" attribute, and put before every line written to the
    ''' log file and the event log.
    ''' </summary>
    Private mstrProjectName As String
    ''' <summary>
    ''' Worker running _executeProject. A new one is made on each run, and btnAbort aborts it.
    ''' </summary>
    Private mobjThread As Thread
    ''' <summary>
    ''' Path of the current project. Open, New, the recent menu and startup all set it before they
    ''' call LoadProject, which reads it.
    ''' </summary>
    Private mstrFilePath As String
    ''' <summary>
    ''' Totals summed by _calculateFileCounts, which _executeProject compares after a verified run.
    ''' </summary>
    Private mintSourceFileCount As Integer
    Private mintDestFileCount As Integer
    ''' <summary>
    ''' Both flags are reset at the start of each run and set by HandleError and DisplayBadCount.
    ''' The closing message uses them, and an error takes priority over a bad count.
    ''' </summary>
    Private mblnHasError As Boolean
    Private mblnHasBadCount As Boolean
    ''' <summary>
    ''' Stays False until Load has added the list column, so a Resize that comes earlier does not
    ''' index a column that does not exist yet.
    ''' </summary>
    Private mblnIsLoaded As Boolean
    ''' <summary>
    ''' Start of the current run, used to work out the total time shown on the last status line.
    ''' </summary>
    Private mdtBeginDateTime As Date

#End Region

#Region " Event Handlers "

    Private Sub mnuToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsOptions.Click
        Dim objOptions As frmOptions

        objOptions = New frmOptions

        objOptions.ShowDialog(Me)
        ' A dialog is not disposed when it closes, and disposing it releases its registry key.
        objOptions.Dispose()

    End Sub

    ''' <summary>
    ''' Chooses the action by the button's Tag in lower case. Convert.ToString turns a missing Tag
    ''' into an empty string, so such a button just does nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case Convert.ToString(e.Button.Tag).ToLower
            Case "new" : _newFile()
            Case "open" : _openFile()
        End Select

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim objAbout As New frmAbout

        objAbout.ShowDialog()

    End Sub

    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click

        _newFile()

    End Sub

    ''' <summary>
    ''' The form is locked before the dialog opens, so cancelling it leaves Run and Edit disabled
    ''' even if a project was loaded before. A project is loaded only when the dialog reports it was
    ''' saved.
    ''' </summary>
    Private Sub _newFile()
        Dim objProject As frmProject

        Me._lockForm()

        objProject = New frmProject

        objProject.IsNew = True

        objProject.ShowDialog()

        If objProject.Saved Then
            mstrFilePath = objProject.FilePath
            Me.LoadProject()
        End If

    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click

        _openFile()

    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves mstrFilePath and the loaded project unchanged. A blank file
    ''' name also returns before anything is loaded.
    ''' </summary>
    Private Sub _openFile()
        dlgOpen.Filter = "MaxCopy Project File (.mcp)|*.mcp"
        If dlgOpen.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        mstrFilePath = dlgOpen.FileName

        If mstrFilePath.Trim.Length = 0 Then Exit Sub

        Me.LoadProject()

    End Sub

    ''' <summary>
    ''' Edits the current file in place. Afterwards only the title is refreshed, from gobjXmlDoc,
    ''' because this method does not reload the file itself.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim objProject As frmProject

        objProject = New frmProject

        objProject.IsNew = False
        objProject.FilePath = mstrFilePath

        objProject.ShowDialog()

        Me._setProjectName()

    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

        Application.Exit()

    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click

        Me.RunProject()

    End Sub

    ''' <summary>
    ''' _executeProject's closing block does not run after an abort, so Run and Compare are turned
    ''' back on here. The error and count flags keep whatever the aborted run had set.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click

        btnAbort.Enabled = False

        Me.DisplayStatus("Aborting execution...")

        mobjThread.Abort()

        Me.DisplayStatus("Execution aborted.")

        btnRun.Enabled = True
        mnuToolsCompare.Enabled = True

    End Sub

#End Region

#Region " Form Level Functions "

    ''' <summary>
    ''' The steps here run in a set order. The status column must exist before mblnIsLoaded lets
    ''' Resize size it, the project loads before the logging settings are read, and both happen
    ''' before a command-line run, so that run has a document and writes its lines to the log file.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gstrVersion = System.Reflection.Assembly.GetAssembly(Me.GetType).GetName.Version.ToString

        Me._lockForm()

        mstrFormText = "MaxCopy  v " & gstrVersion
        Me.Text = mstrFormText

        ' The status list has one column, kept 25 pixels narrower than the list; _sizeControls
        ' uses the same formula.
        lstStatus.Columns.Add("", lstStatus.Width - 25, HorizontalAlignment.Left)

        mblnIsLoaded = True

        If gstrProjectFile <> String.Empty Then

            mstrFilePath = gstrProjectFile

            ' A project name that does not exist as given is treated as relative to the
            ' executable's folder. For example, "nightly.mcp" becomes the executable's directory
            ' followed by "\nightly.mcp".
            If File.Exists(gstrProjectFile) = False Then

                mstrFilePath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
                mstrFilePath += "\" & gstrProjectFile

            End If

            LoadProject()
        End If

        'Set logging variables
        Dim objRegKey As Microsoft.Win32.RegistryKey
        ' If the "logfilename" value exists, file logging is switched on with that path. If it is
        ' missing, gblnLog and the path are left as they were.
        objRegKey = RegistryUtil.GetUserRegKey("software\briretor\maxcopy", True)

        If objRegKey.GetValue("logfilename") IsNot Nothing Then
            gblnLog = True
            gstrLogFilePath = Convert.ToString(objRegKey.GetValue("logfilename"))
        End If

        'This is used when the application is run via the scheduler. Run! is enabled only once a
        'project has loaded; without one the run would have no document to read.
        If gblnCommandLineMode AndAlso btnRun.Enabled Then

            ' Set before the run starts, because the worker reads chkVerify.Checked only at the
            ' end to decide whether to verify counts.
            chkVerify.Checked = Not gblnSuppressVerifyFileCount

            Me.RunProject()

        End If

        _setToolTip()

        _setMenuMostRecent(mnuFile)

    End Sub

    ''' <summary>
    ''' Removal always works on mnuFile while additions go to Mnu; every call in this file passes
    ''' mnuFile. Registry values mostrecent_1 up to MOST_RECENT_COUNT are read in order, and missing
    ''' ones are skipped.
    ''' </summary>
    Private Sub _setMenuMostRecent(ByVal Mnu As System.Windows.Forms.MenuItem)
        Dim i As Integer

        ' Goes backwards so each RemoveAt leaves the lower indexes in place. With eight entries,
        ' indexes 7, 6 and 5 are removed and index 4, Exit, stays.
        For i = mnuFile.MenuItems.Count - 1 To MNU_EXIT_INDEX Step -1

            If i > MNU_EXIT_INDEX Then
                mnuFile.MenuItems.RemoveAt(i)
            End If
        Next

        Dim objRegKey As Microsoft.Win32.RegistryKey
        objRegKey = RegistryUtil.GetUserRegKey("software\briretor\maxcopy", True)

        For i = 1 To MOST_RECENT_COUNT
            If objRegKey.GetValue("mostrecent_" & i.ToString) IsNot Nothing Then
                ' The separator depends only on mostrecent_1. If only mostrecent_2 exists, its
                ' entry is added with no separator before it.
                If i = 1 Then
                    Mnu.MenuItems.Add("-")
                End If
                Mnu.MenuItems.Add(New MenuItem(Convert.ToString(objRegKey.GetValue("mostrecent_" & i.ToString)), AddressOf _loadFromMenu))
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Each recent entry's text is the full project path, so it is used as the file to load.
    ''' </summary>
    Private Sub _loadFromMenu(ByVal sender As Object, ByVal args As System.EventArgs)
        mstrFilePath = DirectCast(sender, MenuItem).Text
        LoadProject()
    End Sub

    Private Sub _setToolTip()

        ToolBar1.Buttons(0).ToolTipText = "New Project"
        ToolBar1.Buttons(1).ToolTipText = "Open Project"

    End Sub

    ''' <summary>
    ''' Does nothing until Load has created the column.
    ''' </summary>
    Private Sub _sizeControls()
        If Not mblnIsLoaded Then Exit Sub

        lstStatus.Columns(0).Width = lstStatus.Width - 25

    End Sub

    ''' <summary>
    ''' Counts on the form's thread while the wait cursor shows, so DisplayStatus adds lines
    ''' directly. Run is disabled during the count and enabled afterwards.
    ''' </summary>
    Private Sub mnuToolsCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsCompare.Click
        Me.Cursor = Cursors.WaitCursor
        btnRun.Enabled = False

        lstStatus.Items.Clear()

        _calculateFileCounts()

        Me.Cursor = Cursors.Arrow
        btnRun.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the full text of the first selected status line, which can be longer than the column
    ''' shows.
    ''' </summary>
    Private Sub lstStatus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStatus.DoubleClick
        If lstStatus.SelectedItems.Count = 0 Then Exit Sub

        Dim objDisplayText As frmDisplayText

        objDisplayText = New frmDisplayText

        objDisplayText.DisplayText = lstStatus.SelectedItems(0).Text

        objDisplayText.ShowDialog()

    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        _sizeControls()

    End Sub

    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Needs a "name" attribute on the document root. With project "Backup", the title becomes the
    ''' base text, then "  -  Backup  [", the file path and "]".
    ''' </summary>
    Private Sub _setProjectName()
        mstrProjectName = gobjXmlDoc.DocumentElement.Attributes("name").Value

        lblTitle.Text = "Project Name:  " & mstrProjectName

        Me.Text = mstrFormText & "  -  " & mstrProjectName & "  [" & mstrFilePath & "]"

    End Sub

    ''' <summary>
    ''' If the load fails, the error is shown and the path is dropped from the recent list. Buttons
    ''' and the previous gobjXmlDoc stay as they were, because the assignment never took place. If
    ''' it succeeds, the path goes to the top of the recent list and the form is unlocked.
    ''' </summary>
    Public Sub LoadProject()

        Try
            gobjXmlDoc = XMLUtil.LoadDocumentFromFile(mstrFilePath)
        Catch objException As Exception
            WindowUtil.HandleError(Me, objException)
            Program.RemoveMostRecent(mstrFilePath)
            _setMenuMostRecent(mnuFile)
            Exit Sub
        End Try

        Program.AddMostRecent(mstrFilePath)
        _setMenuMostRecent(mnuFile)

        _setProjectName()

        btnEdit.Visible = True
        btnRun.Enabled = True
        btnAbort.Enabled = False
        mnuToolsCompare.Enabled = True
        chkVerify.Enabled = True

        lstStatus.Items.Clear()

    End Sub

    ''' <summary>
    ''' The thread is started before the buttons change, so the worker may already be adding status
    ''' lines while Run is still enabled.
    ''' </summary>
    Public Sub RunProject()

        mobjThread = New Thread(AddressOf _executeProject)
        mobjThread.Start()

        btnAbort.Enabled = True

        btnRun.Enabled = False
    End Sub

    ''' <summary>
    ''' In diagnostic mode every message also goes to the Application event log. For the file, each
    ''' message opens the file in append mode, writes one line and closes it, so each line reaches
    ''' the disk on its own.
    ''' </summary>
    Private Sub _writeToLogFile(ByVal Message As String)
        If AppControl.Instance.LoggingMode = Enums.EnumLoggingMode.DiagnosticLogging Then WindowUtil.WriteToEventLog("[" & mstrProjectName & "] " & Message, "MaxCopy", EventLogEntryType.Information, "Application")

        'Do not write to file if the flag is not set or if we have not specified a file to write to
        If Not gblnLog Or gstrLogFilePath.Length = 0 Then Exit Sub

        Dim objFile As TextWriter = New StreamWriter(gstrLogFilePath, True)
        objFile.WriteLine("[" & mstrProjectName & "] " & Message)
        objFile.Close()
    End Sub

    ''' <summary>
    ''' The state used when no project is ready to run: the prompt text shows and Edit, Run, Abort,
    ''' Compare and verification are off.
    ''' </summary>
    Private Sub _lockForm()

        lblTitle.Text = "Please open an existing project or create a new one."
        btnEdit.Visible = False
        btnRun.Enabled = False
        btnAbort.Enabled = False
        mnuToolsCompare.Enabled = False
        chkVerify.Enabled = False

    End Sub

#End Region

#Region " Execution "

    ''' <summary>
    ''' Runs on the worker thread. Each child of "items" is read, network shares are connected, the
    ''' item's before actions run, the copy runs if the item is enabled, and then its after actions
    ''' run. An error on one item is logged and the loop goes on. A thread abort ends the method,
    ''' and the closing block does not run.
    ''' </summary>
    Private Sub _executeProject()
        Dim blnDifferentialCopy As Boolean
        Dim blnEnabled As Boolean
        Dim blnDeleteDest As Boolean
        Dim intItemNumber As Integer
        Dim strWildCard As String = ""
        Dim strExcludeWildCard As String = ""
        Dim objImpersonation As ImpersonationUtil
        Dim objXmlDests As Xml.XmlNode
        Dim strDestPassword As String
        Dim strDestUser As String
        Dim strSourcePassword As String
        Dim strSourceUser As String
        Dim strDestItem As String
        Dim strSourceItem As String
        Dim strType As String

        objImpersonation = New ImpersonationUtil

        ' This runs on its own thread, so the list, buttons and menu are changed on the form's
        ' thread, as DisplayStatus does.
        Me.Invoke(New Action(AddressOf lstStatus.Items.Clear))

        mdtBeginDateTime = DateTime.Now

        Me.DisplayStatus("Execution started...")

        Me.Invoke(New Action(Sub() mnuToolsCompare.Enabled = False))

        mblnHasBadCount = False
        mblnHasError = False

        'This will run any actions the user has specified to execute before the
        'processing of the project
        _runBeforeAfterActions(-1, "beforeproject")

        ' gobjXmlDoc is read directly, so the document must not be replaced while a run is going.
        objXmlDests = XMLUtil.FindNode("items", gobjXmlDoc)

        For Each objXmlDest As XmlNode In objXmlDests.ChildNodes

            ' Item numbers start at 1 and count every child, including disabled ones. Action
            ' "relatestoitem" values refer to this numbering, so 3 means the third child.
            intItemNumber = intItemNumber + 1

            strType = objXmlDest.Attributes("type").Value
            strSourceItem = objXmlDest.Attributes("source").Value
            strDestItem = objXmlDest.Attributes("destination").Value

            ' Only the exact lower-case text "true" turns this on. "True" or a missing attribute
            ' leaves it off.
            If objXmlDest.Attributes("differential") IsNot Nothing AndAlso objXmlDest.Attributes("differential").Value = "true" Then
                blnDifferentialCopy = True
            Else
                blnDifferentialCopy = False
            End If

            ' The item is enabled unless the attribute is exactly "false", so a missing attribute
            ' means enabled.
            If objXmlDest.Attributes("enabled") IsNot Nothing AndAlso objXmlDest.Attributes("enabled").Value = "false" Then
                blnEnabled = False
            Else
                blnEnabled = True
            End If

            ' The destination may be deleted only if the attribute is exactly "true" and the
            ' destination is longer than three characters. "D:\" has 3 characters and is never
            ' deleted; "D:\x" has 4 and can be.
            If objXmlDest.Attributes("deletedest") IsNot Nothing _
            AndAlso objXmlDest.Attributes("deletedest").Value = "true" Then
                blnDeleteDest = True
            Else
                blnDeleteDest = False
            End If

            'If the destination is a drive letter, do not delete the drive
            If strDestItem.Length <= 3 Then blnDeleteDest = False

            'See if user specified a wildcard for the copy process
            If objXmlDest.Attributes("wildcard") IsNot Nothing Then
                strWildCard = objXmlDest.Attributes("wildcard").Value
            Else
                strWildCard = String.Empty
            End If

            'See if user specified a wildcard for the exclude process
            If objXmlDest.Attributes("excludewildcard") IsNot Nothing Then
                ' This is read even when a wildcard is set, but the copy below checks the wildcard
                ' first. An exclude pattern is used only when the wildcard is empty.
                strExcludeWildCard = objXmlDest.Attributes("excludewildcard").Value
            Else
                strExcludeWildCard = String.Empty
            End If

            'See if user specified a username for the source item
            If objXmlDest.Attributes("sourceusername") IsNot Nothing Then
                strSourceUser = objXmlDest.Attributes("sourceusername").Value
            Else
                strSourceUser = String.Empty
            End If

            'See if user specified a password for the source item
            If objXmlDest.Attributes("sourcepassword") IsNot Nothing Then
                strSourcePassword = objXmlDest.Attributes("sourcepassword").Value
            Else
                strSourcePassword = String.Empty
            End If

            'See if user specified a username for the destination item
            If objXmlDest.Attributes("destinationusername") IsNot Nothing Then
                strDestUser = objXmlDest.Attributes("destinationusername").Value
            Else
                strDestUser = String.Empty
            End If

            'See if user specified a password for the destination item
            If objXmlDest.Attributes("destinationpassword") IsNot Nothing Then
                strDestPassword = objXmlDest.Attributes("destinationpassword").Value
            Else
                strDestPassword = String.Empty
            End If

            'create a network connection to both the source and destination item
            If strSourceUser <> String.Empty Then
                Me.DisplayStatus("Attempting to access network share for item:  " & strSourceItem)
                ' Shares are connected before the enabled check, so even a disabled item connects.
                ' An empty password is passed as it is.
                objImpersonation.UseNetworkShare(strSourceItem, strSourceUser, strSourcePassword)
            End If
            If strDestUser <> String.Empty Then
                Me.DisplayStatus("Attempting to access network share for item:  " & strDestItem)
                objImpersonation.UseNetworkShare(strDestItem, strDestUser, strDestPassword)
            End If

            'call before actions before copy
            _runBeforeAfterActions(intItemNumber, "before")

            ' Disabled items skip only the copy; the before and after actions still run for them.
            If blnEnabled Then

                Try

                    ' Only the exact text "dir" is treated as a directory. Any other type value
                    ' goes to the single-file branch.
                    If strType = "dir" Then

                        'Perform wildcard copy if user chose to
                        If strWildCard.Length > 0 Then

                            ' In every branch the destination is deleted before anything is copied
                            ' into it.
                            If blnDeleteDest Then
                                Me.DisplayStatus("Deleting directory " & strDestItem)
                                FileUtil.DeleteDirectory(strDestItem)
                            End If

                            Me.DisplayStatus("Copying '" & strWildCard & "' files from " & strSourceItem & "  -->  " & strDestItem)

                            ' The same copy routine is used for include and exclude; only the
                            ' fourth argument differs, False here and True in the exclude branch.
                            FileUtil.WildCardCopy(strSourceItem, strDestItem, strWildCard, False, blnDifferentialCopy)
                        ElseIf strExcludeWildCard.Length > 0 Then

                            'Perform wildcard exclude if user chose to
                            If blnDeleteDest Then
                                Me.DisplayStatus("Deleting directory " & strDestItem)
                                FileUtil.DeleteDirectory(strDestItem)
                            End If

                            Me.DisplayStatus("Copying files excluding '" & strExcludeWildCard & "' from " & strSourceItem & "  -->  " & strDestItem)

                            FileUtil.WildCardCopy(strSourceItem, strDestItem, strExcludeWildCard, True, blnDifferentialCopy)
                        Else
                            If blnDeleteDest Then
                                Me.DisplayStatus("Deleting directory " & strDestItem)
                                FileUtil.DeleteDirectory(strDestItem)
                            End If

                            'Perform whole directory copy
                            Me.DisplayStatus("Copying directory " & strSourceItem & "  -->  " & strDestItem)

                            FileUtil.CopyDirectory(strSourceItem, strDestItem, blnDifferentialCopy)
                        End If

                    Else
                        If blnDeleteDest Then
                            Me.DisplayStatus("Deleting file " & strDestItem)
                            FileUtil.DeleteFile(strDestItem)
                        End If

                        Me.DisplayStatus("Copying file " & strSourceItem & "  -->  " & strDestItem)
                        FileUtil.CopyFile(strSourceItem, strDestItem, blnDifferentialCopy)
                    End If
                Catch objException As Exception
                    ' The type name is compared as a string, so an abort ends the method here. The
                    ' after actions, verification and closing message are all skipped.
                    If objException.GetType.Name = "ThreadAbortException" Then Exit Sub
                    ' Shows the error in red and sets mblnHasError. The item's after actions and
                    ' the following items still run.
                    Me.HandleError("Error occurred on item " & strSourceItem & " -- " & objException.Message)
                End Try
            End If

            'Run after actions after finish copying
            _runBeforeAfterActions(intItemNumber, "after")

        Next

        'This will run any actions the user has specified to execute after the
        'processing of the project
        _runBeforeAfterActions(-1, "afterproject")

        'Will perform count verification if check box is checked
        If chkVerify.Checked And objXmlDests.ChildNodes.Count > 0 Then
            ' Checked from the worker thread. Projects with no items are never verified.
            Me.DisplayStatus("Verifying file counts...")
            _calculateFileCounts()

            ' Only totals are compared here; mismatches per item were already reported during
            ' counting. Source 5 and destination 4 for one item, with 2 and 3 for another, give 7
            ' and 7 here, so this says the counts match, yet mblnHasBadCount was already set.
            If mintSourceFileCount <> mintDestFileCount Then
                Me.DisplayBadCount("The source and destination file counts do not match -- Source: " & mintSourceFileCount & "  Destination: " & mintDestFileCount)
            Else
                Me.DisplayStatus("Source and Destination file counts match at " & mintSourceFileCount & " files!")
            End If
        End If

        Me.DisplayStatus("Execution complete!", True)
        ' Runs on the form's thread, and Invoke waits until it finishes. When the application
        ' closes on finish, no message box is shown.
        Me.Invoke(New Action(Sub()
                                 btnAbort.Enabled = False
                                 btnRun.Enabled = True
                                 mnuToolsCompare.Enabled = True

                                 If Not gblnCloseOnFinish Then
                                     If mblnHasError Then
                                         WindowUtil.DisplayMessage(Me, "The project completed with errors.")
                                     ElseIf mblnHasBadCount Then
                                         WindowUtil.DisplayMessage(Me, "The project completed successfully, although the source and destination file counts do not match.", MessageBoxIcon.Warning)
                                     Else
                                         WindowUtil.DisplayMessage(Me, "The project completed successfully!")
                                     End If
                                 End If
                             End Sub))

        If gblnCloseOnFinish Then
            Application.Exit()
        End If

    End Sub

#End Region

#Region " Calculate Source and Dest File Counts "

    ''' <summary>
    ''' Adds up per-item counts into the two totals. Only "wildcard" is read here, not
    ''' "excludewildcard" or "enabled", so every item is counted by the full directory or by its
    ''' include pattern. If one item fails, its counts are not added and the earlier totals stay.
    ''' </summary>
    Private Sub _calculateFileCounts()
        Dim intSourceCount As Integer
        Dim intDestCount As Integer
        Dim objXmlDests As Xml.XmlNode
        Dim strSourceItem As String
        Dim strDestItem As String
        Dim strType As String
        Dim strWildcard As String

        mintSourceFileCount = 0
        mintDestFileCount = 0

        Me.DisplayStatus("Retrieving file counts...")

        objXmlDests = XMLUtil.FindNode("items", gobjXmlDoc)

        For Each objXmlDest As XmlNode In objXmlDests.ChildNodes

            strType = objXmlDest.Attributes("type").Value
            strSourceItem = objXmlDest.Attributes("source").Value
            strDestItem = objXmlDest.Attributes("destination").Value

            If objXmlDest.Attributes("wildcard") IsNot Nothing Then
                strWildcard = objXmlDest.Attributes("wildcard").Value
            Else
                strWildcard = String.Empty
            End If

            Try
                intSourceCount = 0
                intDestCount = 0

                If strType = "dir" Then

                    'Calculate directory along with any exceptions
                    If strWildcard.Length > 0 Then
                        ' Both counters are passed in here. They were set to zero just above, so a
                        ' failure leaves zero for this item.
                        FileUtil.GetWildCardDirectoryFileCount(strSourceItem, strDestItem, strWildcard, intSourceCount, intDestCount)
                    Else
                        intSourceCount = FileUtil.GetDirectoryFileCount(strSourceItem)
                        intDestCount = FileUtil.GetDirectoryFileCount(strDestItem)
                    End If
                Else

                    'Calculate source and destination file count if main item is a file
                    'file cannot have wildcards or exceptions
                    If File.Exists(strSourceItem) Then
                        ' A file item counts 1 on each side whose path exists and 0 otherwise.
                        intSourceCount = 1
                    End If

                    If File.Exists(strDestItem) Then
                        intDestCount = 1
                    End If

                End If

                'Get the total counts
                mintSourceFileCount = mintSourceFileCount + intSourceCount
                mintDestFileCount = mintDestFileCount + intDestCount

                'Write to log file if directory counts do not match
                If intSourceCount <> intDestCount Then
                    DisplayBadCount("File counts do not match for items " & strSourceItem & " and " & strDestItem & " -- Source:" & intSourceCount & "  Destination:" & intDestCount)
                End If

            Catch objException As Exception

                ' Ends counting when the thread is aborted, without the closing "Finished" line.
                If objException.GetType.Name = "ThreadAbortException" Then Exit Sub
                Me.HandleError("Error occurred getting count -- " & objException.Message)

            End Try

        Next

        Me.DisplayStatus("Finished retrieving file counts. --  Source: " & mintSourceFileCount & "  Destination: " & mintDestFileCount)
    End Sub

#End Region

#Region " Display Status "

    ''' <summary>
    ''' Same as the two-argument form without the total time.
    ''' </summary>
    Private Sub DisplayStatus(ByVal Message As String)
        Me.DisplayStatus(Message, False)
    End Sub

    ''' <summary>
    ''' From another thread, the call is handed to the list's thread and repeated there. Invoke
    ''' waits, so the worker continues only after the line is added and logged. Each line starts
    ''' with the current time in brackets.
    ''' </summary>
    Private Sub DisplayStatus(ByVal Message As String, ByVal ShowTotalExecutionTime As Boolean)
        Dim dtNow As Date

        ' Under Mono two threads that paint one control crash it, so the run thread hands its lines
        ' to the form's thread.
        If lstStatus.InvokeRequired Then
            lstStatus.Invoke(New Action(Of String, Boolean)(AddressOf DisplayStatus), Message, ShowTotalExecutionTime)
            Exit Sub
        End If

        dtNow = DateTime.Now

        Message = "[" & dtNow.ToString & "] " & Message

        ' Uses the hours, minutes and seconds parts of the TimeSpan. Hours is 0 to 23, so a run of
        ' 25 hours shows "1 hour(s)".
        If ShowTotalExecutionTime Then
            Dim objTotalExeTime As TimeSpan
            objTotalExeTime = dtNow.Subtract(mdtBeginDateTime)
            Message += " (Total Execution Time: " & objTotalExeTime.Hours & " hour(s), " _
            & objTotalExeTime.Minutes & " minute(s), " & objTotalExeTime.Seconds & " second(s))"
        End If

        lstStatus.Items.Add(Message)
        _writeToLogFile(Message)

        lstStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Like DisplayStatus, but the line is coloured red and has no elapsed-time option.
    ''' </summary>
    Private Sub DisplayRedStatus(ByVal Message As String)
        Dim objItem As ListViewItem

        If lstStatus.InvokeRequired Then
            lstStatus.Invoke(New Action(Of String)(AddressOf DisplayRedStatus), Message)
            Exit Sub
        End If

        Message = "[" & DateTime.Now.ToString & "] " & Message

        objItem = lstStatus.Items.Add(Message)

        objItem.ForeColor = Color.Red

        _writeToLogFile(Message)

        lstStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Every error path goes through here, and the flag it sets makes the run end with the
    ''' "completed with errors" message.
    ''' </summary>
    Private Sub HandleError(ByVal Message As String)
        DisplayRedStatus(Message)

        mblnHasError = True
    End Sub

    ''' <summary>
    ''' A count mismatch gives a warning at the end, unless an error was also recorded.
    ''' </summary>
    Private Sub DisplayBadCount(ByVal Message As String)
        DisplayRedStatus(Message)

        mblnHasBadCount = True
    End Sub

#End Region

#Region " Run Actions "

    ''' <summary>
    ''' A negative Item means a project-level call: "beforeproject" needs an exact match, and
    ''' "afterproject" also runs actions whose "occurs" is empty. For items, an action runs only
    ''' when its "relatestoitem" is positive and equal to Item, and its "occurs" matches without
    ''' regard to case. An action with "occurs" empty and "relatestoitem" 2 runs after the project,
    ''' not around item 2.
    ''' </summary>
    Private Sub _runBeforeAfterActions(ByVal Item As Integer, ByVal Occurs As String)
        Dim blnEnabled As Boolean
        Dim intRelatestoitem As Integer
        Dim objXmlActions As Xml.XmlNode
        Dim strOccursProject As String

        objXmlActions = XMLUtil.FindNode("actions", gobjXmlDoc)

        For Each objXmlAction As XmlNode In objXmlActions.ChildNodes

            strOccursProject = objXmlAction.Attributes("occurs").Value

            If objXmlAction.Attributes("enabled") IsNot Nothing _
            AndAlso objXmlAction.Attributes("enabled").Value = "false" Then
                blnEnabled = False
            Else
                blnEnabled = True
            End If

            If blnEnabled Then
                If Item < 0 Then

                    If Occurs.ToLower = "beforeproject" And strOccursProject = "beforeproject" Then
                        _runAction(objXmlAction)
                    ElseIf Occurs.ToLower = "afterproject" And (strOccursProject.Length = 0 Or strOccursProject = "afterproject") Then
                        _runAction(objXmlAction)
                    End If

                ElseIf Not objXmlAction.Attributes("relatestoitem") Is Nothing Then
                    ' "relatestoitem" must hold a whole number for Convert.ToInt32.
                    intRelatestoitem = Convert.ToInt32(objXmlAction.Attributes("relatestoitem").Value)
                    If Not intRelatestoitem <= 0 And intRelatestoitem = Item Then

                        ' In Visual Basic, And binds tighter than Or, so this reads as
                        ' before-with-before or after-with-after.
                        If Occurs.ToLower = "before" And strOccursProject.ToLower = "before" Or Occurs.ToLower = "after" And strOccursProject.ToLower = "after" Then
                            _runAction(objXmlAction)
                        End If

                    End If
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Works in two passes. The attributes the action type needs are read first, and the action
    ''' runs afterwards inside the error handler. The "type" attribute holds the number of an
    ''' ActionType value.
    ''' </summary>
    Private Sub _runAction(ByVal Node As Xml.XmlNode)
        Dim eActionType As ActionType
        Dim strCommand As String
        Dim strConnection As String
        Dim strServer As String
        Dim strSQLScriptSource As String
        Dim strSQLScriptPath As String
        Dim strSQL As String
        Dim blnShowCommand As Boolean
        Dim blnWaitCommand As Boolean

        eActionType = CType(CInt(Node.Attributes("type").Value), ActionType)

        Select Case eActionType
            Case ActionType.IISStop, _
                 ActionType.IISStart, _
                 ActionType.IISRestart
                strServer = Node.Attributes("machinename").Value

            Case ActionType.CommandLine
                strCommand = XMLUtil.GetNodeAttribValue(Node, "commandtext")
                If XMLUtil.GetNodeAttribValue(Node, "commandshowwindow").ToLower = "true" Then blnShowCommand = True
                If XMLUtil.GetNodeAttribValue(Node, "commandwait").ToLower = "true" Then blnWaitCommand = True

            Case ActionType.RemoteCommandLine
                strServer = Node.Attributes("machinename").Value
                strCommand = XMLUtil.GetNodeAttribValue(Node, "commandtext")
                If XMLUtil.GetNodeAttribValue(Node, "commandwait").ToLower = "true" Then blnWaitCommand = True

            Case ActionType.SQL

                strConnection = XMLUtil.GetNodeAttribValue(Node, "connection")
                strSQLScriptSource = XMLUtil.GetNodeAttribValue(Node, "sqlsource")

                ' "FILE" is compared in upper case, so "file" also selects a script file. Any
                ' other value takes the SQL from the node's inner text.
                If strSQLScriptSource.ToUpper = "FILE" Then
                    strSQLScriptPath = XMLUtil.GetNodeAttribValue(Node, "sqlscriptpath")
                Else
                    strSQL = Node.InnerText
                End If

                If XMLUtil.GetNodeAttribValue(Node, "commandwait").ToLower = "true" Then blnWaitCommand = True
        End Select

        Dim objExeUtil As ExecutionUtil
        objExeUtil = New ExecutionUtil

        Try
            Select Case eActionType
                Case ActionType.IISRestart
                    Me.DisplayStatus("Restarting IIS: [" & strServer & "]")
                    ServiceUtil.IISRestart(strServer)
                Case ActionType.IISStart
                    Me.DisplayStatus("Starting IIS: [" & strServer & "]")
                    ServiceUtil.IISStart(strServer)
                Case ActionType.IISStop
                    Me.DisplayStatus("Stopping IIS: [" & strServer & "]")
                    ServiceUtil.IISStop(strServer)
                Case ActionType.CommandLine
                    Me.DisplayStatus("Running Command:  " & strCommand)
                    objExeUtil.ExecuteShell(strCommand, blnWaitCommand, blnShowCommand)

                Case ActionType.RemoteCommandLine
                    Me.DisplayStatus("Running Remote Command: [" & strServer & "]  " & strCommand)
                    RemotingUtil.SendCommand(strServer, strCommand, blnWaitCommand)

                Case ActionType.SQL

                    If strSQLScriptSource.ToUpper = "FILE" Then
                        Me.DisplayStatus("Running SQL: [" & strConnection & "]  " & strSQLScriptPath)
                    Else
                        Me.DisplayStatus("Running SQL: [" & strConnection & "]  " & strSQL)
                    End If

                    Dim objConnectionQuery As SqlDataProvider
                    Dim objConnectionManager As ConnectionManager
                    Dim objConnection As ConnectionString
                    objConnectionManager = New ConnectionManager
                    ' The "connection" attribute value is passed to ConnectionManager, and the
                    ' text of the result becomes the provider's connection string.
                    objConnection = objConnectionManager.GetConnection(strConnection)

                    objConnectionQuery = New SqlDataProvider(objConnection.ToString)

                    If strSQLScriptSource.ToUpper = "FILE" Then

                        Dim objFileReader As System.IO.StreamReader
                        ' The whole script file is read into strSQL, so both sources reach the
                        ' same execute call.
                        objFileReader = System.IO.File.OpenText(strSQLScriptPath)
                        strSQL = objFileReader.ReadToEnd()

                        objFileReader.Close()
                    End If

                    objConnectionQuery.ExecuteSQLSMO(strSQL)

            End Select

        Catch objException As Exception
            ' Same abort handling as in _executeProject, so an abort during an action is not
            ' reported as an action error.
            If objException.GetType.Name = "ThreadAbortException" Then Exit Sub
            ' strServer is set only for IIS and remote actions, so for other actions the text
            ' after "on" is empty.
            HandleError("Error occurred performing action " & eActionType.ToString & " on " & strServer & " -- " & objException.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs every action whose "occurs" is empty, in document order. It does not check "enabled".
    ''' </summary>
    Private Sub _runActions()
        Dim strOccurs As String
        Dim objXmlActions As Xml.XmlNode

        objXmlActions = XMLUtil.FindNode("actions", gobjXmlDoc)

        For Each objXmlAction As XmlNode In objXmlActions.ChildNodes

            strOccurs = objXmlAction.Attributes("occurs").Value

            If strOccurs.Length = 0 Then
                _runAction(objXmlAction)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Looks for "user guide.htm" in the executable's folder. On Unix the backslashes are changed
    ''' to slashes and the path is quoted as one argument.
    ''' </summary>
    Private Sub mnuHelpUserGuide_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpUserGuide.Click
        Dim strHelpPath As String = My.Application.Info.DirectoryPath & "\user guide.htm"

        If File.Exists(strHelpPath) Then
            ' Mono opens no document by its name (it answers "Access denied"), so on Unix xdg-open is asked.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & strHelpPath.Replace("\", "/") & """")
            Else
                System.Diagnostics.Process.Start(strHelpPath)
            End If
        Else
            MessageBox.Show("User Guide not found.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
