' Stand-in for SQL Server, which can't be had on these machines. A small server that speaks the TDS
' protocol as Mono's SqlClient sends it, on this machine's loopback, and hands each statement to
' SQLite (Mono.Data.Sqlite) over one database file. It does only what the program's calls need:
' PRELOGIN without encryption; LOGIN7 checked against the one login, password and database that it
' was started with; SQL batches and RPC sp_executesql; results typed from the declared column types;
' errors; and, while NO_BROWSETABLE is on, the base table and key columns that SqlCommandBuilder asks
' for. A new database file is built from the schema script.
' Usage: mono sqlserver.exe DATABASE_FILE SCHEMA_SCRIPT LOGIN PASSWORD DATABASE [PORT]
Imports Mono.Data.Sqlite

Module SqlServer
    Private db As SqliteConnection
    Private serverLogin, serverPassword, serverDatabase As String
    ' SQL_Latin1_General_CP1_CI_AS; the program's strings all travel as nvarchar.
    Private ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly SetOption As New Regex("\bSET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?", RegexOptions.IgnoreCase)

    Sub Main(ByVal args() As String)
        Dim isNew As Boolean = Not File.Exists(args(0))
        db = New SqliteConnection("Data Source=" & args(0))
        db.Open()
        If isNew Then
            Using schema As New SqliteCommand(File.ReadAllText(args(1)), db)
                schema.ExecuteNonQuery()
            End Using
        End If
        serverLogin = args(2)
        serverPassword = args(3)
        serverDatabase = args(4)
        ' Binds only to the loopback address, so unlike SQL Server it takes no connections from
        ' other machines. The port defaults to 1433, as SQL Server's does.
        Dim listener As New TcpListener(IPAddress.Loopback, If(args.Length > 5, CInt(args(5)), 1433))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on " & listener.LocalEndpoint.ToString())
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Serve(client))
            session.IsBackground = True
            session.Start()
        Loop
    End Sub

    Private Class Session
        Public PacketSize As Integer = 4096
        Public TdsVersion As UInteger
        Public FmtOnly, Browse As Boolean
    End Class

    Private Sub Serve(ByVal client As TcpClient)
        Dim session As New Session
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim message() As Byte = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Dim reply As New Tokens
                    Dim loggedIn As Boolean = True
                    ' All sessions share one SQLite connection and run one message at a time under
                    ' this lock, whereas SQL Server serves sessions concurrently.
                    SyncLock db
                        ' Message types other than these five get an empty reply and have no other
                        ' effect.
                        Select Case type
                            Case 18 : Prelogin(reply)
                            Case 16 : loggedIn = Login(message, reply, session)
                            Case 1 : Batch(Encoding.Unicode.GetString(message, HeadersLength(message), message.Length - HeadersLength(message)), New Dictionary(Of String, Object), reply, session, False)
                            Case 3 : Rpc(message, reply, session)
                            Case 6 : reply.Done(&HFD, &H20, 0)
                        End Select
                    End SyncLock
                    WriteMessage(stream, reply.ToArray(), session.PacketSize)
                    If Not loggedIn Then Exit Do
                Loop
            End Using
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' One TDS message, joined from its packets; Nothing once the client has gone.
    ''' </summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header() As Byte = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim body() As Byte = ReadExactly(stream, header(2) * 256 + header(3) - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    ''' <summary>
    ''' Sends a reply as tabular-result packets of the session's packet size.
    ''' </summary>
    Private Sub WriteMessage(ByVal stream As Stream, ByVal data() As Byte, ByVal packetSize As Integer)
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Array.Copy(data, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Sub Prelogin(ByVal reply As Tokens)
        ' Options VERSION, ENCRYPTION (not supported), INSTOPT (matched) and MARS (off), then their data.
        Dim options()() As Byte = {New Byte() {15, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim ids() As Byte = {0, 1, 2, 4}
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            reply.Byte(ids(i))
            reply.BigEndianUShort(offset)
            reply.BigEndianUShort(options(i).Length)
            offset += options(i).Length
        Next
        reply.Byte(&HFF)
        For Each data() As Byte In options
            reply.Bytes(data)
        Next
    End Sub

    Private Function Login(ByVal message() As Byte, ByVal reply As Tokens, ByVal session As Session) As Boolean
        session.TdsVersion = BitConverter.ToUInt32(message, 4)
        session.PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(message, 8)))
        Dim user As String = LoginField(message, 40)
        ' LOGIN7 carries the password with each byte's nibbles swapped and then XORed with A5.
        Dim bytes() As Byte = LoginBytes(message, 44)
        For i As Integer = 0 To bytes.Length - 1
            Dim b As Integer = bytes(i) Xor &HA5
            bytes(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim database As String = LoginField(message, 68)
        If database = "" Then database = serverDatabase
        If Not (user.Equals(serverLogin, StringComparison.OrdinalIgnoreCase) AndAlso Encoding.Unicode.GetString(bytes) = serverPassword AndAlso database.Equals(serverDatabase, StringComparison.OrdinalIgnoreCase)) Then
            reply.ErrorMessage(18456, 14, "Login failed for user '" & user & "'.")
            reply.Done(&HFD, 2, 0)
            Return False
        End If
        reply.EnvChange(1, Encoding.Unicode.GetBytes(serverDatabase), Encoding.Unicode.GetBytes("master"), True)
        reply.EnvChange(7, Collation, New Byte() {}, False)
        reply.EnvChange(4, Encoding.Unicode.GetBytes(session.PacketSize.ToString()), Encoding.Unicode.GetBytes("4096"), True)
        Dim name() As Byte = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        reply.Byte(&HAD)
        reply.Word(10 + name.Length)
        reply.Byte(1)
        Dim version() As Byte = BitConverter.GetBytes(session.TdsVersion)
        Array.Reverse(version)
        reply.Bytes(version)
        reply.Byte(name.Length \ 2)
        reply.Bytes(name)
        reply.Bytes(New Byte() {15, 0, 7, &HD0})
        reply.Done(&HFD, 0, 0)
        Return True
    End Function

    Private Function LoginBytes(ByVal message() As Byte, ByVal position As Integer) As Byte()
        Dim field(BitConverter.ToUInt16(message, position + 2) * 2 - 1) As Byte
        Array.Copy(message, BitConverter.ToUInt16(message, position), field, 0, field.Length)
        Return field
    End Function

    Private Function LoginField(ByVal message() As Byte, ByVal position As Integer) As String
        Return Encoding.Unicode.GetString(LoginBytes(message, position))
    End Function

    Private Function HeadersLength(ByVal message() As Byte) As Integer
        Return BitConverter.ToInt32(message, 0)
    End Function

    ''' <summary>
    ''' sp_executesql: its statement, then its values by name (the declaration list is not needed).
    ''' </summary>
    Private Sub Rpc(ByVal message() As Byte, ByVal reply As Tokens, ByVal session As Session)
        Dim r As New Reader(message, HeadersLength(message))
        Dim nameLength As Integer = r.Word()
        ' The procedure name or id is skipped unread, so every RPC runs as if it were
        ' sp_executesql.
        If nameLength = &HFFFF Then r.Word() Else r.Bytes(nameLength * 2)
        r.Word()
        Dim statement As String = Nothing
        Dim values As New Dictionary(Of String, Object)
        Try
            Dim index As Integer = 0
            While r.Position < message.Length
                Dim name As String = Encoding.Unicode.GetString(r.Bytes(r.Byte() * 2))
                r.Byte()
                Dim value As Object = r.Value()
                If index = 0 Then
                    statement = CStr(value)
                ElseIf index > 1 Then
                    values(name) = value
                End If
                index += 1
            End While
            Batch(statement, values, reply, session, True)
        Catch ex As Exception
            reply.ErrorMessage(50000, 16, ex.Message)
            reply.Done(&HFF, 3, 0)
        End Try
        reply.Byte(&H79)
        reply.Int(0)
        reply.Done(&HFE, 0, 0)
    End Sub

    ''' <summary>
    ''' Runs each statement between SqlClient's SET FMTONLY and SET NO_BROWSETABLE options, which it
    ''' sends for CommandBehavior.SchemaOnly and KeyInfo, and keeps those options for the session.
    ''' </summary>
    Private Sub Batch(ByVal text As String, ByVal values As Dictionary(Of String, Object), ByVal reply As Tokens, ByVal session As Session, ByVal inProc As Boolean)
        Dim position As Integer = 0
        For Each m As Match In SetOption.Matches(text)
            Run(text.Substring(position, m.Index - position), values, reply, session, inProc)
            Dim isOn As Boolean = m.Groups(2).Value.ToUpper() = "ON"
            If m.Groups(1).Value.ToUpper() = "FMTONLY" Then session.FmtOnly = isOn Else session.Browse = isOn
            position = m.Index + m.Length
        Next
        Run(text.Substring(position), values, reply, session, inProc)
        If Not inProc Then reply.Done(&HFD, 0, 0)
    End Sub

    Private Sub Run(ByVal sql As String, ByVal values As Dictionary(Of String, Object), ByVal reply As Tokens, ByVal session As Session, ByVal inProc As Boolean)
        sql = sql.Trim()
        If sql = "" Then Return
        Dim doneToken As Byte = If(inProc, CByte(&HFF), CByte(&HFD))
        Try
            Using command As New SqliteCommand(sql, db)
                For Each value As KeyValuePair(Of String, Object) In values
                    command.Parameters.Add(New SqliteParameter(value.Key, value.Value))
                Next
                ' Statements go to SQLite as written, so only SQL that SQLite accepts will run.
                ' Any statement not starting with select returns no rows, even where SQL Server
                ' would return a result set.
                If Not sql.StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
                    ' This runs even while FMTONLY is on, whereas SQL Server changes no data under
                    ' FMTONLY.
                    reply.Done(doneToken, &H11, command.ExecuteNonQuery())
                    Return
                End If
                Using rows As SqliteDataReader = command.ExecuteReader()
                    reply.Done(doneToken, &H11, Result(rows, sql, reply, session))
                End Using
            End Using
        Catch ex As Exception
            ' Every failure is reported as error 50000, severity 16, with SQLite's message, not
            ' with SQL Server's own error number.
            reply.ErrorMessage(50000, 16, ex.Message)
            reply.Done(doneToken, 3, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the columns (and in browse mode the base table and its keys), then the rows unless
    ''' FMTONLY is on; returns the row count.
    ''' </summary>
    Private Function Result(ByVal rows As SqliteDataReader, ByVal sql As String, ByVal reply As Tokens, ByVal session As Session) As Integer
        Dim types(rows.FieldCount - 1) As Byte
        reply.Byte(&H81)
        reply.Word(rows.FieldCount)
        For i As Integer = 0 To rows.FieldCount - 1
            Dim declared As String = rows.GetDataTypeName(i).ToLower()
            ' Only declarations that are int-prefixed, bit, datetime, money or float keep a type.
            ' Bigint, smallint, decimal and all others travel as nvarchar, unlike SQL Server.
            types(i) = If(declared.StartsWith("int"), CByte(&H26), If(declared = "bit", CByte(&H68), If(declared = "datetime", CByte(&H6F), If(declared = "money", CByte(&H6E), If(declared = "float", CByte(&H6D), CByte(&HE7))))))
            reply.Int(0)
            ' Every column gets the same flags, and every text column a maximum of 8000 bytes,
            ' whatever its real nullability, identity or length.
            reply.Word(&H9)
            reply.Byte(types(i))
            If types(i) = &HE7 Then
                reply.Word(8000)
                reply.Bytes(Collation)
            Else
                reply.Byte(If(types(i) = &H26, 4, If(types(i) = &H68, 1, 8)))
            End If
            reply.BVarChar(rows.GetName(i))
        Next
        If session.Browse Then BrowseInfo(rows, sql, reply)
        ' By this point the select has already run in SQLite; FMTONLY only withholds the rows.
        If session.FmtOnly Then Return 0
        Dim count As Integer = 0
        While rows.Read()
            reply.Byte(&HD1)
            For i As Integer = 0 To rows.FieldCount - 1
                reply.Value(types(i), rows.GetValue(i))
            Next
            count += 1
        End While
        Return count
    End Function

    ''' <summary>
    ''' TABNAME and COLINFO for the one table that a browse-mode select reads, with its primary key.
    ''' </summary>
    Private Sub BrowseInfo(ByVal rows As SqliteDataReader, ByVal sql As String, ByVal reply As Tokens)
        ' The table is the word after the first from, and every column is reported as belonging to
        ' it, so a join reports only one table. Key columns missing from the select list are not
        ' added as hidden columns, as SQL Server adds them in browse mode.
        Dim table As String = Regex.Match(sql, "\bfrom\s+\[?(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim keys As New List(Of String)
        Using info As New SqliteCommand("PRAGMA table_info(" & table & ")", db)
            Using columns As SqliteDataReader = info.ExecuteReader()
                While columns.Read()
                    If Convert.ToInt32(columns("pk")) > 0 Then keys.Add(CStr(columns("name")).ToLower())
                End While
            End Using
        End Using
        Dim name() As Byte = Encoding.Unicode.GetBytes(table)
        reply.Byte(&HA4)
        reply.Word(3 + name.Length)
        reply.Byte(1)
        reply.Word(table.Length)
        reply.Bytes(name)
        reply.Byte(&HA5)
        reply.Word(rows.FieldCount * 3)
        For i As Integer = 0 To rows.FieldCount - 1
            reply.Byte(i + 1)
            reply.Byte(1)
            reply.Byte(If(keys.Contains(rows.GetName(i).ToLower()), 8, 0))
        Next
    End Sub

    ''' <summary>
    ''' Reads the TYPE_INFO and value of one RPC parameter, as SQLite will store it.
    ''' </summary>
    Private Class Reader
        Private ReadOnly data() As Byte
        Public Position As Integer

        Public Sub New(ByVal data() As Byte, ByVal position As Integer)
            Me.data = data
            Me.Position = position
        End Sub

        Public Function Bytes(ByVal count As Integer) As Byte()
            Dim result(count - 1) As Byte
            Array.Copy(data, Position, result, 0, count)
            Position += count
            Return result
        End Function

        Public Function [Byte]() As Byte
            Position += 1
            Return data(Position - 1)
        End Function

        Public Function Word() As Integer
            Position += 2
            Return BitConverter.ToUInt16(data, Position - 2)
        End Function

        Public Function Value() As Object
            Dim type As Byte = [Byte]()
            Select Case type
                Case &HE7, &HEF
                    Dim maxLength As Integer = Word()
                    Bytes(5)
                    If maxLength = &HFFFF Then Return PlpString()
                    Dim length As Integer = Word()
                    If length = &HFFFF Then Return DBNull.Value
                    Return Encoding.Unicode.GetString(Bytes(length))
                Case &H6A, &H6C
                    [Byte]()
                    [Byte]()
                    Dim scale As Byte = [Byte]()
                    Dim length As Integer = [Byte]()
                    If length = 0 Then Return DBNull.Value
                    Dim positive As Boolean = [Byte]() = 1
                    Dim magnitude(15) As Byte
                    Array.Copy(Bytes(length - 1), magnitude, length - 1)
                    ' Decimal and numeric values reach SQLite as Double, whereas SQL Server keeps
                    ' them exact.
                    Return CDbl(New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), Not positive, scale))
                Case &H26, &H68, &H6D, &H6E, &H6F
                    [Byte]()
                    Dim length As Integer = [Byte]()
                    If length = 0 Then Return DBNull.Value
                    Dim b() As Byte = Bytes(length)
                    Select Case type
                        Case &H26
                            Return If(length = 1, b(0), If(length = 2, BitConverter.ToInt16(b, 0), If(length = 4, BitConverter.ToInt32(b, 0), BitConverter.ToInt64(b, 0))))
                        Case &H68
                            Return If(b(0) = 0, 0, 1)
                        Case &H6D
                            Return If(length = 4, BitConverter.ToSingle(b, 0), BitConverter.ToDouble(b, 0))
                        Case &H6E
                            If length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000.0
                            Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                        Case Else
                            Dim day As New DateTime(1900, 1, 1)
                            If length = 4 Then Return DateText(day.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                            Return DateText(day.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0)))
                    End Select
            End Select
            ' A parameter of any other type, such as binary, fails the whole call here.
            Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Function

        Private Function PlpString() As Object
            If BitConverter.ToInt64(Bytes(8), 0) = -1 Then Return DBNull.Value
            Dim text As New MemoryStream
            Do
                Dim chunk As Integer = BitConverter.ToInt32(Bytes(4), 0)
                If chunk = 0 Then Return Encoding.Unicode.GetString(text.ToArray())
                text.Write(Bytes(chunk), 0, chunk)
            Loop
        End Function
    End Class

    ''' <summary>
    ''' Datetimes are stored as this text, so that a value read and sent back compares equal.
    ''' </summary>
    Private Function DateText(ByVal value As DateTime) As String
        Return value.ToString("yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Class Tokens
        Private ReadOnly data As New MemoryStream
        Private ReadOnly writer As New BinaryWriter(data)

        Public Function ToArray() As Byte()
            Return data.ToArray()
        End Function

        Public Sub [Byte](ByVal value As Integer)
            writer.Write(CByte(value))
        End Sub

        Public Sub Bytes(ByVal value() As Byte)
            writer.Write(value)
        End Sub

        Public Sub Word(ByVal value As Integer)
            writer.Write(CUShort(value))
        End Sub

        Public Sub Int(ByVal value As Integer)
            writer.Write(value)
        End Sub

        Public Sub BigEndianUShort(ByVal value As Integer)
            [Byte](value >> 8)
            [Byte](value And &HFF)
        End Sub

        Public Sub BVarChar(ByVal text As String)
            [Byte](text.Length)
            Bytes(Encoding.Unicode.GetBytes(text))
        End Sub

        Public Sub UsVarChar(ByVal text As String)
            Word(text.Length)
            Bytes(Encoding.Unicode.GetBytes(text))
        End Sub

        ''' <summary>
        ''' DONE, DONEPROC or DONEINPROC: status 1 more results, 2 error, 0x10 count valid.
        ''' </summary>
        Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal count As Long)
            [Byte](token)
            Word(status)
            Word(0)
            writer.Write(count)
        End Sub

        Public Sub EnvChange(ByVal type As Byte, ByVal newValue() As Byte, ByVal oldValue() As Byte, ByVal isText As Boolean)
            Dim divisor As Integer = If(isText, 2, 1)
            [Byte](&HE3)
            Word(3 + newValue.Length + oldValue.Length)
            [Byte](type)
            [Byte](newValue.Length \ divisor)
            Bytes(newValue)
            [Byte](oldValue.Length \ divisor)
            Bytes(oldValue)
        End Sub

        Public Sub ErrorMessage(ByVal number As Integer, ByVal severity As Byte, ByVal text As String)
            Dim server As String = "127.0.0.1"
            [Byte](&HAA)
            Word(4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + 4)
            Int(number)
            [Byte](1)
            [Byte](severity)
            UsVarChar(text)
            BVarChar(server)
            [Byte](0)
            Int(1)
        End Sub

        ''' <summary>
        ''' One column of a ROW, in the type that COLMETADATA announced for it.
        ''' </summary>
        Public Sub Value(ByVal type As Byte, ByVal v As Object)
            If v Is DBNull.Value Then
                If type = &HE7 Then Word(&HFFFF) Else [Byte](0)
                Return
            End If
            Select Case type
                Case &H26
                    [Byte](4)
                    Int(Convert.ToInt32(v))
                Case &H68
                    [Byte](1)
                    [Byte](If(Convert.ToBoolean(v), 1, 0))
                Case &H6D
                    [Byte](8)
                    writer.Write(Convert.ToDouble(v))
                Case &H6E
                    Dim money As Long = CLng(Convert.ToDecimal(v) * 10000D)
                    [Byte](8)
                    Int(CInt(money >> 32))
                    writer.Write(CUInt(money And &HFFFFFFFFL))
                Case &H6F
                    Dim d As DateTime = If(TypeOf v Is DateTime, CDate(v), DateTime.Parse(CStr(v), Globalization.CultureInfo.InvariantCulture))
                    [Byte](8)
                    Int((d.Date - New DateTime(1900, 1, 1)).Days)
                    writer.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                Case Else
                    Dim text() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                    Word(text.Length)
                    Bytes(text)
            End Select
        End Sub
    End Class

End Module
