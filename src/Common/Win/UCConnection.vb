Imports briretor.Common.Data

Namespace Global.briretor.Common.Win

    ''' <summary>
    ''' Picks one of the named connections of ConnectionManager. In SingleConnectionMode only the
    ''' current connection is listed.
    ''' </summary>
    Public Class UCConnection

        Private mstrConnectionName As String = String.Empty
        Private mblnSingleConnectionMode As Boolean

        Public Property ConnectionName() As String
            Get
                If cboConnection.SelectedIndex > -1 Then Return Convert.ToString(cboConnection.SelectedItem)
                Return mstrConnectionName
            End Get
            Set(ByVal Value As String)
                mstrConnectionName = Value
            End Set
        End Property

        Public Property SingleConnectionMode() As Boolean
            Get
                Return mblnSingleConnectionMode
            End Get
            Set(ByVal Value As Boolean)
                mblnSingleConnectionMode = Value
            End Set
        End Property

        Public Sub LoadControl()
            Dim objConnectionManager As New ConnectionManager

            cboConnection.Items.Clear()

            For Each strName As String In objConnectionManager.ConnectionNames
                If Not mblnSingleConnectionMode OrElse String.Compare(strName, mstrConnectionName, True) = 0 Then
                    cboConnection.Items.Add(strName)
                End If
            Next

            cboConnection.SelectedIndex = cboConnection.FindStringExact(mstrConnectionName)
        End Sub

    End Class

End Namespace
