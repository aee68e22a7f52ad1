Namespace Global.briretor.Common.Util

    ''' <summary>
    ''' Connects to a file server's share with other credentials, as "net use" does.
    ''' </summary>
    Public Class ImpersonationUtil

        ''' <summary>
        ''' Connects the share that the path lies on (the path itself when it names no share) and
        ''' returns whether that worked. It never throws: the run calls it outside its Try.
        ''' </summary>
        Public Function UseNetworkShare(ByVal SharePath As String, ByVal UserName As String, ByVal Password As String) As Boolean
            Dim strShare As String = FileUtil.GetRootDirectory(SharePath).TrimEnd("\"c)

            If strShare.Length = 0 Then strShare = SharePath

            Try
                Dim objProcess As Process = Process.Start(New ProcessStartInfo("net", _
                    "use " & _quote(strShare) & " " & _quote(Password) & " " & _quote("/user:" & UserName)) With {.UseShellExecute = False})
                objProcess.WaitForExit()
                Return objProcess.ExitCode = 0
            Catch objException As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Mono on Unix splits a command line as a shell does, where a backslash escapes the next character.
        ''' </summary>
        Private Function _quote(ByVal Value As String) As String
            If Environment.OSVersion.Platform = PlatformID.Unix Then Value = Value.Replace("\", "\\").Replace("""", "\""")
            Return """" & Value & """"
        End Function

    End Class

End Namespace
