' Shows message boxes titled "MaxCopy" and records errors in the Windows event log. Each error
' handler shows the message, with or without an owner window, then passes an exception to
' LogError. LogError joins the message and stack trace and hands the text to WriteToEventLog.
' WriteToEventLog returns a success flag instead of throwing, so a failed log write is never
' reported.
Option Explicit On 

Imports System.Windows.Forms

Public Class WindowUtil

    Public Shared Sub HandleError(ByVal owner As IWin32Window, ByVal Ex As Exception)

        MessageBox.Show(owner, Ex.Message, "MaxCopy", MessageBoxButtons.OK, MessageBoxIcon.Error)
        LogError(Ex)

    End Sub

    Public Shared Sub HandleNoOwnerError(ByVal Ex As Exception)

        MessageBox.Show(Ex.Message(), "MaxCopy", MessageBoxButtons.OK, MessageBoxIcon.Error)
        LogError(Ex)

    End Sub

    Public Shared Sub HandleError(ByVal owner As IWin32Window, ByVal Message As String)

        MessageBox.Show(owner, Message, "MaxCopy", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' The wrapped exception is never thrown, so its stack trace is Nothing and the logged text
        ' ends after "StackTrace: ".
        LogError(New Exception(Message))

    End Sub

    Public Shared Sub LogError(ByVal Ex As Exception)

        WriteToEventLog("Exception: " & Ex.Message + " - StackTrace: " & Ex.StackTrace(), "MaxCopy", EventLogEntryType.Error, "Application")

    End Sub

    Public Shared Sub DisplayMessage(ByVal owner As IWin32Window, ByVal Message As String)

        MessageBox.Show(owner, Message, "MaxCopy")

    End Sub

    Public Shared Sub DisplayMessage(ByVal owner As IWin32Window, ByVal Message As String, ByVal Icon As MessageBoxIcon)

        MessageBox.Show(owner, Message, "MaxCopy", MessageBoxButtons.OK, Icon)

    End Sub

    Public Shared Sub DisplayNoOwnerMessage(ByVal Message As String)

        MessageBox.Show(Message, "MaxCopy")

    End Sub

    Public Shared Function WriteToEventLog(ByVal Entry As String, ByVal AppName As String, ByVal EventType As EventLogEntryType, ByVal LogName As String) As Boolean

        Dim objEventLog As New EventLog

        Try

            ' Creating a source normally needs administrative rights; if that fails, the Catch
            ' returns False and nothing is logged.
            If Not System.Diagnostics.EventLog.SourceExists(AppName) Then
                System.Diagnostics.EventLog.CreateEventSource(AppName, LogName)
            End If

            objEventLog.Source = AppName

            objEventLog.WriteEntry(Entry, EventType)

            Return True

        Catch Ex As Exception

            Return False

        Finally

            ' Runs on both return paths, so the EventLog is disposed whether or not the write
            ' succeeded.
            objEventLog.Dispose()

        End Try

    End Function

End Class
