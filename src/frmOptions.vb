' Lets the user view and change logging options stored in a per-user registry key. Load fills the
' controls from the stored values, the checkbox and browse handlers edit the log path, and Save
' writes the choices to the registry, the shared log globals and the app-wide logging mode before
' closing.
Imports BrireTor.Common
Public Class frmOptions
    Dim mstrLogFileName As String
    Dim mobjReg As Microsoft.Win32.RegistryKey = Util.RegistryUtil.GetUserRegKey("software\briretor\maxcopy", True)


    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing value and an empty string both mean file logging is off.
        If mobjReg.GetValue("logfilename") Is Nothing OrElse Convert.ToString(mobjReg.GetValue("logfilename")) = String.Empty Then
            txtLogFile.Enabled = False
            btnLogBrowse.Enabled = False
        Else
            mstrLogFileName = Convert.ToString(mobjReg.GetValue("logfilename"))
            ' Checking the box raises chkLog_CheckedChanged, which clears the textbox, so the path
            ' must be assigned after this line.
            chkLog.Checked = True
            txtLogFile.Text = mstrLogFileName
        End If
        ' Only the value's presence counts; its content is never read.
        If mobjReg.GetValue("DiagnosticLogging") IsNot Nothing Then chkDiagLogging.Checked = True
    End Sub


    Private Sub chkLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLog.CheckedChanged
        If chkLog.Checked Then
            ' Each check starts from an empty path.
            txtLogFile.Text = String.Empty
            txtLogFile.Enabled = True
            btnLogBrowse.Enabled = True
            txtLogFile.Focus()
        Else
            txtLogFile.Enabled = False
            btnLogBrowse.Enabled = False
        End If


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If chkLog.Checked Then
            ' A checked box with a blank path saves nothing, so the stored name and globals stay
            ' as they were.
            If txtLogFile.Text.Trim.Length > 0 Then
                mobjReg.SetValue("logfilename", txtLogFile.Text.Trim)
                gstrLogFilePath = txtLogFile.Text.Trim
                gblnLog = True
            End If
        Else
            mobjReg.SetValue("logfilename", String.Empty)
            gstrLogFilePath = String.Empty
            gblnLog = False
        End If
        If chkDiagLogging.Checked Then
            AppControl.Instance.LoggingMode = Common.Enums.EnumLoggingMode.DiagnosticLogging
            mobjReg.SetValue("DiagnosticLogging", "true")
        Else
            AppControl.Instance.LoggingMode = Common.Enums.EnumLoggingMode.Normal
            ' False stops an error when the value is already absent.
            mobjReg.DeleteValue("DiagnosticLogging", False)
        End If
        Me.Close()
    End Sub

    Private Sub btnLogBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogBrowse.Click
        Dim lstrFile As String = txtLogFile.Text.Trim
        ' Reset clears any name or directory left from an earlier browse.
        dlgFile.Reset()
        If lstrFile.Length > 0 Then
            If System.IO.File.Exists(lstrFile) Then
                dlgFile.FileName = lstrFile
            ElseIf System.IO.Directory.Exists(lstrFile) Then
                dlgFile.InitialDirectory = lstrFile
            End If
        End If

        ' Cancelling leaves the current text unchanged.
        If dlgFile.ShowDialog = DialogResult.Cancel Then Exit Sub
        If dlgFile.FileName.Length > 0 Then txtLogFile.Text = dlgFile.FileName

    End Sub
End Class
