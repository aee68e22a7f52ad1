Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports briretor.Common.Util

Namespace Global.briretor.Common.Remoting

    ''' <summary>
    ''' Sends a command line to the agent on another machine over .NET Remoting.
    ''' </summary>
    Public Class RemotingUtil

        Public Const PORT As Integer = 8765
        Public Const OBJECT_URI As String = "RemoteCommand"

        Private Shared mblnChannelRegistered As Boolean

        Public Shared Sub SendCommand(ByVal MachineName As String, ByVal Command As String, ByVal WaitForComplete As Boolean)
            Dim objRemote As RemoteCommand

            If Not mblnChannelRegistered Then
                ChannelServices.RegisterChannel(New TcpClientChannel, False)
                mblnChannelRegistered = True
            End If

            objRemote = DirectCast(Activator.GetObject(GetType(RemoteCommand), "tcp://" & MachineName & ":" & PORT & "/" & OBJECT_URI), RemoteCommand)
            objRemote.ExecuteCommand(Command, WaitForComplete)
        End Sub

        ''' <summary>
        ''' Serves RemoteCommand on this machine, as the agent on a remote machine does.
        ''' </summary>
        Public Shared Sub Listen()
            ChannelServices.RegisterChannel(New TcpServerChannel(PORT), False)
            RemotingConfiguration.RegisterWellKnownServiceType(GetType(RemoteCommand), OBJECT_URI, WellKnownObjectMode.SingleCall)
        End Sub

    End Class

    ''' <summary>
    ''' Runs on the remote machine: the command line it is sent runs there.
    ''' </summary>
    Public Class RemoteCommand
        Inherits MarshalByRefObject

        Public Sub ExecuteCommand(ByVal Command As String, ByVal WaitForComplete As Boolean)
            Dim objExeUtil As New ExecutionUtil

            objExeUtil.ExecuteShell(Command, WaitForComplete, False)
        End Sub

    End Class

End Namespace
