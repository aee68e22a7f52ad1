' Lets the user pick where SQL comes from, a script file or typed text, plus a connection. The two
' radio buttons call ToggleSource, which records the choice and moves panels so only one is in
' view. Setting SQLSource checks the matching radio button, whose handler then calls ToggleSource
' with the same value. The text properties return trimmed values.
Option Explicit On

Imports System.Windows.Forms

Public Class ucSQLInfo

    ''' <summary>
    ''' Holds zero, neither File nor Text, until the SQLSource setter or ToggleSource assigns it.
    ''' </summary>
    Private m_enmSQLSource As EnumSQLSource


    Public Property ScriptPath() As String
        Get
            Return txtScriptPath.Text.Trim()
        End Get
        Set(ByVal Value As String)
            txtScriptPath.Text = Value
        End Set
    End Property

    Public Property SQL() As String
        Get
            Return txtSQL.Text.Trim()
        End Get
        Set(ByVal Value As String)
            txtSQL.Text = Value
        End Set
    End Property

    Public Property ConnectionName() As String
        Get
            Return UcConnection1.ConnectionName()
        End Get
        Set(ByVal Value As String)
            UcConnection1.ConnectionName = Value
            UcConnection1.LoadControl()
        End Set
    End Property

    Public Property SQLSource() As EnumSQLSource
        Get
            Return m_enmSQLSource
        End Get
        Set(ByVal Value As EnumSQLSource)
            ' Assigned directly because checking a radio button that is already checked raises no
            ' CheckedChanged.
            m_enmSQLSource = Value
            If m_enmSQLSource = EnumSQLSource.File Then
                radSQLScript.Checked = True
            Else
                radSQL.Checked = True
            End If
        End Set
    End Property

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click

        Dim strFile As String

        strFile = txtScriptPath.Text.Trim()

        dlgFile.Reset()

        ' An existing file is preselected and an existing folder becomes the starting folder; any
        ' other text leaves the dialog at its reset defaults.
        If strFile.Length > 0 Then

            If IO.File.Exists(strFile) Then
                dlgFile.FileName = strFile
            ElseIf IO.Directory.Exists(strFile) Then
                dlgFile.InitialDirectory = strFile
            End If
        End If

        ' Cancelling leaves the current path as it was.
        If dlgFile.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        If dlgFile.FileName.Length > 0 Then
            txtScriptPath.Text = dlgFile.FileName
        End If

    End Sub

    Private Sub ucSQLInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        UcConnection1.SingleConnectionMode = False
        UcConnection1.LoadControl()

        ' Fixed size of 450 by 200, so a panel at Top 1000 lies outside the control.
        Me.Width = 450
        Me.Height = 200

    End Sub

    Private Sub radSQLScript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSQLScript.CheckedChanged

        ToggleSource(EnumSQLSource.File)

    End Sub

    Private Sub radSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSQL.CheckedChanged

        ToggleSource(EnumSQLSource.Text)

    End Sub

    ''' <summary>
    ''' For File, the script panel moves to Top 53 and the SQL panel to Top 1000, past the 200-pixel
    ''' height; Text swaps the two positions.
    ''' </summary>
    Private Sub ToggleSource(ByVal _Source As EnumSQLSource)

        If _Source = EnumSQLSource.File Then
            m_enmSQLSource = EnumSQLSource.File
            pnlSQL.Top = 1000
            pnlSQLScript.Top = 53
        Else
            m_enmSQLSource = EnumSQLSource.Text
            pnlSQL.Top = 53
            pnlSQLScript.Top = 1000
        End If

    End Sub
End Class
