''' <summary>
''' Shows a whole status line, which the status list may cut off.
''' </summary>
Public Class frmDisplayText

    Public Property DisplayText() As String
        Get
            Return txtDisplay.Text
        End Get
        Set(ByVal Value As String)
            txtDisplay.Text = Value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
