Namespace Global.briretor.Common.Util

    ''' <summary>
    ''' Stops, starts and restarts IIS through iisreset. "local" means this machine.
    ''' </summary>
    Public Class ServiceUtil

        Public Shared Sub IISStop(ByVal MachineName As String)
            _iisReset(MachineName, "/stop")
        End Sub

        Public Shared Sub IISStart(ByVal MachineName As String)
            _iisReset(MachineName, "/start")
        End Sub

        Public Shared Sub IISRestart(ByVal MachineName As String)
            _iisReset(MachineName, "/restart")
        End Sub

        ''' <summary>
        ''' Waits for iisreset and throws with what it printed when it fails.
        ''' </summary>
        Private Shared Sub _iisReset(ByVal MachineName As String, ByVal Command As String)
            Dim objStartInfo As New ProcessStartInfo("iisreset")
            Dim strOutput As String

            If MachineName.ToLower = "local" Then
                objStartInfo.Arguments = Command
            Else
                objStartInfo.Arguments = """" & MachineName & """ " & Command
            End If

            objStartInfo.UseShellExecute = False
            objStartInfo.RedirectStandardOutput = True
            objStartInfo.RedirectStandardError = True

            Using objProcess As Process = Process.Start(objStartInfo)
                strOutput = objProcess.StandardOutput.ReadToEnd & objProcess.StandardError.ReadToEnd
                objProcess.WaitForExit()

                If objProcess.ExitCode <> 0 Then Throw New Exception(strOutput.Trim)
            End Using
        End Sub

    End Class

End Namespace
