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
                    "use """ & strShare & """ """ & Password & """ ""/user:" & UserName & """") With {.UseShellExecute = False})
                objProcess.WaitForExit()
                Return objProcess.ExitCode = 0
            Catch objException As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
