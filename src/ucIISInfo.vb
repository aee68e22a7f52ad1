''' <summary>
''' The detail of an IIS action: this machine or a remote one by name.
''' </summary>
Public Class ucIISInfo

    Public Property IISLocation() As IISLocationType
        Get
            If radRemote.Checked Then Return IISLocationType.Remote
            Return IISLocationType.Local
        End Get
        Set(ByVal Value As IISLocationType)
            radRemote.Checked = (Value = IISLocationType.Remote)
            radLocal.Checked = (Value = IISLocationType.Local)
        End Set
    End Property

    Public Property MachineName() As String
        Get
            Return txtMachineName.Text.Trim
        End Get
        Set(ByVal Value As String)
            txtMachineName.Text = Value
        End Set
    End Property

    Private Sub radRemote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radRemote.CheckedChanged
        txtMachineName.Enabled = radRemote.Checked
    End Sub

End Class
