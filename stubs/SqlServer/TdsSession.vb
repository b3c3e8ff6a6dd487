' Stand-in for Microsoft SQL Server, used to run DraviRix on machines without one.
' One client connection: reads TDS 7.4 requests (PRELOGIN, LOGIN7, SQL batch, RPC
' sp_executesql, attention) and answers them from SQLite.
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

''' <summary>
''' Answers one TDS client from a SQLite connection and covers only part of what SQL Server does.
''' Encryption is never offered at prelogin, and sp_executesql is the only RPC it runs. Any other
''' procedure or request type gets error 50000. Every connection uses the same database file,
''' whatever database the login names.
''' </summary>
Class TdsSession

    ' Column types sent to the client.
    Private Enum Kind
        Int4
        Int8
        Bit
        Uid
        Stamp
        Float
        Text
    End Enum

    ' DONE token status bits and tokens.
    Private Const DoneMore As UShort = &H1
    Private Const DoneError As UShort = &H2
    Private Const DoneCount As UShort = &H10
    Private Const DoneAttn As UShort = &H20
    Private Const DoneToken As Byte = &HFD
    Private Const DoneProcToken As Byte = &HFE
    Private Const DoneInProcToken As Byte = &HFF

    ' Latin1_General_CI_AS
    Private Shared ReadOnly CollationBytes As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly Epoch1900 As New Date(1900, 1, 1)

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly connectionString As String
    Private ReadOnly spid As Integer
    Private db As SqliteConnection
    Private packetSize As Integer = 4096         ' used for replies
    Private newPacketSize As Integer = 4096      ' asked for at login, used after the login reply
    Private ReadOnly outBuf As New MemoryStream()
    Private ReadOnly w As BinaryWriter

    Sub New(client As TcpClient, connectionString As String, spid As Integer)
        Me.client = client
        Me.stream = client.GetStream()
        Me.connectionString = connectionString
        Me.spid = spid
        w = New BinaryWriter(outBuf, Encoding.Unicode)
    End Sub

    Sub Run()
        Try
            db = New SqliteConnection(connectionString)
            db.Open()
            Do
                Dim type, status As Byte
                Dim p = ReadMessage(type, status)
                If p Is Nothing Then Exit Do
                outBuf.SetLength(0)
                Try
                    Select Case type
                        Case &H12 : WritePrelogin()
                        Case &H10 : Login(p)
                        Case &H1 : RunStatements(BatchText(p), Nothing, False)
                        Case &H3 : Rpc(p)
                        ' Replies with an attention DONE but cancels nothing, because each request
                        ' has already run to the end before the next message is read; SQL Server
                        ' stops the running batch instead.
                        Case &H6 : WriteDone(DoneToken, DoneAttn, 0, 0)
                        Case Else : Throw New NotSupportedException("TDS packet type " & type & " is not supported")
                    End Select
                Catch ex As Exception
                    outBuf.SetLength(0)
                    WriteError(50000, ex.Message)
                    WriteDone(DoneToken, DoneError, 0, 0)
                End Try
                Send()
                If type = &H10 Then packetSize = newPacketSize
            Loop
        Catch ex As IOException
            ' the client went away
        Catch ex As Exception
            Console.Error.WriteLine("connection " & spid & ": " & ex.ToString())
        Finally
            Try
                db?.Dispose()
            Catch ex As Exception
                Console.Error.WriteLine("connection " & spid & ": " & ex.Message)
            End Try
            client.Close()
        End Try
    End Sub

    ' ---- packets ----

    ' Reads one whole message (all packets up to EOM); Nothing when the client has closed.
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Dim first = True
        Do
            If Not ReadExact(header) Then Return Nothing
            type = header(0)
            If first Then status = header(1)
            first = False
            Dim data(((CInt(header(2)) << 8) Or header(3)) - 9) As Byte
            If Not ReadExact(data) Then Return Nothing
            body.Write(data, 0, data.Length)
        Loop While (header(1) And 1) = 0
        Return body.ToArray()
    End Function

    Private Function ReadExact(buffer As Byte()) As Boolean
        Dim got = 0
        While got < buffer.Length
            Dim n = stream.Read(buffer, got, buffer.Length - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ' Sends the reply in outBuf as tabular result packets of at most packetSize bytes.
    Private Sub Send()
        Dim data = outBuf.ToArray()
        Dim pos = 0
        Dim packetId = 1
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim packet(n + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(pos + n >= data.Length, 1, 0))
            packet(2) = CByte((n + 8) >> 8)
            packet(3) = CByte((n + 8) And &HFF)
            packet(4) = CByte((spid >> 8) And &HFF)
            packet(5) = CByte(spid And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Array.Copy(data, pos, packet, 8, n)
            stream.Write(packet, 0, packet.Length)
            pos += n
            packetId += 1
        Loop While pos < data.Length
    End Sub

    ' ---- login ----

    Private Sub WritePrelogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID (empty), MARS (off)
        Dim options As Byte()() = {New Byte() {11, 0, &H8, &H34, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            w.Write(CByte(i))
            w.Write(New Byte() {CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each opt In options
            w.Write(opt)
        Next
    End Sub

    Private Sub Login(p As Byte())
        Dim requested = BitConverter.ToInt32(p, 8)
        newPacketSize = If(requested >= 512 AndAlso requested <= 32767, requested, 4096)
        Dim database = Encoding.Unicode.GetString(p, BitConverter.ToUInt16(p, 68), BitConverter.ToUInt16(p, 70) * 2)
        ' The database name is only echoed back in the ENVCHANGE. SQL Server would switch to that
        ' database or refuse the login, while here every connection keeps the one SQLite file.
        If database = "" Then database = "master"
        WriteEnvChange(1, BVarchar(database), BVarchar("master"))
        WriteEnvChange(7, BVarbyte(CollationBytes), {0})
        WriteEnvChange(2, BVarchar("us_english"), {0})
        WriteEnvChange(4, BVarchar(newPacketSize.ToString(Inv)), BVarchar("4096"))
        ' LOGINACK: interface T-SQL, TDS 7.4, server name and version 11.0.2100
        WriteToken(&HAD, Concat({1, &H74, 0, 0, 4}, BVarchar("Microsoft SQL Server"), {11, 0, &H8, &H34}))
        WriteDone(DoneToken, 0, 0, 0)
    End Sub

    ' ---- requests ----

    Private Shared Function BatchText(p As Byte()) As String
        Dim headers = BitConverter.ToInt32(p, 0) ' skip ALL_HEADERS
        Return Encoding.Unicode.GetString(p, headers, p.Length - headers)
    End Function

    Private Sub Rpc(p As Byte())
        Dim pos = BitConverter.ToInt32(p, 0) ' skip ALL_HEADERS
        Dim nameLength = BitConverter.ToUInt16(p, pos)
        pos += 2
        Dim procedure As String
        If nameLength = &HFFFF Then
            procedure = If(BitConverter.ToUInt16(p, pos) = 10, "sp_executesql", "procedure id " & BitConverter.ToUInt16(p, pos))
            pos += 2
        Else
            procedure = Encoding.Unicode.GetString(p, pos, nameLength * 2)
            pos += nameLength * 2
        End If
        pos += 2 ' option flags
        If Not procedure.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Throw New NotSupportedException("Could not find stored procedure '" & procedure & "'.")
        End If
        ' Parameters: the statement, the declarations (ignored), then the named values.
        Dim sql As String = Nothing
        Dim parameters As New List(Of SqliteParameter)
        Dim index = 0
        While pos < p.Length
            Dim name = Encoding.Unicode.GetString(p, pos + 1, p(pos) * 2)
            pos += 1 + p(pos) * 2 + 1 ' name and status flags
            Dim value = ReadValue(p, pos)
            If index = 0 Then
                sql = CStr(value)
            ElseIf index >= 2 Then
                parameters.Add(New SqliteParameter(name, value))
            End If
            index += 1
        End While
        RunStatements(sql, parameters, True)
    End Sub

    ' ---- running SQL ----

    ' Runs the statements and writes their results; inProc when called through sp_executesql.
    Private Sub RunStatements(sql As String, parameters As List(Of SqliteParameter), inProc As Boolean)
        Dim done = If(inProc, DoneInProcToken, DoneToken)
        Dim more = If(inProc, DoneMore, 0US)
        Dim start = outBuf.Length
        Try
            Using cmd = db.CreateCommand()
                cmd.CommandText = sql
                If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
                Using reader = cmd.ExecuteReader()
                    Dim lastStatus As Long = -1
                    Do
                        If reader.FieldCount > 0 Then lastStatus = WriteResultSet(reader, done)
                    Loop While reader.NextResult()
                    If reader.RecordsAffected >= 0 Then
                        WriteDone(done, DoneCount Or more, &HC3, reader.RecordsAffected)
                    ElseIf lastStatus < 0 Then
                        WriteDone(done, more, 0, 0)
                    ElseIf Not inProc Then
                        outBuf.GetBuffer()(CInt(lastStatus)) = CByte(DoneCount) ' the last result ends the batch
                    End If
                End Using
            End Using
        Catch ex As Exception
            outBuf.SetLength(start)
            ' Only SQLite messages containing these phrases map to the SQL Server numbers for a
            ' syntax error (102) or a unique key violation (2627); every other failure is 50000,
            ' whereas SQL Server has a number for each error.
            Dim number = 50000
            If ex.Message.Contains("syntax error") Then number = 102
            If ex.Message.Contains("UNIQUE constraint") Then number = 2627
            WriteError(number, ex.Message)
            WriteDone(If(inProc, DoneProcToken, DoneToken), DoneError, 0, 0)
            Return
        End Try
        If inProc Then
            w.Write(CByte(&H79)) ' RETURNSTATUS 0
            w.Write(0)
            WriteDone(DoneProcToken, 0, 0, 0)
        End If
    End Sub

    ' Writes COLMETADATA, the rows and a DONE; returns the position of that DONE's status byte.
    Private Function WriteResultSet(reader As SqliteDataReader, done As Byte) As Long
        Dim hasRow = reader.Read()
        Dim kinds(reader.FieldCount - 1) As Kind
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i = 0 To reader.FieldCount - 1
            kinds(i) = KindOf(reader, i)
            w.Write(0)          ' user type
            w.Write(&H9US)      ' flags: nullable, updatable unknown
            Select Case kinds(i)
                Case Kind.Int4 : w.Write(New Byte() {&H26, 4})
                Case Kind.Int8 : w.Write(New Byte() {&H26, 8})
                Case Kind.Bit : w.Write(New Byte() {&H68, 1})
                Case Kind.Uid : w.Write(New Byte() {&H24, 16})
                Case Kind.Stamp : w.Write(New Byte() {&H6F, 8})
                Case Kind.Float : w.Write(New Byte() {&H6D, 8})
                ' Every column that KindOf does not match, such as char or varchar, is described
                ' as NVARCHAR(4000) with this collation, unlike SQL Server, which sends each
                ' column's own type.
                Case Else
                    w.Write(CByte(&HE7))
                    w.Write(8000US)
                    w.Write(CollationBytes)
            End Select
            w.Write(BVarchar(reader.GetName(i)))
        Next
        Dim count As Long = 0
        While hasRow
            w.Write(CByte(&HD1))
            For i = 0 To kinds.Length - 1
                WriteValue(kinds(i), reader.GetValue(i))
            Next
            count += 1
            hasRow = reader.Read()
        End While
        Dim statusPos = outBuf.Length + 1
        WriteDone(done, DoneCount Or DoneMore, &HC1, count)
        Return statusPos
    End Function

    ' The TDS type follows the declared column type, or the value's type for expressions.
    Private Shared Function KindOf(reader As SqliteDataReader, i As Integer) As Kind
        Dim typeName As String
        Try
            typeName = reader.GetDataTypeName(i).ToLowerInvariant()
        Catch ex As InvalidOperationException
            typeName = "text"
        End Try
        Select Case typeName
            Case "uniqueidentifier" : Return Kind.Uid
            Case "bit" : Return Kind.Bit
            ' date, datetime2 and smalldatetime columns all go out as 8-byte DATETIME, so times
            ' are rounded to 1/300 s; SQL Server sends each in its own type.
            Case "datetime", "smalldatetime", "datetime2", "date" : Return Kind.Stamp
            Case "int", "smallint", "tinyint" : Return Kind.Int4
            Case "bigint", "integer" : Return Kind.Int8
            ' These are sent as FLOAT, a double, where SQL Server sends exact DECIMAL or MONEY
            ' values.
            Case "float", "real", "double", "decimal", "numeric", "money" : Return Kind.Float
            Case Else : Return Kind.Text
        End Select
    End Function

    Private Sub WriteValue(k As Kind, v As Object)
        If v Is DBNull.Value Then
            If k = Kind.Text Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
            Return
        End If
        Select Case k
            Case Kind.Int4
                w.Write(CByte(4))
                w.Write(Convert.ToInt32(v, Inv))
            Case Kind.Int8
                w.Write(CByte(8))
                w.Write(Convert.ToInt64(v, Inv))
            Case Kind.Bit
                Dim s = Convert.ToString(v, Inv)
                w.Write(CByte(1))
                w.Write(CByte(If(s = "0" OrElse s.Equals("false", StringComparison.OrdinalIgnoreCase), 0, 1)))
            Case Kind.Uid
                w.Write(CByte(16))
                Dim bytes = TryCast(v, Byte())
                w.Write(If(bytes IsNot Nothing AndAlso bytes.Length = 16, bytes, Guid.Parse(Convert.ToString(v, Inv)).ToByteArray()))
            Case Kind.Stamp
                Dim d = Date.Parse(Convert.ToString(v, Inv), Inv, DateTimeStyles.AllowWhiteSpaces)
                Dim days = CInt((d.Date - Epoch1900).TotalDays)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0)) ' 1/300 second units
                If ticks >= 300L * 86400 Then
                    days += 1
                    ticks = 0
                End If
                w.Write(CByte(8))
                w.Write(days)
                w.Write(CUInt(ticks))
            Case Kind.Float
                w.Write(CByte(8))
                w.Write(Convert.ToDouble(v, Inv))
            Case Else
                Dim bytes = Encoding.Unicode.GetBytes(Convert.ToString(v, Inv))
                w.Write(CUShort(bytes.Length))
                w.Write(bytes)
        End Select
    End Sub

    ' ---- RPC parameter values ----

    ' Reads TYPE_INFO and the value of one parameter; returns what SQLite binds.
    Private Shared Function ReadValue(p As Byte(), ByRef pos As Integer) As Object
        Dim type = p(pos)
        pos += 1
        Dim length As Integer
        Select Case type
            Case &H26, &H68, &H24, &H6F                          ' INTN, BITN, GUID, DATETIMN
                length = p(pos + 1)
                pos += 2
            Case &HE7, &HEF, &HA7, &HAF                          ' NVARCHAR, NCHAR, VARCHAR, CHAR
                pos += 7
                length = BitConverter.ToUInt16(p, pos)
                pos += 2
                If length = &HFFFF Then Return DBNull.Value
            ' Only integer, bit, GUID, datetime and character parameters are read. Any other type,
            ' such as a float or decimal parameter, fails the whole request, though SQL Server
            ' accepts it.
            Case Else
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2") & " is not supported")
        End Select
        Dim data(length - 1) As Byte
        Array.Copy(p, pos, data, 0, length)
        pos += length
        If length = 0 AndAlso type < &HA0 Then Return DBNull.Value
        Return Decode(type, data)
    End Function

    Private Shared Function Decode(type As Byte, b As Byte()) As Object
        Select Case type
            Case &H26, &H68                                     ' integers and bits
                Return LittleEndian(b, 0, b.Length, signed:=b.Length > 1)
            Case &H24
                Return New Guid(b).ToString("D").ToUpperInvariant()
            Case &H6F                                           ' datetime (days, 1/300 s) or smalldatetime (days, minutes)
                If b.Length = 4 Then Return Stamp(Epoch1900.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                Dim ms = CLng(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                Return Stamp(Epoch1900.AddDays(BitConverter.ToInt32(b, 0)).AddTicks(ms * 10000))
            Case &HA7, &HAF
                Return Encoding.Latin1.GetString(b)
            Case Else
                Return Encoding.Unicode.GetString(b)
        End Select
    End Function

    Private Shared Function LittleEndian(b As Byte(), start As Integer, count As Integer, signed As Boolean) As Long
        If count = 0 Then Return 0
        Dim v As Long = 0
        For i = start + count - 1 To start Step -1
            v = (v << 8) Or b(i)
        Next
        If signed AndAlso count < 8 AndAlso (b(start + count - 1) And &H80) <> 0 Then v -= 1L << (8 * count)
        Return v
    End Function

    Private Shared Function Stamp(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    ' ---- tokens ----

    Private Sub WriteDone(token As Byte, status As UShort, curCmd As UShort, count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    Private Sub WriteError(number As Integer, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Dim head = Concat(BitConverter.GetBytes(number), {1, 16}, BitConverter.GetBytes(CUShort(message.Length)), Encoding.Unicode.GetBytes(message))
        WriteToken(&HAA, Concat(head, BVarchar("DraviRix SqlServer stand-in"), {0}, BitConverter.GetBytes(1)))
    End Sub

    Private Sub WriteEnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        WriteToken(&HE3, Concat({type}, newValue, oldValue))
    End Sub

    Private Sub WriteToken(token As Byte, body As Byte())
        w.Write(token)
        w.Write(CUShort(body.Length))
        w.Write(body)
    End Sub

    Private Shared Function BVarchar(s As String) As Byte()
        Return Concat({CByte(s.Length)}, Encoding.Unicode.GetBytes(s))
    End Function

    Private Shared Function BVarbyte(b As Byte()) As Byte()
        Return Concat({CByte(b.Length)}, b)
    End Function

    Private Shared Function Concat(ParamArray parts As Byte()()) As Byte()
        Dim all As New List(Of Byte)
        For Each part In parts
            all.AddRange(part)
        Next
        Return all.ToArray()
    End Function

End Class
