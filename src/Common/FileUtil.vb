Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.briretor.Common.Util

    ''' <summary>
    ''' The copies behind a project's copy steps. A differential copy skips a file whose destination
    ''' has the source's modified time; every copy gives the destination the source's modified time.
    ''' </summary>
    Public Class FileUtil

        Public Shared Sub CopyFile(ByVal Source As String, ByVal Destination As String, ByVal Differential As Boolean)

            ' Compared to the second: a file system may keep the times it is given more coarsely.
            If Differential AndAlso File.Exists(Destination) _
            AndAlso File.GetLastWriteTimeUtc(Destination).Ticks \ TimeSpan.TicksPerSecond = File.GetLastWriteTimeUtc(Source).Ticks \ TimeSpan.TicksPerSecond Then
                Exit Sub
            End If

            Dim strFolder As String = Path.GetDirectoryName(Destination)
            If strFolder.Length > 0 Then Directory.CreateDirectory(strFolder)

            File.Copy(Source, Destination, True)
            File.SetLastWriteTimeUtc(Destination, File.GetLastWriteTimeUtc(Source))

        End Sub

        Public Shared Sub CopyDirectory(ByVal Source As String, ByVal Destination As String, ByVal Differential As Boolean)

            If Not Directory.Exists(Source) Then Throw New DirectoryNotFoundException("Could not find directory '" & Source & "'.")

            Directory.CreateDirectory(Destination)

            For Each strFile As String In Directory.GetFiles(Source)
                CopyFile(strFile, Path.Combine(Destination, Path.GetFileName(strFile)), Differential)
            Next

            For Each strFolder As String In Directory.GetDirectories(Source)
                CopyDirectory(strFolder, Path.Combine(Destination, Path.GetFileName(strFolder)), Differential)
            Next

        End Sub

        ''' <summary>
        ''' Copies the files whose extension is in the comma list ("txt,doc"), or with Exclude every
        ''' file whose extension is not, through the subfolders, keeping their structure.
        ''' </summary>
        Public Shared Sub WildCardCopy(ByVal Source As String, ByVal Destination As String, ByVal WildCards As String, ByVal Exclude As Boolean, ByVal Differential As Boolean)

            If Not Directory.Exists(Source) Then Throw New DirectoryNotFoundException("Could not find directory '" & Source & "'.")

            For Each strFile As String In Directory.GetFiles(Source, "*", SearchOption.AllDirectories)
                If _matchesWildCard(strFile, WildCards) <> Exclude Then
                    CopyFile(strFile, Path.Combine(Destination, strFile.Substring(Source.Length).TrimStart("\"c, "/"c)), Differential)
                End If
            Next

        End Sub

        Public Shared Sub DeleteFile(ByVal FilePath As String)
            If File.Exists(FilePath) Then File.Delete(FilePath)
        End Sub

        Public Shared Sub DeleteDirectory(ByVal DirectoryPath As String)
            If Directory.Exists(DirectoryPath) Then Directory.Delete(DirectoryPath, True)
        End Sub

        Public Shared Function FileExists(ByVal FilePath As String) As Boolean
            Return File.Exists(FilePath)
        End Function

        ''' <summary>
        ''' The files in the directory and its subfolders; 0 when it does not exist.
        ''' </summary>
        Public Shared Function GetDirectoryFileCount(ByVal DirectoryPath As String) As Integer
            If Not Directory.Exists(DirectoryPath) Then Return 0

            Return Directory.GetFiles(DirectoryPath, "*", SearchOption.AllDirectories).Length
        End Function

        Public Shared Sub GetWildCardDirectoryFileCount(ByVal Source As String, ByVal Destination As String, ByVal WildCards As String, ByRef SourceCount As Integer, ByRef DestinationCount As Integer)
            SourceCount = _getWildCardFileCount(Source, WildCards)
            DestinationCount = _getWildCardFileCount(Destination, WildCards)
        End Sub

        ''' <summary>
        ''' "C:\" or "\\server\share\" for a path on a drive or a share, else "".
        ''' </summary>
        Public Shared Function GetRootDirectory(ByVal FilePath As String) As String
            Return Regex.Match(FilePath, "^([A-Za-z]:\\|\\\\[^\\]+\\[^\\]+\\)").Value
        End Function

        Private Shared Function _getWildCardFileCount(ByVal DirectoryPath As String, ByVal WildCards As String) As Integer
            Dim intCount As Integer

            If Not Directory.Exists(DirectoryPath) Then Return 0

            For Each strFile As String In Directory.GetFiles(DirectoryPath, "*", SearchOption.AllDirectories)
                If _matchesWildCard(strFile, WildCards) Then intCount += 1
            Next

            Return intCount
        End Function

        Private Shared Function _matchesWildCard(ByVal FilePath As String, ByVal WildCards As String) As Boolean
            Dim strExtension As String = Path.GetExtension(FilePath).TrimStart("."c)

            For Each strWildCard As String In WildCards.Split(","c)
                If String.Compare(strWildCard.Trim, strExtension, True) = 0 Then Return True
            Next

            Return False
        End Function

    End Class

End Namespace
