''' <summary>
''' The user name and password that a copy step connects to its share with, when ticked.
''' </summary>
Public Class ucCredentials

    Private mstrValidationMessage As String = String.Empty

    Public Property HasCredentials() As Boolean
        Get
            Return chkHasCredentials.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkHasCredentials.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' A saved user name ticks the box, so a step that is edited again keeps its credentials.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return txtUserName.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtUserName.Text = Value
            If Value.Length > 0 Then chkHasCredentials.Checked = True
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal Value As String)
            txtPassword.Text = Value
        End Set
    End Property

    Public ReadOnly Property ValidationMessage() As String
        Get
            Return mstrValidationMessage
        End Get
    End Property

    Public Function ValidateInput() As Boolean
        If HasCredentials AndAlso UserName.Length = 0 Then
            mstrValidationMessage = "Please enter a user name."
            Return False
        End If

        mstrValidationMessage = String.Empty
        Return True
    End Function

    Private Sub chkHasCredentials_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHasCredentials.CheckedChanged
        txtUserName.Enabled = chkHasCredentials.Checked
        txtPassword.Enabled = chkHasCredentials.Checked
    End Sub

End Class
