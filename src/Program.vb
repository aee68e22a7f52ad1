Imports briretor.Common
Imports briretor.Common.Util

''' <summary>
''' The program's start and the state that the forms share.
''' </summary>
Module Program

#Region " Globals "

    Public gobjXmlDoc As Xml.XmlDocument
    Public gstrVersion As String = String.Empty
    Public gstrProjectFile As String = String.Empty
    Public gblnLog As Boolean
    Public gstrLogFilePath As String = String.Empty
    Public gblnCommandLineMode As Boolean
    Public gblnSuppressVerifyFileCount As Boolean
    Public gblnCloseOnFinish As Boolean

    Private Const REG_KEY As String = "software\briretor\maxcopy"
    Friend Const MOST_RECENT_COUNT As Integer = 5

#End Region

    ''' <summary>
    ''' Command line: [project.mcp] [/run] [/noverify] [/close], as the scheduler starts it.
    ''' </summary>
    Public Sub Main(ByVal Args() As String)

        Try
            For Each strArg As String In Args
                Select Case strArg.ToLower
                    Case "/run" : gblnCommandLineMode = True
                    Case "/noverify" : gblnSuppressVerifyFileCount = True
                    Case "/close" : gblnCloseOnFinish = True
                    Case Else : gstrProjectFile = strArg
                End Select
            Next

            If RegistryUtil.GetUserRegKey(REG_KEY, True).GetValue("DiagnosticLogging") IsNot Nothing Then
                AppControl.Instance.LoggingMode = Enums.EnumLoggingMode.DiagnosticLogging
            End If

            Application.EnableVisualStyles()
            Application.Run(New frmMain)

        Catch objException As Exception
            WindowUtil.HandleNoOwnerError(objException)
        End Try

    End Sub

#Region " Most Recent "

    ''' <summary>
    ''' Puts the path first in mostrecent_1..5, dropping an earlier copy of it and the oldest entry.
    ''' </summary>
    Public Sub AddMostRecent(ByVal FilePath As String)
        Dim objList As List(Of String) = _getMostRecent()

        objList.Remove(FilePath)
        objList.Insert(0, FilePath)

        _setMostRecent(objList)
    End Sub

    Public Sub RemoveMostRecent(ByVal FilePath As String)
        Dim objList As List(Of String) = _getMostRecent()

        objList.Remove(FilePath)

        _setMostRecent(objList)
    End Sub

    Private Function _getMostRecent() As List(Of String)
        Dim objRegKey As Microsoft.Win32.RegistryKey = RegistryUtil.GetUserRegKey(REG_KEY, True)
        Dim objList As New List(Of String)
        Dim intIndex As Integer

        For intIndex = 1 To MOST_RECENT_COUNT
            If objRegKey.GetValue("mostrecent_" & intIndex) IsNot Nothing Then
                objList.Add(Convert.ToString(objRegKey.GetValue("mostrecent_" & intIndex)))
            End If
        Next

        Return objList
    End Function

    Private Sub _setMostRecent(ByVal List As List(Of String))
        Dim objRegKey As Microsoft.Win32.RegistryKey = RegistryUtil.GetUserRegKey(REG_KEY, True)
        Dim intIndex As Integer

        For intIndex = 1 To MOST_RECENT_COUNT
            If intIndex <= List.Count Then
                objRegKey.SetValue("mostrecent_" & intIndex, List(intIndex - 1))
            Else
                objRegKey.DeleteValue("mostrecent_" & intIndex, False)
            End If
        Next
    End Sub

#End Region

End Module
