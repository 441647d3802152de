' SQL Server stand-in. SQL Server can't be had on these machines, so this small server listens on
' 127.0.0.1, speaks the part of TDS that the program's SqlClient uses (no TLS, no transactions,
' string parameters only) and hands each statement to SQLite. It is not SQL Server.
' Args: port, SQLite database file, then .sql files run only when it creates that file.
Module Program
    Private DatabaseFile As String

    Sub Main(ByVal args As String())
        Dim port As Integer = Integer.Parse(args(0))
        DatabaseFile = args(1)
        If Not File.Exists(DatabaseFile) Then
            Using db As SqliteConnection = OpenDatabase()
                For Each script As String In args.Skip(2)
                    Using cmd As SqliteCommand = db.CreateCommand()
                        cmd.CommandText = File.ReadAllText(script)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
        End If

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & port)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Function OpenDatabase() As SqliteConnection
        Dim db As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = DatabaseFile}.ToString)
        db.Open()
        Return db
    End Function

    ''' <summary>
    ''' Answers one client's requests, one message at a time, until it closes the connection.
    ''' </summary>
    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Using db As SqliteConnection = OpenDatabase()
                Dim stream As NetworkStream = client.GetStream()
                Try
                    Do
                        Dim type As Byte
                        Dim request() As Byte = ReadMessage(stream, type)
                        Dim reply As New TdsWriter
                        Select Case type
                            Case &H12
                                reply.PreLogin()
                            Case &H10
                                reply.LoginAck(Path.GetFileNameWithoutExtension(DatabaseFile))
                            Case &H1
                                Dim headers As Integer = BitConverter.ToInt32(request, 0)
                                Execute(db, Encoding.Unicode.GetString(request, headers, request.Length - headers), New Dictionary(Of String, String), reply, False)
                            Case &H3
                                Dim values As New Dictionary(Of String, String)
                                Dim statement As String = ReadRpc(request, values)
                                Execute(db, statement, values, reply, True)
                            Case Else
                                Continue Do
                        End Select
                        reply.Send(stream)
                    Loop
                Catch ex As IOException
                    ' The client has gone.
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Reads the packets of one request up to the one marked end of message.
    ''' </summary>
    Private Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header, 0, 8)
            type = header(0)
            Dim payload((header(2) * 256 + header(3)) - 9) As Byte
            stream.ReadExactly(payload, 0, payload.Length)
            message.Write(payload, 0, payload.Length)
        Loop Until (header(1) And &H1) = 1
        Return message.ToArray()
    End Function

    ''' <summary>
    ''' Reads an sp_executesql call: returns the statement and fills values with the named
    ''' parameters, all NVARCHAR.
    ''' </summary>
    Private Function ReadRpc(ByVal request() As Byte, ByVal values As Dictionary(Of String, String)) As String
        ' ALL_HEADERS, then 0xFFFF, the procedure id and two option-flag bytes.
        Dim pos As Integer = BitConverter.ToInt32(request, 0) + 6
        Dim statement As String = Nothing
        Dim index As Integer = 0
        While pos < request.Length
            Dim name As String = Encoding.Unicode.GetString(request, pos + 1, request(pos) * 2)
            pos += 1 + request(pos) * 2
            ' Status byte, type 0xE7, maximum length and collation.
            pos += 1 + 1 + 2 + 5
            Dim length As Integer = BitConverter.ToUInt16(request, pos)
            pos += 2
            Dim value As String = Nothing
            If length <> &HFFFF Then
                value = Encoding.Unicode.GetString(request, pos, length)
                pos += length
            End If
            If index = 0 Then
                statement = value
            ElseIf index > 1 Then
                values(name) = value
            End If
            index += 1
        End While
        Return statement
    End Function

    ''' <summary>
    ''' Runs one statement on SQLite and writes its rows, count or error.
    ''' </summary>
    Private Sub Execute(ByVal db As SqliteConnection, ByVal statement As String, ByVal values As Dictionary(Of String, String), ByVal reply As TdsWriter, ByVal isRpc As Boolean)
        ' SQLite has no TOP: "select [distinct] top N ..." becomes "select [distinct] ... limit N".
        statement = Regex.Replace(statement, "^\s*select\s+(distinct\s+)?top\s+(\d+)\s+(.*)$", "select $1$3 limit $2", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim count As Long = 0
        Try
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = statement
                For Each pair As KeyValuePair(Of String, String) In values
                    cmd.Parameters.AddWithValue(pair.Key, If(pair.Value, CObj(DBNull.Value)))
                Next
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    If reader.FieldCount > 0 Then
                        count = reply.Rows(reader)
                    Else
                        count = reader.RecordsAffected
                    End If
                End Using
            End Using
        Catch ex As SqliteException
            reply.ErrorToken(ex.Message)
            reply.Done(&HFD, &H2, 0)
            Return
        End Try
        If isRpc Then
            reply.Done(&HFF, &H10, count)
            reply.ReturnStatus()
            reply.Done(&HFE, 0, 0)
        Else
            reply.Done(&HFD, &H10, count)
        End If
    End Sub
End Module
