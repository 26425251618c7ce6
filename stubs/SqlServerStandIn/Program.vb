' SQL Server stand-in for OzSQL (not SQL Server): a small TDS 7.4 server on 127.0.0.1 that hands
' each statement to SQLite, one file <name>.db a database in the data folder, and sends back what
' SQLite computed. SQL authentication only, with the one login set here.
' Usage: SqlServerStandIn --data <folder> --user <login> --password <password> [--port 1433]
' Port 0 takes a free port; the port in use is printed as "listening on 127.0.0.1,<port>".
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim options As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"--port", "1433"}}
        For i As Integer = 0 To args.Length - 2 Step 2
            options(args(i)) = args(i + 1)
        Next
        If Not options.ContainsKey("--data") OrElse Not options.ContainsKey("--user") OrElse Not options.ContainsKey("--password") Then
            Console.Error.WriteLine("usage: SqlServerStandIn --data <folder> --user <login> --password <password> [--port 1433]")
            Environment.Exit(2)
        End If
        Dim dataFolder As String = Path.GetFullPath(options("--data"))
        Directory.CreateDirectory(dataFolder)

        Dim listener As New TcpListener(IPAddress.Loopback, CInt(options("--port")))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1," & CType(listener.LocalEndpoint, IPEndPoint).Port & ", data " & dataFolder)
        Console.Out.Flush()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New TdsSession(client, dataFolder, options("--user"), options("--password"))
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

End Module
