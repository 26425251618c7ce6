' SQL Server stand-in for OzSQL (not SQL Server): one client connection. It reads TDS messages
' (prelogin, login7, SQL batch, RPC sp_executesql, attention), runs their SQL on the SQLite file of
' the login's database and answers with the tokens of what SQLite computed. The catalogs the
' program reads (sysdatabases, SysObjects, Information_Schema.Columns) are computed from the data
' folder and the SQLite schema for each statement that names them. It is also the plain stand-in
' for the Windows sign-in: an integrated (SSPI) login is taken as signed in, unchecked.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public Class TdsSession

    ' LCID 0x0409, case-insensitive: sent at login and with every nvarchar column.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    ' Table and view names of the database, SQLite's own left out.
    Private Const UserObjects As String = "FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\'"

    Private ReadOnly _Client As TcpClient
    Private ReadOnly _Stream As NetworkStream
    Private ReadOnly _DataFolder, _User, _Password As String
    Private _PacketSize As Integer = 4096
    Private _Db As SqliteConnection

    Public Sub New(client As TcpClient, dataFolder As String, user As String, password As String)
        _Client = client
        _Stream = client.GetStream()
        _DataFolder = dataFolder
        _User = user
        _Password = password
    End Sub

    Public Sub Run()
        Try
            Dim type As Byte, data As Byte() = Nothing
            Do While ReadMessage(type, data)
                Select Case type
                    Case &H12 : Send(PreloginReply())
                    Case &H10 : Login(data)
                    Case &H1 : Send(Execute(Encoding.Unicode.GetString(data, BitConverter.ToInt32(data, 0), data.Length - BitConverter.ToInt32(data, 0)), New List(Of SqliteParameter), False))
                    Case &H3 : Send(Rpc(data))
                    ' An attention gets only a DONE with its attention bit and nothing is
                    ' cancelled, since each message is handled to its end before the next is read;
                    ' SQL Server cancels the batch still running.
                    Case &H6
                        Dim w As New BinaryWriter(New MemoryStream)
                        WriteDone(w, &HFD, &H20, 0, 0)
                        Send(CType(w.BaseStream, MemoryStream).ToArray())
                End Select
            Loop
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        Finally
            If _Db IsNot Nothing Then _Db.Dispose()
            _Client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message; False when the client has gone.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef data As Byte()) As Boolean
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(header) Then Return False
            type = header(0)
            Dim body((CInt(header(2)) << 8 Or header(3)) - 9) As Byte
            If Not ReadFully(body) Then Return False
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) <> 0
        data = message.ToArray()
        Return True
    End Function

    Private Function ReadFully(buffer As Byte()) As Boolean
        Dim done As Integer = 0
        While done < buffer.Length
            Dim n As Integer = _Stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a reply, split into packets of the negotiated size.</summary>
    Private Sub Send(payload As Byte())
        Dim offset As Integer = 0, packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(_PacketSize - 8, payload.Length - offset)
            Dim last As Boolean = offset + size >= payload.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, 1, 0)
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Buffer.BlockCopy(payload, offset, packet, 8, size)
            _Stream.Write(packet, 0, packet.Length)
            offset += size
            packetId += 1
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>VERSION, ENCRYPTION (not supported, so no TLS follows), INSTOPT, THREADID, MARS.</summary>
    Private Shared Function PreloginReply() As Byte()
        Dim options As Byte()() = {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For token As Integer = 0 To options.Length - 1
            ms.Write(New Byte() {CByte(token), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(token).Length)}, 0, 5)
            offset += options(token).Length
        Next
        ms.WriteByte(&HFF)
        For Each value As Byte() In options
            ms.Write(value, 0, value.Length)
        Next
        Return ms.ToArray()
    End Function

    Private Sub Login(data As Byte())
        Dim user As String = LoginString(data, 40)
        Dim password As Byte() = New Byte(BitConverter.ToUInt16(data, 46) * 2 - 1) {}
        Array.Copy(data, BitConverter.ToUInt16(data, 44), password, 0, password.Length)
        For i As Integer = 0 To password.Length - 1
            Dim b As Integer = password(i) Xor &HA5
            password(i) = CByte((b And &HF) << 4 Or b >> 4)
        Next
        Dim database As String = LoginString(data, 68)
        If database = "" Then database = "master"
        Dim integrated As Boolean = (data(25) And &H80) <> 0

        Dim w As New BinaryWriter(New MemoryStream)
        ' The plain stand-in for the Windows sign-in: an integrated login is taken as signed in
        ' (its SSPI token is not checked); a SQL login must be the one given at start.
        If Not integrated AndAlso (Not String.Equals(user, _User, StringComparison.OrdinalIgnoreCase) _
                OrElse Encoding.Unicode.GetString(password) <> _Password) Then
            WriteError(w, 18456, 14, "Login failed for user '" & user & "'.")
            WriteDone(w, &HFD, 2, 0, 0)
        ElseIf Not OpenDatabase(database) Then
            WriteError(w, 4060, 14, "Cannot open database """ & database & """ requested by the login. The login failed.")
            WriteDone(w, &HFD, 2, 0, 0)
        Else
            ' The packet size the client asks for is taken as it is, with no range check, whereas
            ' SQL Server holds it between 512 and 32767 bytes.
            Dim packetSize As Integer = BitConverter.ToInt32(data, 8)
            If packetSize > 0 Then _PacketSize = packetSize
            WriteToken(w, &HE3, Sub(b)
                                    b.Write(CByte(1))
                                    WriteBVarChar(b, database)
                                    WriteBVarChar(b, "master")
                                End Sub)
            WriteToken(w, &HE3, Sub(b)
                                    b.Write(CByte(7))
                                    b.Write(CByte(Collation.Length))
                                    b.Write(Collation)
                                    b.Write(CByte(0))
                                End Sub)
            WriteToken(w, &HE3, Sub(b)
                                    b.Write(CByte(4))
                                    WriteBVarChar(b, _PacketSize.ToString(CultureInfo.InvariantCulture))
                                    WriteBVarChar(b, "4096")
                                End Sub)
            WriteToken(w, &HAD, Sub(b)
                                    b.Write(CByte(1))
                                    b.Write(New Byte() {&H74, 0, 0, 4})
                                    WriteBVarChar(b, "SQL Server stand-in")
                                    b.Write(New Byte() {16, 0, 0, 0})
                                End Sub)
            WriteDone(w, &HFD, 0, 0, 0)
        End If
        Send(CType(w.BaseStream, MemoryStream).ToArray())
    End Sub

    Private Shared Function LoginString(data As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, at), BitConverter.ToUInt16(data, at + 2) * 2)
    End Function

    ''' <summary>Opens the database's file (master is an empty one in memory) and lays out the catalogs.</summary>
    Private Function OpenDatabase(name As String) As Boolean
        Dim source As String = ":memory:"
        If Not name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            source = Directory.GetFiles(_DataFolder, "*.db").FirstOrDefault(
                Function(f) Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase))
            If source Is Nothing Then Return False
        End If
        _Db = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = source, .Pooling = False}.ToString())
        _Db.Open()
        ' These catalogs are thin: Information_Schema.Columns has six columns, and SysObjects has
        ' only Name and a lower-case XType, where SQL Server's carry many more columns and
        ' upper-case type codes.
        RunSql("ATTACH ':memory:' AS Information_Schema;" &
            "CREATE TABLE Information_Schema.Columns (Table_Name TEXT COLLATE NOCASE, Column_Name TEXT, Data_Type TEXT, Character_Maximum_Length INTEGER, Numeric_Precision INTEGER, Numeric_Scale INTEGER);" &
            "CREATE TEMP TABLE sysdatabases (Name TEXT COLLATE NOCASE);" &
            "CREATE TEMP VIEW SysObjects AS SELECT name AS Name, CASE type WHEN 'table' THEN 'u' ELSE 'v' END AS XType " & UserObjects)
        Return True
    End Function

    ''' <summary>Fills the catalogs that the statement names from the data folder and the schema.</summary>
    Private Sub RefreshCatalogs(sql As String)
        If sql.IndexOf("sysdatabases", StringComparison.OrdinalIgnoreCase) >= 0 Then
            RunSql("DELETE FROM temp.sysdatabases")
            ' The list is master plus one name per .db file, without the tempdb, model and msdb
            ' that SQL Server lists.
            RunSql("INSERT INTO temp.sysdatabases (Name) VALUES (@v0)", "master")
            For Each file As String In Directory.GetFiles(_DataFolder, "*.db")
                RunSql("INSERT INTO temp.sysdatabases (Name) VALUES (@v0)", Path.GetFileNameWithoutExtension(file))
            Next
        End If
        If sql.IndexOf("Information_Schema", StringComparison.OrdinalIgnoreCase) >= 0 Then
            RunSql("DELETE FROM Information_Schema.Columns")
            For Each table As Object() In Query("SELECT name " & UserObjects)
                For Each column As Object() In Query("SELECT name, type FROM main.pragma_table_info(@v0)", table(0))
                    ' A declared type such as nvarchar(50) or decimal(10,2): the base type, then the
                    ' length of a text type or the precision and scale of another; max is -1.
                    Dim m As Match = Regex.Match(CStr(column(1)), "^\s*([^(]*?)\s*(?:\(\s*(\w+)\s*(?:,\s*(\w+)\s*)?\))?\s*$")
                    Dim dataType As String = m.Groups(1).Value.ToLowerInvariant()
                    Dim size As Object = Nothing, scale As Object = Nothing
                    If m.Groups(2).Success Then size = If(m.Groups(2).Value.ToLowerInvariant() = "max", -1, CInt(m.Groups(2).Value))
                    If m.Groups(3).Success Then scale = CInt(m.Groups(3).Value)
                    Dim text As Boolean = dataType.Contains("char") OrElse dataType.Contains("text")
                    RunSql("INSERT INTO Information_Schema.Columns VALUES (@v0, @v1, @v2, @v3, @v4, @v5)",
                        table(0), column(0), dataType, If(text, size, Nothing), If(text, Nothing, size), If(text, Nothing, scale))
                Next
            Next
        End If
    End Sub

    Private Function Command(sql As String, values As Object()) As SqliteCommand
        Dim cmd As SqliteCommand = _Db.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@v" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Sub RunSql(sql As String, ParamArray values As Object())
        Using cmd As SqliteCommand = Command(sql, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Query(sql As String, ParamArray values As Object()) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cmd As SqliteCommand = Command(sql, values), reader As SqliteDataReader = cmd.ExecuteReader()
            While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                reader.GetValues(row)
                rows.Add(row)
            End While
        End Using
        Return rows
    End Function

    ''' <summary>An RPC: sp_executesql with @stmt, @params, then the statement's own parameters.</summary>
    Private Function Rpc(data As Byte()) As Byte()
        Dim pos As Integer = BitConverter.ToInt32(data, 0)
        Dim nameLength As Integer = BitConverter.ToUInt16(data, pos)
        pos += 2
        Dim procedure As String = "sp_executesql"
        If nameLength = &HFFFF Then
            If BitConverter.ToUInt16(data, pos) <> 10 Then procedure = "#" & BitConverter.ToUInt16(data, pos)
            pos += 2
        Else
            procedure = Encoding.Unicode.GetString(data, pos, nameLength * 2)
            pos += nameLength * 2
        End If
        pos += 2
        Dim values As New List(Of SqliteParameter)
        While pos < data.Length
            Dim name As String = Encoding.Unicode.GetString(data, pos + 1, data(pos) * 2)
            pos += 1 + data(pos) * 2 + 1
            values.Add(New SqliteParameter(name, If(ReadValue(data, pos), DBNull.Value)))
        End While
        If Not procedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then
            Dim w As New BinaryWriter(New MemoryStream)
            WriteError(w, 2812, 16, "Could not find stored procedure '" & procedure & "'.")
            WriteDone(w, &HFE, 2, 0, 0)
            Return CType(w.BaseStream, MemoryStream).ToArray()
        End If
        ' The @params declaration in values(1) is skipped unread, and the remaining parameters
        ' bind to SQLite by name, so their declared types are not checked as SQL Server checks
        ' them.
        Return Execute(CStr(values(0).Value), values.Skip(2).ToList(), True)
    End Function

    ''' <summary>One parameter value after its TYPE_INFO; Nothing for NULL.</summary>
    Private Shared Function ReadValue(data As Byte(), ByRef pos As Integer) As Object
        Dim type As Byte = data(pos)
        pos += 1
        Select Case type
            Case &H26, &H68, &H6D ' INTN, BITN, FLTN: max length, then length and value
                Dim length As Integer = data(pos + 1)
                Dim at As Integer = pos + 2
                pos = at + length
                If length = 0 Then Return Nothing
                If type = &H68 Then Return data(at) <> 0
                If type = &H6D Then Return If(length = 4, CDbl(BitConverter.ToSingle(data, at)), BitConverter.ToDouble(data, at))
                Select Case length
                    Case 1 : Return CLng(data(at))
                    Case 2 : Return CLng(BitConverter.ToInt16(data, at))
                    Case 4 : Return CLng(BitConverter.ToInt32(data, at))
                    Case Else : Return BitConverter.ToInt64(data, at)
                End Select
            Case &HE7, &HA5 ' NVARCHAR (with collation), BIGVARBINARY
                Dim maxLength As Integer = BitConverter.ToUInt16(data, pos)
                pos += If(type = &HE7, 7, 2)
                Dim bytes As New MemoryStream
                If maxLength = &HFFFF Then ' PLP: total length, then chunks ending with an empty one
                    If BitConverter.ToUInt64(data, pos) = ULong.MaxValue Then
                        pos += 8
                        Return Nothing
                    End If
                    pos += 8
                    Do
                        Dim chunk As Integer = BitConverter.ToInt32(data, pos)
                        bytes.Write(data, pos + 4, chunk)
                        pos += 4 + chunk
                        If chunk = 0 Then Exit Do
                    Loop
                Else
                    Dim length As Integer = BitConverter.ToUInt16(data, pos)
                    pos += 2
                    If length = &HFFFF Then Return Nothing
                    bytes.Write(data, pos, length)
                    pos += length
                End If
                If type = &HE7 Then Return Encoding.Unicode.GetString(bytes.ToArray())
                Return bytes.ToArray()
            Case Else
                ' Other types, such as datetime or decimal, are not read: the exception reaches
                ' Run's catch and ends the connection, while SQL Server accepts them.
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Select
    End Function

    ''' <summary>Runs a batch or an RPC's statement and writes its results, row counts or error.</summary>
    Private Function Execute(sql As String, parameters As List(Of SqliteParameter), rpc As Boolean) As Byte()
        Dim w As New BinaryWriter(New MemoryStream)
        Dim doneToken As Byte = If(rpc, &HFF, &HFD)
        Dim fmtOnly, browse As Boolean
        ' The client wraps a key-info or schema-only request in these SETs; SQLite gets the rest.
        sql = Regex.Replace(sql, "\bSET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?",
                            Function(m As Match)
                                If m.Groups(2).Value.ToUpperInvariant() = "ON" Then
                                    If m.Groups(1).Value.ToUpperInvariant() = "FMTONLY" Then fmtOnly = True Else browse = True
                                End If
                                Return ""
                            End Function, RegexOptions.IgnoreCase)
        Dim affected As Integer = -1, failed As Boolean = False
        Try
            RefreshCatalogs(sql)
            If sql.Trim() <> "" Then
                Using cmd As SqliteCommand = _Db.CreateCommand()
                    cmd.CommandText = sql
                    cmd.Parameters.AddRange(parameters)
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        Do
                            If reader.FieldCount > 0 Then WriteResult(w, reader, fmtOnly, browse, doneToken)
                        Loop While reader.NextResult()
                        affected = reader.RecordsAffected
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Any SQLite failure comes back as error 50000 at severity 16 with SQLite's message,
            ' not as SQL Server's own error number and text.
            WriteError(w, 50000, 16, ex.Message)
            failed = True
        End Try
        ' The whole batch gets one closing DONE with SQLite's total row count, where SQL Server
        ' sends one for each statement.
        WriteDone(w, doneToken, If(failed, 2, 0) Or If(affected >= 0, &H10, 0) Or If(rpc, 1, 0), 0, Math.Max(affected, 0))
        If rpc Then
            w.Write(CByte(&H79))
            w.Write(0)
            WriteDone(w, &HFE, If(failed, 2, 0), 0, 0)
        End If
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    ''' <summary>COLMETADATA, with browse TABNAME and COLINFO, then the rows (none for FMTONLY) and DONE.</summary>
    Private Sub WriteResult(w As BinaryWriter, reader As SqliteDataReader, fmtOnly As Boolean, browse As Boolean, doneToken As Byte)
        Dim count As Integer = reader.FieldCount
        Dim schema As DataTable = reader.GetSchemaTable()
        Dim declared(count - 1) As String
        For i As Integer = 0 To count - 1
            declared(i) = reader.GetDataTypeName(i).ToUpperInvariant()
        Next
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim values(count - 1) As Object
            reader.GetValues(values)
            rows.Add(values)
        End While
        Dim kinds(count - 1) As Char
        For i As Integer = 0 To count - 1
            kinds(i) = ColumnKind(rows, i, declared(i))
        Next

        Dim tables As New List(Of String)
        w.Write(CByte(&H81))
        w.Write(CUShort(count))
        For i As Integer = 0 To count - 1
            Dim baseTable As String = schema.Rows(i)("BaseTableName").ToString()
            If baseTable <> "" AndAlso Not tables.Contains(baseTable, StringComparer.OrdinalIgnoreCase) Then tables.Add(baseTable)
            w.Write(0UI)
            ' Nullable, updatable where the column comes from a table, identity for AUTOINCREMENT.
            w.Write(CUShort(1 Or If(baseTable <> "", 8, 0) Or If(Equals(schema.Rows(i)("IsAutoIncrement"), True), &H10, 0)))
            Select Case kinds(i)
                Case "I"c
                    w.Write(New Byte() {&H26, 8})
                Case "F"c
                    w.Write(New Byte() {&H6D, 8})
                Case "B"c
                    w.Write(CByte(&HA5))
                    w.Write(CUShort(8000))
                Case Else
                    w.Write(CByte(&HE7))
                    w.Write(CUShort(8000))
                    w.Write(Collation)
            End Select
            WriteBVarChar(w, reader.GetName(i))
        Next

        If browse Then
            WriteToken(w, &HA4, Sub(b)
                                    For Each table As String In tables
                                        b.Write(CByte(1))
                                        b.Write(CUShort(table.Length))
                                        b.Write(Encoding.Unicode.GetBytes(table))
                                    Next
                                End Sub)
            WriteToken(w, &HA5, Sub(b)
                                    For i As Integer = 0 To count - 1
                                        Dim column As DataRow = schema.Rows(i)
                                        Dim table As Integer = tables.FindIndex(Function(t) t.Equals(column("BaseTableName").ToString(), StringComparison.OrdinalIgnoreCase)) + 1
                                        Dim baseName As String = column("BaseColumnName").ToString()
                                        Dim renamed As Boolean = table > 0 AndAlso baseName <> reader.GetName(i)
                                        b.Write(CByte(i + 1))
                                        b.Write(CByte(table))
                                        b.Write(CByte(If(table = 0, 4, 0) Or If(Equals(column("IsKey"), True), 8, 0) Or If(renamed, &H20, 0)))
                                        If renamed Then WriteBVarChar(b, baseName)
                                    Next
                                End Sub)
        End If

        If Not fmtOnly Then
            For Each values As Object() In rows
                w.Write(CByte(&HD1))
                For i As Integer = 0 To count - 1
                    Dim value As Object = values(i)
                    Select Case kinds(i)
                        Case "I"c, "F"c
                            If IsDBNull(value) Then
                                w.Write(CByte(0))
                            Else
                                w.Write(CByte(8))
                                If kinds(i) = "I"c Then w.Write(Convert.ToInt64(value)) Else w.Write(Convert.ToDouble(value))
                            End If
                        Case Else
                            If IsDBNull(value) Then
                                w.Write(&HFFFFUS)
                            Else
                                Dim bytes As Byte() = If(TypeOf value Is Byte(), CType(value, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture)))
                                w.Write(CUShort(bytes.Length))
                                w.Write(bytes)
                            End If
                    End Select
                Next
            Next
        End If
        WriteDone(w, doneToken, &H11, &HC1, If(fmtOnly, 0, rows.Count))
    End Sub

    ''' <summary>
    ''' I (bigint), F (float), B (varbinary) or S (nvarchar): what the column's values hold, else
    ''' what its declaration (or SQLite's type of its first value) says.
    ''' </summary>
    Private Shared Function ColumnKind(rows As List(Of Object()), i As Integer, declared As String) As Char
        ' The wire type follows the values returned. For example, a column holding 1 and 'a' is
        ' sent as nvarchar, while one holding only 1 and 2 is bigint, so a column's type can
        ' change from one call to the next; SQL Server fixes it from the schema.
        Dim values As List(Of Object) = rows.Select(Function(r) r(i)).Where(Function(v) Not IsDBNull(v)).ToList()
        If values.Count = 0 Then
            If declared.Contains("INT") Then Return "I"c
            If declared.Contains("REAL") OrElse declared.Contains("FLOA") OrElse declared.Contains("DOUB") Then Return "F"c
            If declared.Contains("BLOB") Then Return "B"c
            Return "S"c
        End If
        If values.All(Function(v) TypeOf v Is Long) Then Return "I"c
        If values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return "F"c
        If values.All(Function(v) TypeOf v Is Byte()) Then Return "B"c
        Return "S"c
    End Function

    Private Shared Sub WriteToken(w As BinaryWriter, token As Byte, body As Action(Of BinaryWriter))
        Dim ms As New MemoryStream
        Dim b As New BinaryWriter(ms)
        body(b)
        b.Flush()
        w.Write(token)
        w.Write(CUShort(ms.Length))
        w.Write(ms.ToArray())
    End Sub

    Private Shared Sub WriteBVarChar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    Private Shared Sub WriteDone(w As BinaryWriter, token As Byte, status As Integer, command As Integer, count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(command))
        w.Write(count)
    End Sub

    Private Shared Sub WriteError(w As BinaryWriter, number As Integer, severity As Byte, message As String)
        WriteToken(w, &HAA, Sub(b)
                                b.Write(number)
                                b.Write(CByte(1))
                                b.Write(severity)
                                b.Write(CUShort(message.Length))
                                b.Write(Encoding.Unicode.GetBytes(message))
                                WriteBVarChar(b, Environment.MachineName)
                                WriteBVarChar(b, "")
                                b.Write(1)
                            End Sub)
    End Sub

End Class
