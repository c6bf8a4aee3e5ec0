' Stand-in for SQL Server. A small TDS 7.4 listener on 127.0.0.1 that Mono's SqlClient connects to:
' it answers PRELOGIN with "encryption not supported", logs in to MariaDB with the user, password and
' database of LOGIN7, and hands every SQL batch and RPC request on to MariaDB through MySqlConnector.
' Stored procedures get their parameters matched by name, sp_executesql its statement and parameters,
' and a table-valued parameter reaches its procedure as a JSON array of rows. The program's T-SQL is
' translated only where its text needs it: [db].dbo.X, dbo.X, [name] and TOP n. It is no general
' SQL Server.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports MySqlConnector

Public Class TdsServer

    Private Const PacketSize As Integer = 4096
    Private ReadOnly port As Integer
    Private ReadOnly mariaDbServer As String

    ''' <param name="mariaDbServer">The server part of a MySqlConnector connection string.</param>
    Public Sub New(port As Integer, mariaDbServer As String)
        Me.port = port
        Me.mariaDbServer = mariaDbServer
    End Sub

    Public Sub Start()
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim acceptor As New Thread(
            Sub()
                Do
                    Dim client As TcpClient = listener.AcceptTcpClient()
                    Dim session As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                    session.Start()
                Loop
            End Sub) With {.IsBackground = True}
        acceptor.Start()
    End Sub

    Private Sub Serve(client As TcpClient)
        Dim connection As MySqlConnection = Nothing
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12
                            ' The client's own PRELOGIN options are never read, so the reply is
                            ' the same whatever encryption the client asks for, while SQL Server
                            ' weighs that request and can switch the connection to TLS.
                            WriteMessage(stream, PreloginResponse())
                        Case &H10
                            WriteMessage(stream, Login(message, connection))
                        Case &H1
                            WriteMessage(stream, Batch(message, connection))
                        Case &H3
                            WriteMessage(stream, Rpc(message, connection))
                        Case &H6
                            WriteMessage(stream, Done(&HFD, &H20, 0))
                    End Select
                Loop
            End Using
        Catch ex As IOException
        Finally
            If connection IsNot Nothing Then connection.Dispose()
        End Try
    End Sub

#Region "Packets"

    Private Shared Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadExact(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            message.Write(ReadExact(stream, header(2) * 256 + header(3) - 8))
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadExact(stream As Stream, count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim read As Integer = 0
        While read < count
            Dim n As Integer = stream.Read(buffer, read, count - read)
            If n = 0 Then Return Nothing
            read += n
        End While
        Return buffer
    End Function

    ' Every reply is a tabular result (type 4), cut into packets of at most PacketSize bytes.
    Private Shared Sub WriteMessage(stream As Stream, payload As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, payload.Length - offset)
            Dim last As Boolean = offset + size >= payload.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Array.Copy(payload, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

#End Region

#Region "Login"

    Private Shared Function PreloginResponse() As Byte()
        ' Options: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator
        Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim headerLength As Integer = options.Length * 5 + 1
        Dim result As New MemoryStream
        Dim offset As Integer = headerLength
        For i As Integer = 0 To options.Length - 1
            result.Write({CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        result.WriteByte(&HFF)
        For Each o As Byte() In options
            result.Write(o)
        Next
        Return result.ToArray()
    End Function

    Private Function Login(message As Byte(), ByRef connection As MySqlConnection) As Byte()
        Dim field = Function(position As Integer) Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, position), BitConverter.ToUInt16(message, position + 2) * 2)
        ' Only the user, password and database are taken from LOGIN7; the TDS version, requested
        ' packet size, host and application names that the client sends are all ignored.
        Dim user As String = field(40)
        Dim password As Char() = field(44).ToCharArray()
        Dim database As String = field(68)

        ' LOGIN7 passwords are sent with each byte's nibbles swapped and then XORed with A5
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(password)
        For i As Integer = 0 To bytes.Length - 1
            Dim b As Integer = bytes(i) Xor &HA5
            bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next

        Dim tokens As New TokenWriter
        Try
            Dim builder As New MySqlConnectionStringBuilder(mariaDbServer) With {
                .UserID = user, .Password = Encoding.Unicode.GetString(bytes), .Database = database}
            connection = New MySqlConnection(builder.ConnectionString)
            connection.Open()
        Catch ex As MySqlException
            connection = Nothing
            tokens.ErrorToken(18456, 14, "Login failed for user '" & user & "'. " & ex.Message)
            tokens.Bytes(Done(&HFD, 2, 0))
            Return tokens.ToArray()
        End Try

        tokens.EnvChange(1, database, "")
        ' The packet size is always announced as 4096, whatever LOGIN7 asked for, unlike SQL
        ' Server, which takes up the size the client requests.
        tokens.EnvChange(4, PacketSize.ToString(), PacketSize.ToString())
        ' SQL collation: Latin1_General, case-insensitive
        tokens.Byte(&HE3) : tokens.Word(8) : tokens.Byte(7) : tokens.Byte(5) : tokens.Bytes({9, 4, &HD0, 0, &H34}) : tokens.Byte(0)
        ' LOGINACK: SQL interface, TDS 7.4, program name and version
        Dim name As String = "NHS Referrals SQL stand-in"
        tokens.Byte(&HAD) : tokens.Word(1 + 4 + 1 + name.Length * 2 + 4)
        tokens.Byte(1) : tokens.Bytes({&H74, 0, 0, 4}) : tokens.BVarChar(name) : tokens.Bytes({15, 0, 0, 0})
        tokens.Bytes(Done(&HFD, 0, 0))
        Return tokens.ToArray()
    End Function

#End Region

#Region "Requests"

    Private Shared Function Batch(message As Byte(), connection As MySqlConnection) As Byte()
        Dim headersLength As Integer = BitConverter.ToInt32(message, 0)
        Dim sql As String = Encoding.Unicode.GetString(message, headersLength, message.Length - headersLength)
        Dim tokens As New TokenWriter
        Try
            Using command As New MySqlCommand(Translate(sql), connection)
                WriteResults(tokens, command, &HFD)
            End Using
            tokens.Bytes(Done(&HFD, 0, 0))
        Catch ex As Exception
            Failed(tokens, ex, &HFD)
        End Try
        Return tokens.ToArray()
    End Function

    Private Shared Function Rpc(message As Byte(), connection As MySqlConnection) As Byte()
        Dim reader As New TdsReader(message)
        reader.Skip(BitConverter.ToInt32(message, 0))

        Dim procedure As String
        Dim nameLength As Integer = reader.Word()
        If nameLength = &HFFFF Then
            ' Of the procedure ids that SqlClient can send in place of a name, only 10 is known
            ' here. Any other id leaves the name empty and fails in BindProcedure, while SQL
            ' Server runs sp_prepare, sp_execute and the others as well.
            procedure = If(reader.Word() = 10, "sp_executesql", "")
        Else
            procedure = reader.Chars(nameLength)
        End If
        reader.Word()

        Dim parameters As New List(Of KeyValuePair(Of String, Object))
        While Not reader.AtEnd
            Dim name As String = reader.Chars(reader.Byte())
            ' The status byte is skipped, so output parameters are bound like input ones and never
            ' sent back, whereas SQL Server returns them in RETURNVALUE tokens.
            reader.Byte()
            parameters.Add(New KeyValuePair(Of String, Object)(name.TrimStart("@"c), reader.Value(reader.TypeInfo())))
        End While

        Dim tokens As New TokenWriter
        Try
            Using command As New MySqlCommand With {.Connection = connection}
                If procedure = "sp_executesql" Then
                    command.CommandText = Translate(CStr(parameters(0).Value))
                    ' The declaration list in the second parameter is never read; each value
                    ' reaches MySqlConnector under the name it was sent with.
                    For Each p In parameters.Skip(2)
                        command.Parameters.AddWithValue("@" & p.Key, p.Value)
                    Next
                Else
                    BindProcedure(command, procedure, parameters)
                End If
                WriteResults(tokens, command, &HFF)
            End Using
            ' The return status is always 0, whereas SQL Server sends the value that the procedure
            ' returned.
            tokens.Byte(&H79) : tokens.Int(0)
            tokens.Bytes(Done(&HFE, 0, 0))
        Catch ex As Exception
            Failed(tokens, ex, &HFE)
        End Try
        Return tokens.ToArray()
    End Function

    ' A MariaDB error goes back as a SQL Server error numbered above 50000, then a DONE with its error bit.
    Private Shared Sub Failed(tokens As TokenWriter, ex As Exception, doneToken As Byte)
        ' The caller sees MariaDB's message with its code plus 50000, never SQL Server's own error
        ' numbers, and severity is always 16 and line always 1.
        tokens.ErrorToken(If(TypeOf ex Is MySqlException, 50000 + CType(ex, MySqlException).Number, 50000), 1, ex.Message)
        tokens.Bytes(Done(doneToken, 2, 0))
    End Sub

    ' CALL with the procedure's own parameters in their declared order, each taking the value sent
    ' under its name. As on SQL Server, an unknown or a missing parameter is an error.
    Private Shared Sub BindProcedure(command As MySqlCommand, procedure As String, parameters As List(Of KeyValuePair(Of String, Object)))
        procedure = procedure.Replace("[", "").Replace("]", "")
        If procedure.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase) Then procedure = procedure.Substring(4)

        Dim declared As New List(Of String)
        Using lookup As New MySqlCommand("SELECT PARAMETER_NAME FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = @name AND ROUTINE_TYPE = 'PROCEDURE' AND PARAMETER_NAME IS NOT NULL ORDER BY ORDINAL_POSITION", command.Connection)
            lookup.Parameters.AddWithValue("@name", procedure)
            Using names As MySqlDataReader = lookup.ExecuteReader()
                While names.Read()
                    declared.Add(names.GetString(0))
                End While
            End Using
        End Using

        For Each p In parameters
            If Not declared.Contains(p.Key, StringComparer.OrdinalIgnoreCase) Then Throw New InvalidOperationException("Procedure or function " & procedure & " has too many arguments specified: @" & p.Key)
        Next
        Dim arguments As New List(Of String)
        For i As Integer = 0 To declared.Count - 1
            Dim name As String = declared(i)
            Dim sent = parameters.Where(Function(p) String.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase)).ToList()
            If sent.Count = 0 Then Throw New InvalidOperationException("Procedure or function '" & procedure & "' expects parameter '@" & name & "', which was not supplied.")
            command.Parameters.AddWithValue("@p" & i, sent(0).Value)
            arguments.Add("@p" & i)
        Next
        command.CommandText = "CALL `" & procedure & "`(" & String.Join(", ", arguments) & ")"
    End Sub

    Friend Shared Function Translate(sql As String) As String
        sql = Regex.Replace(sql, "\[([^\]]+)\]\.dbo\.", "`$1`.", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\bdbo\.", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\[([^\]]+)\]", "`$1`")
        Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
        If top.Success Then sql = "SELECT " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
        Return sql
    End Function

#End Region

#Region "Results"

    ' Each result set as COLMETADATA and ROWs closed by a DONE (or DONEINPROC) with its row count;
    ' a statement with no result set gives a DONE with the rows it affected.
    Private Shared Sub WriteResults(tokens As TokenWriter, command As MySqlCommand, doneToken As Byte)
        Using reader As MySqlDataReader = command.ExecuteReader()
            Do
                If reader.FieldCount > 0 Then
                    Dim schema = reader.GetColumnSchema()
                    tokens.Byte(&H81) : tokens.Word(reader.FieldCount)
                    For i As Integer = 0 To reader.FieldCount - 1
                        ' Every column goes out with user type 0 and only the nullable flag set,
                        ' so the identity, computed and updatable flags that SQL Server would send
                        ' never appear.
                        tokens.Int(0) : tokens.Word(1)
                        WriteTypeInfo(tokens, reader.GetFieldType(i), schema(i))
                        tokens.BVarChar(reader.GetName(i))
                    Next
                    Dim rows As Long = 0
                    While reader.Read()
                        tokens.Byte(&HD1)
                        For i As Integer = 0 To reader.FieldCount - 1
                            WriteValue(tokens, reader.GetFieldType(i), schema(i), reader.GetValue(i))
                        Next
                        rows += 1
                    End While
                    tokens.Bytes(Done(doneToken, &H11, rows))
                ElseIf reader.RecordsAffected >= 0 Then
                    tokens.Bytes(Done(doneToken, &H11, reader.RecordsAffected))
                End If
            Loop While reader.NextResult()
        End Using
    End Sub

    Private Shared Function IsLongText(column As System.Data.Common.DbColumn) As Boolean
        Return Not column.ColumnSize.HasValue OrElse column.ColumnSize.Value > 4000
    End Function

    Private Shared Sub WriteTypeInfo(tokens As TokenWriter, type As Type, column As System.Data.Common.DbColumn)
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Boolean
                tokens.Bytes({&H68, 1})
            ' Integers narrower than 32 bits come back as int, and decimals always with precision
            ' 38, so the types differ from those of a SQL Server tinyint, smallint or numeric(p,s)
            ' column.
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32
                tokens.Bytes({&H26, 4})
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                tokens.Bytes({&H26, 8})
            Case TypeCode.Decimal
                tokens.Bytes({&H6A, 17, 38, CByte(If(column.NumericScale, 0))})
            Case TypeCode.Single, TypeCode.Double
                tokens.Bytes({&H6D, 8})
            Case TypeCode.DateTime
                tokens.Bytes({&H6F, 8})
            Case Else
                tokens.Byte(&HE7)
                tokens.Word(If(IsLongText(column), &HFFFF, 8000))
                tokens.Bytes({9, 4, &HD0, 0, &H34})
        End Select
    End Sub

    Private Shared Sub WriteValue(tokens As TokenWriter, type As Type, column As System.Data.Common.DbColumn, value As Object)
        Dim code As TypeCode = Type.GetTypeCode(type)
        If code = TypeCode.String OrElse code = TypeCode.Object OrElse code = TypeCode.Char Then
            If IsDBNull(value) Then
                If IsLongText(column) Then tokens.Bytes(BitConverter.GetBytes(ULong.MaxValue)) Else tokens.Word(&HFFFF)
                Return
            End If
            Dim text As Byte() = Encoding.Unicode.GetBytes(value.ToString())
            If IsLongText(column) Then
                tokens.Bytes(BitConverter.GetBytes(CULng(text.Length)))
                If text.Length > 0 Then tokens.Int(text.Length) : tokens.Bytes(text)
                tokens.Int(0)
            Else
                tokens.Word(text.Length) : tokens.Bytes(text)
            End If
            Return
        End If
        If IsDBNull(value) Then
            tokens.Byte(0)
            Return
        End If
        Select Case code
            Case TypeCode.Boolean
                tokens.Byte(1) : tokens.Byte(If(CBool(value), CByte(1), CByte(0)))
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32
                tokens.Byte(4) : tokens.Int(Convert.ToInt32(value))
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                tokens.Byte(8) : tokens.Bytes(BitConverter.GetBytes(Convert.ToInt64(value)))
            Case TypeCode.Decimal
                Dim d As Decimal = CDec(value)
                Dim unscaled As BigInteger = New BigInteger(Math.Abs(d) * CDec(Math.Pow(10, If(column.NumericScale, 0))))
                Dim magnitude(15) As Byte
                Dim b As Byte() = unscaled.ToByteArray()
                Array.Copy(b, magnitude, Math.Min(16, b.Length))
                tokens.Byte(17) : tokens.Byte(If(d < 0, CByte(0), CByte(1))) : tokens.Bytes(magnitude)
            Case TypeCode.Single, TypeCode.Double
                tokens.Byte(8) : tokens.Bytes(BitConverter.GetBytes(Convert.ToDouble(value)))
            Case TypeCode.DateTime
                Dim t As Date = CDate(value)
                tokens.Byte(8)
                tokens.Int(CInt((t.Date - New Date(1900, 1, 1)).TotalDays))
                tokens.Int(CInt(Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3)))
        End Select
    End Sub

    Private Shared Function Done(token As Byte, status As Integer, rows As Long) As Byte()
        Dim tokens As New TokenWriter
        tokens.Byte(token) : tokens.Word(status) : tokens.Word(0) : tokens.Bytes(BitConverter.GetBytes(rows))
        Return tokens.ToArray()
    End Function

#End Region

    Private Class TokenWriter
        Private ReadOnly buffer As New MemoryStream

        Public Sub [Byte](value As Integer)
            buffer.WriteByte(CByte(value))
        End Sub

        Public Sub Bytes(values As Byte())
            buffer.Write(values, 0, values.Length)
        End Sub

        Public Sub Word(value As Integer)
            Bytes(BitConverter.GetBytes(CUShort(value)))
        End Sub

        Public Sub Int(value As Integer)
            Bytes(BitConverter.GetBytes(value))
        End Sub

        Public Sub BVarChar(value As String)
            [Byte](value.Length) : Bytes(Encoding.Unicode.GetBytes(value))
        End Sub

        Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
            [Byte](&HE3) : Word(3 + (newValue.Length + oldValue.Length) * 2) : [Byte](type) : BVarChar(newValue) : BVarChar(oldValue)
        End Sub

        Public Sub ErrorToken(number As Integer, state As Integer, message As String)
            Dim server As String = "NHSReferralsSQL"
            [Byte](&HAA) : Word(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4)
            Int(number) : [Byte](state) : [Byte](16)
            Word(message.Length) : Bytes(Encoding.Unicode.GetBytes(message))
            BVarChar(server) : [Byte](0) : Int(1)
        End Sub

        Public Function ToArray() As Byte()
            Return buffer.ToArray()
        End Function
    End Class

    ' Reads the parameters of an RPC request: TYPE_INFO and values of the types SqlClient sends.
    Private Class TdsReader
        Private ReadOnly data As Byte()
        Private position As Integer

        Public Sub New(data As Byte())
            Me.data = data
        End Sub

        Public ReadOnly Property AtEnd As Boolean
            Get
                Return position >= data.Length
            End Get
        End Property

        Public Sub Skip(count As Integer)
            position += count
        End Sub

        Public Function [Byte]() As Integer
            position += 1
            Return data(position - 1)
        End Function

        Public Function Word() As Integer
            position += 2
            Return BitConverter.ToUInt16(data, position - 2)
        End Function

        Public Function Int32() As Integer
            position += 4
            Return BitConverter.ToInt32(data, position - 4)
        End Function

        Public Function Bytes(count As Integer) As Byte()
            Dim result(count - 1) As Byte
            Array.Copy(data, position, result, 0, count)
            position += count
            Return result
        End Function

        Public Function Chars(count As Integer) As String
            Return Encoding.Unicode.GetString(Bytes(count * 2))
        End Function

        ' Type, maximum length, precision and scale; a table type also carries its columns
        Public Class ParameterType
            Public Type As Integer
            Public Length As Integer
            Public Scale As Integer
            Public Columns As List(Of ParameterType)
        End Class

        Public Function TypeInfo() As ParameterType
            Dim info As New ParameterType With {.Type = [Byte]()}
            Select Case info.Type
                Case &H26, &H68, &H6D, &H6F
                    info.Length = [Byte]()
                Case &H6A, &H6C
                    info.Length = [Byte]() : [Byte]() : info.Scale = [Byte]()
                Case &HE7, &HA7, &HEF, &HAF
                    info.Length = Word() : Skip(5)
                Case &HA5, &HAD
                    info.Length = Word()
                Case &HF3
                    Chars([Byte]()) : Chars([Byte]()) : Chars([Byte]())
                    info.Columns = New List(Of ParameterType)
                    Dim count As Integer = Word()
                    If count <> &HFFFF Then
                        For i As Integer = 1 To count
                            Int32() : Word()
                            info.Columns.Add(TypeInfo())
                            Chars([Byte]())
                        Next
                    End If
                    Do
                        Select Case [Byte]()
                            Case 0 : Exit Do
                            Case &H10 : Skip(Word() * 3)
                            Case &H11 : Skip(Word() * 2)
                        End Select
                    Loop
                Case Else
                    ' Any parameter type outside this list fails the whole request, while SQL
                    ' Server also accepts date, time, uniqueidentifier, money and others.
                    Throw New InvalidOperationException("The SQL stand-in does not read parameters of TDS type " & info.Type)
            End Select
            Return info
        End Function

        Public Function Value(info As ParameterType) As Object
            Select Case info.Type
                Case &HF3 : Return TableValue(info)
                Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                    Dim raw As Byte() = If(info.Length = &HFFFF, Plp(), VarBytes())
                    If raw Is Nothing Then Return DBNull.Value
                    If info.Type = &HA5 OrElse info.Type = &HAD Then Return raw
                    If info.Type = &HE7 OrElse info.Type = &HEF Then Return Encoding.Unicode.GetString(raw)
                    Return Encoding.Latin1.GetString(raw)
            End Select

            Dim length As Integer = [Byte]()
            If length = 0 Then Return DBNull.Value
            Select Case info.Type
                Case &H26
                    Select Case length
                        Case 1 : Return [Byte]()
                        Case 2 : Return CShort(Word())
                        Case 4 : Return Int32()
                        Case Else : position += 8 : Return BitConverter.ToInt64(data, position - 8)
                    End Select
                Case &H68 : Return [Byte]() <> 0
                Case &H6D
                    position += length
                    Return If(length = 4, CDbl(BitConverter.ToSingle(data, position - 4)), BitConverter.ToDouble(data, position - 8))
                Case &H6F : Return DateTimeValue(length)
                Case Else
                    Dim positive As Boolean = [Byte]() = 1
                    Dim magnitude As New BigInteger(Bytes(length - 1).Concat({CByte(0)}).ToArray())
                    Dim d As Decimal = CDec(magnitude.ToString()) / CDec(Math.Pow(10, info.Scale))
                    Return If(positive, d, -d)
            End Select
        End Function

        Private Function DateTimeValue(length As Integer) As Date
            If length = 4 Then
                Dim days As Integer = Word()
                Return New Date(1900, 1, 1).AddDays(days).AddMinutes(Word())
            End If
            Dim dayCount As Integer = Int32()
            Dim ticks As Integer = Int32()
            Return New Date(1900, 1, 1).AddDays(dayCount).AddMilliseconds(Math.Round(ticks / 0.3))
        End Function

        Private Function VarBytes() As Byte()
            Dim length As Integer = Word()
            If length = &HFFFF Then Return Nothing
            Return Bytes(length)
        End Function

        Private Function Plp() As Byte()
            Dim total As ULong = BitConverter.ToUInt64(data, position)
            position += 8
            If total = ULong.MaxValue Then Return Nothing
            Dim result As New MemoryStream
            Do
                Dim chunk As Integer = Int32()
                If chunk = 0 Then Exit Do
                result.Write(Bytes(chunk))
            Loop
            Return result.ToArray()
        End Function

        ' The rows of a table-valued parameter as a JSON array of arrays, one value per column
        Private Function TableValue(info As ParameterType) As String
            Dim rows As New List(Of String)
            While [Byte]() = 1
                Dim values As New List(Of String)
                For Each column As ParameterType In info.Columns
                    Dim v As Object = Value(column)
                    values.Add(If(IsDBNull(v), "null", Text.Json.JsonSerializer.Serialize(v)))
                Next
                rows.Add("[" & String.Join(",", values) & "]")
            End While
            Return "[" & String.Join(",", rows) & "]"
        End Function
    End Class

End Class
