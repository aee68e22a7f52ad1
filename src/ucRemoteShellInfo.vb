''' <summary>
''' The detail of a command line run on a remote machine by its agent.
''' </summary>
Public Class ucRemoteShellInfo

    Public Property MachineName() As String
        Get
            Return txtMachineName.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtMachineName.Text = Value
        End Set
    End Property

    Public Property CommandText() As String
        Get
            Return txtCommand.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtCommand.Text = Value
        End Set
    End Property

    Public Property WaitForComplete() As Boolean
        Get
            Return chkWait.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkWait.Checked = Value
        End Set
    End Property

End Class
