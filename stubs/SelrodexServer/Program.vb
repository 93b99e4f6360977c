' Stand-in for the Selrodex Business server (stubs/, not the real service): starts StandInServer
' on 127.0.0.1. Arguments: port (default 5080) and an optional data folder for store.json.
Module Program
    Sub Main(args As String())
        Dim port = If(args.Length > 0, CInt(args(0)), 5080)
        Dim server As New StandInServer(port, If(args.Length > 1, args(1), Nothing))
        server.Start()
        Console.WriteLine($"Selrodex stand-in listening on http://127.0.0.1:{port}/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
