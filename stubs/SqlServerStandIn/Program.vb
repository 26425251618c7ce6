' SQL Server stand-in for OzSQL (not SQL Server): a small TDS 7.4 server on 127.0.0.1 that hands
' each statement to SQLite, one file <name>.db a database in the data folder, and sends back what
' SQLite computed. SQL authentication with the one login set here; an integrated (Windows) login
' is taken as signed in, for this is also the plain stand-in for the Windows sign-in. It also
' answers the SQL Server Browser's requests (MC-SQLR, UDP 1434) for its instance STANDIN<port>.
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
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Console.WriteLine("listening on 127.0.0.1," & port & ", data " & dataFolder)
        Console.Out.Flush()
        Dim browser As New Thread(Sub() AnswerBrowserRequests(port)) With {.IsBackground = True}
        browser.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New TdsSession(client, dataFolder, options("--user"), options("--password"))
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' The SQL Server Browser's part (MC-SQLR on UDP 1434) for requests from this machine: its one
    ''' instance, STANDIN&lt;port&gt;, to a broadcast (0x02) or unicast (0x03) request, and the port of a
    ''' STANDIN&lt;port&gt; instance to a request for it (0x04), which SqlClient sends to connect to
    ''' "127.0.0.1\STANDIN&lt;port&gt;". The socket takes SO_REUSEADDR alone, so each stand-in on this
    ''' machine binds the port and gets the broadcasts, while a unicast goes to the newest of them:
    ''' any of them answers any 0x04, as the port is in the name.
    ''' </summary>
    Private Sub AnswerBrowserRequests(port As Integer)
        Try
            Dim udp As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            udp.SetRawSocketOption(1, 2, BitConverter.GetBytes(1)) ' SOL_SOCKET, SO_REUSEADDR
            udp.Bind(New IPEndPoint(IPAddress.Any, 1434))
            Dim request(1023) As Byte
            Do
                Dim client As EndPoint = New IPEndPoint(IPAddress.Any, 0)
                Dim length As Integer = udp.ReceiveFrom(request, client)
                Dim asked As Integer = 0
                If length > 0 AndAlso (request(0) = 2 OrElse request(0) = 3) Then asked = port
                Dim name As String = Text.Encoding.ASCII.GetString(request, 1, Math.Max(length - 1, 0)).TrimEnd(ChrW(0))
                If request(0) = 4 AndAlso name.StartsWith("STANDIN", StringComparison.OrdinalIgnoreCase) Then Integer.TryParse(name.Substring(7), asked)
                If asked = 0 OrElse Not IPAddress.IsLoopback(CType(client, IPEndPoint).Address) Then Continue Do
                Dim record As Byte() = Text.Encoding.ASCII.GetBytes("ServerName;127.0.0.1;InstanceName;STANDIN" & asked & ";IsClustered;No;Version;16.0.0.0;tcp;" & asked & ";;")
                udp.SendTo({CByte(5), CByte(record.Length And &HFF), CByte(record.Length >> 8)}.Concat(record).ToArray(), client)
            Loop
        Catch ex As SocketException
            Console.Error.WriteLine("no browser on UDP 1434: " & ex.Message)
        End Try
    End Sub

End Module

