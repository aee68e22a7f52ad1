Imports System.Diagnostics
Imports System.Net.Sockets
Imports Npgsql

''' <summary>
''' Actions run by frmMain's own run, and frmAction's save and load.
''' </summary>
Public Module ActionTests

    Friend Function Action(ByVal Type As ActionType, ByVal Occurs As String, ByVal Attributes As String, Optional ByVal CopyStep As Integer = -1, Optional ByVal Text As String = "") As String
        Return "<action type=""" & CInt(Type) & """ occurs=""" & Occurs & """ relatestoitem=""" & CopyStep & """ " & Attributes & "><![CDATA[" & Text & "]]></action>"
    End Function

    Private Function _command(ByVal Occurs As String, ByVal Command As String, Optional ByVal CopyStep As Integer = -1, Optional ByVal Enabled As String = "true") As String
        Return Action(ActionType.CommandLine, Occurs, "commandtext=""" & Command & """ commandwait=""true"" enabled=""" & Enabled & """", CopyStep)
    End Function

    <Test> Public Sub CommandLinesRunWhereTheyBelong()
        Dim strSource As String = RunTests.MakeTree("src", "a.txt")
        Dim strTo As String = Path.Combine(Scratch, "to")
        Dim objLines As List(Of String) = RunTests.Run(WriteProject(RunTests.Item(strSource, strTo), _
            _command("afterproject", "touch " & Scratch & "/afterproject") & _command("before", "touch " & Scratch & "/before1", 1) & _
            _command("after", "touch " & Scratch & "/after1", 1) & _command("before", "touch " & Scratch & "/before2", 2) & _
            _command("beforeproject", "touch " & Scratch & "/disabled", -1, "false") & _command("beforeproject", "no-such-command-here")))

        Same("Execution started...|!Error occurred performing action CommandLine on  -- File not found.|Running Command:  touch " & Scratch & "/before1|" & _
             "Copying directory " & strSource & "  -->  " & strTo & "|Running Command:  touch " & Scratch & "/after1|Running Command:  touch " & Scratch & "/afterproject", _
             String.Join("|", objLines.Where(Function(l) Not l.EndsWith("no-such-command-here")).Take(6)), "order")
        Check(File.Exists(Path.Combine(Scratch, "before1")) AndAlso File.Exists(Path.Combine(Scratch, "after1")) AndAlso File.Exists(Path.Combine(Scratch, "afterproject")), "ran")
        Check(Not File.Exists(Path.Combine(Scratch, "before2")) AndAlso Not File.Exists(Path.Combine(Scratch, "disabled")), "not run")
        Same("The project completed with errors.", Messages.Single, "message")
    End Sub

    <Test> Public Sub IISStopStartAndAnUnservedMachine()
        Dim strState As String = Environment.GetEnvironmentVariable("IISRESET_STATE")
        Dim objLines As List(Of String) = RunTests.Run(WriteProject(RunTests.Item(RunTests.MakeTree("src", "a.txt"), Path.Combine(Scratch, "to")), _
            Action(ActionType.IISStop, "beforeproject", "machinename=""local""") & _command("before", "cp " & strState & " " & Scratch & "/during", 1) & _
            Action(ActionType.IISStart, "afterproject", "machinename=""local""") & Action(ActionType.IISRestart, "afterproject", "machinename=""web9""")))

        Same("stopped", File.ReadAllText(Path.Combine(Scratch, "during")).Trim, "during the copy")
        Same("running", File.ReadAllText(strState).Trim, "after the project")
        Check(objLines.Contains("Stopping IIS: [local]") AndAlso objLines.Contains("Starting IIS: [local]"), "status lines")
        Same("!Error occurred performing action IISRestart on web9 -- Restart attempt failed. The RPC server is unavailable on web9.", objLines.Single(Function(l) l.StartsWith("!")), "red line")
    End Sub

    <Test> Public Sub RemoteCommandThroughTheAgent()
        Dim strAgent As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/RemoteAgent/bin/Debug/net48/RemoteAgent.exe"))
        Dim strProject As String = WriteProject("", Action(ActionType.RemoteCommandLine, "afterproject", "machinename=""localhost"" commandwait=""true"" commandtext=""touch " & Scratch & "/remote"""))
        Dim objAgent As Process = Process.Start(New ProcessStartInfo("mono", """" & strAgent & """") With {.UseShellExecute = False})
        Try
            WaitFor(Function()
                        Try
                            Using objClient As New TcpClient("localhost", briretor.Common.Remoting.RemotingUtil.PORT)
                                Return True
                            End Using
                        Catch objException As SocketException
                            Return False
                        End Try
                    End Function, "the agent")
            Check(RunTests.Run(strProject).Contains("Running Remote Command: [localhost]  touch " & Scratch & "/remote") AndAlso File.Exists(Path.Combine(Scratch, "remote")), "ran remotely")
        Finally
            objAgent.Kill()
            objAgent.WaitForExit()
        End Try
        Check(RunTests.Run(strProject).Last(Function(l) l.StartsWith("!")).StartsWith("!Error occurred performing action RemoteCommandLine on localhost -- "), "agent down")
    End Sub

    <Test> Public Sub SQLBatchesScriptFilesAndUnknownConnections()
        Dim strTable As String = "t" & Guid.NewGuid.ToString("N")
        Dim strScript As String = Path.Combine(Scratch, "more.sql")
        Dim objLines As List(Of String)
        File.WriteAllText(strScript, "insert into " & strTable & " values (3)")
        objLines = RunTests.Run(WriteProject("", _
            Action(ActionType.SQL, "beforeproject", "sqlsource=""Text"" connection=""MaxCopy""", -1, "create table " & strTable & " (x int)" & vbLf & "go" & vbLf & "insert into " & strTable & " values (1), (2)" & vbLf & "GO") & _
            Action(ActionType.SQL, "afterproject", "sqlsource=""File"" sqlscriptpath=""" & strScript & """ connection=""MaxCopy""") & _
            Action(ActionType.SQL, "afterproject", "sqlsource=""File"" sqlscriptpath=""" & strScript & """ connection=""Nope""")))

        Using objConnection As New NpgsqlConnection(New briretor.Common.Data.ConnectionManager().GetConnection("MaxCopy").ToString)
            objConnection.Open()
            Same(6L, New NpgsqlCommand("select sum(x) from " & strTable, objConnection).ExecuteScalar, "rows")
            Call New NpgsqlCommand("drop table " & strTable, objConnection).ExecuteNonQuery()
        End Using
        Check(objLines.Contains("Running SQL: [MaxCopy]  " & strScript), "status line")
        Same("!Error occurred performing action SQL on  -- There is no connection named 'Nope' in connections.ini.", objLines.Single(Function(l) l.StartsWith("!")), "red line")
    End Sub

    ''' <summary>Saves an action through a new frmAction, then opens it again from the document.</summary>
    Private Function _roundTrip(ByVal Fill As Action(Of frmAction)) As frmAction
        Dim objAction As New frmAction
        objAction.Show()
        Fill(objAction)
        objAction.btnSave.PerformClick()
        Check(objAction.Saved, "saved")
        objAction = New frmAction With {.ItemIndex = gobjXmlDoc.SelectNodes("//action").Count - 1}
        objAction.Show()
        Return objAction
    End Function

    <Test> Public Sub ActionEditorLoadsWhatItSaved()
        Dim objAction As frmAction
        gobjXmlDoc = New Xml.XmlDocument
        gobjXmlDoc.LoadXml("<MaxCopyProject name=""A""><items><item/><item/></items><actions/></MaxCopyProject>")

        objAction = _roundTrip(Sub(f)
                                   f.cboType.SelectedIndex = ActionType.IISStart
                                   f.radCopyStep.Checked = True
                                   f.cboCopyStep.SelectedIndex = 1
                                   f.radAfter.Checked = True
                                   f.chkEnabled.Checked = False
                               End Sub)
        Check(objAction.cboType.SelectedIndex = ActionType.IISStart AndAlso objAction.radCopyStep.Checked AndAlso objAction.cboCopyStep.Text = "2" AndAlso _
              objAction.radAfter.Checked AndAlso Not objAction.chkEnabled.Checked AndAlso _
              DirectCast(objAction.pnlDetailControl.Controls(0), ucIISInfo).IISLocation = IISLocationType.Local, "IIS")

        objAction = _roundTrip(Sub(f)
                                   f.cboType.SelectedIndex = ActionType.CommandLine
                                   Dim objShell As ucShellInfo = DirectCast(f.pnlDetailControl.Controls(0), ucShellInfo)
                                   objShell.CommandText = "make all"
                                   objShell.ShowWindow = True
                               End Sub)
        Dim objShellLoaded As ucShellInfo = DirectCast(objAction.pnlDetailControl.Controls(0), ucShellInfo)
        Check(objShellLoaded.CommandText = "make all" AndAlso objShellLoaded.ShowWindow AndAlso Not objShellLoaded.WaitForComplete AndAlso objAction.radOccurBefore.Checked, "command line")

        objAction = _roundTrip(Sub(f)
                                   f.cboType.SelectedIndex = ActionType.RemoteCommandLine
                                   Dim objRemote As ucRemoteShellInfo = DirectCast(f.pnlDetailControl.Controls(0), ucRemoteShellInfo)
                                   objRemote.MachineName = "web2"
                                   objRemote.CommandText = "deploy"
                                   objRemote.WaitForComplete = True
                                   f.radOccurAfter.Checked = True
                               End Sub)
        Dim objRemoteLoaded As ucRemoteShellInfo = DirectCast(objAction.pnlDetailControl.Controls(0), ucRemoteShellInfo)
        Check(objRemoteLoaded.MachineName = "web2" AndAlso objRemoteLoaded.CommandText = "deploy" AndAlso objRemoteLoaded.WaitForComplete AndAlso objAction.radOccurAfter.Checked, "remote")
        Same("[web2]  deploy", objAction.Detail, "detail")

        objAction = _roundTrip(Sub(f)
                                   f.cboType.SelectedIndex = ActionType.SQL
                                   Dim objSQL As ucSQLInfo = DirectCast(f.pnlDetailControl.Controls(0), ucSQLInfo)
                                   objSQL.SQLSource = EnumSQLSource.Text
                                   objSQL.SQL = "select 1"
                                   objSQL.ConnectionName = "MaxCopy"
                               End Sub)
        Dim objSQLLoaded As ucSQLInfo = DirectCast(objAction.pnlDetailControl.Controls(0), ucSQLInfo)
        Check(objSQLLoaded.SQLSource = EnumSQLSource.Text AndAlso objSQLLoaded.SQL = "select 1" AndAlso objSQLLoaded.ConnectionName = "MaxCopy", "SQL")
        Same("<![CDATA[select 1]]>", gobjXmlDoc.SelectNodes("//action")(3).InnerXml, "SQL text")
    End Sub

End Module
