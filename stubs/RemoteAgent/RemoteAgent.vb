' Stand-in for the agent that runs on a remote machine: it serves the common library's RemoteCommand
' over .NET Remoting on this machine, so a remote command line action sent to "localhost" runs here.
Imports briretor.Common.Remoting

Module RemoteAgent

    Sub Main()
        RemotingUtil.Listen()
        Console.WriteLine("RemoteAgent listening on port " & RemotingUtil.PORT)
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub

End Module
