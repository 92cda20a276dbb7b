' Stand-in for the program's SQL Server: a small TDS 7.4 server on 127.0.0.1:1433 for Mono's
' SqlClient. Each database is its own in-memory SQLite database, loaded at start from SQL files:
'   dotnet run -- POS=db/POS.sql,stubs/POS.rows.sql WebSP=db/WebSP.sql,stubs/WebSP.rows.sql
' It takes PRELOGIN (no encryption), LOGIN7, SQL batches and RPC calls of sp_executesql, and runs
' the SQL on SQLite, translating only TOP n and GETDATE().
Module Program
    ReadOnly Databases As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
    ReadOnly U As Encoding = Encoding.Unicode
    ' Latin1_General_CI_AS, code page 1252: SqlClient sends it with each string parameter.
    ReadOnly Collation As Byte() = {&H9, &H4, &HD0, 0, &H34}

    Sub Main(args As String())
        For Each arg In args
            Dim parts = arg.Split("="c, 2)
            Dim db As New SqliteConnection("Data Source=:memory:")
            db.Open()
            ' SQLite has no date type: GETDATE() gives the OLE date, a REAL, which goes back as datetime.
            db.CreateFunction("GETDATE", Function() Date.Now.ToOADate())
            For Each file In parts(1).Split(","c)
                Using cmd As New SqliteCommand(IO.File.ReadAllText(file), db)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Databases(parts(0)) = db
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:1433: " & String.Join(", ", Databases.Keys))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ' One connection: a request (one or more packets) in, a tabular result out.
    Sub Serve(client As TcpClient)
        Dim s = client.GetStream(), db As SqliteConnection = Nothing
        Try
            Do
                Dim type As Byte, msg = ReadMessage(s, type)
                If msg Is Nothing Then Exit Do
                Dim ms As New MemoryStream, w As New BinaryWriter(ms)
                Try
                    Select Case type
                        Case &H12 ' PRELOGIN: VERSION 12.0.2000, ENCRYPTION NOT_SUP
                            w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 12, 0, 7, &HD0, 0, 0, 2})
                        Case &H10
                            db = Login(msg, w)
                        Case &H1 ' SQL batch: ALL_HEADERS, then the text
                            Dim start = BitConverter.ToInt32(msg, 0)
                            Execute(db, U.GetString(msg, start, msg.Length - start), New Dictionary(Of String, Object), w)
                        Case &H3
                            Rpc(db, msg, w)
                        Case Else
                            Throw New NotSupportedException("TDS packet type " & type)
                    End Select
                Catch ex As Exception
                    ms.SetLength(0)
                    ErrorDone(w, 50000, 16, ex.Message)
                End Try
                Send(s, ms.ToArray())
            Loop
        Catch ex As IOException
        End Try
        client.Close()
    End Sub

    Function ReadMessage(s As Stream, ByRef type As Byte) As Byte()
        Dim msg As New MemoryStream, head(7) As Byte
        Do
            If s.ReadAtLeast(head, 8, False) < 8 Then Return Nothing
            type = head(0)
            ' The status bits other than end-of-message (a pooled connection's reset) change nothing here.
            Dim body(head(2) * 256 + head(3) - 9) As Byte
            If s.ReadAtLeast(body, body.Length, False) < body.Length Then Return Nothing
            msg.Write(body, 0, body.Length)
        Loop Until (head(1) And 1) = 1
        Return msg.ToArray()
    End Function

    ' Sends a tabular result in packets of 4096 bytes at most, the size SqlClient starts with.
    Sub Send(s As Stream, data As Byte())
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(4088, data.Length - pos)
            s.Write(New Byte() {4, If(pos + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
        Loop Until pos = data.Length
    End Sub

    ' Writes each part by its type; a string is a B_VARCHAR.
    Function Bytes(ParamArray parts() As Object) As Byte()
        Dim ms As New MemoryStream, b As Object = New BinaryWriter(ms)
        For Each p In parts
            If TypeOf p Is String Then b.Write(CByte(p.Length)) : b.Write(U.GetBytes(CStr(p))) Else b.Write(p)
        Next
        Return ms.ToArray()
    End Function

    ' A token with a length: ENVCHANGE, LOGINACK, ERROR.
    Sub Token(w As BinaryWriter, type As Byte, ParamArray parts() As Object)
        Dim data = Bytes(parts)
        w.Write(type) : w.Write(CUShort(data.Length)) : w.Write(data)
    End Sub

    Sub Done(w As BinaryWriter, status As Integer, rows As Long)
        w.Write(Bytes(CByte(&HFD), CUShort(status), CUShort(0), rows))
    End Sub

    Sub ErrorDone(w As BinaryWriter, number As Integer, severity As Byte, message As String)
        Token(w, &HAA, number, CByte(1), severity, CUShort(message.Length), U.GetBytes(message), "", "", 1)
        Done(w, 2, 0)
    End Sub

    ' LOGIN7: the database that the login names; an unknown one is refused.
    Function Login(msg As Byte(), w As BinaryWriter) As SqliteConnection
        Dim name = U.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
        Dim db As SqliteConnection = Nothing
        If Not Databases.TryGetValue(name, db) Then
            ErrorDone(w, 4060, 11, "Cannot open database """ & name & """ requested by the login. The login failed.")
            Return Nothing
        End If
        Token(w, &HE3, CByte(1), name, "")
        Token(w, &HE3, CByte(7), CByte(5), Collation, CByte(0))
        Token(w, &HAD, CByte(1), New Byte() {&H74, 0, 0, 4}, "SQL Server stand-in", New Byte() {12, 0, 7, &HD0})
        Done(w, 0, 0)
        Return db
    End Function

    ' RPC of sp_executesql: the statement, the parameters' declaration, then the named values
    ' (nvarchar, or integers sent as intn).
    Sub Rpc(db As SqliteConnection, msg As Byte(), w As BinaryWriter)
        Dim r As New BinaryReader(New MemoryStream(msg))
        r.BaseStream.Position = r.ReadInt32()
        Dim nameLength = r.ReadUInt16()
        Dim proc = If(nameLength = &HFFFF, r.ReadUInt16().ToString(), U.GetString(r.ReadBytes(nameLength * 2)))
        If proc <> "10" AndAlso Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Throw New NotSupportedException("Could not find stored procedure '" & proc & "'.")
        End If
        r.ReadUInt16()
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While r.BaseStream.Position < msg.Length
            Dim name = U.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim type = r.ReadByte(), value As Object
            If type = &H26 Then
                r.ReadByte()
                Dim size = r.ReadByte()
                value = If(size = 8, r.ReadInt64(), If(size = 4, r.ReadInt32(), If(size = 2, r.ReadInt16(), If(size = 1, r.ReadByte(), DBNull.Value))))
            ElseIf type = &HE7 Then
                r.ReadBytes(7)
                Dim length = r.ReadUInt16()
                value = If(length = &HFFFF, DBNull.Value, U.GetString(r.ReadBytes(length)))
            Else
                Throw New NotSupportedException("Only nvarchar and integer parameters are taken.")
            End If
            values.Add(New KeyValuePair(Of String, Object)(name, value))
        End While
        Execute(db, values(0).Value, values.Skip(2), w)
    End Sub

    Sub Execute(db As SqliteConnection, sql As String, params As IEnumerable(Of KeyValuePair(Of String, Object)), w As BinaryWriter)
        ' SQLite has no TOP n: it becomes LIMIT n at the end of the statement.
        Dim m = Regex.Match(sql, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+(.*?)[;\s]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If m.Success Then sql = "SELECT " & m.Groups(1).Value & m.Groups(3).Value & " LIMIT " & m.Groups(2).Value
        Dim rows As New List(Of Object()), cols As New List(Of String), kinds As New List(Of Type)
        SyncLock db
            Using cmd As New SqliteCommand(sql, db)
                For Each p In params
                    cmd.Parameters.AddWithValue(p.Key, p.Value)
                Next
                Using rd = cmd.ExecuteReader()
                    If rd.FieldCount = 0 Then
                        Done(w, &H10, rd.RecordsAffected)
                        Return
                    End If
                    For i = 0 To rd.FieldCount - 1
                        cols.Add(rd.GetName(i)) : kinds.Add(rd.GetFieldType(i))
                    Next
                    While rd.Read()
                        Dim row(rd.FieldCount - 1) As Object
                        rd.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            End Using
        End SyncLock
        ' COLMETADATA: integers as int, the REAL of GETDATE() as datetime, everything else nvarchar.
        w.Write(Bytes(CByte(&H81), CUShort(cols.Count)))
        For i = 0 To cols.Count - 1
            w.Write(Bytes(0, CUShort(1)))
            If kinds(i) Is GetType(Long) Then
                w.Write(Bytes(CByte(&H26), CByte(4)))
            ElseIf kinds(i) Is GetType(Double) Then
                w.Write(Bytes(CByte(&H6F), CByte(8)))
            Else
                w.Write(Bytes(CByte(&HE7), CUShort(8000), Collation))
            End If
            w.Write(Bytes(cols(i)))
        Next
        For Each row In rows
            w.Write(CByte(&HD1))
            For i = 0 To cols.Count - 1
                Dim v = row(i)
                If kinds(i) Is GetType(Long) Then
                    w.Write(If(IsDBNull(v), Bytes(CByte(0)), Bytes(CByte(4), CInt(v))))
                ElseIf IsDBNull(v) Then
                    w.Write(If(kinds(i) Is GetType(Double), Bytes(CByte(0)), Bytes(CUShort(&HFFFF))))
                ElseIf kinds(i) Is GetType(Double) Then
                    ' datetime: days since 1900-01-01, then 300ths of a second since midnight.
                    Dim d = Date.FromOADate(v)
                    w.Write(Bytes(CByte(8), (d.Date - #1/1/1900#).Days, CInt(d.TimeOfDay.TotalMilliseconds * 0.3)))
                Else
                    Dim text = U.GetBytes(CStr(v))
                    w.Write(Bytes(CUShort(text.Length), text))
                End If
            Next
        Next
        Done(w, &H10, rows.Count)
    End Sub
End Module
