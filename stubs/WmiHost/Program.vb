' STAND-IN start: WmiHost <loopback address> <host file> serves that machine on port 135.
Module Program
    Sub Main(ByVal args() As String)
        If args.Length <> 2 Then
            Console.Error.WriteLine("usage: WmiHost <loopback address> <host file>")
            Environment.Exit(2)
        End If
        Dim server As New HostServer(args(0), args(1))
        server.Start()
        Console.WriteLine("Serving " & args(1) & " on " & args(0) & ":135")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
