' A stand-in for SQL Server, so that the page runs on this machine: it speaks enough TDS 7.4 for
' Mono's System.Data.SqlClient (PRELOGIN without encryption, LOGIN7, SQL batches and RPC calls of
' sp_executesql) and hands every statement to SQLite.
'   SqlServer PORT DATABASE [SCRIPT.sql ...]    listens on 127.0.0.1:PORT; runs the scripts at start
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Private ConnectionString As String
    ' Latin1_General_CI_AS, the collation that the client takes for its string parameters.
    Private ReadOnly Collation As Byte() = {9, 4, &HD0, 0, 52}

    Sub Main(args As String())
        ConnectionString = "Data Source=" & args(1)
        Using connection As New SqliteConnection(ConnectionString)
            connection.Open()
            For Each script In args.Skip(2)
                Using command As New SqliteCommand(File.ReadAllText(script), connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            session.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using stream = client.GetStream(), connection As New SqliteConnection(ConnectionString)
            connection.Open()
            Try
                Do
                    Dim type As Byte
                    Dim message = ReadMessage(stream, type)
                    Select Case type
                        Case &H12 ' PRELOGIN: version 15.0.2000, encryption not supported, no instance, no MARS
                            Send(stream, {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
                        Case &H10 ' LOGIN7: any login is taken
                            Send(stream, Tokens(Sub(w) Login(w)))
                        Case &H1 ' SQL batch, after ALL_HEADERS
                            Dim skip = BitConverter.ToInt32(message, 0)
                            Send(stream, Execute(connection, Encoding.Unicode.GetString(message, skip, message.Length - skip), Nothing))
                        Case &H3 ' RPC
                            Send(stream, Rpc(connection, message))
                        Case &H6 ' attention
                            ' SQL Server stops the running batch before it acknowledges; here
                            ' batches run one at a time on this thread, so the previous one has
                            ' already finished and only the DONE with its attention flag is sent.
                            Send(stream, Tokens(Sub(w) Done(w, &HFD, &H20, 0, 0)))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream()
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header)
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            stream.ReadExactly(body)
            message.Write(body)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Sub Send(stream As Stream, data As Byte())
        Dim offset = 0
        Dim id = 1
        Do
            Dim size = Math.Min(4088, data.Length - offset)
            Dim last = offset + size = data.Length
            stream.Write({4, CByte(If(last, 1, 0)), CByte((size + 8) \ 256), CByte((size + 8) Mod 256), 0, 0, CByte(id Mod 256), 0})
            stream.Write(data, offset, size)
            offset += size
            id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Function Tokens(write As Action(Of BinaryWriter)) As Byte()
        Dim buffer As New MemoryStream()
        Using w As New BinaryWriter(buffer)
            write(w)
        End Using
        Return buffer.ToArray()
    End Function

    ' A token whose body is preceded by its length in two bytes.
    Private Sub Sized(w As BinaryWriter, token As Byte, write As Action(Of BinaryWriter))
        Dim body = Tokens(write)
        w.Write(token)
        w.Write(CUShort(body.Length))
        w.Write(body)
    End Sub

    Private Sub Name(w As BinaryWriter, value As String)
        w.Write(CByte(value.Length))
        w.Write(Encoding.Unicode.GetBytes(value))
    End Sub

    Private Sub Done(w As BinaryWriter, token As Byte, status As Integer, command As Integer, count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(command))
        w.Write(count)
    End Sub

    Private Sub Login(w As BinaryWriter)
        Sized(w, &HE3, Sub(x) ' ENVCHANGE: the collation
                           x.Write(New Byte() {7, 5})
                           x.Write(Collation)
                           x.Write(CByte(0))
                       End Sub)
        Sized(w, &HAD, Sub(x) ' LOGINACK: TDS 7.4
                           x.Write(New Byte() {1, &H74, 0, 0, 4})
                           Name(x, "SQLite stand-in")
                           x.Write(New Byte() {15, 0, 7, &HD0})
                       End Sub)
        Done(w, &HFD, 0, 0, 0)
    End Sub

    ' sp_executesql: the statement, the parameters' declarations, then the parameters by name.
    Private Function Rpc(connection As SqliteConnection, message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message))
        r.BaseStream.Position = r.ReadInt32()
        Dim nameLength = r.ReadUInt16()
        ' SQL Server runs whatever procedure the RPC names; here the name is read and skipped, and
        ' every RPC is run as sp_executesql.
        r.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2) + 2)
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < message.Length
            Dim parameter = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            values.Add(New KeyValuePair(Of String, Object)(parameter, ReadValue(r)))
        End While
        Return Execute(connection, CStr(values(0).Value), values.Skip(2))
    End Function

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &H26, &H68, &H6D, &H6F ' INTN, BITN, FLTN, DATETIMN
                r.ReadByte()
                Dim size = r.ReadByte()
                If size = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(size)
                If type = &H6D Then Return If(size = 4, BitConverter.ToSingle(b), BitConverter.ToDouble(b))
                ' A datetime is days since 1900-01-01 and the time of day in 1/300 seconds.
                If type = &H6F Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b)).AddMilliseconds(BitConverter.ToUInt32(b, 4) * 10 / 3)
                Return If(size = 1, b(0), If(size = 2, BitConverter.ToInt16(b), If(size = 4, BitConverter.ToInt32(b), BitConverter.ToInt64(b))))
            Case &H6A, &H6C ' DECIMALN, NUMERICN: sign, then the unscaled value
                r.ReadBytes(2)
                Dim scale = r.ReadByte()
                Dim size = r.ReadByte()
                If size = 0 Then Return DBNull.Value
                Dim positive = r.ReadByte() = 1
                Dim b = r.ReadBytes(size - 1).Concat(New Byte(15) {}).ToArray()
                Return New Decimal(BitConverter.ToInt32(b), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), Not positive, scale)
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim maximum = r.ReadUInt16()
                r.ReadBytes(5)
                Dim characters = If(type > &HE0, Encoding.Unicode, Encoding.Latin1)
                If maximum <> &HFFFF Then
                    Dim size = r.ReadUInt16()
                    Return If(size = &HFFFF, DBNull.Value, characters.GetString(r.ReadBytes(size)))
                End If
                ' A MAX type comes in chunks, each with its length, after the total length.
                If r.ReadUInt64() = UInt64.MaxValue Then Return DBNull.Value
                Dim data As New MemoryStream()
                Dim chunk = r.ReadInt32()
                While chunk > 0
                    data.Write(r.ReadBytes(chunk))
                    chunk = r.ReadInt32()
                End While
                Return characters.GetString(data.ToArray())
        End Select
        Throw New NotSupportedException("TDS type " & type)
    End Function

    Private Function Execute(connection As SqliteConnection, sql As String, values As IEnumerable(Of KeyValuePair(Of String, Object))) As Byte()
        Dim rpc = values IsNot Nothing
        Return Tokens(
            Sub(w)
                Try
                    Using command As New SqliteCommand(sql, connection)
                        For Each value In If(values, {})
                            ' A date at midnight binds as its day, so that it compares with days and times stored as text.
                            Dim bound = If(TypeOf value.Value Is Date, CDate(value.Value).ToString(If(CDate(value.Value).TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss")), value.Value)
                            command.Parameters.AddWithValue(value.Key, bound)
                        Next
                        Using reader = command.ExecuteReader()
                            Do
                                If reader.FieldCount > 0 Then Result(w, reader, If(rpc, &HFF, &HFD))
                            Loop While reader.NextResult()
                            ' SQL Server sends a DONE for each statement; here one DONE closes the
                            ' whole batch with the total of SQLite's RecordsAffected.
                            Done(w, If(rpc, &HFE, &HFD), If(reader.RecordsAffected >= 0, &H10, 0), 0, Math.Max(reader.RecordsAffected, 0))
                        End Using
                    End Using
                Catch ex As SqliteException
                    Sized(w, &HAA, Sub(x) ' ERROR: number, state, class 16, message, server, procedure, line
                                       x.Write(50000) : x.Write(New Byte() {1, 16})
                                       x.Write(CUShort(ex.Message.Length)) : x.Write(Encoding.Unicode.GetBytes(ex.Message))
                                       Name(x, "") : Name(x, "") : x.Write(1)
                                   End Sub)
                    Done(w, If(rpc, &HFE, &HFD), 2, 0, 0)
                End Try
            End Sub)
    End Function

    ' A result set: each column's TDS type comes from its declared type and, for an expression, from its first value.
    Private Sub Result(w As BinaryWriter, reader As SqliteDataReader, token As Byte)
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(reader.FieldCount - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        End While
        Dim types(reader.FieldCount - 1) As Byte
        w.Write(CByte(&H81))
        w.Write(CUShort(reader.FieldCount))
        For i = 0 To reader.FieldCount - 1
            Dim first = rows.Select(Function(row) row(i)).FirstOrDefault(Function(value) Not IsDBNull(value))
            ' Unlike SQL Server, which types columns from the schema, columns here are only ever
            ' sent as datetime, 8-byte integer, float or nvarchar(4000), so decimal values reach
            ' the client as floating point.
            Dim kind = reader.GetDataTypeName(i).ToUpperInvariant() & If(TypeOf first Is Long, " INT", If(TypeOf first Is Double, " REAL", ""))
            types(i) = If(kind.Contains("DATE") OrElse kind.Contains("TIME"), &H6F,
                       If({"DEC", "NUM", "REAL", "FLOA", "DOUB", "MONEY"}.Any(Function(part) kind.Contains(part)), &H6D,
                       If(kind.Contains("INT"), &H26, &HE7)))
            w.Write(0) : w.Write(CUShort(1)) : w.Write(types(i))
            If types(i) = &HE7 Then
                w.Write(CUShort(8000)) : w.Write(Collation)
            Else
                w.Write(CByte(8))
            End If
            Name(w, reader.GetName(i))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To row.Length - 1
                If IsDBNull(row(i)) Then
                    If types(i) = &HE7 Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case types(i)
                    Case &H6F
                        Dim value = If(TypeOf row(i) Is String, Date.Parse(CStr(row(i)), CultureInfo.InvariantCulture), CDate(row(i)))
                        w.Write(CByte(8)) : w.Write(CInt((value.Date - New Date(1900, 1, 1)).TotalDays)) : w.Write(CUInt(value.TimeOfDay.TotalMilliseconds * 3 / 10))
                    Case &H26
                        w.Write(CByte(8)) : w.Write(Convert.ToInt64(row(i), CultureInfo.InvariantCulture))
                    Case &H6D
                        w.Write(CByte(8)) : w.Write(Convert.ToDouble(row(i), CultureInfo.InvariantCulture))
                    Case Else
                        Dim value = Convert.ToString(row(i), CultureInfo.InvariantCulture)
                        ' SQL Server would return a longer string whole; here text is cut to 4000
                        ' characters to fit the nvarchar(4000) column announced above.
                        value = value.Substring(0, Math.Min(value.Length, 4000))
                        w.Write(CUShort(value.Length * 2)) : w.Write(Encoding.Unicode.GetBytes(value))
                End Select
            Next
        Next
        Done(w, token, &H11, &HC1, rows.Count)
    End Sub
End Module
