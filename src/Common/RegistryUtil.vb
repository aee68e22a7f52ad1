Imports Microsoft.Win32

Namespace Global.briretor.Common.Util

    Public Class RegistryUtil

        ''' <summary>
        ''' The key under the current user, created when it does not exist yet.
        ''' </summary>
        Public Shared Function GetUserRegKey(ByVal KeyPath As String, ByVal Writable As Boolean) As RegistryKey
            Dim objKey As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath, Writable)

            If objKey Is Nothing Then
                objKey = Registry.CurrentUser.CreateSubKey(KeyPath)
            End If

            Return objKey
        End Function

    End Class

End Namespace
