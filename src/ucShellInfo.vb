''' <summary>
''' The detail of a command line action.
''' </summary>
Public Class ucShellInfo

    Public Property CommandText() As String
        Get
            Return txtCommand.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtCommand.Text = Value
        End Set
    End Property

    Public Property ShowWindow() As Boolean
        Get
            Return chkShowWindow.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkShowWindow.Checked = Value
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
