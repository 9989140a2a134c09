' SQL Server stand-in: not SQL Server, but a small TDS 7.4 server for SQL_Direct's tests and tries.
' It listens on 127.0.0.1:1433, takes PRELOGIN, LOGIN7 (any login is accepted as given) and SQL batches,
' and runs each batch in SQLite, in <data folder>\<Initial Catalog>.db. Every column goes back as NVARCHAR.
' Start: dotnet run --project stubs/SqlServer -- <data folder>
Module Program

    Sub Main(ByVal args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim th As New Thread(Sub() Serve(client, args(0)))
            th.IsBackground = True
            th.Start()
        Loop
    End Sub

    Sub Serve(ByVal client As TcpClient, ByVal folder As String)
        Dim database As String = ""
        Using client
            Dim st As NetworkStream = client.GetStream()
            Do
                Dim msgType As Byte
                Dim payload As Byte() = ReadMessage(st, msgType)
                If payload Is Nothing Then Exit Do
                ' Message types other than prelogin, login and SQL batch, such as RPC requests and
                ' attention signals, get no reply here, so the client keeps waiting, whereas SQL
                ' Server answers them.
                Select Case msgType
                    Case &H12
                        Send(st, PreloginReply())
                    Case &H10
                        ' The catalog name is not checked: SQLite creates a missing database file,
                        ' while SQL Server refuses a login to a database that does not exist.
                        database = LoginString(payload, 68)
                        Send(st, LoginReply(database))
                    Case &H1
                        Dim headers As Integer = BitConverter.ToInt32(payload, 0)
                        ' The batch text goes to SQLite unchanged, so it must use SQLite's
                        ' dialect; T-SQL that SQL Server accepts may fail here.
                        Send(st, RunBatch(Path.Combine(folder, database & ".db"), Encoding.Unicode.GetString(payload, headers, payload.Length - headers)))
                End Select
            Loop
        End Using
    End Sub

    ' Joins the payloads of a message's packets; Nothing when the client has closed the connection.
    Function ReadMessage(ByVal st As Stream, ByRef msgType As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadFull(st, header) Then Return Nothing
            msgType = header(0)
            Dim part(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFull(st, part) Then Return Nothing
            body.Write(part, 0, part.Length)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    Function ReadFull(ByVal st As Stream, ByVal buf As Byte()) As Boolean
        Dim got As Integer = 0
        While got < buf.Length
            Dim n As Integer = st.Read(buf, got, buf.Length - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ' Sends a reply (type 0x04) in packets of at most 4096 bytes, the size that the login announces.
    Sub Send(ByVal st As Stream, ByVal payload As Byte())
        Dim pos As Integer = 0
        Dim id As Byte = 1
        Do
            Dim n As Integer = Math.Min(4088, payload.Length - pos)
            Dim last As Boolean = pos + n = payload.Length
            st.Write(New Byte() {4, If(last, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id, 0}, 0, 8)
            st.Write(payload, pos, n)
            pos += n
            id = CByte((id + 1) And 255)
            If last Then Exit Do
        Loop
    End Sub

    Function PreloginReply() As Byte()
        ' VERSION @26 (6 bytes), ENCRYPTION @32 = 2 (not supported), INSTOPT @33, THREADID @34 (0 bytes), MARS @34.
        Return New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                           16, 0, 0, 0, 0, 0, 2, 0, 0}
    End Function

    ' A LOGIN7 string: offset and character count at the given place of the table.
    Function LoginString(ByVal payload As Byte(), ByVal at As Integer) As String
        Return Encoding.Unicode.GetString(payload, BitConverter.ToUInt16(payload, at), BitConverter.ToUInt16(payload, at + 2) * 2)
    End Function

    Function LoginReply(ByVal database As String) As Byte()
        Dim w As New BinaryWriter(New MemoryStream())
        EnvChange(w, 1, database)
        w.Write(CByte(&HAD))
        w.Write(CUShort(1 + 4 + 1 + 2 * 9 + 4))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        BVarChar(w, "SqlServer")
        w.Write(New Byte() {1, 0, 0, 0})
        EnvChange(w, 4, "4096")
        Done(w, 0, 0, 0)
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    Function RunBatch(ByVal dbFile As String, ByVal sql As String) As Byte()
        Dim w As New BinaryWriter(New MemoryStream())
        Try
            Using cn As New SqliteConnection("Data Source=" & dbFile)
                cn.Open()
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = sql
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        Do
                            If r.FieldCount > 0 Then WriteResultSet(w, r)
                        Loop While r.NextResult()
                        Done(w, If(r.RecordsAffected >= 0, &H10, 0), &HC3, Math.Max(r.RecordsAffected, 0))
                    End Using
                End Using
            End Using
        Catch ex As SqliteException
            w = New BinaryWriter(New MemoryStream())
            Dim serverName As String = "SqlServer"
            w.Write(CByte(&HAA))
            w.Write(CUShort(4 + 1 + 1 + 2 + 2 * ex.Message.Length + 1 + 2 * serverName.Length + 1 + 4))
            ' The error number is 50000 plus the SQLite code, and the severity is always 16,
            ' whereas SQL Server sends its own message number and severity.
            w.Write(50000 + ex.SqliteErrorCode)
            w.Write(New Byte() {1, 16})
            w.Write(CUShort(ex.Message.Length))
            w.Write(Encoding.Unicode.GetBytes(ex.Message))
            BVarChar(w, serverName)
            BVarChar(w, "")
            w.Write(1)
            Done(w, 2, 0, 0)
        End Try
        Return CType(w.BaseStream, MemoryStream).ToArray()
    End Function

    ' COLMETADATA with every column as a nullable NVARCHAR(4000), a ROW for each row, and DONE with the count.
    Sub WriteResultSet(ByVal w As BinaryWriter, ByVal r As SqliteDataReader)
        w.Write(CByte(&H81))
        w.Write(CUShort(r.FieldCount))
        For c As Integer = 0 To r.FieldCount - 1
            w.Write(0)
            w.Write(CUShort(1))
            w.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
            BVarChar(w, r.GetName(c))
        Next
        Dim rows As Long = 0
        While r.Read()
            w.Write(CByte(&HD1))
            For c As Integer = 0 To r.FieldCount - 1
                If r.IsDBNull(c) Then
                    w.Write(UShort.MaxValue)
                Else
                    Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(c), CultureInfo.InvariantCulture))
                    w.Write(CUShort(text.Length))
                    w.Write(text)
                End If
            Next
            rows += 1
        End While
        Done(w, &H11, &HC1, rows)
    End Sub

    Sub EnvChange(ByVal w As BinaryWriter, ByVal kind As Byte, ByVal value As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(1 + 1 + 2 * value.Length + 1 + 2 * value.Length))
        w.Write(kind)
        BVarChar(w, value)
        BVarChar(w, value)
    End Sub

    Sub BVarChar(ByVal w As BinaryWriter, ByVal s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Done(ByVal w As BinaryWriter, ByVal status As Integer, ByVal curCmd As Integer, ByVal count As Long)
        w.Write(CByte(&HFD))
        w.Write(CUShort(status))
        w.Write(CUShort(curCmd))
        w.Write(count)
    End Sub

End Module
