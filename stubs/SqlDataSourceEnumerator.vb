' Replacement for System.Data.Sql.SqlDataSourceEnumerator, whose GetDataSources Mono leaves
' unimplemented (NotImplementedException). It is compiled into OzSQL in its root namespace, so
' Form1's _GetInst binds to it, and does the enumerator's work with the SQL Server Resolution
' Protocol (MC-SQLR): a CLNT_BCAST_EX request (0x02) broadcast to UDP port 1434, then each SQL
' Server Browser's SVR_RESP (0x05) gathered until none has come for a second. The request goes to
' the address in the environment variable OZSQL_BROADCAST, else to 255.255.255.255; start.sh and
' the tests point it at this machine (127.255.255.255), where the SQL Server stand-in answers.
Public NotInheritable Class SqlDataSourceEnumerator

    Public Shared ReadOnly Property Instance As New SqlDataSourceEnumerator

    ''' <summary>One row per instance found: ServerName, and InstanceName (empty for the default instance).</summary>
    Public Function GetDataSources() As DataTable
        Dim table As New DataTable("SqlDataSources")
        table.Columns.Add("ServerName")
        table.Columns.Add("InstanceName")
        Dim address As String = Environment.GetEnvironmentVariable("OZSQL_BROADCAST")
        If String.IsNullOrEmpty(address) Then address = "255.255.255.255"
        Using udp As New Net.Sockets.UdpClient(0)
            udp.EnableBroadcast = True
            udp.Client.ReceiveTimeout = 1000
            udp.Send(New Byte() {2}, 1, New Net.IPEndPoint(Net.IPAddress.Parse(address), 1434))
            Do
                Dim sender As Net.IPEndPoint = Nothing
                Dim reply As Byte()
                Try
                    reply = udp.Receive(sender)
                Catch ex As Net.Sockets.SocketException
                    Exit Do ' no further reply
                End Try
                If reply.Length < 3 OrElse reply(0) <> 5 Then Continue Do
                ' One record per instance: "ServerName;S;InstanceName;I;IsClustered;No;Version;V;tcp;1433;;"
                Dim data As String = Text.Encoding.Default.GetString(reply, 3, Math.Min(reply.Length - 3, BitConverter.ToUInt16(reply, 1)))
                For Each record As String In data.Split(New String() {";;"}, StringSplitOptions.RemoveEmptyEntries)
                    Dim fields As String() = record.Split(";"c)
                    Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To fields.Length - 2 Step 2
                        values(fields(i)) = fields(i + 1)
                    Next
                    If Not values.ContainsKey("ServerName") Then Continue For
                    Dim name As String = If(values.ContainsKey("InstanceName"), values("InstanceName"), "")
                    If name.Equals("MSSQLSERVER", StringComparison.OrdinalIgnoreCase) Then name = ""
                    table.Rows.Add(values("ServerName"), name)
                Next
            Loop
        End Using
        Return table
    End Function

End Class
