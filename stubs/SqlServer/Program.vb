' Stand-in for SQL Server, which can't be had on these machines. It speaks just enough of the
' TDS protocol for the project's System.Data.SqlClient (PRELOGIN without encryption, LOGIN7,
' SQL batches and sp_executesql calls) and hands the SQL to SQLite through Microsoft.Data.Sqlite.
' Usage: SqlServer <address> <port> <database file> <schema script>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Data.Sqlite

Module Program
    Private Const PacketSize As Integer = 4096
    Private db As SqliteConnection
    Private ReadOnly dbLock As New Object()

    Sub Main(ByVal args() As String)
        Dim isNew As Boolean = Not File.Exists(args(2))
        db = New SqliteConnection("Data Source=" & args(2))
        db.Open()
        db.CreateAggregate(Of Object, TSql.AvgState, Object)("tsql_avg", New TSql.AvgState(), AddressOf TSql.AvgStep, AddressOf TSql.AvgResult)
        If isNew Then
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = TSql.Translate(File.ReadAllText(args(3)))
                cmd.ExecuteNonQuery()
            End Using
        End If
        Dim listener As New TcpListener(IPAddress.Parse(args(0)), Integer.Parse(args(1)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on " & args(0) & ":" & args(1))
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        End While
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                While True
                    Dim type As Integer
                    Dim payload As Byte() = ReadMessage(stream, type)
                    If payload Is Nothing Then Exit While
                    Dim reply As New TokenWriter()
                    Select Case type
                        Case 18
                            reply = PreLogin()
                        Case 16
                            LoginAck(reply)
                        Case 1
                            Dim skip As Integer = BitConverter.ToInt32(payload, 0)
                            Run(reply, Encoding.Unicode.GetString(payload, skip, payload.Length - skip), Nothing, False)
                        Case 3
                            RunRpc(reply, payload)
                        Case 6
                            reply.Done(&H20, 0, 0)
                        ' Any other message type only gets a bare DONE and has no effect here,
                        ' while SQL Server acts on it, for instance beginning or committing a
                        ' transaction on a transaction manager request.
                        Case Else
                            reply.Done(0, 0, 0)
                    End Select
                    Send(stream, reply.ToArray())
                End While
            End Using
        Catch ex As IOException
        Catch ex As SocketException
        End Try
    End Sub

    ''' <summary>Reads packets up to the one marked end of message; Nothing when the client is gone.</summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Integer) As Byte()
        Dim message As New MemoryStream()
        Do
            Dim header(7) As Byte
            If Not ReadFull(stream, header, 8) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFull(stream, body, body.Length) Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadFull(ByVal stream As Stream, ByVal buffer As Byte(), ByVal count As Integer) As Boolean
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = stream.Read(buffer, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub Send(ByVal stream As Stream, ByVal data As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(last, 1, 0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Buffer.BlockCopy(data, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>Version 15.0, encryption not supported, no instance, no MARS.</summary>
    Private Function PreLogin() As TokenWriter
        Dim w As New TokenWriter()
        Dim options() As Byte = {0, 1, 2, 3, 4}
        Dim lengths() As Integer = {6, 1, 1, 4, 1}
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            w.Byte1(options(i))
            w.Byte1(CByte(offset >> 8)) : w.Byte1(CByte(offset And &HFF))
            w.Byte1(0) : w.Byte1(CByte(lengths(i)))
            offset += lengths(i)
        Next
        w.Byte1(&HFF)
        w.Bytes(New Byte() {15, 0, 7, &HD0, 0, 0})
        ' Encryption is always answered as not supported, so a client that requires encryption
        ' cannot connect, whereas SQL Server can offer it.
        w.Byte1(2)
        w.Byte1(0)
        w.Int4(0)
        w.Byte1(0)
        Return w
    End Function

    Private Sub LoginAck(ByVal w As TokenWriter)
        ' The LOGIN7 body is never read: any user name and password are accepted and the session
        ' always reports master, whereas SQL Server checks the login and switches to the requested
        ' database.
        w.EnvChange(1, "master", "master")
        Dim collation As New TokenWriter()
        collation.Byte1(7)
        collation.Byte1(5) : collation.Bytes(TokenWriter.Collation)
        collation.Byte1(0)
        w.Byte1(&HE3) : w.Int2(collation.Length) : w.Bytes(collation.ToArray())
        Dim ack As New TokenWriter()
        ack.Byte1(1)
        ack.Bytes(New Byte() {&H74, 0, 0, 4})
        ack.BVarChar("SQL Server stand-in")
        ack.Bytes(New Byte() {15, 0, 7, &HD0})
        w.Byte1(&HAD) : w.Int2(ack.Length) : w.Bytes(ack.ToArray())
        w.EnvChange(4, PacketSize.ToString(), PacketSize.ToString())
        w.Done(0, 0, 0)
    End Sub

    ''' <summary>sp_executesql: statement, declarations, then the named values.</summary>
    Private Sub RunRpc(ByVal w As TokenWriter, ByVal payload As Byte())
        Dim r As New TdsReader(payload, BitConverter.ToInt32(payload, 0))
        Dim nameLength As Integer = r.UInt2()
        Dim procName As String = If(nameLength = &HFFFF, "#" & r.UInt2(), r.Text(nameLength * 2))
        r.UInt2()
        ' Only sp_executesql, by name or by its procedure id, is run; any other procedure gets a
        ' not-found error even where SQL Server would execute it.
        If procName <> "#10" AndAlso Not procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            w.ErrorToken("Could not find stored procedure '" & procName & "'.")
            w.Done(2, 0, 0)
            Return
        End If
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While Not r.AtEnd
            Dim name As String = r.Text(r.Byte1() * 2)
            r.Byte1()
            values.Add(New KeyValuePair(Of String, Object)(name, r.Value()))
        End While
        Dim statement As String = CStr(values(0).Value)
        values.RemoveRange(0, Math.Min(2, values.Count))
        Run(w, statement, values, True)
    End Sub

    Private Sub Run(ByVal w As TokenWriter, ByVal sql As String, ByVal values As List(Of KeyValuePair(Of String, Object)), ByVal inProc As Boolean)
        Dim doneToken As Byte = CByte(If(inProc, &HFF, &HFD))
        ' Every connection shares one SQLite connection behind this lock, so statements from
        ' different clients run one at a time instead of concurrently as in SQL Server.
        SyncLock dbLock
            Try
                Using cmd As SqliteCommand = db.CreateCommand()
                    cmd.CommandText = TSql.Translate(sql)
                    If values IsNot Nothing Then
                        For Each v As KeyValuePair(Of String, Object) In values
                            cmd.Parameters.AddWithValue(v.Key.ToLowerInvariant(), v.Value)
                        Next
                    End If
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        Do
                            If reader.FieldCount > 0 Then
                                Dim count As Integer = WriteResult(w, reader)
                                w.Done(doneToken, &H11, &HC1, count)
                            End If
                        Loop While reader.NextResult()
                        Dim changed As Integer = Math.Max(reader.RecordsAffected, 0)
                        If inProc Then
                            w.Done(&HFE, &H10, &HC3, changed)
                        Else
                            w.Done(&HFD, &H10, &HC3, changed)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                w.ErrorToken(ex.Message)
                w.Done(CByte(If(inProc, &HFE, &HFD)), 2, 0, 0)
            End Try
        End SyncLock
    End Sub

    Private Enum ColumnKind
        Int4
        Int8
        Float
        Text
    End Enum

    ''' <summary>COLMETADATA and ROW tokens; each column's type comes from its values, else its declared type.</summary>
    Private Function WriteResult(ByVal w As TokenWriter, ByVal reader As SqliteDataReader) As Integer
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(reader.FieldCount - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        End While
        ' Column types come from the values SQLite returns, or from the declared type only when
        ' every value is null, so only int, bigint, float and nvarchar are ever reported, unlike
        ' SQL Server's declared column types.
        Dim kinds(reader.FieldCount - 1) As ColumnKind
        Dim longText(reader.FieldCount - 1) As Boolean
        For c As Integer = 0 To reader.FieldCount - 1
            Dim seen As Boolean = False
            Dim kind As ColumnKind = ColumnKind.Int4
            For Each row As Object() In rows
                Dim v As Object = row(c)
                If TypeOf v Is DBNull Then Continue For
                seen = True
                If TypeOf v Is Long Then
                    If (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) AndAlso kind = ColumnKind.Int4 Then kind = ColumnKind.Int8
                ElseIf TypeOf v Is Double Then
                    If kind <> ColumnKind.Text Then kind = ColumnKind.Float
                Else
                    kind = ColumnKind.Text
                    If Convert.ToString(v).Length > 4000 Then longText(c) = True
                End If
            Next
            If Not seen Then
                Dim declared As String = reader.GetDataTypeName(c).ToLowerInvariant()
                kind = If(declared.Contains("int"), ColumnKind.Int4, If(declared.Contains("float") OrElse declared.Contains("real"), ColumnKind.Float, ColumnKind.Text))
            End If
            kinds(c) = kind
        Next
        w.Byte1(&H81)
        w.Int2(reader.FieldCount)
        For c As Integer = 0 To reader.FieldCount - 1
            w.Int4(0)
            ' Every column is flagged nullable here, whatever the table declares.
            w.Int2(1)
            Select Case kinds(c)
                Case ColumnKind.Int4 : w.Byte1(&H26) : w.Byte1(4)
                Case ColumnKind.Int8 : w.Byte1(&H26) : w.Byte1(8)
                Case ColumnKind.Float : w.Byte1(&H6D) : w.Byte1(8)
                Case Else : w.Byte1(&HE7) : w.Int2(If(longText(c), &HFFFF, 8000)) : w.Bytes(TokenWriter.Collation)
            End Select
            w.BVarChar(reader.GetName(c))
        Next
        For Each row As Object() In rows
            w.Byte1(&HD1)
            For c As Integer = 0 To row.Length - 1
                Dim v As Object = row(c)
                Dim isNull As Boolean = TypeOf v Is DBNull
                Select Case kinds(c)
                    Case ColumnKind.Int4
                        If isNull Then w.Byte1(0) Else w.Byte1(4) : w.Int4(CInt(v))
                    Case ColumnKind.Int8
                        If isNull Then w.Byte1(0) Else w.Byte1(8) : w.Bytes(BitConverter.GetBytes(CLng(v)))
                    Case ColumnKind.Float
                        If isNull Then w.Byte1(0) Else w.Byte1(8) : w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v)))
                    Case Else
                        Dim data As Byte() = If(isNull, Nothing, Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                        If longText(c) Then
                            If isNull Then
                                w.Bytes(BitConverter.GetBytes(ULong.MaxValue))
                            Else
                                w.Bytes(BitConverter.GetBytes(CLng(data.Length)))
                                If data.Length > 0 Then w.Int4(data.Length) : w.Bytes(data)
                                w.Int4(0)
                            End If
                        ElseIf isNull Then
                            w.Int2(&HFFFF)
                        Else
                            w.Int2(data.Length) : w.Bytes(data)
                        End If
                End Select
            Next
        Next
        Return rows.Count
    End Function
End Module

''' <summary>Builds a TDS message body, little-endian.</summary>
Public Class TokenWriter
    Public Shared ReadOnly Collation() As Byte = {9, 4, &HD0, 0, &H34}
    Private ReadOnly buffer As New MemoryStream()

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(buffer.Length)
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return buffer.ToArray()
    End Function

    Public Sub Byte1(ByVal b As Integer)
        buffer.WriteByte(CByte(b))
    End Sub

    Public Sub Bytes(ByVal data As Byte())
        buffer.Write(data, 0, data.Length)
    End Sub

    Public Sub Int2(ByVal v As Integer)
        Byte1(v And &HFF) : Byte1((v >> 8) And &HFF)
    End Sub

    Public Sub Int4(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub BVarChar(ByVal s As String)
        Byte1(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
        Byte1(&HE3)
        Int2(3 + 2 * (newValue.Length + oldValue.Length))
        Byte1(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Public Sub Done(ByVal status As Integer, ByVal curCmd As Integer, ByVal rowCount As Integer)
        Done(&HFD, status, curCmd, rowCount)
    End Sub

    Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal curCmd As Integer, ByVal rowCount As Integer)
        Byte1(token) : Int2(status) : Int2(curCmd)
        Bytes(BitConverter.GetBytes(CLng(rowCount)))
    End Sub

    Public Sub ErrorToken(ByVal message As String)
        Dim server As String = "stand-in"
        Byte1(&HAA)
        Int2(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4)
        ' Every failure is reported as error number 50000, state 1 and severity 16 with SQLite's
        ' own message, unlike SQL Server's specific numbers and texts.
        Int4(50000) : Byte1(1) : Byte1(16)
        Int2(message.Length) : Bytes(Encoding.Unicode.GetBytes(message))
        BVarChar(server) : Byte1(0)
        Int4(1)
    End Sub
End Class

''' <summary>Reads an RPC request body.</summary>
Public Class TdsReader
    Private ReadOnly data As Byte()
    Private pos As Integer

    Public Sub New(ByVal data As Byte(), ByVal start As Integer)
        Me.data = data
        pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return pos >= data.Length
        End Get
    End Property

    Public Function Byte1() As Integer
        pos += 1
        Return data(pos - 1)
    End Function

    Public Function UInt2() As Integer
        pos += 2
        Return data(pos - 2) Or (CInt(data(pos - 1)) << 8)
    End Function

    Public Function Int4() As Integer
        pos += 4
        Return BitConverter.ToInt32(data, pos - 4)
    End Function

    Public Function Text(ByVal byteCount As Integer) As String
        pos += byteCount
        Return Encoding.Unicode.GetString(data, pos - byteCount, byteCount)
    End Function

    ''' <summary>TYPE_INFO and value of one parameter of the types the code sends: int, nvarchar and ntext.</summary>
    Public Function Value() As Object
        Dim type As Integer = Byte1()
        Select Case type
            Case &H26
                Byte1()
                Dim length As Integer = Byte1()
                pos += length
                If length = 0 Then Return DBNull.Value
                Return If(length = 8, BitConverter.ToInt64(data, pos - 8), CLng(BitConverter.ToInt32(data, pos - 4)))
            Case &HE7
                Dim maxLength As Integer = UInt2()
                pos += 5
                If maxLength = &HFFFF Then
                    ' nvarchar(max), sent in chunks
                    Dim total As Long = BitConverter.ToInt64(data, pos)
                    pos += 8
                    If total = -1 Then Return DBNull.Value
                    Dim parts As New MemoryStream()
                    Do
                        Dim chunk As Integer = Int4()
                        If chunk = 0 Then Exit Do
                        parts.Write(data, pos, chunk)
                        pos += chunk
                    Loop
                    Return Encoding.Unicode.GetString(parts.ToArray())
                End If
                Dim length As Integer = UInt2()
                If length = &HFFFF Then Return DBNull.Value
                pos += length
                Return Encoding.Unicode.GetString(data, pos - length, length)
            Case &H63
                Int4()
                pos += 5
                Dim length As Integer = Int4()
                If length < 0 Then Return DBNull.Value
                pos += length
                Return Encoding.Unicode.GetString(data, pos - length, length)
            Case Else
                ' Parameters of other types, such as datetime or bit, are not decoded here, while
                ' SQL Server accepts them.
                Throw New NotSupportedException("parameter type " & type)
        End Select
    End Function
End Class
